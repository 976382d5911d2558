Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMFMStorageHandler
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lvwStorage = New System.Windows.Forms.ListView
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnCopy = New System.Windows.Forms.Button
        Me.OpenFileDialogStorage = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'lvwStorage
        '
        Me.lvwStorage.FullRowSelect = True
        Me.lvwStorage.Location = New System.Drawing.Point(12, 12)
        Me.lvwStorage.Name = "lvwStorage"
        Me.lvwStorage.Size = New System.Drawing.Size(355, 451)
        Me.lvwStorage.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvwStorage.TabIndex = 0
        Me.lvwStorage.UseCompatibleStateImageBehavior = False
        Me.lvwStorage.View = System.Windows.Forms.View.Details
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(386, 442)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(69, 21)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnCopy
        '
        Me.btnCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopy.BackColor = System.Drawing.SystemColors.Control
        Me.btnCopy.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCopy.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCopy.Location = New System.Drawing.Point(386, 231)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCopy.Size = New System.Drawing.Size(69, 21)
        Me.btnCopy.TabIndex = 6
        Me.btnCopy.Text = "Copy"
        Me.btnCopy.UseVisualStyleBackColor = False
        '
        'OpenFileDialogStorage
        '
        Me.OpenFileDialogStorage.FileName = "OpenFileDialog1"
        '
        'frmMFMStorageHandler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(467, 475)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lvwStorage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.Name = "frmMFMStorageHandler"
        Me.Text = "frmMFMStorageHandler"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwStorage As System.Windows.Forms.ListView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialogStorage As System.Windows.Forms.OpenFileDialog
End Class
