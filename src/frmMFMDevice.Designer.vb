<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMFMDevice
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrUSBComm = New System.Windows.Forms.Timer(Me.components)
        Me.gbxDevice = New System.Windows.Forms.GroupBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblSerialNo = New System.Windows.Forms.Label
        Me.lblSelectedDevice = New System.Windows.Forms.Label
        Me.lvwDevice = New System.Windows.Forms.ListView
        Me.gbxDevice.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrUSBComm
        '
        Me.tmrUSBComm.Enabled = True
        Me.tmrUSBComm.Interval = 1000
        '
        'gbxDevice
        '
        Me.gbxDevice.Controls.Add(Me.btnOK)
        Me.gbxDevice.Controls.Add(Me.lblSerialNo)
        Me.gbxDevice.Controls.Add(Me.lblSelectedDevice)
        Me.gbxDevice.Controls.Add(Me.lvwDevice)
        Me.gbxDevice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxDevice.Location = New System.Drawing.Point(12, 13)
        Me.gbxDevice.Name = "gbxDevice"
        Me.gbxDevice.Size = New System.Drawing.Size(270, 162)
        Me.gbxDevice.TabIndex = 44
        Me.gbxDevice.TabStop = False
        Me.gbxDevice.Text = "Device"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(187, 132)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(69, 21)
        Me.btnOK.TabIndex = 47
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lblSerialNo
        '
        Me.lblSerialNo.BackColor = System.Drawing.SystemColors.Control
        Me.lblSerialNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSerialNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSerialNo.Location = New System.Drawing.Point(15, 132)
        Me.lblSerialNo.Name = "lblSerialNo"
        Me.lblSerialNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSerialNo.Size = New System.Drawing.Size(166, 21)
        Me.lblSerialNo.TabIndex = 46
        Me.lblSerialNo.Text = "Serial No:"
        Me.lblSerialNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSelectedDevice
        '
        Me.lblSelectedDevice.BackColor = System.Drawing.SystemColors.Control
        Me.lblSelectedDevice.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSelectedDevice.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSelectedDevice.Location = New System.Drawing.Point(15, 106)
        Me.lblSelectedDevice.Name = "lblSelectedDevice"
        Me.lblSelectedDevice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSelectedDevice.Size = New System.Drawing.Size(241, 21)
        Me.lblSelectedDevice.TabIndex = 44
        Me.lblSelectedDevice.Text = "Selected Device:"
        Me.lblSelectedDevice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lvwDevice
        '
        Me.lvwDevice.Location = New System.Drawing.Point(13, 19)
        Me.lvwDevice.Name = "lvwDevice"
        Me.lvwDevice.Size = New System.Drawing.Size(243, 78)
        Me.lvwDevice.TabIndex = 0
        Me.lvwDevice.UseCompatibleStateImageBehavior = False
        Me.lvwDevice.View = System.Windows.Forms.View.List
        '
        'frmMFMDevice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(294, 187)
        Me.ControlBox = False
        Me.Controls.Add(Me.gbxDevice)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMFMDevice"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MFM Device"
        Me.gbxDevice.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tmrUSBComm As System.Windows.Forms.Timer
    Friend WithEvents gbxDevice As System.Windows.Forms.GroupBox
    Friend WithEvents lvwDevice As System.Windows.Forms.ListView
    Friend WithEvents lblSelectedDevice As System.Windows.Forms.Label
    Friend WithEvents lblSerialNo As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
