<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMeasInfo
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Friend Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnClose = New System.Windows.Forms.Button()
        Me.gbxAuto = New System.Windows.Forms.GroupBox()
        Me.lblStopTime = New System.Windows.Forms.Label()
        Me.lblStopDate = New System.Windows.Forms.Label()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.lblStartTime = New System.Windows.Forms.Label()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblStartStop = New System.Windows.Forms.Label()
        Me.gbxManual = New System.Windows.Forms.GroupBox()
        Me.lblManMeasCount = New System.Windows.Forms.Label()
        Me.gbxResult = New System.Windows.Forms.GroupBox()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.lblMeasureCount = New System.Windows.Forms.Label()
        Me.lblMeanValue = New System.Windows.Forms.Label()
        Me.lblMinValue = New System.Windows.Forms.Label()
        Me.lblMaxValue = New System.Windows.Forms.Label()
        Me.lblStopCause = New System.Windows.Forms.Label()
        Me.gbxAuto.SuspendLayout()
        Me.gbxManual.SuspendLayout()
        Me.gbxResult.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(432, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(69, 21)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Stäng"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'gbxAuto
        '
        Me.gbxAuto.Controls.Add(Me.lblStopTime)
        Me.gbxAuto.Controls.Add(Me.lblStopDate)
        Me.gbxAuto.Controls.Add(Me.lblInterval)
        Me.gbxAuto.Controls.Add(Me.lblStartTime)
        Me.gbxAuto.Controls.Add(Me.lblStartDate)
        Me.gbxAuto.Controls.Add(Me.lblStartStop)
        Me.gbxAuto.Location = New System.Drawing.Point(12, 32)
        Me.gbxAuto.Name = "gbxAuto"
        Me.gbxAuto.Size = New System.Drawing.Size(236, 182)
        Me.gbxAuto.TabIndex = 11
        Me.gbxAuto.TabStop = False
        Me.gbxAuto.Text = "Automatisk mätning"
        '
        'lblStopTime
        '
        Me.lblStopTime.AutoSize = True
        Me.lblStopTime.Location = New System.Drawing.Point(13, 151)
        Me.lblStopTime.Name = "lblStopTime"
        Me.lblStopTime.Size = New System.Drawing.Size(56, 14)
        Me.lblStopTime.TabIndex = 18
        Me.lblStopTime.Text = "Stopptid:"
        '
        'lblStopDate
        '
        Me.lblStopDate.AutoSize = True
        Me.lblStopDate.Location = New System.Drawing.Point(13, 125)
        Me.lblStopDate.Name = "lblStopDate"
        Me.lblStopDate.Size = New System.Drawing.Size(77, 14)
        Me.lblStopDate.TabIndex = 16
        Me.lblStopDate.Text = "Stoppdatum:"
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.Location = New System.Drawing.Point(13, 47)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(54, 14)
        Me.lblInterval.TabIndex = 14
        Me.lblInterval.Text = "Intervall:"
        '
        'lblStartTime
        '
        Me.lblStartTime.AutoSize = True
        Me.lblStartTime.Location = New System.Drawing.Point(13, 99)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(50, 14)
        Me.lblStartTime.TabIndex = 4
        Me.lblStartTime.Text = "Starttid:"
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.Location = New System.Drawing.Point(13, 73)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(71, 14)
        Me.lblStartDate.TabIndex = 2
        Me.lblStartDate.Text = "Startdatum:"
        '
        'lblStartStop
        '
        Me.lblStartStop.AutoSize = True
        Me.lblStartStop.Location = New System.Drawing.Point(13, 21)
        Me.lblStartStop.Name = "lblStartStop"
        Me.lblStartStop.Size = New System.Drawing.Size(77, 14)
        Me.lblStartStop.TabIndex = 0
        Me.lblStartStop.Text = "Start / Stopp:"
        '
        'gbxManual
        '
        Me.gbxManual.Controls.Add(Me.lblManMeasCount)
        Me.gbxManual.Location = New System.Drawing.Point(12, 230)
        Me.gbxManual.Name = "gbxManual"
        Me.gbxManual.Size = New System.Drawing.Size(236, 68)
        Me.gbxManual.TabIndex = 12
        Me.gbxManual.TabStop = False
        Me.gbxManual.Text = "Manuell mätning"
        '
        'lblManMeasCount
        '
        Me.lblManMeasCount.AutoSize = True
        Me.lblManMeasCount.Location = New System.Drawing.Point(16, 29)
        Me.lblManMeasCount.Name = "lblManMeasCount"
        Me.lblManMeasCount.Size = New System.Drawing.Size(97, 14)
        Me.lblManMeasCount.TabIndex = 0
        Me.lblManMeasCount.Text = "Antal mätningar:"
        '
        'gbxResult
        '
        Me.gbxResult.Controls.Add(Me.lblFileName)
        Me.gbxResult.Controls.Add(Me.lblMeasureCount)
        Me.gbxResult.Controls.Add(Me.lblMeanValue)
        Me.gbxResult.Controls.Add(Me.lblMinValue)
        Me.gbxResult.Controls.Add(Me.lblMaxValue)
        Me.gbxResult.Controls.Add(Me.lblStopCause)
        Me.gbxResult.Location = New System.Drawing.Point(263, 32)
        Me.gbxResult.Name = "gbxResult"
        Me.gbxResult.Size = New System.Drawing.Size(236, 182)
        Me.gbxResult.TabIndex = 13
        Me.gbxResult.TabStop = False
        Me.gbxResult.Text = "Resultat"
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(13, 151)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(43, 14)
        Me.lblFileName.TabIndex = 18
        Me.lblFileName.Text = "Datafil:"
        '
        'lblMeasureCount
        '
        Me.lblMeasureCount.AutoSize = True
        Me.lblMeasureCount.Location = New System.Drawing.Point(13, 125)
        Me.lblMeasureCount.Name = "lblMeasureCount"
        Me.lblMeasureCount.Size = New System.Drawing.Size(97, 14)
        Me.lblMeasureCount.TabIndex = 16
        Me.lblMeasureCount.Text = "Antal mätningar:"
        '
        'lblMeanValue
        '
        Me.lblMeanValue.AutoSize = True
        Me.lblMeanValue.Location = New System.Drawing.Point(13, 47)
        Me.lblMeanValue.Name = "lblMeanValue"
        Me.lblMeanValue.Size = New System.Drawing.Size(75, 14)
        Me.lblMeanValue.TabIndex = 14
        Me.lblMeanValue.Text = "Medelvärde:"
        '
        'lblMinValue
        '
        Me.lblMinValue.AutoSize = True
        Me.lblMinValue.Location = New System.Drawing.Point(13, 99)
        Me.lblMinValue.Name = "lblMinValue"
        Me.lblMinValue.Size = New System.Drawing.Size(61, 14)
        Me.lblMinValue.TabIndex = 4
        Me.lblMinValue.Text = "Minvärde:"
        '
        'lblMaxValue
        '
        Me.lblMaxValue.AutoSize = True
        Me.lblMaxValue.Location = New System.Drawing.Point(13, 73)
        Me.lblMaxValue.Name = "lblMaxValue"
        Me.lblMaxValue.Size = New System.Drawing.Size(63, 14)
        Me.lblMaxValue.TabIndex = 2
        Me.lblMaxValue.Text = "Maxvärde:"
        '
        'lblStopCause
        '
        Me.lblStopCause.AutoSize = True
        Me.lblStopCause.Location = New System.Drawing.Point(13, 21)
        Me.lblStopCause.Name = "lblStopCause"
        Me.lblStopCause.Size = New System.Drawing.Size(74, 14)
        Me.lblStopCause.TabIndex = 0
        Me.lblStopCause.Text = "Stopporsak:"
        '
        'frmMeasInfo
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(513, 312)
        Me.ControlBox = False
        Me.Controls.Add(Me.gbxResult)
        Me.Controls.Add(Me.gbxManual)
        Me.Controls.Add(Me.gbxAuto)
        Me.Controls.Add(Me.btnClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(125, 99)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMeasInfo"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mätinformation"
        Me.TopMost = True
        Me.gbxAuto.ResumeLayout(False)
        Me.gbxAuto.PerformLayout()
        Me.gbxManual.ResumeLayout(False)
        Me.gbxManual.PerformLayout()
        Me.gbxResult.ResumeLayout(False)
        Me.gbxResult.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents gbxAuto As System.Windows.Forms.GroupBox
    Friend WithEvents lblStopTime As System.Windows.Forms.Label
    Friend WithEvents lblStopDate As System.Windows.Forms.Label
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents lblStartTime As System.Windows.Forms.Label
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblStartStop As System.Windows.Forms.Label
    Friend WithEvents gbxManual As System.Windows.Forms.GroupBox
    Friend WithEvents gbxResult As System.Windows.Forms.GroupBox
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents lblMeasureCount As System.Windows.Forms.Label
    Friend WithEvents lblMeanValue As System.Windows.Forms.Label
    Friend WithEvents lblMinValue As System.Windows.Forms.Label
    Friend WithEvents lblMaxValue As System.Windows.Forms.Label
    Friend WithEvents lblStopCause As System.Windows.Forms.Label
    Friend WithEvents lblManMeasCount As System.Windows.Forms.Label
End Class
