<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfo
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
	Friend WithEvents imgLogotype As System.Windows.Forms.PictureBox
	Friend WithEvents lblVersion As System.Windows.Forms.Label
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents gbxVersion As System.Windows.Forms.GroupBox
	
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.imgLogotype = New System.Windows.Forms.PictureBox
		Me.gbxVersion = New System.Windows.Forms.GroupBox
		Me.lblVersion = New System.Windows.Forms.Label
		Me.btnOK = New System.Windows.Forms.Button
		CType(Me.imgLogotype, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbxVersion.SuspendLayout()
		Me.SuspendLayout()
		Me.imgLogotype.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgLogotype.Image = My.Resources.Resources.PelsalixLogotype
		Me.imgLogotype.Location = New System.Drawing.Point(12, 12)
		Me.imgLogotype.Name = "imgLogotype"
		Me.imgLogotype.Size = New System.Drawing.Size(385, 102)
		Me.imgLogotype.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.imgLogotype.TabIndex = 0
		Me.imgLogotype.TabStop = False
		Me.gbxVersion.Controls.Add(Me.lblVersion)
		Me.gbxVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.gbxVersion.Location = New System.Drawing.Point(58, 124)
		Me.gbxVersion.Name = "gbxVersion"
		Me.gbxVersion.Size = New System.Drawing.Size(294, 86)
		Me.gbxVersion.TabIndex = 5
		Me.gbxVersion.TabStop = False
		Me.gbxVersion.Text = "Program MFM 3000 Version"
		Me.lblVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblVersion.ForeColor = System.Drawing.SystemColors.ActiveCaption
		Me.lblVersion.Location = New System.Drawing.Point(6, 30)
		Me.lblVersion.Name = "lblVersion"
		Me.lblVersion.Size = New System.Drawing.Size(282, 39)
		Me.lblVersion.TabIndex = 0
		Me.lblVersion.Text = "1.0.1234"
		Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOK.Location = New System.Drawing.Point(150, 227)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(116, 35)
		Me.btnOK.TabIndex = 6
		Me.btnOK.Text = "OK"
		Me.btnOK.UseVisualStyleBackColor = True
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Window
		Me.ClientSize = New System.Drawing.Size(409, 271)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.gbxVersion)
		Me.Controls.Add(Me.imgLogotype)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 3)
		Me.Name = "frmInfo"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Om MFM 3000"
		Me.TopMost = True
		CType(Me.imgLogotype, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbxVersion.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
