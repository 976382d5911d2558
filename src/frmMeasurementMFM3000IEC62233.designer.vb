<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeasurementMFM3000IEC62233
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents tbxDescription As System.Windows.Forms.TextBox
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
    Friend WithEvents tbxAmbTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblAmbTemperature As System.Windows.Forms.Label
    Friend WithEvents tbxAmbHumidity As System.Windows.Forms.TextBox
    Friend WithEvents lblAmbHumidity As System.Windows.Forms.Label
    Friend WithEvents tbxMeasPositions As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasPositions As System.Windows.Forms.Label
    Friend WithEvents tbxMeasDistance As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasDistance As System.Windows.Forms.Label
    Friend WithEvents tbxCouplingFactor As System.Windows.Forms.TextBox
    Friend WithEvents lblCouplingFactor As System.Windows.Forms.Label
    Friend WithEvents dgridPositions As System.Windows.Forms.DataGridView
    Friend WithEvents btnReport As System.Windows.Forms.Button
    Friend WithEvents btnSpectrum As System.Windows.Forms.Button
    Friend WithEvents btnMeasure As System.Windows.Forms.Button
    Friend WithEvents tmrUSBComm As System.Windows.Forms.Timer
    Friend WithEvents PDocMeas As System.Drawing.Printing.PrintDocument
    Friend WithEvents PDialogMeas As System.Windows.Forms.PrintDialog
    Friend WithEvents btnPrintout As System.Windows.Forms.Button
    Private WithEvents tbxApplicant As System.Windows.Forms.TextBox
    Private WithEvents lblApplicant As System.Windows.Forms.Label
    Private WithEvents tbxComment_3 As System.Windows.Forms.TextBox
    Private WithEvents tbxComment_2 As System.Windows.Forms.TextBox
    Friend WithEvents tbxComment_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents tbxTestInstrument As System.Windows.Forms.TextBox
    Friend WithEvents lblTestInstrument As System.Windows.Forms.Label
    Private WithEvents tbxOpConditions_3 As System.Windows.Forms.TextBox
    Private WithEvents tbxOpConditions_2 As System.Windows.Forms.TextBox
    Friend WithEvents tbxOpConditions_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblOpConditions As System.Windows.Forms.Label
    Private WithEvents lblDate As System.Windows.Forms.Label
    Private WithEvents MeasDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnFetch As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialogStorage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnGraph As System.Windows.Forms.Button
    Friend WithEvents btnMovePosDown As System.Windows.Forms.Button
    Friend WithEvents btnMovePosUp As System.Windows.Forms.Button
    Friend WithEvents btnDeletePos As System.Windows.Forms.Button
    Friend WithEvents btnAddPos As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblDescription = New System.Windows.Forms.Label
        Me.tbxDescription = New System.Windows.Forms.TextBox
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
        Me.tbxAmbTemperature = New System.Windows.Forms.TextBox
        Me.lblAmbTemperature = New System.Windows.Forms.Label
        Me.tbxAmbHumidity = New System.Windows.Forms.TextBox
        Me.lblAmbHumidity = New System.Windows.Forms.Label
        Me.tbxMeasPositions = New System.Windows.Forms.TextBox
        Me.lblMeasPositions = New System.Windows.Forms.Label
        Me.tbxMeasDistance = New System.Windows.Forms.TextBox
        Me.lblMeasDistance = New System.Windows.Forms.Label
        Me.tbxCouplingFactor = New System.Windows.Forms.TextBox
        Me.lblCouplingFactor = New System.Windows.Forms.Label
        Me.dgridPositions = New System.Windows.Forms.DataGridView
        Me.btnReport = New System.Windows.Forms.Button
        Me.btnSpectrum = New System.Windows.Forms.Button
        Me.btnMeasure = New System.Windows.Forms.Button
        Me.tmrUSBComm = New System.Windows.Forms.Timer(Me.components)
        Me.PDocMeas = New System.Drawing.Printing.PrintDocument
        Me.PDialogMeas = New System.Windows.Forms.PrintDialog
        Me.btnPrintout = New System.Windows.Forms.Button
        Me.tbxApplicant = New System.Windows.Forms.TextBox
        Me.lblApplicant = New System.Windows.Forms.Label
        Me.tbxComment_3 = New System.Windows.Forms.TextBox
        Me.tbxComment_2 = New System.Windows.Forms.TextBox
        Me.tbxComment_1 = New System.Windows.Forms.TextBox
        Me.lblComment = New System.Windows.Forms.Label
        Me.tbxTestInstrument = New System.Windows.Forms.TextBox
        Me.lblTestInstrument = New System.Windows.Forms.Label
        Me.tbxOpConditions_3 = New System.Windows.Forms.TextBox
        Me.tbxOpConditions_2 = New System.Windows.Forms.TextBox
        Me.tbxOpConditions_1 = New System.Windows.Forms.TextBox
        Me.lblOpConditions = New System.Windows.Forms.Label
        Me.lblDate = New System.Windows.Forms.Label
        Me.MeasDateTimePicker = New System.Windows.Forms.DateTimePicker
        Me.btnFetch = New System.Windows.Forms.Button
        Me.OpenFileDialogStorage = New System.Windows.Forms.OpenFileDialog
        Me.btnGraph = New System.Windows.Forms.Button
        Me.btnMovePosDown = New System.Windows.Forms.Button
        Me.btnMovePosUp = New System.Windows.Forms.Button
        Me.btnDeletePos = New System.Windows.Forms.Button
        Me.btnAddPos = New System.Windows.Forms.Button
        Me.gbxMeasObject.SuspendLayout()
        CType(Me.dgridPositions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.Location = New System.Drawing.Point(828, 3)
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
        Me.btnClose.Location = New System.Drawing.Point(901, 3)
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
        Me.gbxMeasObject.Location = New System.Drawing.Point(154, 82)
        Me.gbxMeasObject.Name = "gbxMeasObject"
        Me.gbxMeasObject.Size = New System.Drawing.Size(342, 180)
        Me.gbxMeasObject.TabIndex = 10
        Me.gbxMeasObject.TabStop = False
        Me.gbxMeasObject.Text = "Measurement Object"
        '
        'tbxMeasObjectComment
        '
        Me.tbxMeasObjectComment.Location = New System.Drawing.Point(119, 149)
        Me.tbxMeasObjectComment.Name = "tbxMeasObjectComment"
        Me.tbxMeasObjectComment.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectComment.TabIndex = 21
        '
        'lblMeasObjectComment
        '
        Me.lblMeasObjectComment.Location = New System.Drawing.Point(6, 149)
        Me.lblMeasObjectComment.Name = "lblMeasObjectComment"
        Me.lblMeasObjectComment.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectComment.TabIndex = 20
        Me.lblMeasObjectComment.Text = "Comment:"
        Me.lblMeasObjectComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectElData
        '
        Me.tbxMeasObjectElData.Location = New System.Drawing.Point(119, 123)
        Me.tbxMeasObjectElData.Name = "tbxMeasObjectElData"
        Me.tbxMeasObjectElData.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectElData.TabIndex = 19
        '
        'lblMeasObjectElData
        '
        Me.lblMeasObjectElData.Location = New System.Drawing.Point(6, 123)
        Me.lblMeasObjectElData.Name = "lblMeasObjectElData"
        Me.lblMeasObjectElData.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectElData.TabIndex = 18
        Me.lblMeasObjectElData.Text = "Electrical Data:"
        Me.lblMeasObjectElData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectSerialNo
        '
        Me.tbxMeasObjectSerialNo.Location = New System.Drawing.Point(119, 97)
        Me.tbxMeasObjectSerialNo.Name = "tbxMeasObjectSerialNo"
        Me.tbxMeasObjectSerialNo.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectSerialNo.TabIndex = 17
        '
        'lblMeasObjectSerialNo
        '
        Me.lblMeasObjectSerialNo.Location = New System.Drawing.Point(6, 97)
        Me.lblMeasObjectSerialNo.Name = "lblMeasObjectSerialNo"
        Me.lblMeasObjectSerialNo.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectSerialNo.TabIndex = 16
        Me.lblMeasObjectSerialNo.Text = "Serial No:"
        Me.lblMeasObjectSerialNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectModel
        '
        Me.tbxMeasObjectModel.Location = New System.Drawing.Point(119, 71)
        Me.tbxMeasObjectModel.Name = "tbxMeasObjectModel"
        Me.tbxMeasObjectModel.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectModel.TabIndex = 15
        '
        'lblMeasObjectModel
        '
        Me.lblMeasObjectModel.Location = New System.Drawing.Point(6, 71)
        Me.lblMeasObjectModel.Name = "lblMeasObjectModel"
        Me.lblMeasObjectModel.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectModel.TabIndex = 14
        Me.lblMeasObjectModel.Text = "Model:"
        Me.lblMeasObjectModel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectType
        '
        Me.tbxMeasObjectType.Location = New System.Drawing.Point(119, 45)
        Me.tbxMeasObjectType.Name = "tbxMeasObjectType"
        Me.tbxMeasObjectType.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectType.TabIndex = 13
        '
        'lblMeasObjectType
        '
        Me.lblMeasObjectType.Location = New System.Drawing.Point(6, 45)
        Me.lblMeasObjectType.Name = "lblMeasObjectType"
        Me.lblMeasObjectType.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectType.TabIndex = 12
        Me.lblMeasObjectType.Text = "Type:"
        Me.lblMeasObjectType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectBrand
        '
        Me.tbxMeasObjectBrand.Location = New System.Drawing.Point(119, 19)
        Me.tbxMeasObjectBrand.Name = "tbxMeasObjectBrand"
        Me.tbxMeasObjectBrand.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectBrand.TabIndex = 11
        '
        'lblMeasObjectBrand
        '
        Me.lblMeasObjectBrand.Location = New System.Drawing.Point(6, 19)
        Me.lblMeasObjectBrand.Name = "lblMeasObjectBrand"
        Me.lblMeasObjectBrand.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectBrand.TabIndex = 10
        Me.lblMeasObjectBrand.Text = "Brand:"
        Me.lblMeasObjectBrand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxOperator
        '
        Me.tbxOperator.Location = New System.Drawing.Point(154, 268)
        Me.tbxOperator.Name = "tbxOperator"
        Me.tbxOperator.Size = New System.Drawing.Size(113, 20)
        Me.tbxOperator.TabIndex = 12
        '
        'lblOperator
        '
        Me.lblOperator.Location = New System.Drawing.Point(12, 268)
        Me.lblOperator.Name = "lblOperator"
        Me.lblOperator.Size = New System.Drawing.Size(136, 20)
        Me.lblOperator.TabIndex = 11
        Me.lblOperator.Text = "Operator:"
        Me.lblOperator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxAmbTemperature
        '
        Me.tbxAmbTemperature.Location = New System.Drawing.Point(154, 458)
        Me.tbxAmbTemperature.Name = "tbxAmbTemperature"
        Me.tbxAmbTemperature.Size = New System.Drawing.Size(334, 20)
        Me.tbxAmbTemperature.TabIndex = 16
        '
        'lblAmbTemperature
        '
        Me.lblAmbTemperature.Location = New System.Drawing.Point(12, 458)
        Me.lblAmbTemperature.Name = "lblAmbTemperature"
        Me.lblAmbTemperature.Size = New System.Drawing.Size(136, 20)
        Me.lblAmbTemperature.TabIndex = 15
        Me.lblAmbTemperature.Text = "Ambient Temperature:"
        Me.lblAmbTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxAmbHumidity
        '
        Me.tbxAmbHumidity.Location = New System.Drawing.Point(154, 484)
        Me.tbxAmbHumidity.Name = "tbxAmbHumidity"
        Me.tbxAmbHumidity.Size = New System.Drawing.Size(334, 20)
        Me.tbxAmbHumidity.TabIndex = 18
        '
        'lblAmbHumidity
        '
        Me.lblAmbHumidity.Location = New System.Drawing.Point(12, 484)
        Me.lblAmbHumidity.Name = "lblAmbHumidity"
        Me.lblAmbHumidity.Size = New System.Drawing.Size(136, 20)
        Me.lblAmbHumidity.TabIndex = 17
        Me.lblAmbHumidity.Text = "Ambient Humidity:"
        Me.lblAmbHumidity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasPositions
        '
        Me.tbxMeasPositions.Location = New System.Drawing.Point(154, 383)
        Me.tbxMeasPositions.Name = "tbxMeasPositions"
        Me.tbxMeasPositions.Size = New System.Drawing.Size(334, 20)
        Me.tbxMeasPositions.TabIndex = 20
        '
        'lblMeasPositions
        '
        Me.lblMeasPositions.Location = New System.Drawing.Point(12, 383)
        Me.lblMeasPositions.Name = "lblMeasPositions"
        Me.lblMeasPositions.Size = New System.Drawing.Size(136, 20)
        Me.lblMeasPositions.TabIndex = 19
        Me.lblMeasPositions.Text = "Measuring Positions:"
        Me.lblMeasPositions.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasDistance
        '
        Me.tbxMeasDistance.Location = New System.Drawing.Point(154, 408)
        Me.tbxMeasDistance.Name = "tbxMeasDistance"
        Me.tbxMeasDistance.Size = New System.Drawing.Size(334, 20)
        Me.tbxMeasDistance.TabIndex = 22
        '
        'lblMeasDistance
        '
        Me.lblMeasDistance.Location = New System.Drawing.Point(12, 408)
        Me.lblMeasDistance.Name = "lblMeasDistance"
        Me.lblMeasDistance.Size = New System.Drawing.Size(136, 20)
        Me.lblMeasDistance.TabIndex = 21
        Me.lblMeasDistance.Text = "Measuring Distance:"
        Me.lblMeasDistance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxCouplingFactor
        '
        Me.tbxCouplingFactor.Location = New System.Drawing.Point(154, 433)
        Me.tbxCouplingFactor.Name = "tbxCouplingFactor"
        Me.tbxCouplingFactor.Size = New System.Drawing.Size(334, 20)
        Me.tbxCouplingFactor.TabIndex = 24
        '
        'lblCouplingFactor
        '
        Me.lblCouplingFactor.Location = New System.Drawing.Point(12, 433)
        Me.lblCouplingFactor.Name = "lblCouplingFactor"
        Me.lblCouplingFactor.Size = New System.Drawing.Size(136, 20)
        Me.lblCouplingFactor.TabIndex = 23
        Me.lblCouplingFactor.Text = "Coupling Factor:"
        Me.lblCouplingFactor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgridPositions
        '
        Me.dgridPositions.AllowUserToAddRows = False
        Me.dgridPositions.AllowUserToDeleteRows = False
        Me.dgridPositions.AllowUserToResizeColumns = False
        Me.dgridPositions.AllowUserToResizeRows = False
        Me.dgridPositions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridPositions.Location = New System.Drawing.Point(502, 34)
        Me.dgridPositions.MultiSelect = False
        Me.dgridPositions.Name = "dgridPositions"
        Me.dgridPositions.ShowEditingIcon = False
        Me.dgridPositions.Size = New System.Drawing.Size(417, 536)
        Me.dgridPositions.TabIndex = 51
        '
        'btnReport
        '
        Me.btnReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReport.BackColor = System.Drawing.SystemColors.Control
        Me.btnReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnReport.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnReport.Location = New System.Drawing.Point(603, 3)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnReport.Size = New System.Drawing.Size(69, 21)
        Me.btnReport.TabIndex = 57
        Me.btnReport.Text = "Report"
        Me.btnReport.UseVisualStyleBackColor = False
        '
        'btnSpectrum
        '
        Me.btnSpectrum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpectrum.BackColor = System.Drawing.SystemColors.Control
        Me.btnSpectrum.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSpectrum.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSpectrum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSpectrum.Location = New System.Drawing.Point(678, 3)
        Me.btnSpectrum.Name = "btnSpectrum"
        Me.btnSpectrum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSpectrum.Size = New System.Drawing.Size(69, 21)
        Me.btnSpectrum.TabIndex = 56
        Me.btnSpectrum.Text = "Spectrum"
        Me.btnSpectrum.UseVisualStyleBackColor = False
        '
        'btnMeasure
        '
        Me.btnMeasure.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMeasure.Location = New System.Drawing.Point(529, 3)
        Me.btnMeasure.Name = "btnMeasure"
        Me.btnMeasure.Size = New System.Drawing.Size(68, 21)
        Me.btnMeasure.TabIndex = 59
        Me.btnMeasure.Text = "Measure"
        Me.btnMeasure.UseVisualStyleBackColor = True
        '
        'tmrUSBComm
        '
        Me.tmrUSBComm.Enabled = True
        Me.tmrUSBComm.Interval = 1000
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
        Me.btnPrintout.Location = New System.Drawing.Point(753, 3)
        Me.btnPrintout.Name = "btnPrintout"
        Me.btnPrintout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrintout.Size = New System.Drawing.Size(69, 21)
        Me.btnPrintout.TabIndex = 63
        Me.btnPrintout.Text = "Printout"
        Me.btnPrintout.UseVisualStyleBackColor = False
        '
        'tbxApplicant
        '
        Me.tbxApplicant.Location = New System.Drawing.Point(154, 58)
        Me.tbxApplicant.Name = "tbxApplicant"
        Me.tbxApplicant.Size = New System.Drawing.Size(334, 20)
        Me.tbxApplicant.TabIndex = 69
        '
        'lblApplicant
        '
        Me.lblApplicant.Location = New System.Drawing.Point(12, 58)
        Me.lblApplicant.Name = "lblApplicant"
        Me.lblApplicant.Size = New System.Drawing.Size(136, 20)
        Me.lblApplicant.TabIndex = 68
        Me.lblApplicant.Text = "Applicant:"
        Me.lblApplicant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxComment_3
        '
        Me.tbxComment_3.Location = New System.Drawing.Point(154, 552)
        Me.tbxComment_3.Name = "tbxComment_3"
        Me.tbxComment_3.Size = New System.Drawing.Size(334, 20)
        Me.tbxComment_3.TabIndex = 76
        '
        'tbxComment_2
        '
        Me.tbxComment_2.Location = New System.Drawing.Point(154, 531)
        Me.tbxComment_2.Name = "tbxComment_2"
        Me.tbxComment_2.Size = New System.Drawing.Size(334, 20)
        Me.tbxComment_2.TabIndex = 75
        '
        'tbxComment_1
        '
        Me.tbxComment_1.Location = New System.Drawing.Point(154, 510)
        Me.tbxComment_1.Name = "tbxComment_1"
        Me.tbxComment_1.Size = New System.Drawing.Size(334, 20)
        Me.tbxComment_1.TabIndex = 74
        '
        'lblComment
        '
        Me.lblComment.Location = New System.Drawing.Point(12, 510)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(136, 20)
        Me.lblComment.TabIndex = 73
        Me.lblComment.Text = "Comments:"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxTestInstrument
        '
        Me.tbxTestInstrument.Location = New System.Drawing.Point(154, 292)
        Me.tbxTestInstrument.Name = "tbxTestInstrument"
        Me.tbxTestInstrument.Size = New System.Drawing.Size(334, 20)
        Me.tbxTestInstrument.TabIndex = 78
        '
        'lblTestInstrument
        '
        Me.lblTestInstrument.Location = New System.Drawing.Point(12, 292)
        Me.lblTestInstrument.Name = "lblTestInstrument"
        Me.lblTestInstrument.Size = New System.Drawing.Size(136, 20)
        Me.lblTestInstrument.TabIndex = 77
        Me.lblTestInstrument.Text = "Test instrument:"
        Me.lblTestInstrument.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxOpConditions_3
        '
        Me.tbxOpConditions_3.Location = New System.Drawing.Point(154, 358)
        Me.tbxOpConditions_3.Name = "tbxOpConditions_3"
        Me.tbxOpConditions_3.Size = New System.Drawing.Size(334, 20)
        Me.tbxOpConditions_3.TabIndex = 82
        '
        'tbxOpConditions_2
        '
        Me.tbxOpConditions_2.Location = New System.Drawing.Point(154, 337)
        Me.tbxOpConditions_2.Name = "tbxOpConditions_2"
        Me.tbxOpConditions_2.Size = New System.Drawing.Size(334, 20)
        Me.tbxOpConditions_2.TabIndex = 81
        '
        'tbxOpConditions_1
        '
        Me.tbxOpConditions_1.Location = New System.Drawing.Point(154, 316)
        Me.tbxOpConditions_1.Name = "tbxOpConditions_1"
        Me.tbxOpConditions_1.Size = New System.Drawing.Size(334, 20)
        Me.tbxOpConditions_1.TabIndex = 80
        '
        'lblOpConditions
        '
        Me.lblOpConditions.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.lblOpConditions.Location = New System.Drawing.Point(12, 316)
        Me.lblOpConditions.Name = "lblOpConditions"
        Me.lblOpConditions.Size = New System.Drawing.Size(136, 20)
        Me.lblOpConditions.TabIndex = 79
        Me.lblOpConditions.Text = "Operating conditions:"
        Me.lblOpConditions.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDate
        '
        Me.lblDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(273, 267)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(87, 17)
        Me.lblDate.TabIndex = 84
        Me.lblDate.Text = "Date:"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MeasDateTimePicker
        '
        Me.MeasDateTimePicker.CustomFormat = ""
        Me.MeasDateTimePicker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeasDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.MeasDateTimePicker.Location = New System.Drawing.Point(366, 267)
        Me.MeasDateTimePicker.Name = "MeasDateTimePicker"
        Me.MeasDateTimePicker.Size = New System.Drawing.Size(122, 20)
        Me.MeasDateTimePicker.TabIndex = 83
        '
        'btnFetch
        '
        Me.btnFetch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFetch.Location = New System.Drawing.Point(459, 3)
        Me.btnFetch.Name = "btnFetch"
        Me.btnFetch.Size = New System.Drawing.Size(64, 21)
        Me.btnFetch.TabIndex = 85
        Me.btnFetch.Text = "Fetch"
        Me.btnFetch.UseVisualStyleBackColor = True
        '
        'OpenFileDialogStorage
        '
        Me.OpenFileDialogStorage.FileName = "OpenFileDialog1"
        '
        'btnGraph
        '
        Me.btnGraph.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGraph.Location = New System.Drawing.Point(366, 3)
        Me.btnGraph.Name = "btnGraph"
        Me.btnGraph.Size = New System.Drawing.Size(87, 21)
        Me.btnGraph.TabIndex = 86
        Me.btnGraph.Text = "Graph"
        Me.btnGraph.UseVisualStyleBackColor = True
        '
        'btnMovePosDown
        '
        Me.btnMovePosDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMovePosDown.Location = New System.Drawing.Point(926, 388)
        Me.btnMovePosDown.Name = "btnMovePosDown"
        Me.btnMovePosDown.Size = New System.Drawing.Size(52, 21)
        Me.btnMovePosDown.TabIndex = 93
        Me.btnMovePosDown.Text = "Down"
        Me.btnMovePosDown.UseVisualStyleBackColor = True
        '
        'btnMovePosUp
        '
        Me.btnMovePosUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMovePosUp.Location = New System.Drawing.Point(926, 318)
        Me.btnMovePosUp.Name = "btnMovePosUp"
        Me.btnMovePosUp.Size = New System.Drawing.Size(52, 21)
        Me.btnMovePosUp.TabIndex = 92
        Me.btnMovePosUp.Text = "Up"
        Me.btnMovePosUp.UseVisualStyleBackColor = True
        '
        'btnDeletePos
        '
        Me.btnDeletePos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeletePos.Location = New System.Drawing.Point(926, 248)
        Me.btnDeletePos.Name = "btnDeletePos"
        Me.btnDeletePos.Size = New System.Drawing.Size(52, 21)
        Me.btnDeletePos.TabIndex = 91
        Me.btnDeletePos.Text = "Delete"
        Me.btnDeletePos.UseVisualStyleBackColor = True
        '
        'btnAddPos
        '
        Me.btnAddPos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddPos.Location = New System.Drawing.Point(926, 178)
        Me.btnAddPos.Name = "btnAddPos"
        Me.btnAddPos.Size = New System.Drawing.Size(52, 21)
        Me.btnAddPos.TabIndex = 90
        Me.btnAddPos.Text = "Add"
        Me.btnAddPos.UseVisualStyleBackColor = True
        '
        'frmMeasurementMFM3000IEC62233
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(982, 582)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnMovePosDown)
        Me.Controls.Add(Me.btnMovePosUp)
        Me.Controls.Add(Me.btnDeletePos)
        Me.Controls.Add(Me.btnAddPos)
        Me.Controls.Add(Me.btnGraph)
        Me.Controls.Add(Me.btnFetch)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.MeasDateTimePicker)
        Me.Controls.Add(Me.tbxOpConditions_3)
        Me.Controls.Add(Me.tbxOpConditions_2)
        Me.Controls.Add(Me.tbxOpConditions_1)
        Me.Controls.Add(Me.lblOpConditions)
        Me.Controls.Add(Me.tbxTestInstrument)
        Me.Controls.Add(Me.lblTestInstrument)
        Me.Controls.Add(Me.tbxComment_3)
        Me.Controls.Add(Me.tbxComment_2)
        Me.Controls.Add(Me.tbxComment_1)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.tbxApplicant)
        Me.Controls.Add(Me.lblApplicant)
        Me.Controls.Add(Me.btnPrintout)
        Me.Controls.Add(Me.btnMeasure)
        Me.Controls.Add(Me.btnReport)
        Me.Controls.Add(Me.btnSpectrum)
        Me.Controls.Add(Me.dgridPositions)
        Me.Controls.Add(Me.tbxCouplingFactor)
        Me.Controls.Add(Me.lblCouplingFactor)
        Me.Controls.Add(Me.tbxMeasDistance)
        Me.Controls.Add(Me.lblMeasDistance)
        Me.Controls.Add(Me.tbxMeasPositions)
        Me.Controls.Add(Me.lblMeasPositions)
        Me.Controls.Add(Me.tbxAmbHumidity)
        Me.Controls.Add(Me.lblAmbHumidity)
        Me.Controls.Add(Me.tbxAmbTemperature)
        Me.Controls.Add(Me.lblAmbTemperature)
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
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(125, 99)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMeasurementMFM3000IEC62233"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Measurement MFM 3000 IEC62233"
        Me.TopMost = True
        Me.gbxMeasObject.ResumeLayout(False)
        Me.gbxMeasObject.PerformLayout()
        CType(Me.dgridPositions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
