<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeasMFM3000IEC62233Report
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnClose = New System.Windows.Forms.Button
        Me.gbxMeasObject = New System.Windows.Forms.GroupBox
        Me.tbxMeasObjectComment = New System.Windows.Forms.TextBox
        Me.lblMeasObjectComment = New System.Windows.Forms.Label
        Me.tbxMeasObjectElData = New System.Windows.Forms.TextBox
        Me.lblMeasObjectElData = New System.Windows.Forms.Label
        Me.tbxMeasObjectSerialNo = New System.Windows.Forms.TextBox
        Me.lblMeasObjectSerialNo = New System.Windows.Forms.Label
        Me.tbxMeasObjectModel = New System.Windows.Forms.TextBox
        Me.lblMeasObjectModel = New System.Windows.Forms.Label
        Me.tbxMeasObjectType = New System.Windows.Forms.TextBox
        Me.lblMeasObjectType = New System.Windows.Forms.Label
        Me.tbxMeasObjectBrand = New System.Windows.Forms.TextBox
        Me.lblMeasObjectBrand = New System.Windows.Forms.Label
        Me.tbxOperator = New System.Windows.Forms.TextBox
        Me.lblOperator = New System.Windows.Forms.Label
        Me.tbxTestInstrument = New System.Windows.Forms.TextBox
        Me.lblTestInstrument = New System.Windows.Forms.Label
        Me.tbxOpConditions_1 = New System.Windows.Forms.TextBox
        Me.lblOpConditions = New System.Windows.Forms.Label
        Me.tbxComments_1 = New System.Windows.Forms.TextBox
        Me.lblComment = New System.Windows.Forms.Label
        Me.btnCreateReport = New System.Windows.Forms.Button
        Me.lblDate = New System.Windows.Forms.Label
        Me.tbxOpConditions_2 = New System.Windows.Forms.TextBox
        Me.tbxOpConditions_3 = New System.Windows.Forms.TextBox
        Me.tbxComments_2 = New System.Windows.Forms.TextBox
        Me.tbxComments_3 = New System.Windows.Forms.TextBox
        Me.tbxDate = New System.Windows.Forms.TextBox
        Me.lblReportFile = New System.Windows.Forms.Label
        Me.lblTemplateFile = New System.Windows.Forms.Label
        Me.tbxTemplate = New System.Windows.Forms.TextBox
        Me.tbxReport = New System.Windows.Forms.TextBox
        Me.btnTemplate = New System.Windows.Forms.Button
        Me.btnBrowseReport = New System.Windows.Forms.Button
        Me.gbxPosTags = New System.Windows.Forms.GroupBox
        Me.lblPositionSpectrum = New System.Windows.Forms.Label
        Me.tbxPositionSpectrum = New System.Windows.Forms.TextBox
        Me.lblPositionRMSValues = New System.Windows.Forms.Label
        Me.tbxPositionRMSValues = New System.Windows.Forms.TextBox
        Me.lblPositionDesc = New System.Windows.Forms.Label
        Me.tbxPositionDesc = New System.Windows.Forms.TextBox
        Me.lblPositionTable = New System.Windows.Forms.Label
        Me.tbxPositionTable = New System.Windows.Forms.TextBox
        Me.tbxCouplingFactor = New System.Windows.Forms.TextBox
        Me.lblCouplingFactor = New System.Windows.Forms.Label
        Me.tbxMeasDistance = New System.Windows.Forms.TextBox
        Me.lblMeasDistance = New System.Windows.Forms.Label
        Me.tbxMeasPositions = New System.Windows.Forms.TextBox
        Me.lblMeasPositions = New System.Windows.Forms.Label
        Me.tbxAmbHumidity = New System.Windows.Forms.TextBox
        Me.lblAmbHumidity = New System.Windows.Forms.Label
        Me.tbxAmbTemperature = New System.Windows.Forms.TextBox
        Me.lblAmbTemperature = New System.Windows.Forms.Label
        Me.tbxDescription = New System.Windows.Forms.TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.tbxMeasNo = New System.Windows.Forms.TextBox
        Me.lblMeasNo = New System.Windows.Forms.Label
        Me.gbxApplicant = New System.Windows.Forms.GroupBox
        Me.tbxCountry = New System.Windows.Forms.TextBox
        Me.lblCountry = New System.Windows.Forms.Label
        Me.tbxCity = New System.Windows.Forms.TextBox
        Me.lblCity = New System.Windows.Forms.Label
        Me.tbxAdress = New System.Windows.Forms.TextBox
        Me.lblAdress = New System.Windows.Forms.Label
        Me.tbxDepartment = New System.Windows.Forms.TextBox
        Me.lblDepartment = New System.Windows.Forms.Label
        Me.tbxCompanyName = New System.Windows.Forms.TextBox
        Me.lblCompanyName = New System.Windows.Forms.Label
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.gbxMeasObject.SuspendLayout()
        Me.gbxPosTags.SuspendLayout()
        Me.gbxApplicant.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(613, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(69, 21)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'gbxMeasObject
        '
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectComment)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectComment)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectElData)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectElData)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectSerialNo)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectSerialNo)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectModel)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectModel)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectType)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectType)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectBrand)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectBrand)
        Me.gbxMeasObject.Location = New System.Drawing.Point(7, 235)
        Me.gbxMeasObject.Name = "gbxMeasObject"
        Me.gbxMeasObject.Size = New System.Drawing.Size(331, 172)
        Me.gbxMeasObject.TabIndex = 10
        Me.gbxMeasObject.TabStop = False
        Me.gbxMeasObject.Text = "Measurement Object"
        '
        'tbxMeasObjectComment
        '
        Me.tbxMeasObjectComment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxMeasObjectComment.Location = New System.Drawing.Point(154, 144)
        Me.tbxMeasObjectComment.Name = "tbxMeasObjectComment"
        Me.tbxMeasObjectComment.ReadOnly = True
        Me.tbxMeasObjectComment.Size = New System.Drawing.Size(168, 20)
        Me.tbxMeasObjectComment.TabIndex = 21
        '
        'lblMeasObjectComment
        '
        Me.lblMeasObjectComment.Location = New System.Drawing.Point(6, 144)
        Me.lblMeasObjectComment.Name = "lblMeasObjectComment"
        Me.lblMeasObjectComment.Size = New System.Drawing.Size(140, 20)
        Me.lblMeasObjectComment.TabIndex = 20
        Me.lblMeasObjectComment.Text = "Comment:"
        Me.lblMeasObjectComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectElData
        '
        Me.tbxMeasObjectElData.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxMeasObjectElData.Location = New System.Drawing.Point(154, 119)
        Me.tbxMeasObjectElData.Name = "tbxMeasObjectElData"
        Me.tbxMeasObjectElData.ReadOnly = True
        Me.tbxMeasObjectElData.Size = New System.Drawing.Size(168, 20)
        Me.tbxMeasObjectElData.TabIndex = 19
        '
        'lblMeasObjectElData
        '
        Me.lblMeasObjectElData.Location = New System.Drawing.Point(6, 119)
        Me.lblMeasObjectElData.Name = "lblMeasObjectElData"
        Me.lblMeasObjectElData.Size = New System.Drawing.Size(140, 20)
        Me.lblMeasObjectElData.TabIndex = 18
        Me.lblMeasObjectElData.Text = "Electrical Data:"
        Me.lblMeasObjectElData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectSerialNo
        '
        Me.tbxMeasObjectSerialNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxMeasObjectSerialNo.Location = New System.Drawing.Point(154, 94)
        Me.tbxMeasObjectSerialNo.Name = "tbxMeasObjectSerialNo"
        Me.tbxMeasObjectSerialNo.ReadOnly = True
        Me.tbxMeasObjectSerialNo.Size = New System.Drawing.Size(168, 20)
        Me.tbxMeasObjectSerialNo.TabIndex = 17
        '
        'lblMeasObjectSerialNo
        '
        Me.lblMeasObjectSerialNo.Location = New System.Drawing.Point(6, 94)
        Me.lblMeasObjectSerialNo.Name = "lblMeasObjectSerialNo"
        Me.lblMeasObjectSerialNo.Size = New System.Drawing.Size(140, 20)
        Me.lblMeasObjectSerialNo.TabIndex = 16
        Me.lblMeasObjectSerialNo.Text = "Serial No:"
        Me.lblMeasObjectSerialNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectModel
        '
        Me.tbxMeasObjectModel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxMeasObjectModel.Location = New System.Drawing.Point(154, 69)
        Me.tbxMeasObjectModel.Name = "tbxMeasObjectModel"
        Me.tbxMeasObjectModel.ReadOnly = True
        Me.tbxMeasObjectModel.Size = New System.Drawing.Size(168, 20)
        Me.tbxMeasObjectModel.TabIndex = 15
        '
        'lblMeasObjectModel
        '
        Me.lblMeasObjectModel.Location = New System.Drawing.Point(6, 69)
        Me.lblMeasObjectModel.Name = "lblMeasObjectModel"
        Me.lblMeasObjectModel.Size = New System.Drawing.Size(140, 20)
        Me.lblMeasObjectModel.TabIndex = 14
        Me.lblMeasObjectModel.Text = "Model:"
        Me.lblMeasObjectModel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectType
        '
        Me.tbxMeasObjectType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxMeasObjectType.Location = New System.Drawing.Point(154, 44)
        Me.tbxMeasObjectType.Name = "tbxMeasObjectType"
        Me.tbxMeasObjectType.ReadOnly = True
        Me.tbxMeasObjectType.Size = New System.Drawing.Size(168, 20)
        Me.tbxMeasObjectType.TabIndex = 13
        '
        'lblMeasObjectType
        '
        Me.lblMeasObjectType.Location = New System.Drawing.Point(6, 44)
        Me.lblMeasObjectType.Name = "lblMeasObjectType"
        Me.lblMeasObjectType.Size = New System.Drawing.Size(140, 20)
        Me.lblMeasObjectType.TabIndex = 12
        Me.lblMeasObjectType.Text = "Type:"
        Me.lblMeasObjectType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectBrand
        '
        Me.tbxMeasObjectBrand.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxMeasObjectBrand.Location = New System.Drawing.Point(154, 19)
        Me.tbxMeasObjectBrand.Name = "tbxMeasObjectBrand"
        Me.tbxMeasObjectBrand.ReadOnly = True
        Me.tbxMeasObjectBrand.Size = New System.Drawing.Size(168, 20)
        Me.tbxMeasObjectBrand.TabIndex = 11
        '
        'lblMeasObjectBrand
        '
        Me.lblMeasObjectBrand.Location = New System.Drawing.Point(6, 19)
        Me.lblMeasObjectBrand.Name = "lblMeasObjectBrand"
        Me.lblMeasObjectBrand.Size = New System.Drawing.Size(140, 20)
        Me.lblMeasObjectBrand.TabIndex = 10
        Me.lblMeasObjectBrand.Text = "Brand:"
        Me.lblMeasObjectBrand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxOperator
        '
        Me.tbxOperator.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxOperator.Location = New System.Drawing.Point(489, 19)
        Me.tbxOperator.Name = "tbxOperator"
        Me.tbxOperator.ReadOnly = True
        Me.tbxOperator.Size = New System.Drawing.Size(168, 20)
        Me.tbxOperator.TabIndex = 12
        '
        'lblOperator
        '
        Me.lblOperator.Location = New System.Drawing.Point(349, 19)
        Me.lblOperator.Name = "lblOperator"
        Me.lblOperator.Size = New System.Drawing.Size(136, 20)
        Me.lblOperator.TabIndex = 11
        Me.lblOperator.Text = "Operator:"
        Me.lblOperator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxTestInstrument
        '
        Me.tbxTestInstrument.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxTestInstrument.Location = New System.Drawing.Point(489, 69)
        Me.tbxTestInstrument.Name = "tbxTestInstrument"
        Me.tbxTestInstrument.ReadOnly = True
        Me.tbxTestInstrument.Size = New System.Drawing.Size(168, 20)
        Me.tbxTestInstrument.TabIndex = 14
        '
        'lblTestInstrument
        '
        Me.lblTestInstrument.Location = New System.Drawing.Point(349, 69)
        Me.lblTestInstrument.Name = "lblTestInstrument"
        Me.lblTestInstrument.Size = New System.Drawing.Size(136, 20)
        Me.lblTestInstrument.TabIndex = 13
        Me.lblTestInstrument.Text = "Test instrument:"
        Me.lblTestInstrument.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxOpConditions_1
        '
        Me.tbxOpConditions_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxOpConditions_1.Location = New System.Drawing.Point(489, 95)
        Me.tbxOpConditions_1.Name = "tbxOpConditions_1"
        Me.tbxOpConditions_1.ReadOnly = True
        Me.tbxOpConditions_1.Size = New System.Drawing.Size(168, 20)
        Me.tbxOpConditions_1.TabIndex = 18
        '
        'lblOpConditions
        '
        Me.lblOpConditions.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.lblOpConditions.Location = New System.Drawing.Point(349, 95)
        Me.lblOpConditions.Name = "lblOpConditions"
        Me.lblOpConditions.Size = New System.Drawing.Size(136, 20)
        Me.lblOpConditions.TabIndex = 17
        Me.lblOpConditions.Text = "Operating conditions:"
        Me.lblOpConditions.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxComments_1
        '
        Me.tbxComments_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxComments_1.Location = New System.Drawing.Point(489, 290)
        Me.tbxComments_1.Name = "tbxComments_1"
        Me.tbxComments_1.ReadOnly = True
        Me.tbxComments_1.Size = New System.Drawing.Size(168, 20)
        Me.tbxComments_1.TabIndex = 20
        '
        'lblComment
        '
        Me.lblComment.Location = New System.Drawing.Point(347, 290)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(136, 20)
        Me.lblComment.TabIndex = 19
        Me.lblComment.Text = "Comments:"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCreateReport
        '
        Me.btnCreateReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCreateReport.BackColor = System.Drawing.SystemColors.Control
        Me.btnCreateReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCreateReport.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCreateReport.Location = New System.Drawing.Point(500, 3)
        Me.btnCreateReport.Name = "btnCreateReport"
        Me.btnCreateReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCreateReport.Size = New System.Drawing.Size(109, 21)
        Me.btnCreateReport.TabIndex = 54
        Me.btnCreateReport.Text = "Create Report"
        Me.btnCreateReport.UseVisualStyleBackColor = False
        '
        'lblDate
        '
        Me.lblDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(349, 44)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(136, 20)
        Me.lblDate.TabIndex = 66
        Me.lblDate.Text = "Date:"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxOpConditions_2
        '
        Me.tbxOpConditions_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxOpConditions_2.Location = New System.Drawing.Point(489, 116)
        Me.tbxOpConditions_2.Name = "tbxOpConditions_2"
        Me.tbxOpConditions_2.ReadOnly = True
        Me.tbxOpConditions_2.Size = New System.Drawing.Size(168, 20)
        Me.tbxOpConditions_2.TabIndex = 69
        '
        'tbxOpConditions_3
        '
        Me.tbxOpConditions_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxOpConditions_3.Location = New System.Drawing.Point(489, 137)
        Me.tbxOpConditions_3.Name = "tbxOpConditions_3"
        Me.tbxOpConditions_3.ReadOnly = True
        Me.tbxOpConditions_3.Size = New System.Drawing.Size(168, 20)
        Me.tbxOpConditions_3.TabIndex = 70
        '
        'tbxComments_2
        '
        Me.tbxComments_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxComments_2.Location = New System.Drawing.Point(489, 311)
        Me.tbxComments_2.Name = "tbxComments_2"
        Me.tbxComments_2.ReadOnly = True
        Me.tbxComments_2.Size = New System.Drawing.Size(168, 20)
        Me.tbxComments_2.TabIndex = 71
        '
        'tbxComments_3
        '
        Me.tbxComments_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxComments_3.Location = New System.Drawing.Point(489, 332)
        Me.tbxComments_3.Name = "tbxComments_3"
        Me.tbxComments_3.ReadOnly = True
        Me.tbxComments_3.Size = New System.Drawing.Size(168, 20)
        Me.tbxComments_3.TabIndex = 72
        '
        'tbxDate
        '
        Me.tbxDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxDate.Location = New System.Drawing.Point(489, 44)
        Me.tbxDate.Name = "tbxDate"
        Me.tbxDate.ReadOnly = True
        Me.tbxDate.Size = New System.Drawing.Size(168, 20)
        Me.tbxDate.TabIndex = 73
        '
        'lblReportFile
        '
        Me.lblReportFile.Location = New System.Drawing.Point(9, 54)
        Me.lblReportFile.Name = "lblReportFile"
        Me.lblReportFile.Size = New System.Drawing.Size(136, 20)
        Me.lblReportFile.TabIndex = 74
        Me.lblReportFile.Text = "Report File:"
        Me.lblReportFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTemplateFile
        '
        Me.lblTemplateFile.Location = New System.Drawing.Point(9, 29)
        Me.lblTemplateFile.Name = "lblTemplateFile"
        Me.lblTemplateFile.Size = New System.Drawing.Size(136, 20)
        Me.lblTemplateFile.TabIndex = 75
        Me.lblTemplateFile.Text = "Template File:"
        Me.lblTemplateFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxTemplate
        '
        Me.tbxTemplate.Enabled = False
        Me.tbxTemplate.Location = New System.Drawing.Point(143, 29)
        Me.tbxTemplate.Name = "tbxTemplate"
        Me.tbxTemplate.Size = New System.Drawing.Size(498, 20)
        Me.tbxTemplate.TabIndex = 76
        '
        'tbxReport
        '
        Me.tbxReport.Enabled = False
        Me.tbxReport.Location = New System.Drawing.Point(143, 54)
        Me.tbxReport.Name = "tbxReport"
        Me.tbxReport.Size = New System.Drawing.Size(498, 20)
        Me.tbxReport.TabIndex = 77
        '
        'btnTemplate
        '
        Me.btnTemplate.Location = New System.Drawing.Point(647, 29)
        Me.btnTemplate.Name = "btnTemplate"
        Me.btnTemplate.Size = New System.Drawing.Size(32, 20)
        Me.btnTemplate.TabIndex = 78
        Me.btnTemplate.Text = "..."
        Me.btnTemplate.UseVisualStyleBackColor = True
        '
        'btnBrowseReport
        '
        Me.btnBrowseReport.Location = New System.Drawing.Point(647, 55)
        Me.btnBrowseReport.Name = "btnBrowseReport"
        Me.btnBrowseReport.Size = New System.Drawing.Size(32, 20)
        Me.btnBrowseReport.TabIndex = 79
        Me.btnBrowseReport.Text = "..."
        Me.btnBrowseReport.UseVisualStyleBackColor = True
        '
        'gbxPosTags
        '
        Me.gbxPosTags.Controls.Add(Me.lblPositionSpectrum)
        Me.gbxPosTags.Controls.Add(Me.tbxPositionSpectrum)
        Me.gbxPosTags.Controls.Add(Me.lblPositionRMSValues)
        Me.gbxPosTags.Controls.Add(Me.tbxPositionRMSValues)
        Me.gbxPosTags.Controls.Add(Me.lblPositionDesc)
        Me.gbxPosTags.Controls.Add(Me.tbxPositionDesc)
        Me.gbxPosTags.Controls.Add(Me.lblPositionTable)
        Me.gbxPosTags.Controls.Add(Me.tbxPositionTable)
        Me.gbxPosTags.Controls.Add(Me.tbxCouplingFactor)
        Me.gbxPosTags.Controls.Add(Me.lblCouplingFactor)
        Me.gbxPosTags.Controls.Add(Me.tbxMeasDistance)
        Me.gbxPosTags.Controls.Add(Me.lblMeasDistance)
        Me.gbxPosTags.Controls.Add(Me.tbxMeasPositions)
        Me.gbxPosTags.Controls.Add(Me.lblMeasPositions)
        Me.gbxPosTags.Controls.Add(Me.tbxAmbHumidity)
        Me.gbxPosTags.Controls.Add(Me.lblAmbHumidity)
        Me.gbxPosTags.Controls.Add(Me.tbxAmbTemperature)
        Me.gbxPosTags.Controls.Add(Me.lblAmbTemperature)
        Me.gbxPosTags.Controls.Add(Me.tbxDescription)
        Me.gbxPosTags.Controls.Add(Me.lblDescription)
        Me.gbxPosTags.Controls.Add(Me.tbxMeasNo)
        Me.gbxPosTags.Controls.Add(Me.lblMeasNo)
        Me.gbxPosTags.Controls.Add(Me.lblOperator)
        Me.gbxPosTags.Controls.Add(Me.tbxOperator)
        Me.gbxPosTags.Controls.Add(Me.lblTestInstrument)
        Me.gbxPosTags.Controls.Add(Me.tbxDate)
        Me.gbxPosTags.Controls.Add(Me.tbxTestInstrument)
        Me.gbxPosTags.Controls.Add(Me.tbxComments_3)
        Me.gbxPosTags.Controls.Add(Me.lblOpConditions)
        Me.gbxPosTags.Controls.Add(Me.tbxComments_2)
        Me.gbxPosTags.Controls.Add(Me.tbxOpConditions_1)
        Me.gbxPosTags.Controls.Add(Me.tbxOpConditions_3)
        Me.gbxPosTags.Controls.Add(Me.lblComment)
        Me.gbxPosTags.Controls.Add(Me.tbxOpConditions_2)
        Me.gbxPosTags.Controls.Add(Me.tbxComments_1)
        Me.gbxPosTags.Controls.Add(Me.lblDate)
        Me.gbxPosTags.Controls.Add(Me.gbxMeasObject)
        Me.gbxPosTags.Controls.Add(Me.gbxApplicant)
        Me.gbxPosTags.Location = New System.Drawing.Point(6, 82)
        Me.gbxPosTags.Name = "gbxPosTags"
        Me.gbxPosTags.Size = New System.Drawing.Size(673, 457)
        Me.gbxPosTags.TabIndex = 80
        Me.gbxPosTags.TabStop = False
        Me.gbxPosTags.Text = "Position Tags"
        '
        'lblPositionSpectrum
        '
        Me.lblPositionSpectrum.Location = New System.Drawing.Point(349, 430)
        Me.lblPositionSpectrum.Name = "lblPositionSpectrum"
        Me.lblPositionSpectrum.Size = New System.Drawing.Size(136, 20)
        Me.lblPositionSpectrum.TabIndex = 96
        Me.lblPositionSpectrum.Text = "Positon Spectrums:"
        Me.lblPositionSpectrum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxPositionSpectrum
        '
        Me.tbxPositionSpectrum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxPositionSpectrum.Location = New System.Drawing.Point(489, 430)
        Me.tbxPositionSpectrum.Name = "tbxPositionSpectrum"
        Me.tbxPositionSpectrum.ReadOnly = True
        Me.tbxPositionSpectrum.Size = New System.Drawing.Size(168, 20)
        Me.tbxPositionSpectrum.TabIndex = 97
        '
        'lblPositionRMSValues
        '
        Me.lblPositionRMSValues.Location = New System.Drawing.Point(349, 406)
        Me.lblPositionRMSValues.Name = "lblPositionRMSValues"
        Me.lblPositionRMSValues.Size = New System.Drawing.Size(136, 20)
        Me.lblPositionRMSValues.TabIndex = 94
        Me.lblPositionRMSValues.Text = "Positon RMS Values:"
        Me.lblPositionRMSValues.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxPositionRMSValues
        '
        Me.tbxPositionRMSValues.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxPositionRMSValues.Location = New System.Drawing.Point(489, 406)
        Me.tbxPositionRMSValues.Name = "tbxPositionRMSValues"
        Me.tbxPositionRMSValues.ReadOnly = True
        Me.tbxPositionRMSValues.Size = New System.Drawing.Size(168, 20)
        Me.tbxPositionRMSValues.TabIndex = 95
        '
        'lblPositionDesc
        '
        Me.lblPositionDesc.Location = New System.Drawing.Point(349, 382)
        Me.lblPositionDesc.Name = "lblPositionDesc"
        Me.lblPositionDesc.Size = New System.Drawing.Size(136, 20)
        Me.lblPositionDesc.TabIndex = 92
        Me.lblPositionDesc.Text = "Positon Descriptions:"
        Me.lblPositionDesc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxPositionDesc
        '
        Me.tbxPositionDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxPositionDesc.Location = New System.Drawing.Point(489, 382)
        Me.tbxPositionDesc.Name = "tbxPositionDesc"
        Me.tbxPositionDesc.ReadOnly = True
        Me.tbxPositionDesc.Size = New System.Drawing.Size(168, 20)
        Me.tbxPositionDesc.TabIndex = 93
        '
        'lblPositionTable
        '
        Me.lblPositionTable.Location = New System.Drawing.Point(349, 357)
        Me.lblPositionTable.Name = "lblPositionTable"
        Me.lblPositionTable.Size = New System.Drawing.Size(136, 20)
        Me.lblPositionTable.TabIndex = 90
        Me.lblPositionTable.Text = "Positon Table:"
        Me.lblPositionTable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxPositionTable
        '
        Me.tbxPositionTable.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxPositionTable.Location = New System.Drawing.Point(489, 357)
        Me.tbxPositionTable.Name = "tbxPositionTable"
        Me.tbxPositionTable.ReadOnly = True
        Me.tbxPositionTable.Size = New System.Drawing.Size(168, 20)
        Me.tbxPositionTable.TabIndex = 91
        '
        'tbxCouplingFactor
        '
        Me.tbxCouplingFactor.Location = New System.Drawing.Point(489, 213)
        Me.tbxCouplingFactor.Name = "tbxCouplingFactor"
        Me.tbxCouplingFactor.ReadOnly = True
        Me.tbxCouplingFactor.Size = New System.Drawing.Size(168, 20)
        Me.tbxCouplingFactor.TabIndex = 89
        '
        'lblCouplingFactor
        '
        Me.lblCouplingFactor.Location = New System.Drawing.Point(349, 213)
        Me.lblCouplingFactor.Name = "lblCouplingFactor"
        Me.lblCouplingFactor.Size = New System.Drawing.Size(136, 20)
        Me.lblCouplingFactor.TabIndex = 88
        Me.lblCouplingFactor.Text = "Coupling Factor:"
        Me.lblCouplingFactor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasDistance
        '
        Me.tbxMeasDistance.Location = New System.Drawing.Point(489, 188)
        Me.tbxMeasDistance.Name = "tbxMeasDistance"
        Me.tbxMeasDistance.ReadOnly = True
        Me.tbxMeasDistance.Size = New System.Drawing.Size(168, 20)
        Me.tbxMeasDistance.TabIndex = 87
        '
        'lblMeasDistance
        '
        Me.lblMeasDistance.Location = New System.Drawing.Point(349, 188)
        Me.lblMeasDistance.Name = "lblMeasDistance"
        Me.lblMeasDistance.Size = New System.Drawing.Size(136, 20)
        Me.lblMeasDistance.TabIndex = 86
        Me.lblMeasDistance.Text = "Measuring Distance:"
        Me.lblMeasDistance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasPositions
        '
        Me.tbxMeasPositions.Location = New System.Drawing.Point(489, 163)
        Me.tbxMeasPositions.Name = "tbxMeasPositions"
        Me.tbxMeasPositions.ReadOnly = True
        Me.tbxMeasPositions.Size = New System.Drawing.Size(168, 20)
        Me.tbxMeasPositions.TabIndex = 85
        '
        'lblMeasPositions
        '
        Me.lblMeasPositions.Location = New System.Drawing.Point(349, 163)
        Me.lblMeasPositions.Name = "lblMeasPositions"
        Me.lblMeasPositions.Size = New System.Drawing.Size(136, 20)
        Me.lblMeasPositions.TabIndex = 84
        Me.lblMeasPositions.Text = "Measuring Positions:"
        Me.lblMeasPositions.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxAmbHumidity
        '
        Me.tbxAmbHumidity.Location = New System.Drawing.Point(489, 264)
        Me.tbxAmbHumidity.Name = "tbxAmbHumidity"
        Me.tbxAmbHumidity.ReadOnly = True
        Me.tbxAmbHumidity.Size = New System.Drawing.Size(168, 20)
        Me.tbxAmbHumidity.TabIndex = 83
        '
        'lblAmbHumidity
        '
        Me.lblAmbHumidity.Location = New System.Drawing.Point(349, 264)
        Me.lblAmbHumidity.Name = "lblAmbHumidity"
        Me.lblAmbHumidity.Size = New System.Drawing.Size(136, 20)
        Me.lblAmbHumidity.TabIndex = 82
        Me.lblAmbHumidity.Text = "Ambient Humidity:"
        Me.lblAmbHumidity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxAmbTemperature
        '
        Me.tbxAmbTemperature.Location = New System.Drawing.Point(489, 238)
        Me.tbxAmbTemperature.Name = "tbxAmbTemperature"
        Me.tbxAmbTemperature.ReadOnly = True
        Me.tbxAmbTemperature.Size = New System.Drawing.Size(168, 20)
        Me.tbxAmbTemperature.TabIndex = 81
        '
        'lblAmbTemperature
        '
        Me.lblAmbTemperature.Location = New System.Drawing.Point(349, 238)
        Me.lblAmbTemperature.Name = "lblAmbTemperature"
        Me.lblAmbTemperature.Size = New System.Drawing.Size(136, 20)
        Me.lblAmbTemperature.TabIndex = 80
        Me.lblAmbTemperature.Text = "Ambient Temperature:"
        Me.lblAmbTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxDescription
        '
        Me.tbxDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxDescription.Location = New System.Drawing.Point(161, 45)
        Me.tbxDescription.Name = "tbxDescription"
        Me.tbxDescription.ReadOnly = True
        Me.tbxDescription.Size = New System.Drawing.Size(168, 20)
        Me.tbxDescription.TabIndex = 79
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(6, 44)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(149, 20)
        Me.lblDescription.TabIndex = 78
        Me.lblDescription.Text = "Description:"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasNo
        '
        Me.tbxMeasNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxMeasNo.Location = New System.Drawing.Point(161, 19)
        Me.tbxMeasNo.Name = "tbxMeasNo"
        Me.tbxMeasNo.ReadOnly = True
        Me.tbxMeasNo.Size = New System.Drawing.Size(168, 20)
        Me.tbxMeasNo.TabIndex = 77
        '
        'lblMeasNo
        '
        Me.lblMeasNo.Location = New System.Drawing.Point(6, 19)
        Me.lblMeasNo.Name = "lblMeasNo"
        Me.lblMeasNo.Size = New System.Drawing.Size(149, 20)
        Me.lblMeasNo.TabIndex = 76
        Me.lblMeasNo.Text = "Test No:"
        Me.lblMeasNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbxApplicant
        '
        Me.gbxApplicant.Controls.Add(Me.tbxCountry)
        Me.gbxApplicant.Controls.Add(Me.lblCountry)
        Me.gbxApplicant.Controls.Add(Me.tbxCity)
        Me.gbxApplicant.Controls.Add(Me.lblCity)
        Me.gbxApplicant.Controls.Add(Me.tbxAdress)
        Me.gbxApplicant.Controls.Add(Me.lblAdress)
        Me.gbxApplicant.Controls.Add(Me.tbxDepartment)
        Me.gbxApplicant.Controls.Add(Me.lblDepartment)
        Me.gbxApplicant.Controls.Add(Me.tbxCompanyName)
        Me.gbxApplicant.Controls.Add(Me.lblCompanyName)
        Me.gbxApplicant.Location = New System.Drawing.Point(7, 74)
        Me.gbxApplicant.Name = "gbxApplicant"
        Me.gbxApplicant.Size = New System.Drawing.Size(331, 148)
        Me.gbxApplicant.TabIndex = 8
        Me.gbxApplicant.TabStop = False
        Me.gbxApplicant.Text = "Applicant"
        '
        'tbxCountry
        '
        Me.tbxCountry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxCountry.Location = New System.Drawing.Point(154, 118)
        Me.tbxCountry.Name = "tbxCountry"
        Me.tbxCountry.ReadOnly = True
        Me.tbxCountry.Size = New System.Drawing.Size(168, 20)
        Me.tbxCountry.TabIndex = 26
        '
        'lblCountry
        '
        Me.lblCountry.Location = New System.Drawing.Point(12, 118)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(136, 20)
        Me.lblCountry.TabIndex = 25
        Me.lblCountry.Text = "Country:"
        Me.lblCountry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxCity
        '
        Me.tbxCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxCity.Location = New System.Drawing.Point(154, 93)
        Me.tbxCity.Name = "tbxCity"
        Me.tbxCity.ReadOnly = True
        Me.tbxCity.Size = New System.Drawing.Size(168, 20)
        Me.tbxCity.TabIndex = 24
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(12, 93)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(136, 20)
        Me.lblCity.TabIndex = 23
        Me.lblCity.Text = "City:"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxAdress
        '
        Me.tbxAdress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxAdress.Location = New System.Drawing.Point(154, 68)
        Me.tbxAdress.Name = "tbxAdress"
        Me.tbxAdress.ReadOnly = True
        Me.tbxAdress.Size = New System.Drawing.Size(168, 20)
        Me.tbxAdress.TabIndex = 22
        '
        'lblAdress
        '
        Me.lblAdress.Location = New System.Drawing.Point(12, 68)
        Me.lblAdress.Name = "lblAdress"
        Me.lblAdress.Size = New System.Drawing.Size(136, 20)
        Me.lblAdress.TabIndex = 21
        Me.lblAdress.Text = "Adress:"
        Me.lblAdress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxDepartment
        '
        Me.tbxDepartment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxDepartment.Location = New System.Drawing.Point(154, 43)
        Me.tbxDepartment.Name = "tbxDepartment"
        Me.tbxDepartment.ReadOnly = True
        Me.tbxDepartment.Size = New System.Drawing.Size(168, 20)
        Me.tbxDepartment.TabIndex = 20
        '
        'lblDepartment
        '
        Me.lblDepartment.Location = New System.Drawing.Point(12, 43)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(136, 20)
        Me.lblDepartment.TabIndex = 19
        Me.lblDepartment.Text = "Department:"
        Me.lblDepartment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxCompanyName
        '
        Me.tbxCompanyName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbxCompanyName.Location = New System.Drawing.Point(154, 18)
        Me.tbxCompanyName.Name = "tbxCompanyName"
        Me.tbxCompanyName.ReadOnly = True
        Me.tbxCompanyName.Size = New System.Drawing.Size(168, 20)
        Me.tbxCompanyName.TabIndex = 18
        '
        'lblCompanyName
        '
        Me.lblCompanyName.Location = New System.Drawing.Point(12, 18)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(136, 20)
        Me.lblCompanyName.TabIndex = 17
        Me.lblCompanyName.Text = "Company Name:"
        Me.lblCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'frmMeasMFM3000IEC62233Report
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(689, 551)
        Me.ControlBox = False
        Me.Controls.Add(Me.gbxPosTags)
        Me.Controls.Add(Me.btnBrowseReport)
        Me.Controls.Add(Me.btnTemplate)
        Me.Controls.Add(Me.tbxReport)
        Me.Controls.Add(Me.tbxTemplate)
        Me.Controls.Add(Me.lblTemplateFile)
        Me.Controls.Add(Me.lblReportFile)
        Me.Controls.Add(Me.btnCreateReport)
        Me.Controls.Add(Me.btnClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Location = New System.Drawing.Point(125, 99)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMeasMFM3000IEC62233Report"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create Measurement Report"
        Me.TopMost = True
        Me.gbxMeasObject.ResumeLayout(False)
        Me.gbxMeasObject.PerformLayout()
        Me.gbxPosTags.ResumeLayout(False)
        Me.gbxPosTags.PerformLayout()
        Me.gbxApplicant.ResumeLayout(False)
        Me.gbxApplicant.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
#End Region
    Private components As System.ComponentModel.IContainer
    Friend ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents gbxMeasObject As System.Windows.Forms.GroupBox
    Friend WithEvents tbxMeasObjectBrand As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectBrand As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectSerialNo As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectSerialNo As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectModel As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectModel As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectType As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectType As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectComment As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectComment As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectElData As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectElData As System.Windows.Forms.Label
    Friend WithEvents tbxOperator As System.Windows.Forms.TextBox
    Friend WithEvents lblOperator As System.Windows.Forms.Label
    Friend WithEvents tbxTestInstrument As System.Windows.Forms.TextBox
    Friend WithEvents lblTestInstrument As System.Windows.Forms.Label
    Friend WithEvents tbxOpConditions_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblOpConditions As System.Windows.Forms.Label
    Friend WithEvents tbxComments_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnCreateReport As System.Windows.Forms.Button
    Private WithEvents lblDate As System.Windows.Forms.Label
    Private WithEvents tbxOpConditions_2 As System.Windows.Forms.TextBox
    Private WithEvents tbxOpConditions_3 As System.Windows.Forms.TextBox
    Private WithEvents tbxComments_2 As System.Windows.Forms.TextBox
    Private WithEvents tbxComments_3 As System.Windows.Forms.TextBox
    Friend WithEvents tbxDate As System.Windows.Forms.TextBox
    Friend WithEvents lblReportFile As System.Windows.Forms.Label
    Friend WithEvents lblTemplateFile As System.Windows.Forms.Label
    Friend WithEvents tbxTemplate As System.Windows.Forms.TextBox
    Friend WithEvents tbxReport As System.Windows.Forms.TextBox
    Friend WithEvents btnTemplate As System.Windows.Forms.Button
    Friend WithEvents btnBrowseReport As System.Windows.Forms.Button
    Friend WithEvents gbxPosTags As System.Windows.Forms.GroupBox
    Friend WithEvents gbxApplicant As System.Windows.Forms.GroupBox
    Friend WithEvents tbxCountry As System.Windows.Forms.TextBox
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents tbxCity As System.Windows.Forms.TextBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents tbxAdress As System.Windows.Forms.TextBox
    Friend WithEvents lblAdress As System.Windows.Forms.Label
    Friend WithEvents tbxDepartment As System.Windows.Forms.TextBox
    Friend WithEvents lblDepartment As System.Windows.Forms.Label
    Friend WithEvents tbxCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tbxMeasNo As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasNo As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents tbxDescription As System.Windows.Forms.TextBox
    Friend WithEvents tbxCouplingFactor As System.Windows.Forms.TextBox
    Friend WithEvents lblCouplingFactor As System.Windows.Forms.Label
    Friend WithEvents tbxMeasDistance As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasDistance As System.Windows.Forms.Label
    Friend WithEvents tbxMeasPositions As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasPositions As System.Windows.Forms.Label
    Friend WithEvents tbxAmbHumidity As System.Windows.Forms.TextBox
    Friend WithEvents lblAmbHumidity As System.Windows.Forms.Label
    Friend WithEvents tbxAmbTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblAmbTemperature As System.Windows.Forms.Label
    Friend WithEvents lblPositionTable As System.Windows.Forms.Label
    Friend WithEvents tbxPositionTable As System.Windows.Forms.TextBox
    Friend WithEvents lblPositionSpectrum As System.Windows.Forms.Label
    Friend WithEvents tbxPositionSpectrum As System.Windows.Forms.TextBox
    Friend WithEvents lblPositionRMSValues As System.Windows.Forms.Label
    Friend WithEvents tbxPositionRMSValues As System.Windows.Forms.TextBox
    Friend WithEvents lblPositionDesc As System.Windows.Forms.Label
    Friend WithEvents tbxPositionDesc As System.Windows.Forms.TextBox
End Class
