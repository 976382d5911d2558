Option Compare Binary
Option Explicit On
Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPelsalixSplash
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Friend WithEvents imgLogotype As System.Windows.Forms.PictureBox
    Friend WithEvents lblProductName As System.Windows.Forms.Label

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPelsalixSplash))
		Me.imgLogotype = New System.Windows.Forms.PictureBox
		Me.lblProductName = New System.Windows.Forms.Label
		CType(Me.imgLogotype, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'imgLogotype
		'
		Me.imgLogotype.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgLogotype.Image = CType(resources.GetObject("imgLogotype.Image"), System.Drawing.Image)
		Me.imgLogotype.Location = New System.Drawing.Point(2, 12)
		Me.imgLogotype.Name = "imgLogotype"
		Me.imgLogotype.Size = New System.Drawing.Size(405, 132)
		Me.imgLogotype.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.imgLogotype.TabIndex = 0
        Me.imgLogotype.TabStop = False
        '
        'lblProductName
        '
        Me.lblProductName.BackColor = System.Drawing.SystemColors.Window
        Me.lblProductName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProductName.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductName.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblProductName.Location = New System.Drawing.Point(-3, 174)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProductName.Size = New System.Drawing.Size(400, 61)
        Me.lblProductName.TabIndex = 4
        Me.lblProductName.Tag = "Product"
        Me.lblProductName.Text = "MFM 3000"
        Me.lblProductName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmPelsalixSplash
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(409, 244)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgLogotype)
        Me.Controls.Add(Me.lblProductName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPelsalixSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.imgLogotype, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
