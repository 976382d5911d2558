<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogConfigManual
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Friend Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Friend WithEvents btnClose As System.Windows.Forms.Button
	Friend WithEvents gbxMeasureCount As System.Windows.Forms.GroupBox
	Friend WithEvents lblMeasureCount As System.Windows.Forms.Label
	Friend WithEvents lblTimeProMeasure As System.Windows.Forms.Label
	Friend WithEvents cbxMeasureCount As System.Windows.Forms.ComboBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.btnSave = New System.Windows.Forms.Button
		Me.btnClose = New System.Windows.Forms.Button
		Me.gbxMeasureCount = New System.Windows.Forms.GroupBox
		Me.lblMeasureCount = New System.Windows.Forms.Label
		Me.cbxMeasureCount = New System.Windows.Forms.ComboBox
		Me.lblTimeProMeasure = New System.Windows.Forms.Label
		Me.gbxMeasureCount.SuspendLayout()
		Me.SuspendLayout()
		Me.btnSave.BackColor = System.Drawing.SystemColors.Control
		Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSave.Location = New System.Drawing.Point(78, 0)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSave.Size = New System.Drawing.Size(69, 21)
		Me.btnSave.TabIndex = 5
		Me.btnSave.Text = "Spara"
		Me.btnSave.UseVisualStyleBackColor = False
		Me.btnClose.BackColor = System.Drawing.SystemColors.Control
		Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnClose.Location = New System.Drawing.Point(151, 0)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnClose.Size = New System.Drawing.Size(69, 21)
		Me.btnClose.TabIndex = 4
		Me.btnClose.Text = "Stäng"
		Me.btnClose.UseVisualStyleBackColor = False
		Me.gbxMeasureCount.Controls.Add(Me.lblMeasureCount)
		Me.gbxMeasureCount.Controls.Add(Me.cbxMeasureCount)
		Me.gbxMeasureCount.Location = New System.Drawing.Point(12, 46)
		Me.gbxMeasureCount.Name = "gbxMeasureCount"
		Me.gbxMeasureCount.Size = New System.Drawing.Size(206, 86)
		Me.gbxMeasureCount.TabIndex = 13
		Me.gbxMeasureCount.TabStop = False
		Me.gbxMeasureCount.Text = "Mätning"
		Me.lblMeasureCount.BackColor = System.Drawing.SystemColors.Control
		Me.lblMeasureCount.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMeasureCount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMeasureCount.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMeasureCount.Location = New System.Drawing.Point(21, 24)
		Me.lblMeasureCount.Name = "lblMeasureCount"
		Me.lblMeasureCount.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMeasureCount.Size = New System.Drawing.Size(164, 13)
		Me.lblMeasureCount.TabIndex = 19
		Me.lblMeasureCount.Text = "Antal mätningar"
		Me.lblMeasureCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cbxMeasureCount.BackColor = System.Drawing.SystemColors.Control
		Me.cbxMeasureCount.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbxMeasureCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxMeasureCount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbxMeasureCount.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cbxMeasureCount.Location = New System.Drawing.Point(21, 44)
		Me.cbxMeasureCount.Name = "cbxMeasureCount"
		Me.cbxMeasureCount.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbxMeasureCount.Size = New System.Drawing.Size(164, 22)
		Me.cbxMeasureCount.Sorted = True
		Me.cbxMeasureCount.TabIndex = 17
		Me.lblTimeProMeasure.BackColor = System.Drawing.SystemColors.Control
		Me.lblTimeProMeasure.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTimeProMeasure.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTimeProMeasure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTimeProMeasure.Location = New System.Drawing.Point(34, 150)
		Me.lblTimeProMeasure.Name = "lblTimeProMeasure"
		Me.lblTimeProMeasure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTimeProMeasure.Size = New System.Drawing.Size(164, 13)
		Me.lblTimeProMeasure.TabIndex = 20
		Me.lblTimeProMeasure.Text = "Tid per mätning: 10sek"
		Me.lblTimeProMeasure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.AcceptButton = Me.btnClose
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(233, 179)
		Me.ControlBox = False
		Me.Controls.Add(Me.lblTimeProMeasure)
		Me.Controls.Add(Me.gbxMeasureCount)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.btnClose)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(125, 99)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmLogConfigManual"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Manuell mätning"
		Me.TopMost = True
		Me.gbxMeasureCount.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
