Partial Class frmEFMDevice
#Region "Windows Form Designer generated code "
	Friend Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.btnSave = New System.Windows.Forms.Button
		Me.btnClose = New System.Windows.Forms.Button
		Me.gbxSerialComm = New System.Windows.Forms.GroupBox
		Me.cbxParity = New System.Windows.Forms.ComboBox
		Me.cbxBits = New System.Windows.Forms.ComboBox
		Me.cbxBaudRate = New System.Windows.Forms.ComboBox
		Me.cbxCommPort = New System.Windows.Forms.ComboBox
		Me.lblCommPort = New System.Windows.Forms.Label
		Me.lblBaudRate = New System.Windows.Forms.Label
		Me.lblBits = New System.Windows.Forms.Label
		Me.lblParity = New System.Windows.Forms.Label
		Me.gbxSerialComm.SuspendLayout()
		Me.SuspendLayout()
		Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
		Me.btnSave.BackColor = System.Drawing.SystemColors.Control
		Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSave.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSave.Location = New System.Drawing.Point(180, 0)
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
		Me.btnClose.Location = New System.Drawing.Point(252, 0)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnClose.Size = New System.Drawing.Size(69, 21)
		Me.btnClose.TabIndex = 4
		Me.btnClose.Text = "Close"
		Me.btnClose.UseVisualStyleBackColor = False
		Me.gbxSerialComm.Controls.Add(Me.cbxParity)
		Me.gbxSerialComm.Controls.Add(Me.cbxBits)
		Me.gbxSerialComm.Controls.Add(Me.cbxBaudRate)
		Me.gbxSerialComm.Controls.Add(Me.cbxCommPort)
		Me.gbxSerialComm.Controls.Add(Me.lblCommPort)
		Me.gbxSerialComm.Controls.Add(Me.lblBaudRate)
		Me.gbxSerialComm.Controls.Add(Me.lblBits)
		Me.gbxSerialComm.Controls.Add(Me.lblParity)
		Me.gbxSerialComm.Location = New System.Drawing.Point(21, 23)
		Me.gbxSerialComm.Name = "gbxSerialComm"
		Me.gbxSerialComm.Size = New System.Drawing.Size(299, 102)
		Me.gbxSerialComm.TabIndex = 14
		Me.gbxSerialComm.TabStop = False
		Me.gbxSerialComm.Text = "Serial communication"
		Me.cbxParity.BackColor = System.Drawing.SystemColors.Control
		Me.cbxParity.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbxParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxParity.Enabled = False
		Me.cbxParity.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbxParity.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cbxParity.Location = New System.Drawing.Point(205, 67)
		Me.cbxParity.Name = "cbxParity"
		Me.cbxParity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbxParity.Size = New System.Drawing.Size(65, 22)
		Me.cbxParity.TabIndex = 13
		Me.cbxBits.BackColor = System.Drawing.SystemColors.Control
		Me.cbxBits.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbxBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxBits.Enabled = False
		Me.cbxBits.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbxBits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cbxBits.Location = New System.Drawing.Point(113, 67)
		Me.cbxBits.Name = "cbxBits"
		Me.cbxBits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbxBits.Size = New System.Drawing.Size(81, 22)
		Me.cbxBits.TabIndex = 12
		Me.cbxBaudRate.BackColor = System.Drawing.SystemColors.Control
		Me.cbxBaudRate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbxBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxBaudRate.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbxBaudRate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cbxBaudRate.Location = New System.Drawing.Point(29, 67)
		Me.cbxBaudRate.Name = "cbxBaudRate"
		Me.cbxBaudRate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbxBaudRate.Size = New System.Drawing.Size(73, 22)
		Me.cbxBaudRate.TabIndex = 11
		Me.cbxCommPort.BackColor = System.Drawing.SystemColors.Control
		Me.cbxCommPort.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbxCommPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxCommPort.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbxCommPort.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cbxCommPort.Location = New System.Drawing.Point(101, 23)
		Me.cbxCommPort.Name = "cbxCommPort"
		Me.cbxCommPort.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbxCommPort.Size = New System.Drawing.Size(169, 22)
		Me.cbxCommPort.Sorted = True
		Me.cbxCommPort.TabIndex = 10
		Me.lblCommPort.BackColor = System.Drawing.SystemColors.Control
		Me.lblCommPort.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCommPort.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCommPort.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCommPort.Location = New System.Drawing.Point(12, 27)
		Me.lblCommPort.Name = "lblCommPort"
		Me.lblCommPort.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCommPort.Size = New System.Drawing.Size(86, 13)
		Me.lblCommPort.TabIndex = 17
		Me.lblCommPort.Text = "ComPort:"
		Me.lblCommPort.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.lblBaudRate.BackColor = System.Drawing.SystemColors.Control
		Me.lblBaudRate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblBaudRate.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblBaudRate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblBaudRate.Location = New System.Drawing.Point(29, 51)
		Me.lblBaudRate.Name = "lblBaudRate"
		Me.lblBaudRate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblBaudRate.Size = New System.Drawing.Size(73, 17)
		Me.lblBaudRate.TabIndex = 16
		Me.lblBaudRate.Text = "Baudrate"
		Me.lblBaudRate.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblBits.BackColor = System.Drawing.SystemColors.Control
		Me.lblBits.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblBits.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblBits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblBits.Location = New System.Drawing.Point(105, 51)
		Me.lblBits.Name = "lblBits"
		Me.lblBits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblBits.Size = New System.Drawing.Size(97, 17)
		Me.lblBits.TabIndex = 15
		Me.lblBits.Text = "Data/Stopbits"
		Me.lblBits.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblParity.BackColor = System.Drawing.SystemColors.Control
		Me.lblParity.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblParity.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblParity.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblParity.Location = New System.Drawing.Point(205, 51)
		Me.lblParity.Name = "lblParity"
		Me.lblParity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblParity.Size = New System.Drawing.Size(65, 17)
		Me.lblParity.TabIndex = 14
		Me.lblParity.Text = "Parity"
		Me.lblParity.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.AcceptButton = Me.btnClose
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(336, 146)
		Me.ControlBox = False
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.gbxSerialComm)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(125, 99)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = mstrModuleName
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "EFM Device"
		Me.TopMost = True
		Me.gbxSerialComm.ResumeLayout(False)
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
	Private components As System.ComponentModel.IContainer
	Friend ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents btnSave As System.Windows.Forms.Button
	Friend WithEvents btnClose As System.Windows.Forms.Button
	Friend WithEvents cbxParity As System.Windows.Forms.ComboBox
	Friend WithEvents cbxBits As System.Windows.Forms.ComboBox
	Friend WithEvents cbxBaudRate As System.Windows.Forms.ComboBox
	Friend WithEvents cbxCommPort As System.Windows.Forms.ComboBox
	Friend WithEvents lblCommPort As System.Windows.Forms.Label
	Friend WithEvents lblBaudRate As System.Windows.Forms.Label
	Friend WithEvents lblBits As System.Windows.Forms.Label
	Friend WithEvents lblParity As System.Windows.Forms.Label
	Friend WithEvents gbxSerialComm As System.Windows.Forms.GroupBox
#End Region

End Class
