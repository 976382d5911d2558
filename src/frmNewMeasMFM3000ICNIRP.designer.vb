<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewMeasMFM3000ICNIRP
	Inherits System.Windows.Forms.Form
#Region "Windows Form-Designer"

	'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer
	Friend ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents btnSave As System.Windows.Forms.Button
	Friend WithEvents lblDescription As System.Windows.Forms.Label
	Friend WithEvents tbxDescription As System.Windows.Forms.TextBox
	Friend WithEvents gbxMeasObject As System.Windows.Forms.GroupBox
	Friend WithEvents tbxOperator As System.Windows.Forms.TextBox
	Friend WithEvents lblOperator As System.Windows.Forms.Label
	Friend WithEvents dgridPositions As System.Windows.Forms.DataGridView
	Friend WithEvents btnAdd As System.Windows.Forms.Button
	Friend WithEvents lblPosDescription As System.Windows.Forms.Label
	Friend WithEvents tbxPosDescription As System.Windows.Forms.TextBox
	Friend WithEvents lblApplicant As System.Windows.Forms.Label
	Friend WithEvents cbxApplicant As System.Windows.Forms.ComboBox
	Friend WithEvents tbxComment_3 As System.Windows.Forms.TextBox
	Friend WithEvents tbxComment_2 As System.Windows.Forms.TextBox
	Friend WithEvents tbxComment_1 As System.Windows.Forms.TextBox
	Friend WithEvents lblComment As System.Windows.Forms.Label
	Friend WithEvents tbxMeasObjectComment_3 As System.Windows.Forms.TextBox
	Friend WithEvents lblMeasObjectComments As System.Windows.Forms.Label
	Friend WithEvents tbxMeasObjectComment_2 As System.Windows.Forms.TextBox
	Friend WithEvents tbxMeasObjectComment_1 As System.Windows.Forms.TextBox
	Friend WithEvents tbxMeasObjectLocation_3 As System.Windows.Forms.TextBox
	Friend WithEvents tbxMeasObjectLocation_2 As System.Windows.Forms.TextBox
	Friend WithEvents tbxMeasObjectLocation_1 As System.Windows.Forms.TextBox
	Friend WithEvents lblMeasObjectLocation As System.Windows.Forms.Label
	Friend WithEvents tbxMeasPositions_4 As System.Windows.Forms.TextBox
	Private WithEvents tbxEquipmentInUse_4 As System.Windows.Forms.TextBox
	Private WithEvents tbxEquipmentInUse_3 As System.Windows.Forms.TextBox
	Private WithEvents tbxEquipmentInUse_2 As System.Windows.Forms.TextBox
	Friend WithEvents tbxEquipmentInUse_1 As System.Windows.Forms.TextBox
	Friend WithEvents lblEquipmentInUse As System.Windows.Forms.Label
	Friend WithEvents tbxMeasPositions_3 As System.Windows.Forms.TextBox
	Friend WithEvents tbxMeasPositions_2 As System.Windows.Forms.TextBox
	Friend WithEvents tbxMeasPositions_1 As System.Windows.Forms.TextBox
	Friend WithEvents lblMeasPositions As System.Windows.Forms.Label
	Friend WithEvents btnClose As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.btnSave = New System.Windows.Forms.Button()
		Me.btnClose = New System.Windows.Forms.Button()
		Me.lblDescription = New System.Windows.Forms.Label()
		Me.tbxDescription = New System.Windows.Forms.TextBox()
		Me.gbxMeasObject = New System.Windows.Forms.GroupBox()
		Me.tbxOperator = New System.Windows.Forms.TextBox()
		Me.lblOperator = New System.Windows.Forms.Label()
		Me.dgridPositions = New System.Windows.Forms.DataGridView()
		Me.btnAdd = New System.Windows.Forms.Button()
		Me.lblPosDescription = New System.Windows.Forms.Label()
		Me.tbxPosDescription = New System.Windows.Forms.TextBox()
		Me.lblApplicant = New System.Windows.Forms.Label()
		Me.cbxApplicant = New System.Windows.Forms.ComboBox()
		Me.tbxComment_3 = New System.Windows.Forms.TextBox()
		Me.tbxComment_2 = New System.Windows.Forms.TextBox()
		Me.tbxComment_1 = New System.Windows.Forms.TextBox()
		Me.lblComment = New System.Windows.Forms.Label()
		Me.tbxMeasObjectComment_3 = New System.Windows.Forms.TextBox()
		Me.lblMeasObjectComments = New System.Windows.Forms.Label()
		Me.tbxMeasObjectComment_2 = New System.Windows.Forms.TextBox()
		Me.tbxMeasObjectComment_1 = New System.Windows.Forms.TextBox()
		Me.tbxMeasObjectLocation_3 = New System.Windows.Forms.TextBox()
		Me.tbxMeasObjectLocation_2 = New System.Windows.Forms.TextBox()
		Me.tbxMeasObjectLocation_1 = New System.Windows.Forms.TextBox()
		Me.lblMeasObjectLocation = New System.Windows.Forms.Label()
		Me.tbxMeasPositions_4 = New System.Windows.Forms.TextBox()
		Me.tbxEquipmentInUse_4 = New System.Windows.Forms.TextBox()
		Me.tbxEquipmentInUse_3 = New System.Windows.Forms.TextBox()
		Me.tbxEquipmentInUse_2 = New System.Windows.Forms.TextBox()
		Me.tbxEquipmentInUse_1 = New System.Windows.Forms.TextBox()
		Me.lblEquipmentInUse = New System.Windows.Forms.Label()
		Me.tbxMeasPositions_3 = New System.Windows.Forms.TextBox()
		Me.tbxMeasPositions_2 = New System.Windows.Forms.TextBox()
		Me.tbxMeasPositions_1 = New System.Windows.Forms.TextBox()
		Me.lblMeasPositions = New System.Windows.Forms.Label()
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
		Me.btnSave.Location = New System.Drawing.Point(777, 3)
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
		Me.btnClose.Location = New System.Drawing.Point(850, 3)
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
		Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectLocation_3)
		Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectLocation_2)
		Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectLocation_1)
		Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectLocation)
		Me.gbxMeasObject.Location = New System.Drawing.Point(154, 84)
		Me.gbxMeasObject.Name = "gbxMeasObject"
		Me.gbxMeasObject.Size = New System.Drawing.Size(342, 165)
		Me.gbxMeasObject.TabIndex = 10
		Me.gbxMeasObject.TabStop = False
		Me.gbxMeasObject.Text = "Measurement Object"
		'
		'tbxOperator
		'
		Me.tbxOperator.Location = New System.Drawing.Point(154, 259)
		Me.tbxOperator.Name = "tbxOperator"
		Me.tbxOperator.Size = New System.Drawing.Size(334, 20)
		Me.tbxOperator.TabIndex = 12
		'
		'lblOperator
		'
		Me.lblOperator.Location = New System.Drawing.Point(12, 259)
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
		Me.dgridPositions.ReadOnly = True
		Me.dgridPositions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.dgridPositions.ShowEditingIcon = False
		Me.dgridPositions.Size = New System.Drawing.Size(417, 435)
		Me.dgridPositions.TabIndex = 51
		'
		'btnAdd
		'
		Me.btnAdd.Location = New System.Drawing.Point(583, 502)
		Me.btnAdd.Name = "btnAdd"
		Me.btnAdd.Size = New System.Drawing.Size(99, 26)
		Me.btnAdd.TabIndex = 56
		Me.btnAdd.Text = "Add Position"
		Me.btnAdd.UseVisualStyleBackColor = True
		'
		'lblPosDescription
		'
		Me.lblPosDescription.Location = New System.Drawing.Point(501, 476)
		Me.lblPosDescription.Name = "lblPosDescription"
		Me.lblPosDescription.Size = New System.Drawing.Size(82, 20)
		Me.lblPosDescription.TabIndex = 55
		Me.lblPosDescription.Text = "Description:"
		Me.lblPosDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxPosDescription
		'
		Me.tbxPosDescription.Location = New System.Drawing.Point(583, 476)
		Me.tbxPosDescription.Name = "tbxPosDescription"
		Me.tbxPosDescription.Size = New System.Drawing.Size(335, 20)
		Me.tbxPosDescription.TabIndex = 54
		'
		'lblApplicant
		'
		Me.lblApplicant.Location = New System.Drawing.Point(12, 60)
		Me.lblApplicant.Name = "lblApplicant"
		Me.lblApplicant.Size = New System.Drawing.Size(136, 20)
		Me.lblApplicant.TabIndex = 58
		Me.lblApplicant.Text = "Applicant:"
		Me.lblApplicant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cbxApplicant
		'
		Me.cbxApplicant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxApplicant.FormattingEnabled = True
		Me.cbxApplicant.Location = New System.Drawing.Point(154, 60)
		Me.cbxApplicant.Name = "cbxApplicant"
		Me.cbxApplicant.Size = New System.Drawing.Size(334, 22)
		Me.cbxApplicant.TabIndex = 57
		'
		'tbxComment_3
		'
		Me.tbxComment_3.Location = New System.Drawing.Point(154, 508)
		Me.tbxComment_3.Name = "tbxComment_3"
		Me.tbxComment_3.Size = New System.Drawing.Size(334, 20)
		Me.tbxComment_3.TabIndex = 66
		'
		'tbxComment_2
		'
		Me.tbxComment_2.Location = New System.Drawing.Point(154, 487)
		Me.tbxComment_2.Name = "tbxComment_2"
		Me.tbxComment_2.Size = New System.Drawing.Size(334, 20)
		Me.tbxComment_2.TabIndex = 65
		'
		'tbxComment_1
		'
		Me.tbxComment_1.Location = New System.Drawing.Point(154, 466)
		Me.tbxComment_1.Name = "tbxComment_1"
		Me.tbxComment_1.Size = New System.Drawing.Size(334, 20)
		Me.tbxComment_1.TabIndex = 64
		'
		'lblComment
		'
		Me.lblComment.Location = New System.Drawing.Point(11, 466)
		Me.lblComment.Name = "lblComment"
		Me.lblComment.Size = New System.Drawing.Size(136, 20)
		Me.lblComment.TabIndex = 63
		Me.lblComment.Text = "Comments:"
		Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMeasObjectComment_3
		'
		Me.tbxMeasObjectComment_3.Location = New System.Drawing.Point(120, 136)
		Me.tbxMeasObjectComment_3.Name = "tbxMeasObjectComment_3"
		Me.tbxMeasObjectComment_3.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectComment_3.TabIndex = 29
		'
		'lblMeasObjectComments
		'
		Me.lblMeasObjectComments.Location = New System.Drawing.Point(7, 94)
		Me.lblMeasObjectComments.Name = "lblMeasObjectComments"
		Me.lblMeasObjectComments.Size = New System.Drawing.Size(107, 20)
		Me.lblMeasObjectComments.TabIndex = 28
		Me.lblMeasObjectComments.Text = "Comments:"
		Me.lblMeasObjectComments.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMeasObjectComment_2
		'
		Me.tbxMeasObjectComment_2.Location = New System.Drawing.Point(120, 115)
		Me.tbxMeasObjectComment_2.Name = "tbxMeasObjectComment_2"
		Me.tbxMeasObjectComment_2.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectComment_2.TabIndex = 27
		'
		'tbxMeasObjectComment_1
		'
		Me.tbxMeasObjectComment_1.Location = New System.Drawing.Point(120, 94)
		Me.tbxMeasObjectComment_1.Name = "tbxMeasObjectComment_1"
		Me.tbxMeasObjectComment_1.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectComment_1.TabIndex = 26
		'
		'tbxMeasObjectLocation_3
		'
		Me.tbxMeasObjectLocation_3.Location = New System.Drawing.Point(120, 67)
		Me.tbxMeasObjectLocation_3.Name = "tbxMeasObjectLocation_3"
		Me.tbxMeasObjectLocation_3.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectLocation_3.TabIndex = 25
		'
		'tbxMeasObjectLocation_2
		'
		Me.tbxMeasObjectLocation_2.Location = New System.Drawing.Point(120, 46)
		Me.tbxMeasObjectLocation_2.Name = "tbxMeasObjectLocation_2"
		Me.tbxMeasObjectLocation_2.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectLocation_2.TabIndex = 24
		'
		'tbxMeasObjectLocation_1
		'
		Me.tbxMeasObjectLocation_1.Location = New System.Drawing.Point(120, 25)
		Me.tbxMeasObjectLocation_1.Name = "tbxMeasObjectLocation_1"
		Me.tbxMeasObjectLocation_1.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectLocation_1.TabIndex = 23
		'
		'lblMeasObjectLocation
		'
		Me.lblMeasObjectLocation.Location = New System.Drawing.Point(7, 25)
		Me.lblMeasObjectLocation.Name = "lblMeasObjectLocation"
		Me.lblMeasObjectLocation.Size = New System.Drawing.Size(107, 20)
		Me.lblMeasObjectLocation.TabIndex = 22
		Me.lblMeasObjectLocation.Text = "Location:"
		Me.lblMeasObjectLocation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMeasPositions_4
		'
		Me.tbxMeasPositions_4.Location = New System.Drawing.Point(154, 439)
		Me.tbxMeasPositions_4.Name = "tbxMeasPositions_4"
		Me.tbxMeasPositions_4.Size = New System.Drawing.Size(334, 20)
		Me.tbxMeasPositions_4.TabIndex = 96
		'
		'tbxEquipmentInUse_4
		'
		Me.tbxEquipmentInUse_4.Location = New System.Drawing.Point(154, 350)
		Me.tbxEquipmentInUse_4.Name = "tbxEquipmentInUse_4"
		Me.tbxEquipmentInUse_4.Size = New System.Drawing.Size(334, 20)
		Me.tbxEquipmentInUse_4.TabIndex = 95
		'
		'tbxEquipmentInUse_3
		'
		Me.tbxEquipmentInUse_3.Location = New System.Drawing.Point(154, 328)
		Me.tbxEquipmentInUse_3.Name = "tbxEquipmentInUse_3"
		Me.tbxEquipmentInUse_3.Size = New System.Drawing.Size(334, 20)
		Me.tbxEquipmentInUse_3.TabIndex = 94
		'
		'tbxEquipmentInUse_2
		'
		Me.tbxEquipmentInUse_2.Location = New System.Drawing.Point(154, 307)
		Me.tbxEquipmentInUse_2.Name = "tbxEquipmentInUse_2"
		Me.tbxEquipmentInUse_2.Size = New System.Drawing.Size(334, 20)
		Me.tbxEquipmentInUse_2.TabIndex = 93
		'
		'tbxEquipmentInUse_1
		'
		Me.tbxEquipmentInUse_1.Location = New System.Drawing.Point(154, 286)
		Me.tbxEquipmentInUse_1.Name = "tbxEquipmentInUse_1"
		Me.tbxEquipmentInUse_1.Size = New System.Drawing.Size(334, 20)
		Me.tbxEquipmentInUse_1.TabIndex = 92
		'
		'lblEquipmentInUse
		'
		Me.lblEquipmentInUse.AccessibleRole = System.Windows.Forms.AccessibleRole.None
		Me.lblEquipmentInUse.Location = New System.Drawing.Point(12, 286)
		Me.lblEquipmentInUse.Name = "lblEquipmentInUse"
		Me.lblEquipmentInUse.Size = New System.Drawing.Size(136, 20)
		Me.lblEquipmentInUse.TabIndex = 91
		Me.lblEquipmentInUse.Text = "Equipment in use:"
		Me.lblEquipmentInUse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tbxMeasPositions_3
		'
		Me.tbxMeasPositions_3.Location = New System.Drawing.Point(154, 418)
		Me.tbxMeasPositions_3.Name = "tbxMeasPositions_3"
		Me.tbxMeasPositions_3.Size = New System.Drawing.Size(334, 20)
		Me.tbxMeasPositions_3.TabIndex = 90
		'
		'tbxMeasPositions_2
		'
		Me.tbxMeasPositions_2.Location = New System.Drawing.Point(154, 397)
		Me.tbxMeasPositions_2.Name = "tbxMeasPositions_2"
		Me.tbxMeasPositions_2.Size = New System.Drawing.Size(334, 20)
		Me.tbxMeasPositions_2.TabIndex = 89
		'
		'tbxMeasPositions_1
		'
		Me.tbxMeasPositions_1.Location = New System.Drawing.Point(154, 376)
		Me.tbxMeasPositions_1.Name = "tbxMeasPositions_1"
		Me.tbxMeasPositions_1.Size = New System.Drawing.Size(334, 20)
		Me.tbxMeasPositions_1.TabIndex = 88
		'
		'lblMeasPositions
		'
		Me.lblMeasPositions.Location = New System.Drawing.Point(12, 376)
		Me.lblMeasPositions.Name = "lblMeasPositions"
		Me.lblMeasPositions.Size = New System.Drawing.Size(136, 20)
		Me.lblMeasPositions.TabIndex = 87
		Me.lblMeasPositions.Text = "Measuring Positions:"
		Me.lblMeasPositions.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'frmNewMeasMFM3000ICNIRP
		'
		Me.AcceptButton = Me.btnClose
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(931, 535)
		Me.ControlBox = False
		Me.Controls.Add(Me.tbxMeasPositions_4)
		Me.Controls.Add(Me.tbxEquipmentInUse_4)
		Me.Controls.Add(Me.tbxEquipmentInUse_3)
		Me.Controls.Add(Me.tbxEquipmentInUse_2)
		Me.Controls.Add(Me.tbxEquipmentInUse_1)
		Me.Controls.Add(Me.lblEquipmentInUse)
		Me.Controls.Add(Me.tbxMeasPositions_3)
		Me.Controls.Add(Me.tbxMeasPositions_2)
		Me.Controls.Add(Me.tbxMeasPositions_1)
		Me.Controls.Add(Me.lblMeasPositions)
		Me.Controls.Add(Me.tbxComment_3)
		Me.Controls.Add(Me.tbxComment_2)
		Me.Controls.Add(Me.tbxComment_1)
		Me.Controls.Add(Me.lblComment)
		Me.Controls.Add(Me.lblApplicant)
		Me.Controls.Add(Me.cbxApplicant)
		Me.Controls.Add(Me.btnAdd)
		Me.Controls.Add(Me.lblPosDescription)
		Me.Controls.Add(Me.tbxPosDescription)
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
		Me.Name = "frmNewMeasMFM3000ICNIRP"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Registration of ICNIRP measurement"
		Me.TopMost = True
		Me.gbxMeasObject.ResumeLayout(False)
		Me.gbxMeasObject.PerformLayout()
		CType(Me.dgridPositions, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
