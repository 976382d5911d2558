<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeasTCOTestReport
#Region "Windows Form Designer generated code "
    Friend WithEvents lblReportFile As System.Windows.Forms.Label
    Friend WithEvents lblTemplateFile As System.Windows.Forms.Label
    Friend WithEvents tbxTemplate As System.Windows.Forms.TextBox
    Friend WithEvents tbxReport As System.Windows.Forms.TextBox
    Friend WithEvents btnTemplate As System.Windows.Forms.Button
    Friend WithEvents btnBrowseReport As System.Windows.Forms.Button
    Friend WithEvents gbxPosTags As System.Windows.Forms.GroupBox
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TabControlReport As System.Windows.Forms.TabControl
    Friend WithEvents TabPageGeneral As System.Windows.Forms.TabPage
    Friend WithEvents TabPageMF As System.Windows.Forms.TabPage
    Friend WithEvents TabPageEF As System.Windows.Forms.TabPage
    Friend WithEvents tbxDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents tbxMeasNo As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasNo As System.Windows.Forms.Label
    Friend WithEvents lblOperator As System.Windows.Forms.Label
    Friend WithEvents tbxOperator As System.Windows.Forms.TextBox
    Friend WithEvents lblTestInstrument As System.Windows.Forms.Label
    Friend WithEvents tbxDate As System.Windows.Forms.TextBox
    Friend WithEvents tbxTestInstrument_1 As System.Windows.Forms.TextBox
    Private WithEvents tbxComments_3 As System.Windows.Forms.TextBox
    Friend WithEvents lblOpConditions As System.Windows.Forms.Label
    Private WithEvents tbxComments_2 As System.Windows.Forms.TextBox
    Friend WithEvents tbxOpConditions_1 As System.Windows.Forms.TextBox
    Private WithEvents tbxOpConditions_3 As System.Windows.Forms.TextBox
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Private WithEvents tbxOpConditions_2 As System.Windows.Forms.TextBox
    Friend WithEvents tbxComments_1 As System.Windows.Forms.TextBox
    Private WithEvents tbxTestInstrument_2 As System.Windows.Forms.TextBox
    Private WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents gbxMeasObject As System.Windows.Forms.GroupBox
    Friend WithEvents tbxMeasObjectComment As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectComment As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectElData As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectElData As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectSerialNo As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectSerialNo As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectModel As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectModel As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectType As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectType As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectBrand As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectBrand As System.Windows.Forms.Label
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
    Friend WithEvents tbxSpectrumBGB2 As System.Windows.Forms.TextBox
    Friend WithEvents lblSpectrumBGB2 As System.Windows.Forms.Label
    Friend WithEvents tbxSpectrumB2 As System.Windows.Forms.TextBox
    Friend WithEvents lblSpectrumB2 As System.Windows.Forms.Label
    Friend WithEvents tbxSpectrumBGB1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSpectrumBGB1 As System.Windows.Forms.Label
    Friend WithEvents tbxSpectrumB1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSpectrumB1 As System.Windows.Forms.Label
    Friend WithEvents tbxMFMTable As System.Windows.Forms.TextBox
    Friend WithEvents lblMFMTable As System.Windows.Forms.Label
    Friend WithEvents tbxMFMBG500B2 As System.Windows.Forms.TextBox
    Friend WithEvents lblMFMBG500B2 As System.Windows.Forms.Label
    Friend WithEvents tbxMFMBG500B1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMFMBG500B1 As System.Windows.Forms.Label
    Friend WithEvents tbxMFM500B2 As System.Windows.Forms.TextBox
    Friend WithEvents lblMFM500B2 As System.Windows.Forms.Label
    Friend WithEvents tbxMFM500B1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMFM500B1 As System.Windows.Forms.Label
    Friend WithEvents tbxMFMBG300B1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMFMBG300B1 As System.Windows.Forms.Label
    Friend WithEvents tbxMFM300B1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMFM300B1 As System.Windows.Forms.Label
    Friend WithEvents tbxEFMTable As System.Windows.Forms.TextBox
    Friend WithEvents lblEFMTable As System.Windows.Forms.Label
    Friend WithEvents tbxEFMBG500B2 As System.Windows.Forms.TextBox
    Friend WithEvents lblEFMBG500B2 As System.Windows.Forms.Label
    Friend WithEvents tbxEFMBG500B1 As System.Windows.Forms.TextBox
    Friend WithEvents lblEFMBG500B1 As System.Windows.Forms.Label
    Friend WithEvents tbxEFM500B2 As System.Windows.Forms.TextBox
    Friend WithEvents lblEFM500B2 As System.Windows.Forms.Label
    Friend WithEvents tbxEFM500B1 As System.Windows.Forms.TextBox
    Friend WithEvents lblEFM500B1 As System.Windows.Forms.Label
    Friend WithEvents tbxEFMBG300B2 As System.Windows.Forms.TextBox
    Friend WithEvents lblEFMBG300B2 As System.Windows.Forms.Label
    Friend WithEvents tbxEFMBG300B1 As System.Windows.Forms.TextBox
    Friend WithEvents lblEFMBG300B1 As System.Windows.Forms.Label
    Friend WithEvents tbxEFM300B2 As System.Windows.Forms.TextBox
    Friend WithEvents lblEFM300B2 As System.Windows.Forms.Label
    Friend WithEvents tbxEFM300B1 As System.Windows.Forms.TextBox
    Friend WithEvents lblEFM300B1 As System.Windows.Forms.Label
    Friend WithEvents TabPageEP As System.Windows.Forms.TabPage
	Friend WithEvents tbxEPTable As System.Windows.Forms.TextBox
	Friend WithEvents lblEPTable As System.Windows.Forms.Label
	Friend WithEvents tbxEPTime As System.Windows.Forms.TextBox
	Friend WithEvents lblEPTime As System.Windows.Forms.Label
	Friend WithEvents tbxEPVoltage As System.Windows.Forms.TextBox
	Friend WithEvents lblEPVoltage As System.Windows.Forms.Label
	Friend WithEvents tbxEPGraph As System.Windows.Forms.TextBox
	Friend WithEvents lblEPGraph As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Friend WithEvents btnCreateReport As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnCreateReport = New System.Windows.Forms.Button
        Me.lblReportFile = New System.Windows.Forms.Label
        Me.lblTemplateFile = New System.Windows.Forms.Label
        Me.tbxTemplate = New System.Windows.Forms.TextBox
        Me.tbxReport = New System.Windows.Forms.TextBox
        Me.btnTemplate = New System.Windows.Forms.Button
        Me.btnBrowseReport = New System.Windows.Forms.Button
        Me.gbxPosTags = New System.Windows.Forms.GroupBox
        Me.TabControlReport = New System.Windows.Forms.TabControl
        Me.TabPageGeneral = New System.Windows.Forms.TabPage
        Me.tbxDescription = New System.Windows.Forms.TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.tbxMeasNo = New System.Windows.Forms.TextBox
        Me.lblMeasNo = New System.Windows.Forms.Label
        Me.lblOperator = New System.Windows.Forms.Label
        Me.tbxOperator = New System.Windows.Forms.TextBox
        Me.lblTestInstrument = New System.Windows.Forms.Label
        Me.tbxDate = New System.Windows.Forms.TextBox
        Me.tbxTestInstrument_1 = New System.Windows.Forms.TextBox
        Me.tbxComments_3 = New System.Windows.Forms.TextBox
        Me.lblOpConditions = New System.Windows.Forms.Label
        Me.tbxComments_2 = New System.Windows.Forms.TextBox
        Me.tbxOpConditions_1 = New System.Windows.Forms.TextBox
        Me.tbxOpConditions_3 = New System.Windows.Forms.TextBox
        Me.lblComment = New System.Windows.Forms.Label
        Me.tbxOpConditions_2 = New System.Windows.Forms.TextBox
        Me.tbxComments_1 = New System.Windows.Forms.TextBox
        Me.tbxTestInstrument_2 = New System.Windows.Forms.TextBox
        Me.lblDate = New System.Windows.Forms.Label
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
        Me.TabPageMF = New System.Windows.Forms.TabPage
        Me.tbxSpectrumBGB2 = New System.Windows.Forms.TextBox
        Me.lblSpectrumBGB2 = New System.Windows.Forms.Label
        Me.tbxSpectrumB2 = New System.Windows.Forms.TextBox
        Me.lblSpectrumB2 = New System.Windows.Forms.Label
        Me.tbxSpectrumBGB1 = New System.Windows.Forms.TextBox
        Me.lblSpectrumBGB1 = New System.Windows.Forms.Label
        Me.tbxSpectrumB1 = New System.Windows.Forms.TextBox
        Me.lblSpectrumB1 = New System.Windows.Forms.Label
        Me.tbxMFMTable = New System.Windows.Forms.TextBox
        Me.lblMFMTable = New System.Windows.Forms.Label
        Me.tbxMFMBG500B2 = New System.Windows.Forms.TextBox
        Me.lblMFMBG500B2 = New System.Windows.Forms.Label
        Me.tbxMFMBG500B1 = New System.Windows.Forms.TextBox
        Me.lblMFMBG500B1 = New System.Windows.Forms.Label
        Me.tbxMFM500B2 = New System.Windows.Forms.TextBox
        Me.lblMFM500B2 = New System.Windows.Forms.Label
        Me.tbxMFM500B1 = New System.Windows.Forms.TextBox
        Me.lblMFM500B1 = New System.Windows.Forms.Label
        Me.tbxMFMBG300B1 = New System.Windows.Forms.TextBox
        Me.lblMFMBG300B1 = New System.Windows.Forms.Label
        Me.tbxMFM300B1 = New System.Windows.Forms.TextBox
        Me.lblMFM300B1 = New System.Windows.Forms.Label
        Me.TabPageEF = New System.Windows.Forms.TabPage
        Me.tbxEFMTable = New System.Windows.Forms.TextBox
        Me.lblEFMTable = New System.Windows.Forms.Label
        Me.tbxEFMBG500B2 = New System.Windows.Forms.TextBox
        Me.lblEFMBG500B2 = New System.Windows.Forms.Label
        Me.tbxEFMBG500B1 = New System.Windows.Forms.TextBox
        Me.lblEFMBG500B1 = New System.Windows.Forms.Label
        Me.tbxEFM500B2 = New System.Windows.Forms.TextBox
        Me.lblEFM500B2 = New System.Windows.Forms.Label
        Me.tbxEFM500B1 = New System.Windows.Forms.TextBox
        Me.lblEFM500B1 = New System.Windows.Forms.Label
        Me.tbxEFMBG300B2 = New System.Windows.Forms.TextBox
        Me.lblEFMBG300B2 = New System.Windows.Forms.Label
        Me.tbxEFMBG300B1 = New System.Windows.Forms.TextBox
        Me.lblEFMBG300B1 = New System.Windows.Forms.Label
        Me.tbxEFM300B2 = New System.Windows.Forms.TextBox
        Me.lblEFM300B2 = New System.Windows.Forms.Label
        Me.tbxEFM300B1 = New System.Windows.Forms.TextBox
        Me.lblEFM300B1 = New System.Windows.Forms.Label
        Me.TabPageEP = New System.Windows.Forms.TabPage
		Me.tbxEPTime = New System.Windows.Forms.TextBox
		Me.lblEPTime = New System.Windows.Forms.Label
		Me.tbxEPVoltage = New System.Windows.Forms.TextBox
		Me.lblEPVoltage = New System.Windows.Forms.Label
		Me.tbxEPGraph = New System.Windows.Forms.TextBox
		Me.lblEPGraph = New System.Windows.Forms.Label
		Me.tbxEPTable = New System.Windows.Forms.TextBox
		Me.lblEPTable = New System.Windows.Forms.Label
		Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
		Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
		Me.gbxPosTags.SuspendLayout()
		Me.TabControlReport.SuspendLayout()
		Me.TabPageGeneral.SuspendLayout()
		Me.gbxMeasObject.SuspendLayout()
		Me.gbxApplicant.SuspendLayout()
		Me.TabPageMF.SuspendLayout()
		Me.TabPageEF.SuspendLayout()
		Me.TabPageEP.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnClose
		'
		Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
		Me.btnClose.BackColor = System.Drawing.SystemColors.Control
		Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnClose.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnClose.Location = New System.Drawing.Point(803, 3)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnClose.Size = New System.Drawing.Size(69, 21)
		Me.btnClose.TabIndex = 4
		Me.btnClose.Text = "Close"
		Me.btnClose.UseVisualStyleBackColor = False
		'
		'btnCreateReport
		'
		Me.btnCreateReport.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
		Me.btnCreateReport.BackColor = System.Drawing.SystemColors.Control
		Me.btnCreateReport.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnCreateReport.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCreateReport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCreateReport.Location = New System.Drawing.Point(690, 3)
		Me.btnCreateReport.Name = "btnCreateReport"
		Me.btnCreateReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCreateReport.Size = New System.Drawing.Size(109, 21)
		Me.btnCreateReport.TabIndex = 54
		Me.btnCreateReport.Text = "Create Report"
		Me.btnCreateReport.UseVisualStyleBackColor = False
		'
		'lblReportFile
		'
		Me.lblReportFile.Location = New System.Drawing.Point(9, 37)
		Me.lblReportFile.Name = "lblReportFile"
		Me.lblReportFile.Size = New System.Drawing.Size(136, 20)
		Me.lblReportFile.TabIndex = 74
		Me.lblReportFile.Text = "Report File:"
		Me.lblReportFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblTemplateFile
		'
		Me.lblTemplateFile.Location = New System.Drawing.Point(9, 12)
		Me.lblTemplateFile.Name = "lblTemplateFile"
		Me.lblTemplateFile.Size = New System.Drawing.Size(136, 20)
		Me.lblTemplateFile.TabIndex = 75
		Me.lblTemplateFile.Text = "Template File:"
		Me.lblTemplateFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxTemplate
		'
		Me.tbxTemplate.Enabled = False
		Me.tbxTemplate.Location = New System.Drawing.Point(147, 12)
		Me.tbxTemplate.Name = "tbxTemplate"
		Me.tbxTemplate.Size = New System.Drawing.Size(498, 20)
		Me.tbxTemplate.TabIndex = 76
		'
		'tbxReport
		'
		Me.tbxReport.Enabled = False
		Me.tbxReport.Location = New System.Drawing.Point(147, 37)
		Me.tbxReport.Name = "tbxReport"
		Me.tbxReport.Size = New System.Drawing.Size(498, 20)
		Me.tbxReport.TabIndex = 77
		'
		'btnTemplate
		'
		Me.btnTemplate.Location = New System.Drawing.Point(652, 12)
		Me.btnTemplate.Name = "btnTemplate"
		Me.btnTemplate.Size = New System.Drawing.Size(32, 20)
		Me.btnTemplate.TabIndex = 78
		Me.btnTemplate.Text = "..."
		Me.btnTemplate.UseVisualStyleBackColor = True
		'
		'btnBrowseReport
		'
		Me.btnBrowseReport.Location = New System.Drawing.Point(652, 38)
		Me.btnBrowseReport.Name = "btnBrowseReport"
		Me.btnBrowseReport.Size = New System.Drawing.Size(32, 20)
		Me.btnBrowseReport.TabIndex = 79
		Me.btnBrowseReport.Text = "..."
		Me.btnBrowseReport.UseVisualStyleBackColor = True
		'
		'gbxPosTags
		'
		Me.gbxPosTags.Controls.Add(Me.TabControlReport)
		Me.gbxPosTags.Location = New System.Drawing.Point(6, 62)
		Me.gbxPosTags.Name = "gbxPosTags"
		Me.gbxPosTags.Size = New System.Drawing.Size(711, 404)
		Me.gbxPosTags.TabIndex = 80
		Me.gbxPosTags.TabStop = False
		Me.gbxPosTags.Text = "Position Tags"
		'
		'TabControlReport
		'
		Me.TabControlReport.Controls.Add(Me.TabPageGeneral)
		Me.TabControlReport.Controls.Add(Me.TabPageMF)
		Me.TabControlReport.Controls.Add(Me.TabPageEF)
		Me.TabControlReport.Controls.Add(Me.TabPageEP)
		Me.TabControlReport.Location = New System.Drawing.Point(6, 19)
		Me.TabControlReport.Name = "TabControlReport"
		Me.TabControlReport.SelectedIndex = 0
		Me.TabControlReport.Size = New System.Drawing.Size(694, 375)
		Me.TabControlReport.TabIndex = 0
		'
		'TabPageGeneral
		'
		Me.TabPageGeneral.Controls.Add(Me.tbxDescription)
		Me.TabPageGeneral.Controls.Add(Me.lblDescription)
		Me.TabPageGeneral.Controls.Add(Me.tbxMeasNo)
		Me.TabPageGeneral.Controls.Add(Me.lblMeasNo)
		Me.TabPageGeneral.Controls.Add(Me.lblOperator)
		Me.TabPageGeneral.Controls.Add(Me.tbxOperator)
		Me.TabPageGeneral.Controls.Add(Me.lblTestInstrument)
		Me.TabPageGeneral.Controls.Add(Me.tbxDate)
		Me.TabPageGeneral.Controls.Add(Me.tbxTestInstrument_1)
		Me.TabPageGeneral.Controls.Add(Me.tbxComments_3)
		Me.TabPageGeneral.Controls.Add(Me.lblOpConditions)
		Me.TabPageGeneral.Controls.Add(Me.tbxComments_2)
		Me.TabPageGeneral.Controls.Add(Me.tbxOpConditions_1)
		Me.TabPageGeneral.Controls.Add(Me.tbxOpConditions_3)
		Me.TabPageGeneral.Controls.Add(Me.lblComment)
		Me.TabPageGeneral.Controls.Add(Me.tbxOpConditions_2)
		Me.TabPageGeneral.Controls.Add(Me.tbxComments_1)
		Me.TabPageGeneral.Controls.Add(Me.tbxTestInstrument_2)
		Me.TabPageGeneral.Controls.Add(Me.lblDate)
		Me.TabPageGeneral.Controls.Add(Me.gbxMeasObject)
		Me.TabPageGeneral.Controls.Add(Me.gbxApplicant)
		Me.TabPageGeneral.Location = New System.Drawing.Point(4, 23)
		Me.TabPageGeneral.Name = "TabPageGeneral"
		Me.TabPageGeneral.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPageGeneral.Size = New System.Drawing.Size(686, 348)
		Me.TabPageGeneral.TabIndex = 0
		Me.TabPageGeneral.Text = "General"
		Me.TabPageGeneral.UseVisualStyleBackColor = True
		'
		'tbxDescription
		'
		Me.tbxDescription.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxDescription.Location = New System.Drawing.Point(161, 46)
		Me.tbxDescription.Name = "tbxDescription"
		Me.tbxDescription.ReadOnly = True
		Me.tbxDescription.Size = New System.Drawing.Size(168, 20)
		Me.tbxDescription.TabIndex = 100
		'
		'lblDescription
		'
		Me.lblDescription.Location = New System.Drawing.Point(6, 45)
		Me.lblDescription.Name = "lblDescription"
		Me.lblDescription.Size = New System.Drawing.Size(149, 20)
		Me.lblDescription.TabIndex = 99
		Me.lblDescription.Text = "Description:"
		Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMeasNo
		'
		Me.tbxMeasNo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxMeasNo.Location = New System.Drawing.Point(161, 20)
		Me.tbxMeasNo.Name = "tbxMeasNo"
		Me.tbxMeasNo.ReadOnly = True
		Me.tbxMeasNo.Size = New System.Drawing.Size(168, 20)
		Me.tbxMeasNo.TabIndex = 98
		'
		'lblMeasNo
		'
		Me.lblMeasNo.Location = New System.Drawing.Point(6, 20)
		Me.lblMeasNo.Name = "lblMeasNo"
		Me.lblMeasNo.Size = New System.Drawing.Size(149, 20)
		Me.lblMeasNo.TabIndex = 97
		Me.lblMeasNo.Text = "Test No:"
		Me.lblMeasNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblOperator
		'
		Me.lblOperator.Location = New System.Drawing.Point(6, 68)
		Me.lblOperator.Name = "lblOperator"
		Me.lblOperator.Size = New System.Drawing.Size(149, 20)
		Me.lblOperator.TabIndex = 82
		Me.lblOperator.Text = "Operator:"
		Me.lblOperator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxOperator
		'
		Me.tbxOperator.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxOperator.Location = New System.Drawing.Point(161, 74)
		Me.tbxOperator.Name = "tbxOperator"
		Me.tbxOperator.ReadOnly = True
		Me.tbxOperator.Size = New System.Drawing.Size(168, 20)
		Me.tbxOperator.TabIndex = 83
		'
		'lblTestInstrument
		'
		Me.lblTestInstrument.Location = New System.Drawing.Point(6, 119)
		Me.lblTestInstrument.Name = "lblTestInstrument"
		Me.lblTestInstrument.Size = New System.Drawing.Size(149, 20)
		Me.lblTestInstrument.TabIndex = 84
		Me.lblTestInstrument.Text = "Test instruments:"
		Me.lblTestInstrument.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxDate
		'
		Me.tbxDate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxDate.Location = New System.Drawing.Point(161, 99)
		Me.tbxDate.Name = "tbxDate"
		Me.tbxDate.ReadOnly = True
		Me.tbxDate.Size = New System.Drawing.Size(168, 20)
		Me.tbxDate.TabIndex = 96
		'
		'tbxTestInstrument_1
		'
		Me.tbxTestInstrument_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxTestInstrument_1.Location = New System.Drawing.Point(161, 125)
		Me.tbxTestInstrument_1.Name = "tbxTestInstrument_1"
		Me.tbxTestInstrument_1.ReadOnly = True
		Me.tbxTestInstrument_1.Size = New System.Drawing.Size(168, 20)
		Me.tbxTestInstrument_1.TabIndex = 85
		'
		'tbxComments_3
		'
		Me.tbxComments_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxComments_3.Location = New System.Drawing.Point(161, 284)
		Me.tbxComments_3.Name = "tbxComments_3"
		Me.tbxComments_3.ReadOnly = True
		Me.tbxComments_3.Size = New System.Drawing.Size(168, 20)
		Me.tbxComments_3.TabIndex = 95
		'
		'lblOpConditions
		'
		Me.lblOpConditions.AccessibleRole = System.Windows.Forms.AccessibleRole.None
		Me.lblOpConditions.Location = New System.Drawing.Point(6, 166)
		Me.lblOpConditions.Name = "lblOpConditions"
		Me.lblOpConditions.Size = New System.Drawing.Size(149, 20)
		Me.lblOpConditions.TabIndex = 86
		Me.lblOpConditions.Text = "Operating conditions:"
		Me.lblOpConditions.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxComments_2
		'
		Me.tbxComments_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxComments_2.Location = New System.Drawing.Point(161, 263)
		Me.tbxComments_2.Name = "tbxComments_2"
		Me.tbxComments_2.ReadOnly = True
		Me.tbxComments_2.Size = New System.Drawing.Size(168, 20)
		Me.tbxComments_2.TabIndex = 94
		'
		'tbxOpConditions_1
		'
		Me.tbxOpConditions_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxOpConditions_1.Location = New System.Drawing.Point(161, 172)
		Me.tbxOpConditions_1.Name = "tbxOpConditions_1"
		Me.tbxOpConditions_1.ReadOnly = True
		Me.tbxOpConditions_1.Size = New System.Drawing.Size(168, 20)
		Me.tbxOpConditions_1.TabIndex = 87
		'
		'tbxOpConditions_3
		'
		Me.tbxOpConditions_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxOpConditions_3.Location = New System.Drawing.Point(161, 214)
		Me.tbxOpConditions_3.Name = "tbxOpConditions_3"
		Me.tbxOpConditions_3.ReadOnly = True
		Me.tbxOpConditions_3.Size = New System.Drawing.Size(168, 20)
		Me.tbxOpConditions_3.TabIndex = 93
		'
		'lblComment
		'
		Me.lblComment.Location = New System.Drawing.Point(6, 242)
		Me.lblComment.Name = "lblComment"
		Me.lblComment.Size = New System.Drawing.Size(149, 20)
		Me.lblComment.TabIndex = 88
		Me.lblComment.Text = "Comments:"
		Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxOpConditions_2
		'
		Me.tbxOpConditions_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxOpConditions_2.Location = New System.Drawing.Point(161, 193)
		Me.tbxOpConditions_2.Name = "tbxOpConditions_2"
		Me.tbxOpConditions_2.ReadOnly = True
		Me.tbxOpConditions_2.Size = New System.Drawing.Size(168, 20)
		Me.tbxOpConditions_2.TabIndex = 92
		'
		'tbxComments_1
		'
		Me.tbxComments_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxComments_1.Location = New System.Drawing.Point(161, 242)
		Me.tbxComments_1.Name = "tbxComments_1"
		Me.tbxComments_1.ReadOnly = True
		Me.tbxComments_1.Size = New System.Drawing.Size(168, 20)
		Me.tbxComments_1.TabIndex = 89
		'
		'tbxTestInstrument_2
		'
		Me.tbxTestInstrument_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxTestInstrument_2.Location = New System.Drawing.Point(161, 146)
		Me.tbxTestInstrument_2.Name = "tbxTestInstrument_2"
		Me.tbxTestInstrument_2.ReadOnly = True
		Me.tbxTestInstrument_2.Size = New System.Drawing.Size(168, 20)
		Me.tbxTestInstrument_2.TabIndex = 91
		'
		'lblDate
		'
		Me.lblDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDate.Location = New System.Drawing.Point(6, 93)
		Me.lblDate.Name = "lblDate"
		Me.lblDate.Size = New System.Drawing.Size(149, 20)
		Me.lblDate.TabIndex = 90
		Me.lblDate.Text = "Date:"
		Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
		Me.gbxMeasObject.Location = New System.Drawing.Point(345, 166)
		Me.gbxMeasObject.Name = "gbxMeasObject"
		Me.gbxMeasObject.Size = New System.Drawing.Size(331, 172)
		Me.gbxMeasObject.TabIndex = 81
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
		Me.gbxApplicant.Location = New System.Drawing.Point(345, 12)
		Me.gbxApplicant.Name = "gbxApplicant"
		Me.gbxApplicant.Size = New System.Drawing.Size(331, 148)
		Me.gbxApplicant.TabIndex = 80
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
		'TabPageMF
		'
		Me.TabPageMF.Controls.Add(Me.tbxSpectrumBGB2)
		Me.TabPageMF.Controls.Add(Me.lblSpectrumBGB2)
		Me.TabPageMF.Controls.Add(Me.tbxSpectrumB2)
		Me.TabPageMF.Controls.Add(Me.lblSpectrumB2)
		Me.TabPageMF.Controls.Add(Me.tbxSpectrumBGB1)
		Me.TabPageMF.Controls.Add(Me.lblSpectrumBGB1)
		Me.TabPageMF.Controls.Add(Me.tbxSpectrumB1)
		Me.TabPageMF.Controls.Add(Me.lblSpectrumB1)
		Me.TabPageMF.Controls.Add(Me.tbxMFMTable)
		Me.TabPageMF.Controls.Add(Me.lblMFMTable)
		Me.TabPageMF.Controls.Add(Me.tbxMFMBG500B2)
		Me.TabPageMF.Controls.Add(Me.lblMFMBG500B2)
		Me.TabPageMF.Controls.Add(Me.tbxMFMBG500B1)
		Me.TabPageMF.Controls.Add(Me.lblMFMBG500B1)
		Me.TabPageMF.Controls.Add(Me.tbxMFM500B2)
		Me.TabPageMF.Controls.Add(Me.lblMFM500B2)
		Me.TabPageMF.Controls.Add(Me.tbxMFM500B1)
		Me.TabPageMF.Controls.Add(Me.lblMFM500B1)
		Me.TabPageMF.Controls.Add(Me.tbxMFMBG300B1)
		Me.TabPageMF.Controls.Add(Me.lblMFMBG300B1)
		Me.TabPageMF.Controls.Add(Me.tbxMFM300B1)
		Me.TabPageMF.Controls.Add(Me.lblMFM300B1)
		Me.TabPageMF.Location = New System.Drawing.Point(4, 23)
		Me.TabPageMF.Name = "TabPageMF"
		Me.TabPageMF.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPageMF.Size = New System.Drawing.Size(686, 348)
		Me.TabPageMF.TabIndex = 1
		Me.TabPageMF.Text = "Magnetic Fields"
		Me.TabPageMF.UseVisualStyleBackColor = True
		'
		'tbxSpectrumBGB2
		'
		Me.tbxSpectrumBGB2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxSpectrumBGB2.Location = New System.Drawing.Point(149, 258)
		Me.tbxSpectrumBGB2.Name = "tbxSpectrumBGB2"
		Me.tbxSpectrumBGB2.ReadOnly = True
		Me.tbxSpectrumBGB2.Size = New System.Drawing.Size(164, 20)
		Me.tbxSpectrumBGB2.TabIndex = 69
		'
		'lblSpectrumBGB2
		'
		Me.lblSpectrumBGB2.Location = New System.Drawing.Point(6, 258)
		Me.lblSpectrumBGB2.Name = "lblSpectrumBGB2"
		Me.lblSpectrumBGB2.Size = New System.Drawing.Size(137, 20)
		Me.lblSpectrumBGB2.TabIndex = 68
		Me.lblSpectrumBGB2.Text = "Spectrum Backgr B2:"
		Me.lblSpectrumBGB2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxSpectrumB2
		'
		Me.tbxSpectrumB2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxSpectrumB2.Location = New System.Drawing.Point(149, 233)
		Me.tbxSpectrumB2.Name = "tbxSpectrumB2"
		Me.tbxSpectrumB2.ReadOnly = True
		Me.tbxSpectrumB2.Size = New System.Drawing.Size(164, 20)
		Me.tbxSpectrumB2.TabIndex = 67
		'
		'lblSpectrumB2
		'
		Me.lblSpectrumB2.Location = New System.Drawing.Point(6, 233)
		Me.lblSpectrumB2.Name = "lblSpectrumB2"
		Me.lblSpectrumB2.Size = New System.Drawing.Size(137, 20)
		Me.lblSpectrumB2.TabIndex = 66
		Me.lblSpectrumB2.Text = "Spectrum Band 2:"
		Me.lblSpectrumB2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxSpectrumBGB1
		'
		Me.tbxSpectrumBGB1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxSpectrumBGB1.Location = New System.Drawing.Point(149, 208)
		Me.tbxSpectrumBGB1.Name = "tbxSpectrumBGB1"
		Me.tbxSpectrumBGB1.ReadOnly = True
		Me.tbxSpectrumBGB1.Size = New System.Drawing.Size(164, 20)
		Me.tbxSpectrumBGB1.TabIndex = 65
		'
		'lblSpectrumBGB1
		'
		Me.lblSpectrumBGB1.Location = New System.Drawing.Point(6, 208)
		Me.lblSpectrumBGB1.Name = "lblSpectrumBGB1"
		Me.lblSpectrumBGB1.Size = New System.Drawing.Size(137, 20)
		Me.lblSpectrumBGB1.TabIndex = 64
		Me.lblSpectrumBGB1.Text = "Spectrum Backgr B1:"
		Me.lblSpectrumBGB1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxSpectrumB1
		'
		Me.tbxSpectrumB1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxSpectrumB1.Location = New System.Drawing.Point(149, 183)
		Me.tbxSpectrumB1.Name = "tbxSpectrumB1"
		Me.tbxSpectrumB1.ReadOnly = True
		Me.tbxSpectrumB1.Size = New System.Drawing.Size(164, 20)
		Me.tbxSpectrumB1.TabIndex = 63
		'
		'lblSpectrumB1
		'
		Me.lblSpectrumB1.Location = New System.Drawing.Point(6, 183)
		Me.lblSpectrumB1.Name = "lblSpectrumB1"
		Me.lblSpectrumB1.Size = New System.Drawing.Size(137, 20)
		Me.lblSpectrumB1.TabIndex = 62
		Me.lblSpectrumB1.Text = "Spectrum Band 1:"
		Me.lblSpectrumB1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMFMTable
		'
		Me.tbxMFMTable.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxMFMTable.Location = New System.Drawing.Point(149, 158)
		Me.tbxMFMTable.Name = "tbxMFMTable"
		Me.tbxMFMTable.ReadOnly = True
		Me.tbxMFMTable.Size = New System.Drawing.Size(164, 20)
		Me.tbxMFMTable.TabIndex = 61
		'
		'lblMFMTable
		'
		Me.lblMFMTable.Location = New System.Drawing.Point(6, 158)
		Me.lblMFMTable.Name = "lblMFMTable"
		Me.lblMFMTable.Size = New System.Drawing.Size(137, 20)
		Me.lblMFMTable.TabIndex = 60
		Me.lblMFMTable.Text = "Result Table:"
		Me.lblMFMTable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMFMBG500B2
		'
		Me.tbxMFMBG500B2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxMFMBG500B2.Location = New System.Drawing.Point(149, 134)
		Me.tbxMFMBG500B2.Name = "tbxMFMBG500B2"
		Me.tbxMFMBG500B2.ReadOnly = True
		Me.tbxMFMBG500B2.Size = New System.Drawing.Size(164, 20)
		Me.tbxMFMBG500B2.TabIndex = 59
		'
		'lblMFMBG500B2
		'
		Me.lblMFMBG500B2.Location = New System.Drawing.Point(6, 134)
		Me.lblMFMBG500B2.Name = "lblMFMBG500B2"
		Me.lblMFMBG500B2.Size = New System.Drawing.Size(137, 20)
		Me.lblMFMBG500B2.TabIndex = 58
		Me.lblMFMBG500B2.Text = "500mm Background B2:"
		Me.lblMFMBG500B2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMFMBG500B1
		'
		Me.tbxMFMBG500B1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxMFMBG500B1.Location = New System.Drawing.Point(149, 110)
		Me.tbxMFMBG500B1.Name = "tbxMFMBG500B1"
		Me.tbxMFMBG500B1.ReadOnly = True
		Me.tbxMFMBG500B1.Size = New System.Drawing.Size(164, 20)
		Me.tbxMFMBG500B1.TabIndex = 57
		'
		'lblMFMBG500B1
		'
		Me.lblMFMBG500B1.Location = New System.Drawing.Point(6, 110)
		Me.lblMFMBG500B1.Name = "lblMFMBG500B1"
		Me.lblMFMBG500B1.Size = New System.Drawing.Size(137, 20)
		Me.lblMFMBG500B1.TabIndex = 56
		Me.lblMFMBG500B1.Text = "500mm Background B1:"
		Me.lblMFMBG500B1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMFM500B2
		'
		Me.tbxMFM500B2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxMFM500B2.Location = New System.Drawing.Point(149, 86)
		Me.tbxMFM500B2.Name = "tbxMFM500B2"
		Me.tbxMFM500B2.ReadOnly = True
		Me.tbxMFM500B2.Size = New System.Drawing.Size(164, 20)
		Me.tbxMFM500B2.TabIndex = 55
		'
		'lblMFM500B2
		'
		Me.lblMFM500B2.Location = New System.Drawing.Point(6, 86)
		Me.lblMFM500B2.Name = "lblMFM500B2"
		Me.lblMFM500B2.Size = New System.Drawing.Size(137, 20)
		Me.lblMFM500B2.TabIndex = 54
		Me.lblMFM500B2.Text = "500mm Band 2 Result:"
		Me.lblMFM500B2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMFM500B1
		'
		Me.tbxMFM500B1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxMFM500B1.Location = New System.Drawing.Point(149, 62)
		Me.tbxMFM500B1.Name = "tbxMFM500B1"
		Me.tbxMFM500B1.ReadOnly = True
		Me.tbxMFM500B1.Size = New System.Drawing.Size(164, 20)
		Me.tbxMFM500B1.TabIndex = 53
		'
		'lblMFM500B1
		'
		Me.lblMFM500B1.Location = New System.Drawing.Point(6, 62)
		Me.lblMFM500B1.Name = "lblMFM500B1"
		Me.lblMFM500B1.Size = New System.Drawing.Size(137, 20)
		Me.lblMFM500B1.TabIndex = 52
		Me.lblMFM500B1.Text = "500mm Band 1 Result:"
		Me.lblMFM500B1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMFMBG300B1
		'
		Me.tbxMFMBG300B1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxMFMBG300B1.Location = New System.Drawing.Point(149, 38)
		Me.tbxMFMBG300B1.Name = "tbxMFMBG300B1"
		Me.tbxMFMBG300B1.ReadOnly = True
		Me.tbxMFMBG300B1.Size = New System.Drawing.Size(164, 20)
		Me.tbxMFMBG300B1.TabIndex = 51
		'
		'lblMFMBG300B1
		'
		Me.lblMFMBG300B1.Location = New System.Drawing.Point(6, 38)
		Me.lblMFMBG300B1.Name = "lblMFMBG300B1"
		Me.lblMFMBG300B1.Size = New System.Drawing.Size(137, 20)
		Me.lblMFMBG300B1.TabIndex = 50
		Me.lblMFMBG300B1.Text = "300mm Background B1:"
		Me.lblMFMBG300B1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMFM300B1
		'
		Me.tbxMFM300B1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxMFM300B1.Location = New System.Drawing.Point(149, 14)
		Me.tbxMFM300B1.Name = "tbxMFM300B1"
		Me.tbxMFM300B1.ReadOnly = True
		Me.tbxMFM300B1.Size = New System.Drawing.Size(164, 20)
		Me.tbxMFM300B1.TabIndex = 49
		'
		'lblMFM300B1
		'
		Me.lblMFM300B1.Location = New System.Drawing.Point(6, 14)
		Me.lblMFM300B1.Name = "lblMFM300B1"
		Me.lblMFM300B1.Size = New System.Drawing.Size(137, 20)
		Me.lblMFM300B1.TabIndex = 48
		Me.lblMFM300B1.Text = "300mm Band 1 Result:"
		Me.lblMFM300B1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TabPageEF
		'
		Me.TabPageEF.Controls.Add(Me.tbxEFMTable)
		Me.TabPageEF.Controls.Add(Me.lblEFMTable)
		Me.TabPageEF.Controls.Add(Me.tbxEFMBG500B2)
		Me.TabPageEF.Controls.Add(Me.lblEFMBG500B2)
		Me.TabPageEF.Controls.Add(Me.tbxEFMBG500B1)
		Me.TabPageEF.Controls.Add(Me.lblEFMBG500B1)
		Me.TabPageEF.Controls.Add(Me.tbxEFM500B2)
		Me.TabPageEF.Controls.Add(Me.lblEFM500B2)
		Me.TabPageEF.Controls.Add(Me.tbxEFM500B1)
		Me.TabPageEF.Controls.Add(Me.lblEFM500B1)
		Me.TabPageEF.Controls.Add(Me.tbxEFMBG300B2)
		Me.TabPageEF.Controls.Add(Me.lblEFMBG300B2)
		Me.TabPageEF.Controls.Add(Me.tbxEFMBG300B1)
		Me.TabPageEF.Controls.Add(Me.lblEFMBG300B1)
		Me.TabPageEF.Controls.Add(Me.tbxEFM300B2)
		Me.TabPageEF.Controls.Add(Me.lblEFM300B2)
		Me.TabPageEF.Controls.Add(Me.tbxEFM300B1)
		Me.TabPageEF.Controls.Add(Me.lblEFM300B1)
		Me.TabPageEF.Location = New System.Drawing.Point(4, 23)
		Me.TabPageEF.Name = "TabPageEF"
		Me.TabPageEF.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPageEF.Size = New System.Drawing.Size(686, 348)
		Me.TabPageEF.TabIndex = 2
		Me.TabPageEF.Text = "Electric Fields"
		Me.TabPageEF.UseVisualStyleBackColor = True
		'
		'tbxEFMTable
		'
		Me.tbxEFMTable.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxEFMTable.Location = New System.Drawing.Point(153, 211)
		Me.tbxEFMTable.Name = "tbxEFMTable"
		Me.tbxEFMTable.ReadOnly = True
		Me.tbxEFMTable.Size = New System.Drawing.Size(154, 20)
		Me.tbxEFMTable.TabIndex = 57
		'
		'lblEFMTable
		'
		Me.lblEFMTable.Location = New System.Drawing.Point(10, 211)
		Me.lblEFMTable.Name = "lblEFMTable"
		Me.lblEFMTable.Size = New System.Drawing.Size(127, 20)
		Me.lblEFMTable.TabIndex = 56
		Me.lblEFMTable.Text = "Result Table:"
		Me.lblEFMTable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxEFMBG500B2
		'
		Me.tbxEFMBG500B2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxEFMBG500B2.Location = New System.Drawing.Point(153, 187)
		Me.tbxEFMBG500B2.Name = "tbxEFMBG500B2"
		Me.tbxEFMBG500B2.ReadOnly = True
		Me.tbxEFMBG500B2.Size = New System.Drawing.Size(154, 20)
		Me.tbxEFMBG500B2.TabIndex = 55
		'
		'lblEFMBG500B2
		'
		Me.lblEFMBG500B2.Location = New System.Drawing.Point(10, 187)
		Me.lblEFMBG500B2.Name = "lblEFMBG500B2"
		Me.lblEFMBG500B2.Size = New System.Drawing.Size(127, 20)
		Me.lblEFMBG500B2.TabIndex = 54
		Me.lblEFMBG500B2.Text = "500mm Background B2:"
		Me.lblEFMBG500B2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxEFMBG500B1
		'
		Me.tbxEFMBG500B1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxEFMBG500B1.Location = New System.Drawing.Point(153, 163)
		Me.tbxEFMBG500B1.Name = "tbxEFMBG500B1"
		Me.tbxEFMBG500B1.ReadOnly = True
		Me.tbxEFMBG500B1.Size = New System.Drawing.Size(154, 20)
		Me.tbxEFMBG500B1.TabIndex = 53
		'
		'lblEFMBG500B1
		'
		Me.lblEFMBG500B1.Location = New System.Drawing.Point(10, 163)
		Me.lblEFMBG500B1.Name = "lblEFMBG500B1"
		Me.lblEFMBG500B1.Size = New System.Drawing.Size(127, 20)
		Me.lblEFMBG500B1.TabIndex = 52
		Me.lblEFMBG500B1.Text = "500mm Background B1:"
		Me.lblEFMBG500B1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxEFM500B2
		'
		Me.tbxEFM500B2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxEFM500B2.Location = New System.Drawing.Point(153, 139)
		Me.tbxEFM500B2.Name = "tbxEFM500B2"
		Me.tbxEFM500B2.ReadOnly = True
		Me.tbxEFM500B2.Size = New System.Drawing.Size(154, 20)
		Me.tbxEFM500B2.TabIndex = 51
		'
		'lblEFM500B2
		'
		Me.lblEFM500B2.Location = New System.Drawing.Point(10, 139)
		Me.lblEFM500B2.Name = "lblEFM500B2"
		Me.lblEFM500B2.Size = New System.Drawing.Size(127, 20)
		Me.lblEFM500B2.TabIndex = 50
		Me.lblEFM500B2.Text = "500mm Band 2 Result:"
		Me.lblEFM500B2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxEFM500B1
		'
		Me.tbxEFM500B1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxEFM500B1.Location = New System.Drawing.Point(153, 115)
		Me.tbxEFM500B1.Name = "tbxEFM500B1"
		Me.tbxEFM500B1.ReadOnly = True
		Me.tbxEFM500B1.Size = New System.Drawing.Size(154, 20)
		Me.tbxEFM500B1.TabIndex = 49
		'
		'lblEFM500B1
		'
		Me.lblEFM500B1.Location = New System.Drawing.Point(10, 115)
		Me.lblEFM500B1.Name = "lblEFM500B1"
		Me.lblEFM500B1.Size = New System.Drawing.Size(127, 20)
		Me.lblEFM500B1.TabIndex = 48
		Me.lblEFM500B1.Text = "500mm Band 1 Result:"
		Me.lblEFM500B1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxEFMBG300B2
		'
		Me.tbxEFMBG300B2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxEFMBG300B2.Location = New System.Drawing.Point(153, 91)
		Me.tbxEFMBG300B2.Name = "tbxEFMBG300B2"
		Me.tbxEFMBG300B2.ReadOnly = True
		Me.tbxEFMBG300B2.Size = New System.Drawing.Size(154, 20)
		Me.tbxEFMBG300B2.TabIndex = 47
		'
		'lblEFMBG300B2
		'
		Me.lblEFMBG300B2.Location = New System.Drawing.Point(10, 91)
		Me.lblEFMBG300B2.Name = "lblEFMBG300B2"
		Me.lblEFMBG300B2.Size = New System.Drawing.Size(127, 20)
		Me.lblEFMBG300B2.TabIndex = 46
		Me.lblEFMBG300B2.Text = "300mm Background B2:"
		Me.lblEFMBG300B2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxEFMBG300B1
		'
		Me.tbxEFMBG300B1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxEFMBG300B1.Location = New System.Drawing.Point(153, 67)
		Me.tbxEFMBG300B1.Name = "tbxEFMBG300B1"
		Me.tbxEFMBG300B1.ReadOnly = True
		Me.tbxEFMBG300B1.Size = New System.Drawing.Size(154, 20)
		Me.tbxEFMBG300B1.TabIndex = 45
		'
		'lblEFMBG300B1
		'
		Me.lblEFMBG300B1.Location = New System.Drawing.Point(10, 67)
		Me.lblEFMBG300B1.Name = "lblEFMBG300B1"
		Me.lblEFMBG300B1.Size = New System.Drawing.Size(127, 20)
		Me.lblEFMBG300B1.TabIndex = 44
		Me.lblEFMBG300B1.Text = "300mm Background B1:"
		Me.lblEFMBG300B1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxEFM300B2
		'
		Me.tbxEFM300B2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxEFM300B2.Location = New System.Drawing.Point(153, 43)
		Me.tbxEFM300B2.Name = "tbxEFM300B2"
		Me.tbxEFM300B2.ReadOnly = True
		Me.tbxEFM300B2.Size = New System.Drawing.Size(154, 20)
		Me.tbxEFM300B2.TabIndex = 43
		'
		'lblEFM300B2
		'
		Me.lblEFM300B2.Location = New System.Drawing.Point(10, 43)
		Me.lblEFM300B2.Name = "lblEFM300B2"
		Me.lblEFM300B2.Size = New System.Drawing.Size(127, 20)
		Me.lblEFM300B2.TabIndex = 42
		Me.lblEFM300B2.Text = "300mm Band 2 Result:"
		Me.lblEFM300B2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxEFM300B1
		'
		Me.tbxEFM300B1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxEFM300B1.Location = New System.Drawing.Point(153, 19)
		Me.tbxEFM300B1.Name = "tbxEFM300B1"
		Me.tbxEFM300B1.ReadOnly = True
		Me.tbxEFM300B1.Size = New System.Drawing.Size(154, 20)
		Me.tbxEFM300B1.TabIndex = 41
		'
		'lblEFM300B1
		'
		Me.lblEFM300B1.Location = New System.Drawing.Point(10, 19)
		Me.lblEFM300B1.Name = "lblEFM300B1"
		Me.lblEFM300B1.Size = New System.Drawing.Size(127, 20)
		Me.lblEFM300B1.TabIndex = 40
		Me.lblEFM300B1.Text = "300mm Band 1 Result:"
		Me.lblEFM300B1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TabPageEP
		'
		Me.TabPageEP.Controls.Add(Me.tbxEPTime)
		Me.TabPageEP.Controls.Add(Me.lblEPTime)
		Me.TabPageEP.Controls.Add(Me.tbxEPVoltage)
		Me.TabPageEP.Controls.Add(Me.lblEPVoltage)
		Me.TabPageEP.Controls.Add(Me.tbxEPGraph)
		Me.TabPageEP.Controls.Add(Me.lblEPGraph)
		Me.TabPageEP.Controls.Add(Me.tbxEPTable)
		Me.TabPageEP.Controls.Add(Me.lblEPTable)
		Me.TabPageEP.Location = New System.Drawing.Point(4, 23)
		Me.TabPageEP.Name = "TabPageEP"
		Me.TabPageEP.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPageEP.Size = New System.Drawing.Size(686, 348)
		Me.TabPageEP.TabIndex = 3
		Me.TabPageEP.Text = "Electrostatic Potential"
		Me.TabPageEP.UseVisualStyleBackColor = True
		'
		'tbxEPTime
		'
		Me.tbxEPTime.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxEPTime.Location = New System.Drawing.Point(154, 43)
		Me.tbxEPTime.Name = "tbxEPTime"
		Me.tbxEPTime.ReadOnly = True
		Me.tbxEPTime.Size = New System.Drawing.Size(164, 20)
		Me.tbxEPTime.TabIndex = 69
		'
		'lblEPTime
		'
		Me.lblEPTime.Location = New System.Drawing.Point(11, 43)
		Me.lblEPTime.Name = "lblEPTime"
		Me.lblEPTime.Size = New System.Drawing.Size(137, 20)
		Me.lblEPTime.TabIndex = 68
		Me.lblEPTime.Text = "Time Length:"
		Me.lblEPTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxEPVoltage
		'
		Me.tbxEPVoltage.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxEPVoltage.Location = New System.Drawing.Point(154, 17)
		Me.tbxEPVoltage.Name = "tbxEPVoltage"
		Me.tbxEPVoltage.ReadOnly = True
		Me.tbxEPVoltage.Size = New System.Drawing.Size(164, 20)
		Me.tbxEPVoltage.TabIndex = 67
		'
		'lblEPVoltage
		'
		Me.lblEPVoltage.Location = New System.Drawing.Point(11, 17)
		Me.lblEPVoltage.Name = "lblEPVoltage"
		Me.lblEPVoltage.Size = New System.Drawing.Size(137, 20)
		Me.lblEPVoltage.TabIndex = 66
		Me.lblEPVoltage.Text = "End Voltage:"
		Me.lblEPVoltage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxEPGraph
		'
		Me.tbxEPGraph.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxEPGraph.Location = New System.Drawing.Point(154, 95)
		Me.tbxEPGraph.Name = "tbxEPGraph"
		Me.tbxEPGraph.ReadOnly = True
		Me.tbxEPGraph.Size = New System.Drawing.Size(164, 20)
		Me.tbxEPGraph.TabIndex = 65
		'
		'lblEPGraph
		'
		Me.lblEPGraph.Location = New System.Drawing.Point(11, 95)
		Me.lblEPGraph.Name = "lblEPGraph"
		Me.lblEPGraph.Size = New System.Drawing.Size(137, 20)
		Me.lblEPGraph.TabIndex = 64
		Me.lblEPGraph.Text = "Result Graph:"
		Me.lblEPGraph.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxEPTable
		'
		Me.tbxEPTable.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbxEPTable.Location = New System.Drawing.Point(154, 69)
		Me.tbxEPTable.Name = "tbxEPTable"
		Me.tbxEPTable.ReadOnly = True
		Me.tbxEPTable.Size = New System.Drawing.Size(164, 20)
		Me.tbxEPTable.TabIndex = 63
		'
		'lblEPTable
		'
		Me.lblEPTable.Location = New System.Drawing.Point(11, 69)
		Me.lblEPTable.Name = "lblEPTable"
		Me.lblEPTable.Size = New System.Drawing.Size(137, 20)
		Me.lblEPTable.TabIndex = 62
		Me.lblEPTable.Text = "Result Table:"
		Me.lblEPTable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'OpenFileDialog
		'
		Me.OpenFileDialog.FileName = "OpenFileDialog1"
		'
		'frmMeasTCOTestReport
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(879, 509)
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
		Me.Name = "frmMeasTCOTestReport"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Create Measurement Report"
		Me.TopMost = True
		Me.gbxPosTags.ResumeLayout(False)
		Me.TabControlReport.ResumeLayout(False)
		Me.TabPageGeneral.ResumeLayout(False)
		Me.TabPageGeneral.PerformLayout()
		Me.gbxMeasObject.ResumeLayout(False)
		Me.gbxMeasObject.PerformLayout()
		Me.gbxApplicant.ResumeLayout(False)
		Me.gbxApplicant.PerformLayout()
		Me.TabPageMF.ResumeLayout(False)
		Me.TabPageMF.PerformLayout()
		Me.TabPageEF.ResumeLayout(False)
		Me.TabPageEF.PerformLayout()
		Me.TabPageEP.ResumeLayout(False)
		Me.TabPageEP.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
