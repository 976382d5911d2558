<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeasConfig
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnClose = New System.Windows.Forms.Button()
        Me.DataGridViewMeasConfig = New System.Windows.Forms.DataGridView()
        Me.colID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProject = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrganization = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDepartment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMeanValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMeasCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInstrumentNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNotes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSave = New System.Windows.Forms.Button()
        CType(Me.DataGridViewMeasConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(804, 9)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(69, 21)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Stäng"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'DataGridViewMeasConfig
        '
        Me.DataGridViewMeasConfig.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewMeasConfig.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colID, Me.colProject, Me.colOrganization, Me.colDepartment, Me.colName, Me.colMeanValue, Me.colMeasCount, Me.colInstrumentNo, Me.colNotes})
        Me.DataGridViewMeasConfig.Location = New System.Drawing.Point(13, 41)
        Me.DataGridViewMeasConfig.Name = "DataGridViewMeasConfig"
        Me.DataGridViewMeasConfig.Size = New System.Drawing.Size(860, 455)
        Me.DataGridViewMeasConfig.TabIndex = 7
        '
        'colID
        '
        Me.colID.HeaderText = "ID"
        Me.colID.Name = "colID"
        Me.colID.Width = 42
        '
        'colProject
        '
        Me.colProject.HeaderText = "Projekt"
        Me.colProject.Name = "colProject"
        Me.colProject.Width = 72
        '
        'colOrganization
        '
        Me.colOrganization.HeaderText = "Organisation"
        Me.colOrganization.Name = "colOrganization"
        Me.colOrganization.Width = 102
        '
        'colDepartment
        '
        Me.colDepartment.HeaderText = "Avdelning"
        Me.colDepartment.Name = "colDepartment"
        Me.colDepartment.Width = 87
        '
        'colName
        '
        Me.colName.HeaderText = "Namn"
        Me.colName.Name = "colName"
        Me.colName.Width = 63
        '
        'colMeanValue
        '
        Me.colMeanValue.HeaderText = "Medelvärde"
        Me.colMeanValue.Name = "colMeanValue"
        Me.colMeanValue.Width = 97
        '
        'colMeasCount
        '
        Me.colMeasCount.HeaderText = "Mätningar"
        Me.colMeasCount.Name = "colMeasCount"
        Me.colMeasCount.Width = 87
        '
        'colInstrumentNo
        '
        Me.colInstrumentNo.HeaderText = "InstrNr"
        Me.colInstrumentNo.Name = "colInstrumentNo"
        Me.colInstrumentNo.Width = 70
        '
        'colNotes
        '
        Me.colNotes.HeaderText = "Anm"
        Me.colNotes.Name = "colNotes"
        Me.colNotes.Width = 58
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.Location = New System.Drawing.Point(729, 9)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSave.Size = New System.Drawing.Size(69, 21)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Spara"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'frmMeasConfig
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(889, 508)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.DataGridViewMeasConfig)
        Me.Controls.Add(Me.btnClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Location = New System.Drawing.Point(125, 99)
        Me.Name = "frmMeasConfig"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mätkonfiguration"
        CType(Me.DataGridViewMeasConfig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents DataGridViewMeasConfig As System.Windows.Forms.DataGridView
    Friend WithEvents colID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colProject As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOrganization As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDepartment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMeanValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMeasCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colInstrumentNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNotes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnSave As System.Windows.Forms.Button
#End Region
End Class
