<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeasurementMFM3000Normal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents tbxDescription As System.Windows.Forms.TextBox
    Friend WithEvents gbxMeasObject As System.Windows.Forms.GroupBox
    Friend WithEvents tbxMeasObjectDescription_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectDescription As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectComment_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbxMeasObjectDescription_3 As System.Windows.Forms.TextBox
    Friend WithEvents tbxMeasObjectDescription_2 As System.Windows.Forms.TextBox
    Friend WithEvents tbxMeasObjectComment_3 As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectComments As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectComment_2 As System.Windows.Forms.TextBox
    Friend WithEvents tbxOperator As System.Windows.Forms.TextBox
    Friend WithEvents lblOperator As System.Windows.Forms.Label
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
    Private WithEvents lblDate As System.Windows.Forms.Label
    Private WithEvents MeasDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnGraph As System.Windows.Forms.Button
    Friend WithEvents btnFetch As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialogStorage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnMovePosDown As System.Windows.Forms.Button
    Friend WithEvents btnMovePosUp As System.Windows.Forms.Button
    Friend WithEvents btnDeletePos As System.Windows.Forms.Button
    Friend WithEvents btnAddPos As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.tbxDescription = New System.Windows.Forms.TextBox()
        Me.gbxMeasObject = New System.Windows.Forms.GroupBox()
        Me.tbxMeasObjectComment_3 = New System.Windows.Forms.TextBox()
        Me.lblMeasObjectComments = New System.Windows.Forms.Label()
        Me.tbxMeasObjectComment_2 = New System.Windows.Forms.TextBox()
        Me.tbxMeasObjectComment_1 = New System.Windows.Forms.TextBox()
        Me.tbxMeasObjectDescription_3 = New System.Windows.Forms.TextBox()
        Me.tbxMeasObjectDescription_2 = New System.Windows.Forms.TextBox()
        Me.tbxMeasObjectDescription_1 = New System.Windows.Forms.TextBox()
        Me.lblMeasObjectDescription = New System.Windows.Forms.Label()
        Me.tbxOperator = New System.Windows.Forms.TextBox()
        Me.lblOperator = New System.Windows.Forms.Label()
        Me.dgridPositions = New System.Windows.Forms.DataGridView()
        Me.btnReport = New System.Windows.Forms.Button()
        Me.btnSpectrum = New System.Windows.Forms.Button()
        Me.btnMeasure = New System.Windows.Forms.Button()
        Me.tmrUSBComm = New System.Windows.Forms.Timer(Me.components)
        Me.PDocMeas = New System.Drawing.Printing.PrintDocument()
        Me.PDialogMeas = New System.Windows.Forms.PrintDialog()
        Me.btnPrintout = New System.Windows.Forms.Button()
        Me.tbxApplicant = New System.Windows.Forms.TextBox()
        Me.lblApplicant = New System.Windows.Forms.Label()
        Me.tbxComment_3 = New System.Windows.Forms.TextBox()
        Me.tbxComment_2 = New System.Windows.Forms.TextBox()
        Me.tbxComment_1 = New System.Windows.Forms.TextBox()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.tbxTestInstrument = New System.Windows.Forms.TextBox()
        Me.lblTestInstrument = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.MeasDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.btnGraph = New System.Windows.Forms.Button()
        Me.btnFetch = New System.Windows.Forms.Button()
        Me.OpenFileDialogStorage = New System.Windows.Forms.OpenFileDialog()
        Me.btnMovePosDown = New System.Windows.Forms.Button()
        Me.btnMovePosUp = New System.Windows.Forms.Button()
        Me.btnDeletePos = New System.Windows.Forms.Button()
        Me.btnAddPos = New System.Windows.Forms.Button()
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
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectComment_3)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectComments)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectComment_2)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectComment_1)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectDescription_3)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectDescription_2)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectDescription_1)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectDescription)
        Me.gbxMeasObject.Location = New System.Drawing.Point(154, 82)
        Me.gbxMeasObject.Name = "gbxMeasObject"
        Me.gbxMeasObject.Size = New System.Drawing.Size(342, 163)
        Me.gbxMeasObject.TabIndex = 10
        Me.gbxMeasObject.TabStop = False
        Me.gbxMeasObject.Text = "Measurement Object"
        '
        'tbxMeasObjectComment_3
        '
        Me.tbxMeasObjectComment_3.Location = New System.Drawing.Point(119, 134)
        Me.tbxMeasObjectComment_3.Name = "tbxMeasObjectComment_3"
        Me.tbxMeasObjectComment_3.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectComment_3.TabIndex = 21
        '
        'lblMeasObjectComments
        '
        Me.lblMeasObjectComments.Location = New System.Drawing.Point(6, 90)
        Me.lblMeasObjectComments.Name = "lblMeasObjectComments"
        Me.lblMeasObjectComments.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectComments.TabIndex = 20
        Me.lblMeasObjectComments.Text = "Comments:"
        Me.lblMeasObjectComments.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectComment_2
        '
        Me.tbxMeasObjectComment_2.Location = New System.Drawing.Point(119, 112)
        Me.tbxMeasObjectComment_2.Name = "tbxMeasObjectComment_2"
        Me.tbxMeasObjectComment_2.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectComment_2.TabIndex = 19
        '
        'tbxMeasObjectComment_1
        '
        Me.tbxMeasObjectComment_1.Location = New System.Drawing.Point(119, 90)
        Me.tbxMeasObjectComment_1.Name = "tbxMeasObjectComment_1"
        Me.tbxMeasObjectComment_1.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectComment_1.TabIndex = 17
        '
        'tbxMeasObjectDescription_3
        '
        Me.tbxMeasObjectDescription_3.Location = New System.Drawing.Point(119, 62)
        Me.tbxMeasObjectDescription_3.Name = "tbxMeasObjectDescription_3"
        Me.tbxMeasObjectDescription_3.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectDescription_3.TabIndex = 15
        '
        'tbxMeasObjectDescription_2
        '
        Me.tbxMeasObjectDescription_2.Location = New System.Drawing.Point(119, 40)
        Me.tbxMeasObjectDescription_2.Name = "tbxMeasObjectDescription_2"
        Me.tbxMeasObjectDescription_2.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectDescription_2.TabIndex = 13
        '
        'tbxMeasObjectDescription_1
        '
        Me.tbxMeasObjectDescription_1.Location = New System.Drawing.Point(119, 19)
        Me.tbxMeasObjectDescription_1.Name = "tbxMeasObjectDescription_1"
        Me.tbxMeasObjectDescription_1.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectDescription_1.TabIndex = 11
        '
        'lblMeasObjectDescription
        '
        Me.lblMeasObjectDescription.Location = New System.Drawing.Point(6, 19)
        Me.lblMeasObjectDescription.Name = "lblMeasObjectDescription"
        Me.lblMeasObjectDescription.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectDescription.TabIndex = 10
        Me.lblMeasObjectDescription.Text = "Description:"
        Me.lblMeasObjectDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxOperator
        '
        Me.tbxOperator.Location = New System.Drawing.Point(154, 252)
        Me.tbxOperator.Name = "tbxOperator"
        Me.tbxOperator.Size = New System.Drawing.Size(113, 20)
        Me.tbxOperator.TabIndex = 12
        '
        'lblOperator
        '
        Me.lblOperator.Location = New System.Drawing.Point(12, 252)
        Me.lblOperator.Name = "lblOperator"
        Me.lblOperator.Size = New System.Drawing.Size(136, 20)
        Me.lblOperator.TabIndex = 11
        Me.lblOperator.Text = "Operator:"
        Me.lblOperator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.dgridPositions.Size = New System.Drawing.Size(417, 329)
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
        Me.btnMeasure.Location = New System.Drawing.Point(510, 3)
        Me.btnMeasure.Name = "btnMeasure"
        Me.btnMeasure.Size = New System.Drawing.Size(87, 21)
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
        Me.tbxComment_3.Location = New System.Drawing.Point(154, 343)
        Me.tbxComment_3.Name = "tbxComment_3"
        Me.tbxComment_3.Size = New System.Drawing.Size(334, 20)
        Me.tbxComment_3.TabIndex = 76
        '
        'tbxComment_2
        '
        Me.tbxComment_2.Location = New System.Drawing.Point(154, 322)
        Me.tbxComment_2.Name = "tbxComment_2"
        Me.tbxComment_2.Size = New System.Drawing.Size(334, 20)
        Me.tbxComment_2.TabIndex = 75
        '
        'tbxComment_1
        '
        Me.tbxComment_1.Location = New System.Drawing.Point(154, 301)
        Me.tbxComment_1.Name = "tbxComment_1"
        Me.tbxComment_1.Size = New System.Drawing.Size(334, 20)
        Me.tbxComment_1.TabIndex = 74
        '
        'lblComment
        '
        Me.lblComment.Location = New System.Drawing.Point(12, 301)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(136, 20)
        Me.lblComment.TabIndex = 73
        Me.lblComment.Text = "Comments:"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxTestInstrument
        '
        Me.tbxTestInstrument.Location = New System.Drawing.Point(154, 276)
        Me.tbxTestInstrument.Name = "tbxTestInstrument"
        Me.tbxTestInstrument.Size = New System.Drawing.Size(334, 20)
        Me.tbxTestInstrument.TabIndex = 78
        '
        'lblTestInstrument
        '
        Me.lblTestInstrument.Location = New System.Drawing.Point(12, 276)
        Me.lblTestInstrument.Name = "lblTestInstrument"
        Me.lblTestInstrument.Size = New System.Drawing.Size(136, 20)
        Me.lblTestInstrument.TabIndex = 77
        Me.lblTestInstrument.Text = "Test instrument:"
        Me.lblTestInstrument.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDate
        '
        Me.lblDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(273, 251)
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
        Me.MeasDateTimePicker.Location = New System.Drawing.Point(366, 251)
        Me.MeasDateTimePicker.Name = "MeasDateTimePicker"
        Me.MeasDateTimePicker.Size = New System.Drawing.Size(122, 20)
        Me.MeasDateTimePicker.TabIndex = 83
        '
        'btnGraph
        '
        Me.btnGraph.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGraph.Location = New System.Drawing.Point(347, 3)
        Me.btnGraph.Name = "btnGraph"
        Me.btnGraph.Size = New System.Drawing.Size(87, 21)
        Me.btnGraph.TabIndex = 85
        Me.btnGraph.Text = "Graph"
        Me.btnGraph.UseVisualStyleBackColor = True
        '
        'btnFetch
        '
        Me.btnFetch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFetch.Location = New System.Drawing.Point(440, 3)
        Me.btnFetch.Name = "btnFetch"
        Me.btnFetch.Size = New System.Drawing.Size(64, 21)
        Me.btnFetch.TabIndex = 86
        Me.btnFetch.Text = "Fetch"
        Me.btnFetch.UseVisualStyleBackColor = True
        '
        'OpenFileDialogStorage
        '
        Me.OpenFileDialogStorage.FileName = "OpenFileDialog1"
        '
        'btnMovePosDown
        '
        Me.btnMovePosDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMovePosDown.Location = New System.Drawing.Point(927, 310)
        Me.btnMovePosDown.Name = "btnMovePosDown"
        Me.btnMovePosDown.Size = New System.Drawing.Size(52, 21)
        Me.btnMovePosDown.TabIndex = 93
        Me.btnMovePosDown.Text = "Down"
        Me.btnMovePosDown.UseVisualStyleBackColor = True
        '
        'btnMovePosUp
        '
        Me.btnMovePosUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMovePosUp.Location = New System.Drawing.Point(927, 240)
        Me.btnMovePosUp.Name = "btnMovePosUp"
        Me.btnMovePosUp.Size = New System.Drawing.Size(52, 21)
        Me.btnMovePosUp.TabIndex = 92
        Me.btnMovePosUp.Text = "Up"
        Me.btnMovePosUp.UseVisualStyleBackColor = True
        '
        'btnDeletePos
        '
        Me.btnDeletePos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeletePos.Location = New System.Drawing.Point(927, 170)
        Me.btnDeletePos.Name = "btnDeletePos"
        Me.btnDeletePos.Size = New System.Drawing.Size(52, 21)
        Me.btnDeletePos.TabIndex = 91
        Me.btnDeletePos.Text = "Delete"
        Me.btnDeletePos.UseVisualStyleBackColor = True
        '
        'btnAddPos
        '
        Me.btnAddPos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddPos.Location = New System.Drawing.Point(927, 100)
        Me.btnAddPos.Name = "btnAddPos"
        Me.btnAddPos.Size = New System.Drawing.Size(52, 21)
        Me.btnAddPos.TabIndex = 90
        Me.btnAddPos.Text = "Add"
        Me.btnAddPos.UseVisualStyleBackColor = True
        '
        'frmMeasurementMFM3000Normal
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(982, 375)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnMovePosDown)
        Me.Controls.Add(Me.btnMovePosUp)
        Me.Controls.Add(Me.btnDeletePos)
        Me.Controls.Add(Me.btnAddPos)
        Me.Controls.Add(Me.btnFetch)
        Me.Controls.Add(Me.btnGraph)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.MeasDateTimePicker)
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
        Me.Name = "frmMeasurementMFM3000Normal"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Measurement MFM 3000 Normal mode"
        Me.TopMost = True
        Me.gbxMeasObject.ResumeLayout(False)
        Me.gbxMeasObject.PerformLayout()
        CType(Me.dgridPositions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
