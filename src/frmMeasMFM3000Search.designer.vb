<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeasMFM3000Search
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblOperator = New System.Windows.Forms.Label
        Me.cbxOperator = New System.Windows.Forms.ComboBox
        Me.cbxStandard = New System.Windows.Forms.ComboBox
        Me.lblStandard = New System.Windows.Forms.Label
        Me.cbxMeasObjectBrand = New System.Windows.Forms.ComboBox
        Me.lblMeasObjectBrand = New System.Windows.Forms.Label
        Me.FromDateTimePicker = New System.Windows.Forms.DateTimePicker
        Me.lblFromDate = New System.Windows.Forms.Label
        Me.lblToDate = New System.Windows.Forms.Label
        Me.ToDateTimePicker = New System.Windows.Forms.DateTimePicker
        Me.btnSearch = New System.Windows.Forms.Button
        Me.gbxMeasObject = New System.Windows.Forms.GroupBox
        Me.dgridMeasurement = New System.Windows.Forms.DataGridView
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblApplicant = New System.Windows.Forms.Label
        Me.cbxApplicant = New System.Windows.Forms.ComboBox
        Me.gbxMeasObject.SuspendLayout()
        CType(Me.dgridMeasurement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblOperator
        '
        Me.lblOperator.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperator.Location = New System.Drawing.Point(307, 10)
        Me.lblOperator.Name = "lblOperator"
        Me.lblOperator.Size = New System.Drawing.Size(108, 17)
        Me.lblOperator.TabIndex = 6
        Me.lblOperator.Text = "Operator:"
        Me.lblOperator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxOperator
        '
        Me.cbxOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxOperator.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxOperator.Location = New System.Drawing.Point(421, 10)
        Me.cbxOperator.MaxLength = 4
        Me.cbxOperator.Name = "cbxOperator"
        Me.cbxOperator.Size = New System.Drawing.Size(135, 21)
        Me.cbxOperator.TabIndex = 8
        '
        'cbxStandard
        '
        Me.cbxStandard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxStandard.Location = New System.Drawing.Point(119, 9)
        Me.cbxStandard.MaxLength = 10
        Me.cbxStandard.Name = "cbxStandard"
        Me.cbxStandard.Size = New System.Drawing.Size(135, 21)
        Me.cbxStandard.TabIndex = 10
        '
        'lblStandard
        '
        Me.lblStandard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandard.Location = New System.Drawing.Point(5, 10)
        Me.lblStandard.Name = "lblStandard"
        Me.lblStandard.Size = New System.Drawing.Size(108, 17)
        Me.lblStandard.TabIndex = 9
        Me.lblStandard.Text = "Standard:"
        Me.lblStandard.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxMeasObjectBrand
        '
        Me.cbxMeasObjectBrand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMeasObjectBrand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxMeasObjectBrand.Location = New System.Drawing.Point(92, 19)
        Me.cbxMeasObjectBrand.MaxLength = 4
        Me.cbxMeasObjectBrand.Name = "cbxMeasObjectBrand"
        Me.cbxMeasObjectBrand.Size = New System.Drawing.Size(173, 21)
        Me.cbxMeasObjectBrand.TabIndex = 12
        '
        'lblMeasObjectBrand
        '
        Me.lblMeasObjectBrand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeasObjectBrand.Location = New System.Drawing.Point(8, 19)
        Me.lblMeasObjectBrand.Name = "lblMeasObjectBrand"
        Me.lblMeasObjectBrand.Size = New System.Drawing.Size(79, 17)
        Me.lblMeasObjectBrand.TabIndex = 11
        Me.lblMeasObjectBrand.Text = "Brand:"
        Me.lblMeasObjectBrand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FromDateTimePicker
        '
        Me.FromDateTimePicker.CustomFormat = ""
        Me.FromDateTimePicker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FromDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.FromDateTimePicker.Location = New System.Drawing.Point(119, 65)
        Me.FromDateTimePicker.Name = "FromDateTimePicker"
        Me.FromDateTimePicker.Size = New System.Drawing.Size(135, 20)
        Me.FromDateTimePicker.TabIndex = 13
        '
        'lblFromDate
        '
        Me.lblFromDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFromDate.Location = New System.Drawing.Point(5, 65)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(108, 17)
        Me.lblFromDate.TabIndex = 14
        Me.lblFromDate.Text = "From Date:"
        Me.lblFromDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblToDate
        '
        Me.lblToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToDate.Location = New System.Drawing.Point(5, 91)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(108, 17)
        Me.lblToDate.TabIndex = 16
        Me.lblToDate.Text = "To Date:"
        Me.lblToDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToDateTimePicker
        '
        Me.ToDateTimePicker.CustomFormat = ""
        Me.ToDateTimePicker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.ToDateTimePicker.Location = New System.Drawing.Point(119, 91)
        Me.ToDateTimePicker.Name = "ToDateTimePicker"
        Me.ToDateTimePicker.Size = New System.Drawing.Size(135, 20)
        Me.ToDateTimePicker.TabIndex = 15
        '
        'btnSearch
        '
        Me.btnSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.Location = New System.Drawing.Point(625, 87)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 25)
        Me.btnSearch.TabIndex = 17
        Me.btnSearch.Text = "Search!"
        '
        'gbxMeasObject
        '
        Me.gbxMeasObject.Controls.Add(Me.cbxMeasObjectBrand)
        Me.gbxMeasObject.Controls.Add(Me.lblMeasObjectBrand)
        Me.gbxMeasObject.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxMeasObject.Location = New System.Drawing.Point(277, 59)
        Me.gbxMeasObject.Name = "gbxMeasObject"
        Me.gbxMeasObject.Size = New System.Drawing.Size(279, 49)
        Me.gbxMeasObject.TabIndex = 20
        Me.gbxMeasObject.TabStop = False
        Me.gbxMeasObject.Text = "Measurement Object"
        '
        'dgridMeasurement
        '
        Me.dgridMeasurement.AllowUserToAddRows = False
        Me.dgridMeasurement.AllowUserToDeleteRows = False
        Me.dgridMeasurement.AllowUserToResizeColumns = False
        Me.dgridMeasurement.AllowUserToResizeRows = False
        Me.dgridMeasurement.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridMeasurement.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgridMeasurement.Location = New System.Drawing.Point(12, 118)
        Me.dgridMeasurement.MultiSelect = False
        Me.dgridMeasurement.Name = "dgridMeasurement"
        Me.dgridMeasurement.ReadOnly = True
        Me.dgridMeasurement.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgridMeasurement.Size = New System.Drawing.Size(713, 320)
        Me.dgridMeasurement.TabIndex = 21
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(625, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 25)
        Me.btnClose.TabIndex = 22
        Me.btnClose.Text = "Close"
        '
        'lblApplicant
        '
        Me.lblApplicant.Location = New System.Drawing.Point(11, 36)
        Me.lblApplicant.Name = "lblApplicant"
        Me.lblApplicant.Size = New System.Drawing.Size(102, 20)
        Me.lblApplicant.TabIndex = 66
        Me.lblApplicant.Text = "Applicant:"
        Me.lblApplicant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxApplicant
        '
        Me.cbxApplicant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxApplicant.FormattingEnabled = True
        Me.cbxApplicant.Location = New System.Drawing.Point(119, 36)
        Me.cbxApplicant.Name = "cbxApplicant"
        Me.cbxApplicant.Size = New System.Drawing.Size(437, 21)
        Me.cbxApplicant.TabIndex = 65
        '
        'frmMeasMFM3000Search
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(740, 441)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblApplicant)
        Me.Controls.Add(Me.cbxApplicant)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.dgridMeasurement)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.lblToDate)
        Me.Controls.Add(Me.ToDateTimePicker)
        Me.Controls.Add(Me.lblFromDate)
        Me.Controls.Add(Me.FromDateTimePicker)
        Me.Controls.Add(Me.cbxStandard)
        Me.Controls.Add(Me.lblStandard)
        Me.Controls.Add(Me.cbxOperator)
        Me.Controls.Add(Me.lblOperator)
        Me.Controls.Add(Me.gbxMeasObject)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMeasMFM3000Search"
        Me.Text = "Search measurement"
        Me.gbxMeasObject.ResumeLayout(False)
        CType(Me.dgridMeasurement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblOperator As System.Windows.Forms.Label
    Friend WithEvents cbxOperator As System.Windows.Forms.ComboBox
    Friend WithEvents cbxStandard As System.Windows.Forms.ComboBox
    Friend WithEvents lblStandard As System.Windows.Forms.Label
    Friend WithEvents cbxMeasObjectBrand As System.Windows.Forms.ComboBox
    Friend WithEvents lblMeasObjectBrand As System.Windows.Forms.Label
    Friend WithEvents FromDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFromDate As System.Windows.Forms.Label
    Friend WithEvents lblToDate As System.Windows.Forms.Label
    Friend WithEvents ToDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents gbxMeasObject As System.Windows.Forms.GroupBox
    Friend WithEvents dgridMeasurement As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblApplicant As System.Windows.Forms.Label
    Friend WithEvents cbxApplicant As System.Windows.Forms.ComboBox
End Class
