Partial Friend Class frmMeasurementTCOTest
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.btnSave = New System.Windows.Forms.Button
		Me.btnClose = New System.Windows.Forms.Button
		Me.lblDescription = New System.Windows.Forms.Label
		Me.tbxDescription = New System.Windows.Forms.TextBox
		Me.gbxMeasObject = New System.Windows.Forms.GroupBox
		Me.lblInch = New System.Windows.Forms.Label
		Me.tbxMeasObjectScreenSize = New System.Windows.Forms.TextBox
		Me.lblMeasObjectScreenSize = New System.Windows.Forms.Label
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
		Me.tbxTestInstrument_1 = New System.Windows.Forms.TextBox
		Me.lblTestInstrument = New System.Windows.Forms.Label
		Me.tbxOpConditions_1 = New System.Windows.Forms.TextBox
		Me.lblOpConditions = New System.Windows.Forms.Label
		Me.tbxComment_1 = New System.Windows.Forms.TextBox
		Me.lblComment = New System.Windows.Forms.Label
        Me.tmrCommunication = New System.Windows.Forms.Timer(Me.components)
		Me.lblStatus_1 = New System.Windows.Forms.Label
		Me.btnContinue = New System.Windows.Forms.Button
		Me.btnSpectrum = New System.Windows.Forms.Button
		Me.btnReport = New System.Windows.Forms.Button
		Me.btnSingleMeas = New System.Windows.Forms.Button
		Me.btnStartSeq = New System.Windows.Forms.Button
		Me.PDocMeas = New System.Drawing.Printing.PrintDocument
		Me.PDialogMeas = New System.Windows.Forms.PrintDialog
		Me.btnPrintout = New System.Windows.Forms.Button
		Me.lblApplicant = New System.Windows.Forms.Label
		Me.lblDate = New System.Windows.Forms.Label
		Me.MeasDateTimePicker = New System.Windows.Forms.DateTimePicker
		Me.tbxApplicant = New System.Windows.Forms.TextBox
		Me.tbxTestInstrument_2 = New System.Windows.Forms.TextBox
		Me.tbxOpConditions_2 = New System.Windows.Forms.TextBox
		Me.tbxOpConditions_3 = New System.Windows.Forms.TextBox
		Me.tbxComment_2 = New System.Windows.Forms.TextBox
		Me.tbxComment_3 = New System.Windows.Forms.TextBox
		Me.tabGrids = New System.Windows.Forms.TabControl
		Me.TabPageMFM = New System.Windows.Forms.TabPage
		Me.dgridMFMResults = New System.Windows.Forms.DataGridView
		Me.TabPageEFM = New System.Windows.Forms.TabPage
		Me.dgridEFMResults = New System.Windows.Forms.DataGridView
		Me.TabPageEP = New System.Windows.Forms.TabPage
		Me.dgridEPResults = New System.Windows.Forms.DataGridView
        Me.SerialPortEFM = New System.IO.Ports.SerialPort(Me.components)
		Me.gbxTurnTableRotation = New System.Windows.Forms.GroupBox
		Me.rbtnManual = New System.Windows.Forms.RadioButton
		Me.rbtnAutomatic = New System.Windows.Forms.RadioButton
		Me.gbxScreenPosition = New System.Windows.Forms.GroupBox
		Me.rbtnUpsideDown = New System.Windows.Forms.RadioButton
		Me.rbtnNormal = New System.Windows.Forms.RadioButton
        Me.tmrUSB_4761 = New System.Windows.Forms.Timer(Me.components)
		Me.lblStatus_2 = New System.Windows.Forms.Label
		Me.lblStatus_3 = New System.Windows.Forms.Label
		Me.gbxMeasObject.SuspendLayout()
		Me.tabGrids.SuspendLayout()
		Me.TabPageMFM.SuspendLayout()
		CType(Me.dgridMFMResults, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabPageEFM.SuspendLayout()
		CType(Me.dgridEFMResults, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabPageEP.SuspendLayout()
		CType(Me.dgridEPResults, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbxTurnTableRotation.SuspendLayout()
		Me.gbxScreenPosition.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnSave
		'
		Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSave.BackColor = System.Drawing.SystemColors.Control
		Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSave.Location = New System.Drawing.Point(787, 3)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSave.Size = New System.Drawing.Size(69, 21)
		Me.btnSave.TabIndex = 5
		Me.btnSave.Text = "Save"
		Me.btnSave.UseVisualStyleBackColor = False
		'
		'btnClose
		'
		Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnClose.BackColor = System.Drawing.SystemColors.Control
		Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnClose.Location = New System.Drawing.Point(860, 3)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnClose.Size = New System.Drawing.Size(69, 21)
		Me.btnClose.TabIndex = 4
		Me.btnClose.Text = "Close"
		Me.btnClose.UseVisualStyleBackColor = False
		'
		'lblDescription
		'
		Me.lblDescription.Location = New System.Drawing.Point(12, 34)
		Me.lblDescription.Name = "lblDescription"
		Me.lblDescription.Size = New System.Drawing.Size(136, 20)
		Me.lblDescription.TabIndex = 6
		Me.lblDescription.Text = "Description:"
		Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxDescription
		'
		Me.tbxDescription.Location = New System.Drawing.Point(154, 34)
		Me.tbxDescription.Name = "tbxDescription"
		Me.tbxDescription.Size = New System.Drawing.Size(334, 20)
		Me.tbxDescription.TabIndex = 7
		'
		'gbxMeasObject
		'
		Me.gbxMeasObject.Controls.Add(Me.lblInch)
		Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectScreenSize)
		Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectScreenSize)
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
		Me.gbxMeasObject.Location = New System.Drawing.Point(154, 87)
		Me.gbxMeasObject.Name = "gbxMeasObject"
		Me.gbxMeasObject.Size = New System.Drawing.Size(345, 180)
		Me.gbxMeasObject.TabIndex = 10
		Me.gbxMeasObject.TabStop = False
		Me.gbxMeasObject.Text = "Measurement Object"
		'
		'lblInch
		'
		Me.lblInch.Location = New System.Drawing.Point(179, 87)
		Me.lblInch.Name = "lblInch"
		Me.lblInch.Size = New System.Drawing.Size(155, 20)
		Me.lblInch.TabIndex = 24
		Me.lblInch.Text = "Inch"
		Me.lblInch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'tbxMeasObjectScreenSize
		'
		Me.tbxMeasObjectScreenSize.Location = New System.Drawing.Point(119, 86)
		Me.tbxMeasObjectScreenSize.Name = "tbxMeasObjectScreenSize"
		Me.tbxMeasObjectScreenSize.Size = New System.Drawing.Size(54, 20)
		Me.tbxMeasObjectScreenSize.TabIndex = 23
		'
		'lblMeasObjectScreenSize
		'
		Me.lblMeasObjectScreenSize.Location = New System.Drawing.Point(6, 87)
		Me.lblMeasObjectScreenSize.Name = "lblMeasObjectScreenSize"
		Me.lblMeasObjectScreenSize.Size = New System.Drawing.Size(107, 20)
		Me.lblMeasObjectScreenSize.TabIndex = 22
		Me.lblMeasObjectScreenSize.Text = "Screen Size:"
		Me.lblMeasObjectScreenSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMeasObjectComment
		'
		Me.tbxMeasObjectComment.Location = New System.Drawing.Point(119, 153)
		Me.tbxMeasObjectComment.Name = "tbxMeasObjectComment"
		Me.tbxMeasObjectComment.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectComment.TabIndex = 21
		'
		'lblMeasObjectComment
		'
		Me.lblMeasObjectComment.Location = New System.Drawing.Point(6, 154)
		Me.lblMeasObjectComment.Name = "lblMeasObjectComment"
		Me.lblMeasObjectComment.Size = New System.Drawing.Size(107, 20)
		Me.lblMeasObjectComment.TabIndex = 20
		Me.lblMeasObjectComment.Text = "Comment:"
		Me.lblMeasObjectComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMeasObjectElData
		'
		Me.tbxMeasObjectElData.Location = New System.Drawing.Point(119, 130)
		Me.tbxMeasObjectElData.Name = "tbxMeasObjectElData"
		Me.tbxMeasObjectElData.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectElData.TabIndex = 19
		'
		'lblMeasObjectElData
		'
		Me.lblMeasObjectElData.Location = New System.Drawing.Point(6, 131)
		Me.lblMeasObjectElData.Name = "lblMeasObjectElData"
		Me.lblMeasObjectElData.Size = New System.Drawing.Size(107, 20)
		Me.lblMeasObjectElData.TabIndex = 18
		Me.lblMeasObjectElData.Text = "Electrical Data:"
		Me.lblMeasObjectElData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMeasObjectSerialNo
		'
		Me.tbxMeasObjectSerialNo.Location = New System.Drawing.Point(119, 108)
		Me.tbxMeasObjectSerialNo.Name = "tbxMeasObjectSerialNo"
		Me.tbxMeasObjectSerialNo.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectSerialNo.TabIndex = 17
		'
		'lblMeasObjectSerialNo
		'
		Me.lblMeasObjectSerialNo.Location = New System.Drawing.Point(6, 109)
		Me.lblMeasObjectSerialNo.Name = "lblMeasObjectSerialNo"
		Me.lblMeasObjectSerialNo.Size = New System.Drawing.Size(107, 20)
		Me.lblMeasObjectSerialNo.TabIndex = 16
		Me.lblMeasObjectSerialNo.Text = "Serial No:"
		Me.lblMeasObjectSerialNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMeasObjectModel
		'
		Me.tbxMeasObjectModel.Location = New System.Drawing.Point(119, 63)
		Me.tbxMeasObjectModel.Name = "tbxMeasObjectModel"
		Me.tbxMeasObjectModel.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectModel.TabIndex = 15
		'
		'lblMeasObjectModel
		'
		Me.lblMeasObjectModel.Location = New System.Drawing.Point(6, 63)
		Me.lblMeasObjectModel.Name = "lblMeasObjectModel"
		Me.lblMeasObjectModel.Size = New System.Drawing.Size(107, 20)
		Me.lblMeasObjectModel.TabIndex = 14
		Me.lblMeasObjectModel.Text = "Model:"
		Me.lblMeasObjectModel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMeasObjectType
		'
		Me.tbxMeasObjectType.Location = New System.Drawing.Point(119, 40)
		Me.tbxMeasObjectType.Name = "tbxMeasObjectType"
		Me.tbxMeasObjectType.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectType.TabIndex = 13
		'
		'lblMeasObjectType
		'
		Me.lblMeasObjectType.Location = New System.Drawing.Point(6, 40)
		Me.lblMeasObjectType.Name = "lblMeasObjectType"
		Me.lblMeasObjectType.Size = New System.Drawing.Size(107, 20)
		Me.lblMeasObjectType.TabIndex = 12
		Me.lblMeasObjectType.Text = "Type:"
		Me.lblMeasObjectType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMeasObjectBrand
		'
		Me.tbxMeasObjectBrand.Location = New System.Drawing.Point(119, 17)
		Me.tbxMeasObjectBrand.Name = "tbxMeasObjectBrand"
		Me.tbxMeasObjectBrand.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectBrand.TabIndex = 11
		'
		'lblMeasObjectBrand
		'
		Me.lblMeasObjectBrand.Location = New System.Drawing.Point(6, 17)
		Me.lblMeasObjectBrand.Name = "lblMeasObjectBrand"
		Me.lblMeasObjectBrand.Size = New System.Drawing.Size(107, 20)
		Me.lblMeasObjectBrand.TabIndex = 10
		Me.lblMeasObjectBrand.Text = "Brand:"
		Me.lblMeasObjectBrand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxOperator
		'
		Me.tbxOperator.Location = New System.Drawing.Point(154, 274)
		Me.tbxOperator.Name = "tbxOperator"
		Me.tbxOperator.Size = New System.Drawing.Size(113, 20)
		Me.tbxOperator.TabIndex = 12
		'
		'lblOperator
		'
		Me.lblOperator.Location = New System.Drawing.Point(12, 274)
		Me.lblOperator.Name = "lblOperator"
		Me.lblOperator.Size = New System.Drawing.Size(136, 20)
		Me.lblOperator.TabIndex = 11
		Me.lblOperator.Text = "Operator:"
		Me.lblOperator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxTestInstrument_1
		'
		Me.tbxTestInstrument_1.Location = New System.Drawing.Point(154, 301)
		Me.tbxTestInstrument_1.Name = "tbxTestInstrument_1"
		Me.tbxTestInstrument_1.Size = New System.Drawing.Size(334, 20)
		Me.tbxTestInstrument_1.TabIndex = 14
		'
		'lblTestInstrument
		'
		Me.lblTestInstrument.Location = New System.Drawing.Point(12, 301)
		Me.lblTestInstrument.Name = "lblTestInstrument"
		Me.lblTestInstrument.Size = New System.Drawing.Size(136, 20)
		Me.lblTestInstrument.TabIndex = 13
		Me.lblTestInstrument.Text = "Test instruments:"
		Me.lblTestInstrument.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxOpConditions_1
		'
		Me.tbxOpConditions_1.Location = New System.Drawing.Point(154, 349)
		Me.tbxOpConditions_1.Name = "tbxOpConditions_1"
		Me.tbxOpConditions_1.Size = New System.Drawing.Size(334, 20)
		Me.tbxOpConditions_1.TabIndex = 18
		'
		'lblOpConditions
		'
		Me.lblOpConditions.AccessibleRole = System.Windows.Forms.AccessibleRole.None
		Me.lblOpConditions.Location = New System.Drawing.Point(12, 349)
		Me.lblOpConditions.Name = "lblOpConditions"
		Me.lblOpConditions.Size = New System.Drawing.Size(136, 20)
		Me.lblOpConditions.TabIndex = 17
		Me.lblOpConditions.Text = "Operating conditions:"
		Me.lblOpConditions.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxComment_1
		'
		Me.tbxComment_1.Location = New System.Drawing.Point(154, 418)
		Me.tbxComment_1.Name = "tbxComment_1"
		Me.tbxComment_1.Size = New System.Drawing.Size(334, 20)
		Me.tbxComment_1.TabIndex = 20
		'
		'lblComment
		'
		Me.lblComment.Location = New System.Drawing.Point(12, 418)
		Me.lblComment.Name = "lblComment"
		Me.lblComment.Size = New System.Drawing.Size(136, 20)
		Me.lblComment.TabIndex = 19
		Me.lblComment.Text = "Comments:"
		Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tmrCommunication
		'
		Me.tmrCommunication.Enabled = True
		Me.tmrCommunication.Interval = 1500
		'
		'lblStatus_1
		'
		Me.lblStatus_1.BackColor = System.Drawing.Color.Yellow
		Me.lblStatus_1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblStatus_1.Location = New System.Drawing.Point(154, 483)
		Me.lblStatus_1.Name = "lblStatus_1"
		Me.lblStatus_1.Size = New System.Drawing.Size(334, 27)
		Me.lblStatus_1.TabIndex = 23
		Me.lblStatus_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'btnContinue
		'
		Me.btnContinue.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnContinue.Location = New System.Drawing.Point(12, 535)
		Me.btnContinue.Name = "btnContinue"
		Me.btnContinue.Size = New System.Drawing.Size(136, 29)
		Me.btnContinue.TabIndex = 24
		Me.btnContinue.Text = "Continue"
		Me.btnContinue.UseVisualStyleBackColor = True
		'
		'btnSpectrum
		'
		Me.btnSpectrum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSpectrum.BackColor = System.Drawing.SystemColors.Control
		Me.btnSpectrum.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSpectrum.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnSpectrum.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSpectrum.Location = New System.Drawing.Point(635, 3)
		Me.btnSpectrum.Name = "btnSpectrum"
		Me.btnSpectrum.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSpectrum.Size = New System.Drawing.Size(69, 21)
		Me.btnSpectrum.TabIndex = 53
		Me.btnSpectrum.Text = "Spectrum"
		Me.btnSpectrum.UseVisualStyleBackColor = False
		'
		'btnReport
		'
		Me.btnReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnReport.BackColor = System.Drawing.SystemColors.Control
		Me.btnReport.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnReport.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnReport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnReport.Location = New System.Drawing.Point(560, 3)
		Me.btnReport.Name = "btnReport"
		Me.btnReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnReport.Size = New System.Drawing.Size(69, 21)
		Me.btnReport.TabIndex = 54
		Me.btnReport.Text = "Report"
		Me.btnReport.UseVisualStyleBackColor = False
		'
		'btnSingleMeas
		'
		Me.btnSingleMeas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSingleMeas.Enabled = False
		Me.btnSingleMeas.Location = New System.Drawing.Point(469, 3)
		Me.btnSingleMeas.Name = "btnSingleMeas"
		Me.btnSingleMeas.Size = New System.Drawing.Size(85, 21)
		Me.btnSingleMeas.TabIndex = 60
		Me.btnSingleMeas.Text = "Single Meas"
		Me.btnSingleMeas.UseVisualStyleBackColor = True
		'
		'btnStartSeq
		'
		Me.btnStartSeq.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnStartSeq.Location = New System.Drawing.Point(360, 3)
		Me.btnStartSeq.Name = "btnStartSeq"
		Me.btnStartSeq.Size = New System.Drawing.Size(103, 21)
		Me.btnStartSeq.TabIndex = 61
		Me.btnStartSeq.Text = "Start Meas Seq"
		Me.btnStartSeq.UseVisualStyleBackColor = True
		'
		'PDialogMeas
		'
		Me.PDialogMeas.UseEXDialog = True
		'
		'btnPrintout
		'
		Me.btnPrintout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnPrintout.BackColor = System.Drawing.SystemColors.Control
		Me.btnPrintout.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnPrintout.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnPrintout.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnPrintout.Location = New System.Drawing.Point(712, 3)
		Me.btnPrintout.Name = "btnPrintout"
		Me.btnPrintout.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnPrintout.Size = New System.Drawing.Size(69, 21)
		Me.btnPrintout.TabIndex = 62
		Me.btnPrintout.Text = "Printout"
		Me.btnPrintout.UseVisualStyleBackColor = False
		'
		'lblApplicant
		'
		Me.lblApplicant.Location = New System.Drawing.Point(12, 58)
		Me.lblApplicant.Name = "lblApplicant"
		Me.lblApplicant.Size = New System.Drawing.Size(136, 20)
		Me.lblApplicant.TabIndex = 64
		Me.lblApplicant.Text = "Applicant:"
		Me.lblApplicant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblDate
		'
		Me.lblDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDate.Location = New System.Drawing.Point(273, 273)
		Me.lblDate.Name = "lblDate"
		Me.lblDate.Size = New System.Drawing.Size(87, 17)
		Me.lblDate.TabIndex = 66
		Me.lblDate.Text = "Date:"
		Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'MeasDateTimePicker
		'
		Me.MeasDateTimePicker.CustomFormat = ""
		Me.MeasDateTimePicker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MeasDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.MeasDateTimePicker.Location = New System.Drawing.Point(366, 273)
		Me.MeasDateTimePicker.Name = "MeasDateTimePicker"
		Me.MeasDateTimePicker.Size = New System.Drawing.Size(122, 20)
		Me.MeasDateTimePicker.TabIndex = 65
		'
		'tbxApplicant
		'
		Me.tbxApplicant.Enabled = False
		Me.tbxApplicant.Location = New System.Drawing.Point(154, 58)
		Me.tbxApplicant.Name = "tbxApplicant"
		Me.tbxApplicant.Size = New System.Drawing.Size(334, 20)
		Me.tbxApplicant.TabIndex = 67
		'
		'tbxTestInstrument_2
		'
		Me.tbxTestInstrument_2.Location = New System.Drawing.Point(154, 322)
		Me.tbxTestInstrument_2.Name = "tbxTestInstrument_2"
		Me.tbxTestInstrument_2.Size = New System.Drawing.Size(334, 20)
		Me.tbxTestInstrument_2.TabIndex = 68
		'
		'tbxOpConditions_2
		'
		Me.tbxOpConditions_2.Location = New System.Drawing.Point(154, 370)
		Me.tbxOpConditions_2.Name = "tbxOpConditions_2"
		Me.tbxOpConditions_2.Size = New System.Drawing.Size(334, 20)
		Me.tbxOpConditions_2.TabIndex = 69
		'
		'tbxOpConditions_3
		'
		Me.tbxOpConditions_3.Location = New System.Drawing.Point(154, 392)
		Me.tbxOpConditions_3.Name = "tbxOpConditions_3"
		Me.tbxOpConditions_3.Size = New System.Drawing.Size(334, 20)
		Me.tbxOpConditions_3.TabIndex = 70
		'
		'tbxComment_2
		'
		Me.tbxComment_2.Location = New System.Drawing.Point(154, 439)
		Me.tbxComment_2.Name = "tbxComment_2"
		Me.tbxComment_2.Size = New System.Drawing.Size(334, 20)
		Me.tbxComment_2.TabIndex = 71
		'
		'tbxComment_3
		'
		Me.tbxComment_3.Location = New System.Drawing.Point(154, 460)
		Me.tbxComment_3.Name = "tbxComment_3"
		Me.tbxComment_3.Size = New System.Drawing.Size(334, 20)
		Me.tbxComment_3.TabIndex = 72
		'
		'tabGrids
		'
		Me.tabGrids.Controls.Add(Me.TabPageMFM)
		Me.tabGrids.Controls.Add(Me.TabPageEFM)
		Me.tabGrids.Controls.Add(Me.TabPageEP)
		Me.tabGrids.Location = New System.Drawing.Point(494, 30)
		Me.tabGrids.Name = "tabGrids"
		Me.tabGrids.SelectedIndex = 0
		Me.tabGrids.Size = New System.Drawing.Size(435, 531)
		Me.tabGrids.TabIndex = 74
		'
		'TabPageMFM
		'
		Me.TabPageMFM.Controls.Add(Me.dgridMFMResults)
		Me.TabPageMFM.Location = New System.Drawing.Point(4, 23)
		Me.TabPageMFM.Name = "TabPageMFM"
		Me.TabPageMFM.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPageMFM.Size = New System.Drawing.Size(427, 504)
		Me.TabPageMFM.TabIndex = 0
		Me.TabPageMFM.Text = "MFM"
		Me.TabPageMFM.UseVisualStyleBackColor = True
		'
		'dgridMFMResults
		'
		Me.dgridMFMResults.AllowUserToAddRows = False
		Me.dgridMFMResults.AllowUserToDeleteRows = False
		Me.dgridMFMResults.AllowUserToResizeColumns = False
		Me.dgridMFMResults.AllowUserToResizeRows = False
		Me.dgridMFMResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgridMFMResults.Location = New System.Drawing.Point(3, 5)
		Me.dgridMFMResults.MultiSelect = False
		Me.dgridMFMResults.Name = "dgridMFMResults"
		Me.dgridMFMResults.ReadOnly = True
		Me.dgridMFMResults.ShowEditingIcon = False
		Me.dgridMFMResults.Size = New System.Drawing.Size(100, 100)
		Me.dgridMFMResults.TabIndex = 53
		'
		'TabPageEFM
		'
		Me.TabPageEFM.Controls.Add(Me.dgridEFMResults)
		Me.TabPageEFM.Location = New System.Drawing.Point(4, 23)
		Me.TabPageEFM.Name = "TabPageEFM"
		Me.TabPageEFM.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPageEFM.Size = New System.Drawing.Size(427, 504)
		Me.TabPageEFM.TabIndex = 1
		Me.TabPageEFM.Text = "EFM"
		Me.TabPageEFM.UseVisualStyleBackColor = True
		'
		'dgridEFMResults
		'
		Me.dgridEFMResults.AllowUserToAddRows = False
		Me.dgridEFMResults.AllowUserToDeleteRows = False
		Me.dgridEFMResults.AllowUserToResizeColumns = False
		Me.dgridEFMResults.AllowUserToResizeRows = False
		Me.dgridEFMResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgridEFMResults.Location = New System.Drawing.Point(6, 6)
		Me.dgridEFMResults.MultiSelect = False
		Me.dgridEFMResults.Name = "dgridEFMResults"
		Me.dgridEFMResults.ReadOnly = True
		Me.dgridEFMResults.ShowEditingIcon = False
		Me.dgridEFMResults.Size = New System.Drawing.Size(100, 100)
		Me.dgridEFMResults.TabIndex = 54
		'
		'TabPageEP
		'
		Me.TabPageEP.Controls.Add(Me.dgridEPResults)
		Me.TabPageEP.Location = New System.Drawing.Point(4, 23)
		Me.TabPageEP.Name = "TabPageEP"
		Me.TabPageEP.Size = New System.Drawing.Size(427, 504)
		Me.TabPageEP.TabIndex = 2
		Me.TabPageEP.Text = "EP"
		Me.TabPageEP.UseVisualStyleBackColor = True
		'
		'dgridEPResults
		'
		Me.dgridEPResults.AllowUserToAddRows = False
		Me.dgridEPResults.AllowUserToDeleteRows = False
		Me.dgridEPResults.AllowUserToResizeColumns = False
		Me.dgridEPResults.AllowUserToResizeRows = False
		Me.dgridEPResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgridEPResults.Location = New System.Drawing.Point(7, 5)
		Me.dgridEPResults.MultiSelect = False
		Me.dgridEPResults.Name = "dgridEPResults"
		Me.dgridEPResults.ReadOnly = True
		Me.dgridEPResults.ShowEditingIcon = False
		Me.dgridEPResults.Size = New System.Drawing.Size(100, 100)
		Me.dgridEPResults.TabIndex = 55
		'
		'SerialPortEFM
		'
		'
		'gbxTurnTableRotation
		'
		Me.gbxTurnTableRotation.Controls.Add(Me.rbtnManual)
		Me.gbxTurnTableRotation.Controls.Add(Me.rbtnAutomatic)
		Me.gbxTurnTableRotation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.gbxTurnTableRotation.Location = New System.Drawing.Point(12, 182)
		Me.gbxTurnTableRotation.Name = "gbxTurnTableRotation"
		Me.gbxTurnTableRotation.Size = New System.Drawing.Size(136, 85)
		Me.gbxTurnTableRotation.TabIndex = 76
		Me.gbxTurnTableRotation.TabStop = False
		Me.gbxTurnTableRotation.Text = "TurnTable"
		'
		'rbtnManual
		'
		Me.rbtnManual.AutoSize = True
		Me.rbtnManual.Location = New System.Drawing.Point(13, 50)
		Me.rbtnManual.Name = "rbtnManual"
		Me.rbtnManual.Size = New System.Drawing.Size(66, 17)
		Me.rbtnManual.TabIndex = 1
		Me.rbtnManual.TabStop = True
		Me.rbtnManual.Text = "Manual"
		Me.rbtnManual.UseVisualStyleBackColor = True
		'
		'rbtnAutomatic
		'
		Me.rbtnAutomatic.AutoSize = True
		Me.rbtnAutomatic.Location = New System.Drawing.Point(13, 27)
		Me.rbtnAutomatic.Name = "rbtnAutomatic"
		Me.rbtnAutomatic.Size = New System.Drawing.Size(81, 17)
		Me.rbtnAutomatic.TabIndex = 0
		Me.rbtnAutomatic.TabStop = True
		Me.rbtnAutomatic.Text = "Automatic"
		Me.rbtnAutomatic.UseVisualStyleBackColor = True
		'
		'gbxScreenPosition
		'
		Me.gbxScreenPosition.Controls.Add(Me.rbtnUpsideDown)
		Me.gbxScreenPosition.Controls.Add(Me.rbtnNormal)
		Me.gbxScreenPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.gbxScreenPosition.Location = New System.Drawing.Point(12, 87)
		Me.gbxScreenPosition.Name = "gbxScreenPosition"
		Me.gbxScreenPosition.Size = New System.Drawing.Size(136, 85)
		Me.gbxScreenPosition.TabIndex = 75
		Me.gbxScreenPosition.TabStop = False
		Me.gbxScreenPosition.Text = "EUT Position"
		'
		'rbtnUpsideDown
		'
		Me.rbtnUpsideDown.AutoSize = True
		Me.rbtnUpsideDown.Location = New System.Drawing.Point(13, 50)
		Me.rbtnUpsideDown.Name = "rbtnUpsideDown"
		Me.rbtnUpsideDown.Size = New System.Drawing.Size(100, 17)
		Me.rbtnUpsideDown.TabIndex = 1
		Me.rbtnUpsideDown.TabStop = True
		Me.rbtnUpsideDown.Text = "Upside Down"
		Me.rbtnUpsideDown.UseVisualStyleBackColor = True
		'
		'rbtnNormal
		'
		Me.rbtnNormal.AutoSize = True
		Me.rbtnNormal.Location = New System.Drawing.Point(13, 27)
		Me.rbtnNormal.Name = "rbtnNormal"
		Me.rbtnNormal.Size = New System.Drawing.Size(64, 17)
		Me.rbtnNormal.TabIndex = 0
		Me.rbtnNormal.TabStop = True
		Me.rbtnNormal.Text = "Normal"
		Me.rbtnNormal.UseVisualStyleBackColor = True
		'
		'tmrUSB_4761
		'
		Me.tmrUSB_4761.Enabled = True
		Me.tmrUSB_4761.Interval = 50
		'
		'lblStatus_2
		'
		Me.lblStatus_2.BackColor = System.Drawing.Color.Yellow
		Me.lblStatus_2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblStatus_2.Location = New System.Drawing.Point(154, 510)
		Me.lblStatus_2.Name = "lblStatus_2"
		Me.lblStatus_2.Size = New System.Drawing.Size(334, 27)
		Me.lblStatus_2.TabIndex = 77
		Me.lblStatus_2.Text = "Idle..."
		Me.lblStatus_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblStatus_3
		'
		Me.lblStatus_3.BackColor = System.Drawing.Color.Yellow
		Me.lblStatus_3.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblStatus_3.Location = New System.Drawing.Point(154, 537)
		Me.lblStatus_3.Name = "lblStatus_3"
		Me.lblStatus_3.Size = New System.Drawing.Size(334, 27)
		Me.lblStatus_3.TabIndex = 78
		Me.lblStatus_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'frmMeasurementTCOTest
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(941, 573)
		Me.ControlBox = False
		Me.Controls.Add(Me.lblStatus_3)
		Me.Controls.Add(Me.lblStatus_2)
		Me.Controls.Add(Me.gbxTurnTableRotation)
		Me.Controls.Add(Me.gbxScreenPosition)
		Me.Controls.Add(Me.tabGrids)
		Me.Controls.Add(Me.tbxComment_3)
		Me.Controls.Add(Me.tbxComment_2)
		Me.Controls.Add(Me.tbxOpConditions_3)
		Me.Controls.Add(Me.tbxOpConditions_2)
		Me.Controls.Add(Me.tbxTestInstrument_2)
		Me.Controls.Add(Me.tbxApplicant)
		Me.Controls.Add(Me.lblDate)
		Me.Controls.Add(Me.MeasDateTimePicker)
		Me.Controls.Add(Me.lblApplicant)
		Me.Controls.Add(Me.btnPrintout)
		Me.Controls.Add(Me.btnStartSeq)
		Me.Controls.Add(Me.btnSingleMeas)
		Me.Controls.Add(Me.btnReport)
		Me.Controls.Add(Me.btnSpectrum)
		Me.Controls.Add(Me.btnContinue)
		Me.Controls.Add(Me.lblStatus_1)
		Me.Controls.Add(Me.tbxComment_1)
		Me.Controls.Add(Me.lblComment)
		Me.Controls.Add(Me.tbxOpConditions_1)
		Me.Controls.Add(Me.lblOpConditions)
		Me.Controls.Add(Me.tbxTestInstrument_1)
		Me.Controls.Add(Me.lblTestInstrument)
		Me.Controls.Add(Me.tbxOperator)
		Me.Controls.Add(Me.lblOperator)
		Me.Controls.Add(Me.gbxMeasObject)
		Me.Controls.Add(Me.tbxDescription)
		Me.Controls.Add(Me.lblDescription)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.btnClose)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Location = New System.Drawing.Point(125, 99)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmMeasurementTCOTest"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Measurement according to TCO"
		Me.TopMost = True
		Me.gbxMeasObject.ResumeLayout(False)
		Me.gbxMeasObject.PerformLayout()
		Me.tabGrids.ResumeLayout(False)
		Me.TabPageMFM.ResumeLayout(False)
		CType(Me.dgridMFMResults, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabPageEFM.ResumeLayout(False)
		CType(Me.dgridEFMResults, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabPageEP.ResumeLayout(False)
		CType(Me.dgridEPResults, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbxTurnTableRotation.ResumeLayout(False)
		Me.gbxTurnTableRotation.PerformLayout()
		Me.gbxScreenPosition.ResumeLayout(False)
		Me.gbxScreenPosition.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
