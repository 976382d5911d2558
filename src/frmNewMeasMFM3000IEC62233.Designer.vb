<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmNewMeasMFM3000IEC62233
#Region "Windows Form Designer generated code "
        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(Disposing)
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
            Me.btnSave = New System.Windows.Forms.Button
            Me.btnClose = New System.Windows.Forms.Button
            Me.lblDescription = New System.Windows.Forms.Label
            Me.tbxDescription = New System.Windows.Forms.TextBox
            Me.gbxMeasObject = New System.Windows.Forms.GroupBox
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
            Me.tbxOperator = New System.Windows.Forms.TextBox
            Me.lblOperator = New System.Windows.Forms.Label
            Me.tbxAmbTemperature = New System.Windows.Forms.TextBox
            Me.lblAmbTemperature = New System.Windows.Forms.Label
            Me.tbxAmbHumidity = New System.Windows.Forms.TextBox
            Me.lblAmbHumidity = New System.Windows.Forms.Label
            Me.tbxMeasPositions = New System.Windows.Forms.TextBox
            Me.lblMeasPositions = New System.Windows.Forms.Label
            Me.tbxMeasDistance = New System.Windows.Forms.TextBox
            Me.lblMeasDistance = New System.Windows.Forms.Label
            Me.tbxCouplingFactor = New System.Windows.Forms.TextBox
            Me.lblCouplingFactor = New System.Windows.Forms.Label
            Me.dgridPositions = New System.Windows.Forms.DataGridView
            Me.btnAdd = New System.Windows.Forms.Button
            Me.lblPosDescription = New System.Windows.Forms.Label
            Me.tbxPosDescription = New System.Windows.Forms.TextBox
            Me.lblApplicant = New System.Windows.Forms.Label
            Me.cbxApplicant = New System.Windows.Forms.ComboBox
            Me.tbxOpConditions_3 = New System.Windows.Forms.TextBox
            Me.tbxOpConditions_2 = New System.Windows.Forms.TextBox
            Me.tbxOpConditions_1 = New System.Windows.Forms.TextBox
            Me.lblOpConditions = New System.Windows.Forms.Label
            Me.tbxComment_3 = New System.Windows.Forms.TextBox
            Me.tbxComment_2 = New System.Windows.Forms.TextBox
            Me.tbxComment_1 = New System.Windows.Forms.TextBox
            Me.lblComment = New System.Windows.Forms.Label
            Me.gbxMeasObject.SuspendLayout()
            CType(Me.dgridPositions, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'btnSave
            '
            Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.btnSave.BackColor = System.Drawing.SystemColors.Control
            Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
            Me.btnSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
            Me.btnSave.Location = New System.Drawing.Point(777, 3)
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
            Me.btnClose.Location = New System.Drawing.Point(850, 3)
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
            'gbxMeasObject
            '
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
            Me.gbxMeasObject.Location = New System.Drawing.Point(154, 84)
            Me.gbxMeasObject.Name = "gbxMeasObject"
            Me.gbxMeasObject.Size = New System.Drawing.Size(342, 180)
            Me.gbxMeasObject.TabIndex = 10
            Me.gbxMeasObject.TabStop = False
            Me.gbxMeasObject.Text = "Measurement Object"
            '
            'tbxMeasObjectComment
            '
            Me.tbxMeasObjectComment.Location = New System.Drawing.Point(119, 149)
            Me.tbxMeasObjectComment.Name = "tbxMeasObjectComment"
            Me.tbxMeasObjectComment.Size = New System.Drawing.Size(215, 20)
            Me.tbxMeasObjectComment.TabIndex = 21
            '
            'lblMeasObjectComment
            '
            Me.lblMeasObjectComment.Location = New System.Drawing.Point(6, 149)
            Me.lblMeasObjectComment.Name = "lblMeasObjectComment"
            Me.lblMeasObjectComment.Size = New System.Drawing.Size(107, 20)
            Me.lblMeasObjectComment.TabIndex = 20
            Me.lblMeasObjectComment.Text = "Comment:"
            Me.lblMeasObjectComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'tbxMeasObjectElData
            '
            Me.tbxMeasObjectElData.Location = New System.Drawing.Point(119, 123)
            Me.tbxMeasObjectElData.Name = "tbxMeasObjectElData"
            Me.tbxMeasObjectElData.Size = New System.Drawing.Size(215, 20)
            Me.tbxMeasObjectElData.TabIndex = 19
            '
            'lblMeasObjectElData
            '
            Me.lblMeasObjectElData.Location = New System.Drawing.Point(6, 123)
            Me.lblMeasObjectElData.Name = "lblMeasObjectElData"
            Me.lblMeasObjectElData.Size = New System.Drawing.Size(107, 20)
            Me.lblMeasObjectElData.TabIndex = 18
            Me.lblMeasObjectElData.Text = "Electrical Data:"
            Me.lblMeasObjectElData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'tbxMeasObjectSerialNo
            '
            Me.tbxMeasObjectSerialNo.Location = New System.Drawing.Point(119, 97)
            Me.tbxMeasObjectSerialNo.Name = "tbxMeasObjectSerialNo"
            Me.tbxMeasObjectSerialNo.Size = New System.Drawing.Size(215, 20)
            Me.tbxMeasObjectSerialNo.TabIndex = 17
            '
            'lblMeasObjectSerialNo
            '
            Me.lblMeasObjectSerialNo.Location = New System.Drawing.Point(6, 97)
            Me.lblMeasObjectSerialNo.Name = "lblMeasObjectSerialNo"
            Me.lblMeasObjectSerialNo.Size = New System.Drawing.Size(107, 20)
            Me.lblMeasObjectSerialNo.TabIndex = 16
            Me.lblMeasObjectSerialNo.Text = "Serial No:"
            Me.lblMeasObjectSerialNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'tbxMeasObjectModel
            '
            Me.tbxMeasObjectModel.Location = New System.Drawing.Point(119, 71)
            Me.tbxMeasObjectModel.Name = "tbxMeasObjectModel"
            Me.tbxMeasObjectModel.Size = New System.Drawing.Size(215, 20)
            Me.tbxMeasObjectModel.TabIndex = 15
            '
            'lblMeasObjectModel
            '
            Me.lblMeasObjectModel.Location = New System.Drawing.Point(6, 71)
            Me.lblMeasObjectModel.Name = "lblMeasObjectModel"
            Me.lblMeasObjectModel.Size = New System.Drawing.Size(107, 20)
            Me.lblMeasObjectModel.TabIndex = 14
            Me.lblMeasObjectModel.Text = "Model:"
            Me.lblMeasObjectModel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'tbxMeasObjectType
            '
            Me.tbxMeasObjectType.Location = New System.Drawing.Point(119, 45)
            Me.tbxMeasObjectType.Name = "tbxMeasObjectType"
            Me.tbxMeasObjectType.Size = New System.Drawing.Size(215, 20)
            Me.tbxMeasObjectType.TabIndex = 13
            '
            'lblMeasObjectType
            '
            Me.lblMeasObjectType.Location = New System.Drawing.Point(6, 45)
            Me.lblMeasObjectType.Name = "lblMeasObjectType"
            Me.lblMeasObjectType.Size = New System.Drawing.Size(107, 20)
            Me.lblMeasObjectType.TabIndex = 12
            Me.lblMeasObjectType.Text = "Type:"
            Me.lblMeasObjectType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'tbxMeasObjectBrand
            '
            Me.tbxMeasObjectBrand.Location = New System.Drawing.Point(119, 19)
            Me.tbxMeasObjectBrand.Name = "tbxMeasObjectBrand"
            Me.tbxMeasObjectBrand.Size = New System.Drawing.Size(215, 20)
            Me.tbxMeasObjectBrand.TabIndex = 11
            '
            'lblMeasObjectBrand
            '
            Me.lblMeasObjectBrand.Location = New System.Drawing.Point(6, 19)
            Me.lblMeasObjectBrand.Name = "lblMeasObjectBrand"
            Me.lblMeasObjectBrand.Size = New System.Drawing.Size(107, 20)
            Me.lblMeasObjectBrand.TabIndex = 10
            Me.lblMeasObjectBrand.Text = "Brand:"
            Me.lblMeasObjectBrand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'tbxOperator
            '
            Me.tbxOperator.Location = New System.Drawing.Point(154, 269)
            Me.tbxOperator.Name = "tbxOperator"
            Me.tbxOperator.Size = New System.Drawing.Size(334, 20)
            Me.tbxOperator.TabIndex = 12
            '
            'lblOperator
            '
            Me.lblOperator.Location = New System.Drawing.Point(12, 269)
            Me.lblOperator.Name = "lblOperator"
            Me.lblOperator.Size = New System.Drawing.Size(136, 20)
            Me.lblOperator.TabIndex = 11
            Me.lblOperator.Text = "Operator:"
            Me.lblOperator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'tbxAmbTemperature
            '
            Me.tbxAmbTemperature.Location = New System.Drawing.Point(154, 441)
            Me.tbxAmbTemperature.Name = "tbxAmbTemperature"
            Me.tbxAmbTemperature.Size = New System.Drawing.Size(334, 20)
            Me.tbxAmbTemperature.TabIndex = 16
            '
            'lblAmbTemperature
            '
            Me.lblAmbTemperature.Location = New System.Drawing.Point(12, 441)
            Me.lblAmbTemperature.Name = "lblAmbTemperature"
            Me.lblAmbTemperature.Size = New System.Drawing.Size(136, 20)
            Me.lblAmbTemperature.TabIndex = 15
            Me.lblAmbTemperature.Text = "Ambient Temperature:"
            Me.lblAmbTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'tbxAmbHumidity
            '
            Me.tbxAmbHumidity.Location = New System.Drawing.Point(154, 467)
            Me.tbxAmbHumidity.Name = "tbxAmbHumidity"
            Me.tbxAmbHumidity.Size = New System.Drawing.Size(334, 20)
            Me.tbxAmbHumidity.TabIndex = 18
            '
            'lblAmbHumidity
            '
            Me.lblAmbHumidity.Location = New System.Drawing.Point(12, 467)
            Me.lblAmbHumidity.Name = "lblAmbHumidity"
            Me.lblAmbHumidity.Size = New System.Drawing.Size(136, 20)
            Me.lblAmbHumidity.TabIndex = 17
            Me.lblAmbHumidity.Text = "Ambient Humidity:"
            Me.lblAmbHumidity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'tbxMeasPositions
            '
            Me.tbxMeasPositions.Location = New System.Drawing.Point(154, 363)
            Me.tbxMeasPositions.Name = "tbxMeasPositions"
            Me.tbxMeasPositions.Size = New System.Drawing.Size(334, 20)
            Me.tbxMeasPositions.TabIndex = 20
            '
            'lblMeasPositions
            '
            Me.lblMeasPositions.Location = New System.Drawing.Point(12, 363)
            Me.lblMeasPositions.Name = "lblMeasPositions"
            Me.lblMeasPositions.Size = New System.Drawing.Size(136, 20)
            Me.lblMeasPositions.TabIndex = 19
            Me.lblMeasPositions.Text = "Measuring Positions:"
            Me.lblMeasPositions.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'tbxMeasDistance
            '
            Me.tbxMeasDistance.Location = New System.Drawing.Point(154, 389)
            Me.tbxMeasDistance.Name = "tbxMeasDistance"
            Me.tbxMeasDistance.Size = New System.Drawing.Size(334, 20)
            Me.tbxMeasDistance.TabIndex = 22
            '
            'lblMeasDistance
            '
            Me.lblMeasDistance.Location = New System.Drawing.Point(12, 389)
            Me.lblMeasDistance.Name = "lblMeasDistance"
            Me.lblMeasDistance.Size = New System.Drawing.Size(136, 20)
            Me.lblMeasDistance.TabIndex = 21
            Me.lblMeasDistance.Text = "Measuring Distance:"
            Me.lblMeasDistance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'tbxCouplingFactor
            '
            Me.tbxCouplingFactor.Location = New System.Drawing.Point(154, 415)
            Me.tbxCouplingFactor.Name = "tbxCouplingFactor"
            Me.tbxCouplingFactor.Size = New System.Drawing.Size(334, 20)
            Me.tbxCouplingFactor.TabIndex = 24
            '
            'lblCouplingFactor
            '
            Me.lblCouplingFactor.Location = New System.Drawing.Point(12, 415)
            Me.lblCouplingFactor.Name = "lblCouplingFactor"
            Me.lblCouplingFactor.Size = New System.Drawing.Size(136, 20)
            Me.lblCouplingFactor.TabIndex = 23
            Me.lblCouplingFactor.Text = "Coupling Factor:"
            Me.lblCouplingFactor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'dgridPositions
            '
            Me.dgridPositions.AllowUserToAddRows = False
            Me.dgridPositions.AllowUserToDeleteRows = False
            Me.dgridPositions.AllowUserToResizeColumns = False
            Me.dgridPositions.AllowUserToResizeRows = False
            Me.dgridPositions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Me.dgridPositions.Location = New System.Drawing.Point(502, 34)
            Me.dgridPositions.MultiSelect = False
            Me.dgridPositions.Name = "dgridPositions"
            Me.dgridPositions.ReadOnly = True
            Me.dgridPositions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            Me.dgridPositions.ShowEditingIcon = False
            Me.dgridPositions.Size = New System.Drawing.Size(417, 453)
            Me.dgridPositions.TabIndex = 51
            '
            'btnAdd
            '
            Me.btnAdd.Location = New System.Drawing.Point(584, 529)
            Me.btnAdd.Name = "btnAdd"
            Me.btnAdd.Size = New System.Drawing.Size(99, 26)
            Me.btnAdd.TabIndex = 56
            Me.btnAdd.Text = "Add Position"
            Me.btnAdd.UseVisualStyleBackColor = True
            '
            'lblPosDescription
            '
            Me.lblPosDescription.Location = New System.Drawing.Point(502, 503)
            Me.lblPosDescription.Name = "lblPosDescription"
            Me.lblPosDescription.Size = New System.Drawing.Size(82, 20)
            Me.lblPosDescription.TabIndex = 55
            Me.lblPosDescription.Text = "Description:"
            Me.lblPosDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'tbxPosDescription
            '
            Me.tbxPosDescription.Location = New System.Drawing.Point(584, 503)
            Me.tbxPosDescription.Name = "tbxPosDescription"
            Me.tbxPosDescription.Size = New System.Drawing.Size(335, 20)
            Me.tbxPosDescription.TabIndex = 54
            '
            'lblApplicant
            '
            Me.lblApplicant.Location = New System.Drawing.Point(12, 60)
            Me.lblApplicant.Name = "lblApplicant"
            Me.lblApplicant.Size = New System.Drawing.Size(136, 20)
            Me.lblApplicant.TabIndex = 58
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
            Me.cbxApplicant.TabIndex = 57
            '
            'tbxOpConditions_3
            '
            Me.tbxOpConditions_3.Location = New System.Drawing.Point(154, 337)
            Me.tbxOpConditions_3.Name = "tbxOpConditions_3"
            Me.tbxOpConditions_3.Size = New System.Drawing.Size(334, 20)
            Me.tbxOpConditions_3.TabIndex = 62
            '
            'tbxOpConditions_2
            '
            Me.tbxOpConditions_2.Location = New System.Drawing.Point(154, 316)
            Me.tbxOpConditions_2.Name = "tbxOpConditions_2"
            Me.tbxOpConditions_2.Size = New System.Drawing.Size(334, 20)
            Me.tbxOpConditions_2.TabIndex = 61
            '
            'tbxOpConditions_1
            '
            Me.tbxOpConditions_1.Location = New System.Drawing.Point(154, 295)
            Me.tbxOpConditions_1.Name = "tbxOpConditions_1"
            Me.tbxOpConditions_1.Size = New System.Drawing.Size(334, 20)
            Me.tbxOpConditions_1.TabIndex = 60
            '
            'lblOpConditions
            '
            Me.lblOpConditions.Location = New System.Drawing.Point(11, 295)
            Me.lblOpConditions.Name = "lblOpConditions"
            Me.lblOpConditions.Size = New System.Drawing.Size(136, 20)
            Me.lblOpConditions.TabIndex = 59
            Me.lblOpConditions.Text = "Operating conditions:"
            Me.lblOpConditions.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'tbxComment_3
            '
            Me.tbxComment_3.Location = New System.Drawing.Point(154, 535)
            Me.tbxComment_3.Name = "tbxComment_3"
            Me.tbxComment_3.Size = New System.Drawing.Size(334, 20)
            Me.tbxComment_3.TabIndex = 66
            '
            'tbxComment_2
            '
            Me.tbxComment_2.Location = New System.Drawing.Point(154, 514)
            Me.tbxComment_2.Name = "tbxComment_2"
            Me.tbxComment_2.Size = New System.Drawing.Size(334, 20)
            Me.tbxComment_2.TabIndex = 65
            '
            'tbxComment_1
            '
            Me.tbxComment_1.Location = New System.Drawing.Point(154, 493)
            Me.tbxComment_1.Name = "tbxComment_1"
            Me.tbxComment_1.Size = New System.Drawing.Size(334, 20)
            Me.tbxComment_1.TabIndex = 64
            '
            'lblComment
            '
            Me.lblComment.Location = New System.Drawing.Point(11, 493)
            Me.lblComment.Name = "lblComment"
            Me.lblComment.Size = New System.Drawing.Size(136, 20)
            Me.lblComment.TabIndex = 63
            Me.lblComment.Text = "Comments:"
            Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'frmNewMeasMFM3000IEC62233
            '
            Me.AcceptButton = Me.btnClose
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
            Me.BackColor = System.Drawing.SystemColors.Control
            Me.ClientSize = New System.Drawing.Size(931, 562)
            Me.ControlBox = False
            Me.Controls.Add(Me.tbxComment_3)
            Me.Controls.Add(Me.tbxComment_2)
            Me.Controls.Add(Me.tbxComment_1)
            Me.Controls.Add(Me.lblComment)
            Me.Controls.Add(Me.tbxOpConditions_3)
            Me.Controls.Add(Me.tbxOpConditions_2)
            Me.Controls.Add(Me.tbxOpConditions_1)
            Me.Controls.Add(Me.lblOpConditions)
            Me.Controls.Add(Me.lblApplicant)
            Me.Controls.Add(Me.cbxApplicant)
            Me.Controls.Add(Me.btnAdd)
            Me.Controls.Add(Me.lblPosDescription)
            Me.Controls.Add(Me.tbxPosDescription)
            Me.Controls.Add(Me.dgridPositions)
            Me.Controls.Add(Me.tbxCouplingFactor)
            Me.Controls.Add(Me.lblCouplingFactor)
            Me.Controls.Add(Me.tbxMeasDistance)
            Me.Controls.Add(Me.lblMeasDistance)
            Me.Controls.Add(Me.tbxMeasPositions)
            Me.Controls.Add(Me.lblMeasPositions)
            Me.Controls.Add(Me.tbxAmbHumidity)
            Me.Controls.Add(Me.lblAmbHumidity)
            Me.Controls.Add(Me.tbxAmbTemperature)
            Me.Controls.Add(Me.lblAmbTemperature)
            Me.Controls.Add(Me.tbxOperator)
            Me.Controls.Add(Me.lblOperator)
            Me.Controls.Add(Me.gbxMeasObject)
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
            Me.Name = "frmNewMeasMFM3000IEC62233"
            Me.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Registration of IEC62233 measurement"
            Me.TopMost = True
            Me.gbxMeasObject.ResumeLayout(False)
            Me.gbxMeasObject.PerformLayout()
            CType(Me.dgridPositions, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer
        Friend ToolTip1 As System.Windows.Forms.ToolTip
        Friend WithEvents btnSave As System.Windows.Forms.Button
        Friend WithEvents lblDescription As System.Windows.Forms.Label
        Friend WithEvents tbxDescription As System.Windows.Forms.TextBox
        Friend WithEvents gbxMeasObject As System.Windows.Forms.GroupBox
        Friend WithEvents tbxMeasObjectBrand As System.Windows.Forms.TextBox
        Friend WithEvents lblMeasObjectBrand As System.Windows.Forms.Label
        Friend WithEvents tbxMeasObjectSerialNo As System.Windows.Forms.TextBox
        Friend WithEvents lblMeasObjectSerialNo As System.Windows.Forms.Label
        Friend WithEvents tbxMeasObjectModel As System.Windows.Forms.TextBox
        Friend WithEvents lblMeasObjectModel As System.Windows.Forms.Label
        Friend WithEvents tbxMeasObjectType As System.Windows.Forms.TextBox
        Friend WithEvents lblMeasObjectType As System.Windows.Forms.Label
        Friend WithEvents tbxMeasObjectComment As System.Windows.Forms.TextBox
        Friend WithEvents lblMeasObjectComment As System.Windows.Forms.Label
        Friend WithEvents tbxMeasObjectElData As System.Windows.Forms.TextBox
        Friend WithEvents lblMeasObjectElData As System.Windows.Forms.Label
        Friend WithEvents tbxOperator As System.Windows.Forms.TextBox
        Friend WithEvents lblOperator As System.Windows.Forms.Label
        Friend WithEvents tbxAmbTemperature As System.Windows.Forms.TextBox
        Friend WithEvents lblAmbTemperature As System.Windows.Forms.Label
        Friend WithEvents tbxAmbHumidity As System.Windows.Forms.TextBox
        Friend WithEvents lblAmbHumidity As System.Windows.Forms.Label
        Friend WithEvents tbxMeasPositions As System.Windows.Forms.TextBox
        Friend WithEvents lblMeasPositions As System.Windows.Forms.Label
        Friend WithEvents tbxMeasDistance As System.Windows.Forms.TextBox
        Friend WithEvents lblMeasDistance As System.Windows.Forms.Label
        Friend WithEvents tbxCouplingFactor As System.Windows.Forms.TextBox
        Friend WithEvents lblCouplingFactor As System.Windows.Forms.Label
        Friend WithEvents dgridPositions As System.Windows.Forms.DataGridView
        Friend WithEvents btnAdd As System.Windows.Forms.Button
        Friend WithEvents lblPosDescription As System.Windows.Forms.Label
        Friend WithEvents tbxPosDescription As System.Windows.Forms.TextBox
        Friend WithEvents lblApplicant As System.Windows.Forms.Label
        Friend WithEvents cbxApplicant As System.Windows.Forms.ComboBox
        Friend WithEvents tbxOpConditions_3 As System.Windows.Forms.TextBox
        Friend WithEvents tbxOpConditions_2 As System.Windows.Forms.TextBox
        Friend WithEvents tbxOpConditions_1 As System.Windows.Forms.TextBox
        Friend WithEvents lblOpConditions As System.Windows.Forms.Label
        Friend WithEvents tbxComment_3 As System.Windows.Forms.TextBox
        Friend WithEvents tbxComment_2 As System.Windows.Forms.TextBox
        Friend WithEvents tbxComment_1 As System.Windows.Forms.TextBox
        Friend WithEvents lblComment As System.Windows.Forms.Label
        Friend WithEvents btnClose As System.Windows.Forms.Button
#End Region
End Class
