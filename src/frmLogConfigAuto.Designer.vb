Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogConfigAuto
#Region "Windows Form Designer generated code "
	Friend Sub New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.btnSave = New System.Windows.Forms.Button
		Me.btnClose = New System.Windows.Forms.Button
		Me.gbxStartMethod = New System.Windows.Forms.GroupBox
		Me.rbtnMethodRepeteDaily = New System.Windows.Forms.RadioButton
		Me.rbtnMethodTime = New System.Windows.Forms.RadioButton
		Me.rbtnMethodManual = New System.Windows.Forms.RadioButton
		Me.gbxTimeControl = New System.Windows.Forms.GroupBox
		Me.lblStopTime = New System.Windows.Forms.Label
		Me.tbxStopTime = New System.Windows.Forms.TextBox
		Me.lblStopDate = New System.Windows.Forms.Label
		Me.tbxStopDate = New System.Windows.Forms.TextBox
		Me.lblStartTime = New System.Windows.Forms.Label
		Me.tbxStartTime = New System.Windows.Forms.TextBox
		Me.lblStartDate = New System.Windows.Forms.Label
		Me.tbxStartDate = New System.Windows.Forms.TextBox
		Me.gbxInterval = New System.Windows.Forms.GroupBox
		Me.cbxInterval = New System.Windows.Forms.ComboBox
		Me.gbxStartMethod.SuspendLayout()
		Me.gbxTimeControl.SuspendLayout()
		Me.gbxInterval.SuspendLayout()
		Me.SuspendLayout()
		'-
		'btnSave
		'-
		Me.btnSave.BackColor = System.Drawing.SystemColors.Control
		Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSave.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSave.Location = New System.Drawing.Point(334, 0)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSave.Size = New System.Drawing.Size(69, 21)
		Me.btnSave.TabIndex = 5
		Me.btnSave.Text = "Spara"
		Me.btnSave.UseVisualStyleBackColor = False
		'-
		'btnClose
		'-
		Me.btnClose.BackColor = System.Drawing.SystemColors.Control
		Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnClose.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnClose.Location = New System.Drawing.Point(407, 0)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnClose.Size = New System.Drawing.Size(69, 21)
		Me.btnClose.TabIndex = 4
		Me.btnClose.Text = "Stäng"
		Me.btnClose.UseVisualStyleBackColor = False
		'-
		'gbxStartMethod
		'-
		Me.gbxStartMethod.Controls.Add(Me.rbtnMethodRepeteDaily)
		Me.gbxStartMethod.Controls.Add(Me.rbtnMethodTime)
		Me.gbxStartMethod.Controls.Add(Me.rbtnMethodManual)
		Me.gbxStartMethod.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.gbxStartMethod.Location = New System.Drawing.Point(12, 134)
		Me.gbxStartMethod.Name = "gbxStartMethod"
		Me.gbxStartMethod.Size = New System.Drawing.Size(206, 114)
		Me.gbxStartMethod.TabIndex = 10
		Me.gbxStartMethod.TabStop = False
		Me.gbxStartMethod.Text = "Startmetod"
		'-
		'rbtnMethodRepeteDaily
		'-
		Me.rbtnMethodRepeteDaily.AutoSize = True
		Me.rbtnMethodRepeteDaily.Location = New System.Drawing.Point(19, 79)
		Me.rbtnMethodRepeteDaily.Name = "rbtnMethodRepeteDaily"
		Me.rbtnMethodRepeteDaily.Size = New System.Drawing.Size(135, 18)
		Me.rbtnMethodRepeteDaily.TabIndex = 2
		Me.rbtnMethodRepeteDaily.TabStop = True
		Me.rbtnMethodRepeteDaily.Text = "Repetera varje dygn"
		Me.rbtnMethodRepeteDaily.UseVisualStyleBackColor = True
		'-
		'rbtnMethodTime
		'-
		Me.rbtnMethodTime.AutoSize = True
		Me.rbtnMethodTime.Location = New System.Drawing.Point(19, 52)
		Me.rbtnMethodTime.Name = "rbtnMethodTime"
		Me.rbtnMethodTime.Size = New System.Drawing.Size(78, 18)
		Me.rbtnMethodTime.TabIndex = 1
		Me.rbtnMethodTime.TabStop = True
		Me.rbtnMethodTime.Text = "Tidsstyrd"
		Me.rbtnMethodTime.UseVisualStyleBackColor = True
		'-
		'rbtnMethodManual
		'-
		Me.rbtnMethodManual.AutoSize = True
		Me.rbtnMethodManual.Location = New System.Drawing.Point(19, 25)
		Me.rbtnMethodManual.Name = "rbtnMethodManual"
		Me.rbtnMethodManual.Size = New System.Drawing.Size(138, 18)
		Me.rbtnMethodManual.TabIndex = 0
		Me.rbtnMethodManual.TabStop = True
		Me.rbtnMethodManual.Text = "Manuell Start / Stopp"
		Me.rbtnMethodManual.UseVisualStyleBackColor = True
		'-
		'gbxTimeControl
		'-
		Me.gbxTimeControl.Controls.Add(Me.lblStopTime)
		Me.gbxTimeControl.Controls.Add(Me.tbxStopTime)
		Me.gbxTimeControl.Controls.Add(Me.lblStopDate)
		Me.gbxTimeControl.Controls.Add(Me.tbxStopDate)
		Me.gbxTimeControl.Controls.Add(Me.lblStartTime)
		Me.gbxTimeControl.Controls.Add(Me.tbxStartTime)
		Me.gbxTimeControl.Controls.Add(Me.lblStartDate)
		Me.gbxTimeControl.Controls.Add(Me.tbxStartDate)
		Me.gbxTimeControl.Location = New System.Drawing.Point(235, 36)
		Me.gbxTimeControl.Name = "gbxTimeControl"
		Me.gbxTimeControl.Size = New System.Drawing.Size(243, 230)
		Me.gbxTimeControl.TabIndex = 11
		Me.gbxTimeControl.TabStop = False
		Me.gbxTimeControl.Text = "Tidsstyrning"
		'-
		'lblStopTime
		'-
		Me.lblStopTime.BackColor = System.Drawing.SystemColors.Control
		Me.lblStopTime.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStopTime.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblStopTime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStopTime.Location = New System.Drawing.Point(15, 179)
		Me.lblStopTime.Name = "lblStopTime"
		Me.lblStopTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStopTime.Size = New System.Drawing.Size(212, 13)
		Me.lblStopTime.TabIndex = 24
		Me.lblStopTime.Text = "Stopptid"
		Me.lblStopTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'-
		'tbxStopTime
		'-
		Me.tbxStopTime.Location = New System.Drawing.Point(15, 196)
		Me.tbxStopTime.Name = "tbxStopTime"
		Me.tbxStopTime.Size = New System.Drawing.Size(212, 20)
		Me.tbxStopTime.TabIndex = 23
		'-
		'lblStopDate
		'-
		Me.lblStopDate.BackColor = System.Drawing.SystemColors.Control
		Me.lblStopDate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStopDate.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblStopDate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStopDate.Location = New System.Drawing.Point(15, 128)
		Me.lblStopDate.Name = "lblStopDate"
		Me.lblStopDate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStopDate.Size = New System.Drawing.Size(212, 13)
		Me.lblStopDate.TabIndex = 22
		Me.lblStopDate.Text = "Stoppdatum"
		Me.lblStopDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'-
		'tbxStopDate
		'-
		Me.tbxStopDate.Location = New System.Drawing.Point(15, 145)
		Me.tbxStopDate.Name = "tbxStopDate"
		Me.tbxStopDate.Size = New System.Drawing.Size(212, 20)
		Me.tbxStopDate.TabIndex = 21
		'-
		'lblStartTime
		'-
		Me.lblStartTime.BackColor = System.Drawing.SystemColors.Control
		Me.lblStartTime.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStartTime.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblStartTime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStartTime.Location = New System.Drawing.Point(15, 77)
		Me.lblStartTime.Name = "lblStartTime"
		Me.lblStartTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStartTime.Size = New System.Drawing.Size(212, 13)
		Me.lblStartTime.TabIndex = 20
		Me.lblStartTime.Text = "Starttid"
		Me.lblStartTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'-
		'tbxStartTime
		'-
		Me.tbxStartTime.Location = New System.Drawing.Point(15, 94)
		Me.tbxStartTime.Name = "tbxStartTime"
		Me.tbxStartTime.Size = New System.Drawing.Size(212, 20)
		Me.tbxStartTime.TabIndex = 19
		'-
		'lblStartDate
		'-
		Me.lblStartDate.BackColor = System.Drawing.SystemColors.Control
		Me.lblStartDate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStartDate.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblStartDate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStartDate.Location = New System.Drawing.Point(13, 26)
		Me.lblStartDate.Name = "lblStartDate"
		Me.lblStartDate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStartDate.Size = New System.Drawing.Size(212, 13)
		Me.lblStartDate.TabIndex = 18
		Me.lblStartDate.Text = "Startdatum"
		Me.lblStartDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'-
		'tbxStartDate
		'-
		Me.tbxStartDate.Location = New System.Drawing.Point(13, 43)
		Me.tbxStartDate.Name = "tbxStartDate"
		Me.tbxStartDate.Size = New System.Drawing.Size(212, 20)
		Me.tbxStartDate.TabIndex = 1
		'-
		'gbxInterval
		'-
		Me.gbxInterval.Controls.Add(Me.cbxInterval)
		Me.gbxInterval.Location = New System.Drawing.Point(12, 265)
		Me.gbxInterval.Name = "gbxInterval"
		Me.gbxInterval.Size = New System.Drawing.Size(206, 57)
		Me.gbxInterval.TabIndex = 13
		Me.gbxInterval.TabStop = False
		Me.gbxInterval.Text = "Mätintervall"
		'-
		'cbxInterval
		'-
		Me.cbxInterval.BackColor = System.Drawing.SystemColors.Control
		Me.cbxInterval.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbxInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxInterval.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbxInterval.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cbxInterval.Location = New System.Drawing.Point(21, 21)
		Me.cbxInterval.Name = "cbxInterval"
		Me.cbxInterval.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbxInterval.Size = New System.Drawing.Size(164, 22)
		Me.cbxInterval.Sorted = True
		Me.cbxInterval.TabIndex = 17
		'-
		'frmLogConfigAuto
		'-
		Me.AcceptButton = Me.btnClose
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(492, 337)
		Me.ControlBox = False
		Me.Controls.Add(Me.gbxInterval)
		Me.Controls.Add(Me.gbxTimeControl)
		Me.Controls.Add(Me.gbxStartMethod)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.btnClose)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(125, 99)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmLogConfigAuto"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Automatisk mätning"
		Me.TopMost = True
		Me.gbxStartMethod.ResumeLayout(False)
		Me.gbxStartMethod.PerformLayout()
		Me.gbxTimeControl.ResumeLayout(False)
		Me.gbxTimeControl.PerformLayout()
		Me.gbxInterval.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Dim components As System.ComponentModel.IContainer
	Friend ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents gbxStartMethod As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnMethodManual As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnMethodTime As System.Windows.Forms.RadioButton
    Friend WithEvents gbxTimeControl As System.Windows.Forms.GroupBox
    Friend WithEvents tbxStartDate As System.Windows.Forms.TextBox
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblStopDate As System.Windows.Forms.Label
    Friend WithEvents tbxStopDate As System.Windows.Forms.TextBox
    Friend WithEvents lblStartTime As System.Windows.Forms.Label
    Friend WithEvents tbxStartTime As System.Windows.Forms.TextBox
    Friend WithEvents lblStopTime As System.Windows.Forms.Label
    Friend WithEvents tbxStopTime As System.Windows.Forms.TextBox
    Friend WithEvents rbtnMethodRepeteDaily As System.Windows.Forms.RadioButton
    Friend WithEvents gbxInterval As System.Windows.Forms.GroupBox
    Friend WithEvents cbxInterval As System.Windows.Forms.ComboBox
#End Region
End Class
