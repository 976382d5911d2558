<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmApplicant
    Inherits System.Windows.Forms.Form

    Friend Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend ToolTip1 As System.Windows.Forms.ToolTip

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblCompanyName = New System.Windows.Forms.Label
        Me.tbxCompanyName = New System.Windows.Forms.TextBox
        Me.tbxDepartment = New System.Windows.Forms.TextBox
        Me.lblDepartment = New System.Windows.Forms.Label
        Me.tbxAdress = New System.Windows.Forms.TextBox
        Me.lblAdress = New System.Windows.Forms.Label
        Me.tbxCity = New System.Windows.Forms.TextBox
        Me.lblCity = New System.Windows.Forms.Label
        Me.tbxCountry = New System.Windows.Forms.TextBox
        Me.lblCountry = New System.Windows.Forms.Label
        Me.cbxApplicant = New System.Windows.Forms.ComboBox
        Me.lblApplicant = New System.Windows.Forms.Label
        Me.btnDelete = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.Location = New System.Drawing.Point(343, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSave.Size = New System.Drawing.Size(69, 21)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(416, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(69, 21)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblCompanyName
        '
        Me.lblCompanyName.Location = New System.Drawing.Point(12, 68)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(136, 20)
        Me.lblCompanyName.TabIndex = 6
        Me.lblCompanyName.Text = "Company Name:"
        Me.lblCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxCompanyName
        '
        Me.tbxCompanyName.Location = New System.Drawing.Point(154, 68)
        Me.tbxCompanyName.Name = "tbxCompanyName"
        Me.tbxCompanyName.Size = New System.Drawing.Size(333, 20)
        Me.tbxCompanyName.TabIndex = 7
        '
        'tbxDepartment
        '
        Me.tbxDepartment.Location = New System.Drawing.Point(154, 97)
        Me.tbxDepartment.Name = "tbxDepartment"
        Me.tbxDepartment.Size = New System.Drawing.Size(333, 20)
        Me.tbxDepartment.TabIndex = 9
        '
        'lblDepartment
        '
        Me.lblDepartment.Location = New System.Drawing.Point(12, 97)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(136, 20)
        Me.lblDepartment.TabIndex = 8
        Me.lblDepartment.Text = "Department:"
        Me.lblDepartment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxAdress
        '
        Me.tbxAdress.Location = New System.Drawing.Point(154, 123)
        Me.tbxAdress.Name = "tbxAdress"
        Me.tbxAdress.Size = New System.Drawing.Size(333, 20)
        Me.tbxAdress.TabIndex = 12
        '
        'lblAdress
        '
        Me.lblAdress.Location = New System.Drawing.Point(12, 123)
        Me.lblAdress.Name = "lblAdress"
        Me.lblAdress.Size = New System.Drawing.Size(136, 20)
        Me.lblAdress.TabIndex = 11
        Me.lblAdress.Text = "Adress:"
        Me.lblAdress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxCity
        '
        Me.tbxCity.Location = New System.Drawing.Point(154, 149)
        Me.tbxCity.Name = "tbxCity"
        Me.tbxCity.Size = New System.Drawing.Size(333, 20)
        Me.tbxCity.TabIndex = 14
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(12, 149)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(136, 20)
        Me.lblCity.TabIndex = 13
        Me.lblCity.Text = "City:"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbxCountry
        '
        Me.tbxCountry.Location = New System.Drawing.Point(154, 175)
        Me.tbxCountry.Name = "tbxCountry"
        Me.tbxCountry.Size = New System.Drawing.Size(333, 20)
        Me.tbxCountry.TabIndex = 16
        '
        'lblCountry
        '
        Me.lblCountry.Location = New System.Drawing.Point(12, 175)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(136, 20)
        Me.lblCountry.TabIndex = 15
        Me.lblCountry.Text = "Country:"
        Me.lblCountry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxApplicant
        '
        Me.cbxApplicant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxApplicant.FormattingEnabled = True
        Me.cbxApplicant.Location = New System.Drawing.Point(154, 40)
        Me.cbxApplicant.Name = "cbxApplicant"
        Me.cbxApplicant.Size = New System.Drawing.Size(331, 22)
        Me.cbxApplicant.TabIndex = 17
        '
        'lblApplicant
        '
        Me.lblApplicant.Location = New System.Drawing.Point(12, 40)
        Me.lblApplicant.Name = "lblApplicant"
        Me.lblApplicant.Size = New System.Drawing.Size(136, 20)
        Me.lblApplicant.TabIndex = 18
        Me.lblApplicant.Text = "Applicant:"
        Me.lblApplicant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.BackColor = System.Drawing.SystemColors.Control
        Me.btnDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDelete.Location = New System.Drawing.Point(268, 3)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDelete.Size = New System.Drawing.Size(69, 21)
        Me.btnDelete.TabIndex = 19
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = False
        Me.btnDelete.Visible = False
        '
        'frmApplicant
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(497, 205)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.lblApplicant)
        Me.Controls.Add(Me.cbxApplicant)
        Me.Controls.Add(Me.tbxCountry)
        Me.Controls.Add(Me.lblCountry)
        Me.Controls.Add(Me.tbxCity)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.tbxAdress)
        Me.Controls.Add(Me.lblAdress)
        Me.Controls.Add(Me.tbxDepartment)
        Me.Controls.Add(Me.lblDepartment)
        Me.Controls.Add(Me.tbxCompanyName)
        Me.Controls.Add(Me.lblCompanyName)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(125, 99)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmApplicant"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Applicant Configuration"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents tbxCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents tbxDepartment As System.Windows.Forms.TextBox
    Friend WithEvents lblDepartment As System.Windows.Forms.Label
    Friend WithEvents tbxAdress As System.Windows.Forms.TextBox
    Friend WithEvents lblAdress As System.Windows.Forms.Label
    Friend WithEvents tbxCity As System.Windows.Forms.TextBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents tbxCountry As System.Windows.Forms.TextBox
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents cbxApplicant As System.Windows.Forms.ComboBox
    Friend WithEvents lblApplicant As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
