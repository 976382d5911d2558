<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUSB_4761
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents NumericUpDownRedLight As System.Windows.Forms.NumericUpDown
	Friend WithEvents NumericUpDownGreenLight As System.Windows.Forms.NumericUpDown
	Friend WithEvents lblRedLight As System.Windows.Forms.Label
	Friend WithEvents lblGreenLight As System.Windows.Forms.Label
	Friend WithEvents NumericUpDownTurnTable As System.Windows.Forms.NumericUpDown
	Friend WithEvents lblTurnTable As System.Windows.Forms.Label
	Friend WithEvents NumericUpDownRedBtn As System.Windows.Forms.NumericUpDown
	Friend WithEvents NumericUpDownGreenBtn As System.Windows.Forms.NumericUpDown
	Friend WithEvents NumericUpDownMeasPos As System.Windows.Forms.NumericUpDown
	Friend WithEvents NumericUpDownHomePos As System.Windows.Forms.NumericUpDown
	Friend WithEvents lblRedButton As System.Windows.Forms.Label
	Friend WithEvents lblGreenButton As System.Windows.Forms.Label
	Friend WithEvents lblHomePosition As System.Windows.Forms.Label
	Friend WithEvents lblMeasPosition As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
		Me.btnOK = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.NumericUpDownRedLight = New System.Windows.Forms.NumericUpDown
		Me.NumericUpDownGreenLight = New System.Windows.Forms.NumericUpDown
		Me.lblRedLight = New System.Windows.Forms.Label
		Me.lblGreenLight = New System.Windows.Forms.Label
		Me.NumericUpDownTurnTable = New System.Windows.Forms.NumericUpDown
		Me.lblTurnTable = New System.Windows.Forms.Label
		Me.NumericUpDownRedBtn = New System.Windows.Forms.NumericUpDown
		Me.NumericUpDownGreenBtn = New System.Windows.Forms.NumericUpDown
		Me.NumericUpDownMeasPos = New System.Windows.Forms.NumericUpDown
		Me.NumericUpDownHomePos = New System.Windows.Forms.NumericUpDown
		Me.lblRedButton = New System.Windows.Forms.Label
		Me.lblGreenButton = New System.Windows.Forms.Label
		Me.lblHomePosition = New System.Windows.Forms.Label
		Me.lblMeasPosition = New System.Windows.Forms.Label
		Me.TableLayoutPanel1.SuspendLayout()
		CType(Me.NumericUpDownRedLight, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NumericUpDownGreenLight, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NumericUpDownTurnTable, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NumericUpDownRedBtn, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NumericUpDownGreenBtn, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NumericUpDownMeasPos, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NumericUpDownHomePos, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TableLayoutPanel1.ColumnCount = 2
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 0)
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(263, 159)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 1
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 29)
		Me.TableLayoutPanel1.TabIndex = 0
		'
		'btnOK
		'
		Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.btnOK.Location = New System.Drawing.Point(3, 3)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(78, 23)
		Me.btnOK.TabIndex = 0
		Me.btnOK.Text = "OK"
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(88, 3)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(78, 23)
		Me.btnCancel.TabIndex = 1
		Me.btnCancel.Text = "Cancel"
		'
		'NumericUpDownRedLight
		'
		Me.NumericUpDownRedLight.Location = New System.Drawing.Point(382, 86)
		Me.NumericUpDownRedLight.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
		Me.NumericUpDownRedLight.Name = "NumericUpDownRedLight"
		Me.NumericUpDownRedLight.Size = New System.Drawing.Size(46, 20)
		Me.NumericUpDownRedLight.TabIndex = 28
		'
		'NumericUpDownGreenLight
		'
		Me.NumericUpDownGreenLight.Location = New System.Drawing.Point(382, 52)
		Me.NumericUpDownGreenLight.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
		Me.NumericUpDownGreenLight.Name = "NumericUpDownGreenLight"
		Me.NumericUpDownGreenLight.Size = New System.Drawing.Size(46, 20)
		Me.NumericUpDownGreenLight.TabIndex = 27
		'
		'lblRedLight
		'
		Me.lblRedLight.Location = New System.Drawing.Point(223, 88)
		Me.lblRedLight.Name = "lblRedLight"
		Me.lblRedLight.Size = New System.Drawing.Size(153, 18)
		Me.lblRedLight.TabIndex = 26
		Me.lblRedLight.Text = "Red Light  DO:"
		Me.lblRedLight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblGreenLight
		'
		Me.lblGreenLight.Location = New System.Drawing.Point(223, 54)
		Me.lblGreenLight.Name = "lblGreenLight"
		Me.lblGreenLight.Size = New System.Drawing.Size(153, 18)
		Me.lblGreenLight.TabIndex = 25
		Me.lblGreenLight.Text = "Green Light  DO:"
		Me.lblGreenLight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'NumericUpDownTurnTable
		'
		Me.NumericUpDownTurnTable.Location = New System.Drawing.Point(382, 22)
		Me.NumericUpDownTurnTable.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
		Me.NumericUpDownTurnTable.Name = "NumericUpDownTurnTable"
		Me.NumericUpDownTurnTable.Size = New System.Drawing.Size(46, 20)
		Me.NumericUpDownTurnTable.TabIndex = 24
		'
		'lblTurnTable
		'
		Me.lblTurnTable.Location = New System.Drawing.Point(223, 22)
		Me.lblTurnTable.Name = "lblTurnTable"
		Me.lblTurnTable.Size = New System.Drawing.Size(153, 18)
		Me.lblTurnTable.TabIndex = 23
		Me.lblTurnTable.Text = "Turntable Motor  DO:"
		Me.lblTurnTable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'NumericUpDownRedBtn
		'
		Me.NumericUpDownRedBtn.Location = New System.Drawing.Point(171, 120)
		Me.NumericUpDownRedBtn.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
		Me.NumericUpDownRedBtn.Name = "NumericUpDownRedBtn"
		Me.NumericUpDownRedBtn.Size = New System.Drawing.Size(46, 20)
		Me.NumericUpDownRedBtn.TabIndex = 22
		'
		'NumericUpDownGreenBtn
		'
		Me.NumericUpDownGreenBtn.Location = New System.Drawing.Point(171, 86)
		Me.NumericUpDownGreenBtn.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
		Me.NumericUpDownGreenBtn.Name = "NumericUpDownGreenBtn"
		Me.NumericUpDownGreenBtn.Size = New System.Drawing.Size(46, 20)
		Me.NumericUpDownGreenBtn.TabIndex = 21
		'
		'NumericUpDownMeasPos
		'
		Me.NumericUpDownMeasPos.Location = New System.Drawing.Point(171, 52)
		Me.NumericUpDownMeasPos.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
		Me.NumericUpDownMeasPos.Name = "NumericUpDownMeasPos"
		Me.NumericUpDownMeasPos.Size = New System.Drawing.Size(46, 20)
		Me.NumericUpDownMeasPos.TabIndex = 20
		'
		'NumericUpDownHomePos
		'
		Me.NumericUpDownHomePos.Location = New System.Drawing.Point(171, 20)
		Me.NumericUpDownHomePos.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
		Me.NumericUpDownHomePos.Name = "NumericUpDownHomePos"
		Me.NumericUpDownHomePos.Size = New System.Drawing.Size(46, 20)
		Me.NumericUpDownHomePos.TabIndex = 19
		'
		'lblRedButton
		'
		Me.lblRedButton.Location = New System.Drawing.Point(12, 122)
		Me.lblRedButton.Name = "lblRedButton"
		Me.lblRedButton.Size = New System.Drawing.Size(153, 18)
		Me.lblRedButton.TabIndex = 18
		Me.lblRedButton.Text = "Red Button  DI:"
		Me.lblRedButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblGreenButton
		'
		Me.lblGreenButton.Location = New System.Drawing.Point(12, 88)
		Me.lblGreenButton.Name = "lblGreenButton"
		Me.lblGreenButton.Size = New System.Drawing.Size(153, 18)
		Me.lblGreenButton.TabIndex = 17
		Me.lblGreenButton.Text = "Green Button  DI:"
		Me.lblGreenButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblHomePosition
		'
		Me.lblHomePosition.Location = New System.Drawing.Point(12, 20)
		Me.lblHomePosition.Name = "lblHomePosition"
		Me.lblHomePosition.Size = New System.Drawing.Size(153, 18)
		Me.lblHomePosition.TabIndex = 16
		Me.lblHomePosition.Text = "Home Position  DI:"
		Me.lblHomePosition.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblMeasPosition
		'
		Me.lblMeasPosition.Location = New System.Drawing.Point(12, 54)
		Me.lblMeasPosition.Name = "lblMeasPosition"
		Me.lblMeasPosition.Size = New System.Drawing.Size(153, 18)
		Me.lblMeasPosition.TabIndex = 15
		Me.lblMeasPosition.Text = "Motor Home Position  DI:"
		Me.lblMeasPosition.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'frmUSB_4761
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(447, 200)
		Me.Controls.Add(Me.NumericUpDownRedLight)
		Me.Controls.Add(Me.NumericUpDownGreenLight)
		Me.Controls.Add(Me.lblRedLight)
		Me.Controls.Add(Me.lblGreenLight)
		Me.Controls.Add(Me.NumericUpDownTurnTable)
		Me.Controls.Add(Me.lblTurnTable)
		Me.Controls.Add(Me.NumericUpDownRedBtn)
		Me.Controls.Add(Me.NumericUpDownGreenBtn)
		Me.Controls.Add(Me.NumericUpDownMeasPos)
		Me.Controls.Add(Me.NumericUpDownHomePos)
		Me.Controls.Add(Me.lblRedButton)
		Me.Controls.Add(Me.lblGreenButton)
		Me.Controls.Add(Me.lblHomePosition)
		Me.Controls.Add(Me.lblMeasPosition)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmUSB_4761"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Configuration USB-4761"
		Me.TableLayoutPanel1.ResumeLayout(False)
		CType(Me.NumericUpDownRedLight, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NumericUpDownGreenLight, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NumericUpDownTurnTable, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NumericUpDownRedBtn, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NumericUpDownGreenBtn, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NumericUpDownMeasPos, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NumericUpDownHomePos, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
