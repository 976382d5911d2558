Partial Class frmNewMeasTCOTest
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblDescription = New System.Windows.Forms.Label
        Me.tbxDescription = New System.Windows.Forms.TextBox
        Me.tbxOperator = New System.Windows.Forms.TextBox
        Me.lblOperator = New System.Windows.Forms.Label
        Me.tbxOpConditions_1 = New System.Windows.Forms.TextBox
        Me.lblOpConditions = New System.Windows.Forms.Label
        Me.tbxComment_1 = New System.Windows.Forms.TextBox
        Me.lblComment = New System.Windows.Forms.Label
        Me.lblApplicant = New System.Windows.Forms.Label
        Me.cbxApplicant = New System.Windows.Forms.ComboBox
        Me.tbxOpConditions_2 = New System.Windows.Forms.TextBox
        Me.tbxOpConditions_3 = New System.Windows.Forms.TextBox
        Me.tbxComment_2 = New System.Windows.Forms.TextBox
        Me.tbxComment_3 = New System.Windows.Forms.TextBox
        Me.gbxMeasObject = New System.Windows.Forms.GroupBox
        Me.lblInch = New System.Windows.Forms.Label
        Me.tbxMeasObjectScreenSize = New System.Windows.Forms.TextBox
        Me.lblMeasObjectScreenSize = New System.Windows.Forms.Label
        Me.tbxMeasObjectComment = New System.Windows.Forms.TextBox
        Me.lblMeasObjectComment = New System.Windows.Forms.Label
        Me.tbxMeasObjectElData = New System.Windows.Forms.TextBox
        Me.lblMeasObjectElData = New System.Windows.Forms.Label
        Me.tbxMeasObjectSerialNo = New System.Windows.Forms.TextBox
        Me.lblMeasObjectSerialNo = New System.Windows.Forms.Label
        Me.tbxMeasObjectModel = New System.Windows.Forms.TextBox
        Me.lblMeasObjectModel = New System.Windows.Forms.Label
        Me.tbxMeasObjectType = New System.Windows.Forms.TextBox
        Me.lblMeasObjectType = New System.Windows.Forms.Label
        Me.tbxMeasObjectBrand = New System.Windows.Forms.TextBox
        Me.lblMeasObjectBrand = New System.Windows.Forms.Label
        Me.gbxMeasObject.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.Location = New System.Drawing.Point(356, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSave.Size = New System.Drawing.Size(69, 21)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(429, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(69, 21)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(12, 34)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(136, 20)
        Me.lblDescription.TabIndex = 6
        Me.lblDescription.Text = "Description:"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxDescription
        '
        Me.tbxDescription.Location = New System.Drawing.Point(154, 34)
        Me.tbxDescription.Name = "tbxDescription"
        Me.tbxDescription.Size = New System.Drawing.Size(334, 20)
        Me.tbxDescription.TabIndex = 7
        '
        'tbxOperator
        '
        Me.tbxOperator.Location = New System.Drawing.Point(154, 280)
        Me.tbxOperator.Name = "tbxOperator"
        Me.tbxOperator.Size = New System.Drawing.Size(334, 20)
        Me.tbxOperator.TabIndex = 12
        '
        'lblOperator
        '
        Me.lblOperator.Location = New System.Drawing.Point(11, 280)
        Me.lblOperator.Name = "lblOperator"
        Me.lblOperator.Size = New System.Drawing.Size(136, 20)
        Me.lblOperator.TabIndex = 11
        Me.lblOperator.Text = "Operator:"
        Me.lblOperator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxOpConditions_1
        '
        Me.tbxOpConditions_1.Location = New System.Drawing.Point(154, 306)
        Me.tbxOpConditions_1.Name = "tbxOpConditions_1"
        Me.tbxOpConditions_1.Size = New System.Drawing.Size(334, 20)
        Me.tbxOpConditions_1.TabIndex = 14
        '
        'lblOpConditions
        '
        Me.lblOpConditions.Location = New System.Drawing.Point(11, 306)
        Me.lblOpConditions.Name = "lblOpConditions"
        Me.lblOpConditions.Size = New System.Drawing.Size(136, 20)
        Me.lblOpConditions.TabIndex = 13
        Me.lblOpConditions.Text = "Operating conditions:"
        Me.lblOpConditions.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxComment_1
        '
        Me.tbxComment_1.Location = New System.Drawing.Point(154, 374)
        Me.tbxComment_1.Name = "tbxComment_1"
        Me.tbxComment_1.Size = New System.Drawing.Size(334, 20)
        Me.tbxComment_1.TabIndex = 20
        '
        'lblComment
        '
        Me.lblComment.Location = New System.Drawing.Point(11, 374)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(136, 20)
        Me.lblComment.TabIndex = 19
        Me.lblComment.Text = "Comments:"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblApplicant
        '
        Me.lblApplicant.Location = New System.Drawing.Point(12, 60)
        Me.lblApplicant.Name = "lblApplicant"
        Me.lblApplicant.Size = New System.Drawing.Size(136, 20)
        Me.lblApplicant.TabIndex = 22
        Me.lblApplicant.Text = "Applicant:"
        Me.lblApplicant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxApplicant
        '
        Me.cbxApplicant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxApplicant.FormattingEnabled = True
        Me.cbxApplicant.Location = New System.Drawing.Point(154, 60)
        Me.cbxApplicant.Name = "cbxApplicant"
        Me.cbxApplicant.Size = New System.Drawing.Size(334, 22)
        Me.cbxApplicant.TabIndex = 21
        '
        'tbxOpConditions_2
        '
        Me.tbxOpConditions_2.Location = New System.Drawing.Point(154, 327)
        Me.tbxOpConditions_2.Name = "tbxOpConditions_2"
        Me.tbxOpConditions_2.Size = New System.Drawing.Size(334, 20)
        Me.tbxOpConditions_2.TabIndex = 23
        '
        'tbxOpConditions_3
        '
        Me.tbxOpConditions_3.Location = New System.Drawing.Point(154, 348)
        Me.tbxOpConditions_3.Name = "tbxOpConditions_3"
        Me.tbxOpConditions_3.Size = New System.Drawing.Size(334, 20)
        Me.tbxOpConditions_3.TabIndex = 24
        '
        'tbxComment_2
        '
        Me.tbxComment_2.Location = New System.Drawing.Point(154, 395)
        Me.tbxComment_2.Name = "tbxComment_2"
        Me.tbxComment_2.Size = New System.Drawing.Size(334, 20)
        Me.tbxComment_2.TabIndex = 25
        '
        'tbxComment_3
        '
        Me.tbxComment_3.Location = New System.Drawing.Point(154, 416)
        Me.tbxComment_3.Name = "tbxComment_3"
        Me.tbxComment_3.Size = New System.Drawing.Size(334, 20)
        Me.tbxComment_3.TabIndex = 26
        '
        'gbxMeasObject
        '
        Me.gbxMeasObject.Controls.Add(Me.lblInch)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectScreenSize)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectScreenSize)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectComment)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectComment)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectElData)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectElData)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectSerialNo)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectSerialNo)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectModel)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectModel)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectType)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectType)
        Me.gbxMeasObject.Controls.Add(Me.tbxMeasObjectBrand)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectBrand)
        Me.gbxMeasObject.Location = New System.Drawing.Point(153, 94)
        Me.gbxMeasObject.Name = "gbxMeasObject"
        Me.gbxMeasObject.Size = New System.Drawing.Size(345, 180)
        Me.gbxMeasObject.TabIndex = 27
        Me.gbxMeasObject.TabStop = False
        Me.gbxMeasObject.Text = "Measurement Object"
        '
        'lblInch
        '
        Me.lblInch.Location = New System.Drawing.Point(179, 87)
        Me.lblInch.Name = "lblInch"
        Me.lblInch.Size = New System.Drawing.Size(155, 20)
        Me.lblInch.TabIndex = 24
        Me.lblInch.Text = "Inch"
        Me.lblInch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbxMeasObjectScreenSize
        '
        Me.tbxMeasObjectScreenSize.Location = New System.Drawing.Point(119, 86)
        Me.tbxMeasObjectScreenSize.Name = "tbxMeasObjectScreenSize"
        Me.tbxMeasObjectScreenSize.Size = New System.Drawing.Size(54, 20)
        Me.tbxMeasObjectScreenSize.TabIndex = 23
        '
        'lblMeasObjectScreenSize
        '
        Me.lblMeasObjectScreenSize.Location = New System.Drawing.Point(6, 87)
        Me.lblMeasObjectScreenSize.Name = "lblMeasObjectScreenSize"
        Me.lblMeasObjectScreenSize.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectScreenSize.TabIndex = 22
        Me.lblMeasObjectScreenSize.Text = "Screen Size:"
        Me.lblMeasObjectScreenSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectComment
        '
        Me.tbxMeasObjectComment.Location = New System.Drawing.Point(119, 153)
        Me.tbxMeasObjectComment.Name = "tbxMeasObjectComment"
        Me.tbxMeasObjectComment.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectComment.TabIndex = 21
        '
        'lblMeasObjectComment
        '
        Me.lblMeasObjectComment.Location = New System.Drawing.Point(6, 154)
        Me.lblMeasObjectComment.Name = "lblMeasObjectComment"
        Me.lblMeasObjectComment.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectComment.TabIndex = 20
        Me.lblMeasObjectComment.Text = "Comment:"
        Me.lblMeasObjectComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectElData
        '
        Me.tbxMeasObjectElData.Location = New System.Drawing.Point(119, 130)
        Me.tbxMeasObjectElData.Name = "tbxMeasObjectElData"
        Me.tbxMeasObjectElData.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectElData.TabIndex = 19
        '
        'lblMeasObjectElData
        '
        Me.lblMeasObjectElData.Location = New System.Drawing.Point(6, 131)
        Me.lblMeasObjectElData.Name = "lblMeasObjectElData"
        Me.lblMeasObjectElData.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectElData.TabIndex = 18
        Me.lblMeasObjectElData.Text = "Electrical Data:"
        Me.lblMeasObjectElData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectSerialNo
        '
        Me.tbxMeasObjectSerialNo.Location = New System.Drawing.Point(119, 108)
        Me.tbxMeasObjectSerialNo.Name = "tbxMeasObjectSerialNo"
        Me.tbxMeasObjectSerialNo.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectSerialNo.TabIndex = 17
        '
        'lblMeasObjectSerialNo
        '
        Me.lblMeasObjectSerialNo.Location = New System.Drawing.Point(6, 109)
        Me.lblMeasObjectSerialNo.Name = "lblMeasObjectSerialNo"
        Me.lblMeasObjectSerialNo.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectSerialNo.TabIndex = 16
        Me.lblMeasObjectSerialNo.Text = "Serial No:"
        Me.lblMeasObjectSerialNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectModel
        '
        Me.tbxMeasObjectModel.Location = New System.Drawing.Point(119, 63)
        Me.tbxMeasObjectModel.Name = "tbxMeasObjectModel"
        Me.tbxMeasObjectModel.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectModel.TabIndex = 15
        '
        'lblMeasObjectModel
        '
        Me.lblMeasObjectModel.Location = New System.Drawing.Point(6, 63)
        Me.lblMeasObjectModel.Name = "lblMeasObjectModel"
        Me.lblMeasObjectModel.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectModel.TabIndex = 14
        Me.lblMeasObjectModel.Text = "Model:"
        Me.lblMeasObjectModel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectType
        '
        Me.tbxMeasObjectType.Location = New System.Drawing.Point(119, 40)
        Me.tbxMeasObjectType.Name = "tbxMeasObjectType"
        Me.tbxMeasObjectType.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectType.TabIndex = 13
        '
        'lblMeasObjectType
        '
        Me.lblMeasObjectType.Location = New System.Drawing.Point(6, 40)
        Me.lblMeasObjectType.Name = "lblMeasObjectType"
        Me.lblMeasObjectType.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectType.TabIndex = 12
        Me.lblMeasObjectType.Text = "Type:"
        Me.lblMeasObjectType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxMeasObjectBrand
        '
        Me.tbxMeasObjectBrand.Location = New System.Drawing.Point(119, 17)
        Me.tbxMeasObjectBrand.Name = "tbxMeasObjectBrand"
        Me.tbxMeasObjectBrand.Size = New System.Drawing.Size(215, 20)
        Me.tbxMeasObjectBrand.TabIndex = 11
        '
        'lblMeasObjectBrand
        '
        Me.lblMeasObjectBrand.Location = New System.Drawing.Point(6, 17)
        Me.lblMeasObjectBrand.Name = "lblMeasObjectBrand"
        Me.lblMeasObjectBrand.Size = New System.Drawing.Size(107, 20)
        Me.lblMeasObjectBrand.TabIndex = 10
        Me.lblMeasObjectBrand.Text = "Brand:"
        Me.lblMeasObjectBrand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmNewMeasTCOTest
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(510, 445)
        Me.ControlBox = False
        Me.Controls.Add(Me.gbxMeasObject)
        Me.Controls.Add(Me.tbxComment_3)
        Me.Controls.Add(Me.tbxComment_2)
        Me.Controls.Add(Me.tbxOpConditions_3)
        Me.Controls.Add(Me.tbxOpConditions_2)
        Me.Controls.Add(Me.lblApplicant)
        Me.Controls.Add(Me.cbxApplicant)
        Me.Controls.Add(Me.tbxComment_1)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.tbxOpConditions_1)
        Me.Controls.Add(Me.lblOpConditions)
        Me.Controls.Add(Me.tbxOperator)
        Me.Controls.Add(Me.lblOperator)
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
        Me.Name = "frmNewMeasTCOTest"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registration of measurement according to TCO Standard"
        Me.TopMost = True
        Me.gbxMeasObject.ResumeLayout(False)
        Me.gbxMeasObject.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents tbxDescription As System.Windows.Forms.TextBox
    Friend WithEvents tbxOperator As System.Windows.Forms.TextBox
    Friend WithEvents lblOperator As System.Windows.Forms.Label
    Friend WithEvents tbxOpConditions_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblOpConditions As System.Windows.Forms.Label
    Friend WithEvents tbxComment_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents lblApplicant As System.Windows.Forms.Label
    Friend WithEvents cbxApplicant As System.Windows.Forms.ComboBox
    Friend WithEvents tbxOpConditions_2 As System.Windows.Forms.TextBox
    Friend WithEvents tbxOpConditions_3 As System.Windows.Forms.TextBox
    Friend WithEvents tbxComment_2 As System.Windows.Forms.TextBox
    Friend WithEvents tbxComment_3 As System.Windows.Forms.TextBox
    Friend WithEvents gbxMeasObject As System.Windows.Forms.GroupBox
    Friend WithEvents lblInch As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectScreenSize As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectScreenSize As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectComment As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectComment As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectElData As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectElData As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectSerialNo As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectSerialNo As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectModel As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectModel As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectType As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectType As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectBrand As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectBrand As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
