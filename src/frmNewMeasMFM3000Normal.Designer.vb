Partial Class frmNewMeasMFM3000Normal
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.btnSave = New System.Windows.Forms.Button
		Me.btnClose = New System.Windows.Forms.Button
		Me.lblDescription = New System.Windows.Forms.Label
		Me.tbxDescription = New System.Windows.Forms.TextBox
		Me.gbxMeasObject = New System.Windows.Forms.GroupBox
		Me.tbxOperator = New System.Windows.Forms.TextBox
		Me.lblOperator = New System.Windows.Forms.Label
		Me.dgridPositions = New System.Windows.Forms.DataGridView
		Me.btnAdd = New System.Windows.Forms.Button
		Me.lblPosDescription = New System.Windows.Forms.Label
		Me.tbxPosDescription = New System.Windows.Forms.TextBox
		Me.lblApplicant = New System.Windows.Forms.Label
		Me.cbxApplicant = New System.Windows.Forms.ComboBox
		Me.tbxComment_3 = New System.Windows.Forms.TextBox
		Me.tbxComment_2 = New System.Windows.Forms.TextBox
		Me.tbxComment_1 = New System.Windows.Forms.TextBox
		Me.lblComment = New System.Windows.Forms.Label
		Me.tbxMeasObjectComment_3 = New System.Windows.Forms.TextBox
		Me.lblMeasObjectComments = New System.Windows.Forms.Label
		Me.tbxMeasObjectComment_2 = New System.Windows.Forms.TextBox
		Me.tbxMeasObjectComment_1 = New System.Windows.Forms.TextBox
		Me.tbxMeasObjectDescription_3 = New System.Windows.Forms.TextBox
		Me.tbxMeasObjectDescription_2 = New System.Windows.Forms.TextBox
		Me.tbxMeasObjectDescription_1 = New System.Windows.Forms.TextBox
		Me.lblMeasObjectDescription = New System.Windows.Forms.Label
		Me.gbxMeasObject.SuspendLayout()
		CType(Me.dgridPositions, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
		Me.btnSave.BackColor = System.Drawing.SystemColors.Control
		Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSave.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSave.Location = New System.Drawing.Point(777, 3)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSave.Size = New System.Drawing.Size(69, 21)
		Me.btnSave.TabIndex = 5
		Me.btnSave.Text = "Save"
		Me.btnSave.UseVisualStyleBackColor = False
		Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
		Me.btnClose.BackColor = System.Drawing.SystemColors.Control
		Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnClose.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnClose.Location = New System.Drawing.Point(850, 3)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnClose.Size = New System.Drawing.Size(69, 21)
		Me.btnClose.TabIndex = 4
		Me.btnClose.Text = "Close"
		Me.btnClose.UseVisualStyleBackColor = False
		Me.lblDescription.Location = New System.Drawing.Point(12, 34)
		Me.lblDescription.Name = "lblDescription"
		Me.lblDescription.Size = New System.Drawing.Size(136, 20)
		Me.lblDescription.TabIndex = 6
		Me.lblDescription.Text = "Description:"
		Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.tbxDescription.Location = New System.Drawing.Point(154, 34)
		Me.tbxDescription.Name = "tbxDescription"
		Me.tbxDescription.Size = New System.Drawing.Size(334, 20)
		Me.tbxDescription.TabIndex = 7
		Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectComment_3)
		Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectComments)
		Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectComment_2)
		Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectComment_1)
		Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectDescription_3)
		Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectDescription_2)
		Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectDescription_1)
		Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectDescription)
		Me.gbxMeasObject.Location = New System.Drawing.Point(154, 84)
		Me.gbxMeasObject.Name = "gbxMeasObject"
		Me.gbxMeasObject.Size = New System.Drawing.Size(342, 167)
		Me.gbxMeasObject.TabIndex = 10
		Me.gbxMeasObject.TabStop = False
		Me.gbxMeasObject.Text = "Measurement Object"
		Me.tbxOperator.Location = New System.Drawing.Point(154, 269)
		Me.tbxOperator.Name = "tbxOperator"
		Me.tbxOperator.Size = New System.Drawing.Size(334, 20)
		Me.tbxOperator.TabIndex = 12
		Me.lblOperator.Location = New System.Drawing.Point(12, 269)
		Me.lblOperator.Name = "lblOperator"
		Me.lblOperator.Size = New System.Drawing.Size(136, 20)
		Me.lblOperator.TabIndex = 11
		Me.lblOperator.Text = "Operator:"
		Me.lblOperator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
		Me.dgridPositions.Size = New System.Drawing.Size(417, 453)
		Me.dgridPositions.TabIndex = 51
		Me.btnAdd.Location = New System.Drawing.Point(584, 529)
		Me.btnAdd.Name = "btnAdd"
		Me.btnAdd.Size = New System.Drawing.Size(99, 26)
		Me.btnAdd.TabIndex = 56
		Me.btnAdd.Text = "Add Position"
		Me.btnAdd.UseVisualStyleBackColor = True
		Me.lblPosDescription.Location = New System.Drawing.Point(502, 503)
		Me.lblPosDescription.Name = "lblPosDescription"
		Me.lblPosDescription.Size = New System.Drawing.Size(82, 20)
		Me.lblPosDescription.TabIndex = 55
		Me.lblPosDescription.Text = "Description:"
		Me.lblPosDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.tbxPosDescription.Location = New System.Drawing.Point(584, 503)
		Me.tbxPosDescription.Name = "tbxPosDescription"
		Me.tbxPosDescription.Size = New System.Drawing.Size(335, 20)
		Me.tbxPosDescription.TabIndex = 54
		Me.lblApplicant.Location = New System.Drawing.Point(12, 60)
		Me.lblApplicant.Name = "lblApplicant"
		Me.lblApplicant.Size = New System.Drawing.Size(136, 20)
		Me.lblApplicant.TabIndex = 58
		Me.lblApplicant.Text = "Applicant:"
		Me.lblApplicant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cbxApplicant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxApplicant.FormattingEnabled = True
		Me.cbxApplicant.Location = New System.Drawing.Point(154, 60)
		Me.cbxApplicant.Name = "cbxApplicant"
		Me.cbxApplicant.Size = New System.Drawing.Size(334, 22)
		Me.cbxApplicant.TabIndex = 57
		Me.tbxComment_3.Location = New System.Drawing.Point(154, 337)
		Me.tbxComment_3.Name = "tbxComment_3"
		Me.tbxComment_3.Size = New System.Drawing.Size(334, 20)
		Me.tbxComment_3.TabIndex = 66
		Me.tbxComment_2.Location = New System.Drawing.Point(154, 316)
		Me.tbxComment_2.Name = "tbxComment_2"
		Me.tbxComment_2.Size = New System.Drawing.Size(334, 20)
		Me.tbxComment_2.TabIndex = 65
		Me.tbxComment_1.Location = New System.Drawing.Point(154, 295)
		Me.tbxComment_1.Name = "tbxComment_1"
		Me.tbxComment_1.Size = New System.Drawing.Size(334, 20)
		Me.tbxComment_1.TabIndex = 64
		Me.lblComment.Location = New System.Drawing.Point(11, 295)
		Me.lblComment.Name = "lblComment"
		Me.lblComment.Size = New System.Drawing.Size(136, 20)
		Me.lblComment.TabIndex = 63
		Me.lblComment.Text = "Comments:"
		Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.tbxMeasObjectComment_3.Location = New System.Drawing.Point(120, 138)
		Me.tbxMeasObjectComment_3.Name = "tbxMeasObjectComment_3"
		Me.tbxMeasObjectComment_3.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectComment_3.TabIndex = 29
		Me.lblMeasObjectComments.Location = New System.Drawing.Point(7, 94)
		Me.lblMeasObjectComments.Name = "lblMeasObjectComments"
		Me.lblMeasObjectComments.Size = New System.Drawing.Size(107, 20)
		Me.lblMeasObjectComments.TabIndex = 28
		Me.lblMeasObjectComments.Text = "Comments:"
		Me.lblMeasObjectComments.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.tbxMeasObjectComment_2.Location = New System.Drawing.Point(120, 116)
		Me.tbxMeasObjectComment_2.Name = "tbxMeasObjectComment_2"
		Me.tbxMeasObjectComment_2.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectComment_2.TabIndex = 27
		Me.tbxMeasObjectComment_1.Location = New System.Drawing.Point(120, 94)
		Me.tbxMeasObjectComment_1.Name = "tbxMeasObjectComment_1"
		Me.tbxMeasObjectComment_1.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectComment_1.TabIndex = 26
		Me.tbxMeasObjectDescription_3.Location = New System.Drawing.Point(120, 66)
		Me.tbxMeasObjectDescription_3.Name = "tbxMeasObjectDescription_3"
		Me.tbxMeasObjectDescription_3.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectDescription_3.TabIndex = 25
		Me.tbxMeasObjectDescription_2.Location = New System.Drawing.Point(120, 44)
		Me.tbxMeasObjectDescription_2.Name = "tbxMeasObjectDescription_2"
		Me.tbxMeasObjectDescription_2.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectDescription_2.TabIndex = 24
		Me.tbxMeasObjectDescription_1.Location = New System.Drawing.Point(120, 23)
		Me.tbxMeasObjectDescription_1.Name = "tbxMeasObjectDescription_1"
		Me.tbxMeasObjectDescription_1.Size = New System.Drawing.Size(215, 20)
		Me.tbxMeasObjectDescription_1.TabIndex = 23
		Me.lblMeasObjectDescription.Location = New System.Drawing.Point(7, 23)
		Me.lblMeasObjectDescription.Name = "lblMeasObjectDescription"
		Me.lblMeasObjectDescription.Size = New System.Drawing.Size(107, 20)
		Me.lblMeasObjectDescription.TabIndex = 22
		Me.lblMeasObjectDescription.Text = "Description:"
		Me.lblMeasObjectDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.AcceptButton = Me.btnClose
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(931, 562)
		Me.ControlBox = False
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
		Me.Name = mstrThisForm
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Registration of normal measurement"
		Me.TopMost = True
		Me.gbxMeasObject.ResumeLayout(False)
		Me.gbxMeasObject.PerformLayout()
		CType(Me.dgridPositions, System.ComponentModel.ISupportInitialize).EndInit()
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
	'Required by the Windows Form Designer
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
    Friend WithEvents tbxMeasObjectDescription_3 As System.Windows.Forms.TextBox
    Friend WithEvents tbxMeasObjectDescription_2 As System.Windows.Forms.TextBox
    Friend WithEvents tbxMeasObjectDescription_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectDescription As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
#End Region
End Class
