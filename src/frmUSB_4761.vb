''' <summary>
''' Dialog for choosing which digital input and output channel numbers in the shared gUSB4761Config
''' drive the home and measurement position inputs, the green and red buttons, the turntable motor
''' and the lights. On Load the spinners are filled from the config. OK copies them back and saves
''' them with WriteUSB4761DeviceToRegistry, and Cancel leaves the config and the registry untouched.
''' Both buttons close the form and clear the global gfrmUSB_4761 reference.
''' </summary>
Public Class frmUSB_4761
    Public Sub New()

        ' This call is required by Windows Form Designer.
        InitializeComponent()
    End Sub

  
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' NumericUpDown.Value is Decimal, so CByte rounds any fraction to the nearest whole number
        ' and throws OverflowException outside 0 to 255.
        gUSB4761Config.HomePositionDI = CByte(Me.NumericUpDownHomePos.Value)
        gUSB4761Config.MeasPositionDI = CByte(Me.NumericUpDownMeasPos.Value)
        gUSB4761Config.GreenButtonDI = CByte(Me.NumericUpDownGreenBtn.Value)
        gUSB4761Config.RedButtonDI = CByte(Me.NumericUpDownRedBtn.Value)

        gUSB4761Config.TurnTableMotorDO = CByte(Me.NumericUpDownTurnTable.Value)
        gUSB4761Config.GreenLightDO = CByte(Me.NumericUpDownGreenLight.Value)
        gUSB4761Config.RedLightDO = CByte(Me.NumericUpDownRedLight.Value)

        ' The registry write comes after all seven fields are assigned, so the saved set is
        ' complete.
        WriteUSB4761DeviceToRegistry()

        Me.Close()
        gfrmUSB_4761 = Nothing
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel discards the edits, because nothing is copied into gUSB4761Config.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()
        gfrmUSB_4761 = Nothing
    End Sub

    Private Sub frmUSB_4761_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting Value outside the spinner's Minimum and Maximum throws
        ' ArgumentOutOfRangeException, so stored channels must fit each control's range.
        Me.NumericUpDownHomePos.Value = gUSB4761Config.HomePositionDI
        Me.NumericUpDownMeasPos.Value = gUSB4761Config.MeasPositionDI
        Me.NumericUpDownGreenBtn.Value = gUSB4761Config.GreenButtonDI
        Me.NumericUpDownRedBtn.Value = gUSB4761Config.RedButtonDI

        Me.NumericUpDownTurnTable.Value = gUSB4761Config.TurnTableMotorDO
        Me.NumericUpDownGreenLight.Value = gUSB4761Config.GreenLightDO
        Me.NumericUpDownRedLight.Value = gUSB4761Config.RedLightDO
    End Sub
End Class
