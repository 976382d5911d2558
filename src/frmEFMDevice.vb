'***********************************************************************************************
'Serial communication settings of the EFM device
'***********************************************************************************************
''' <summary>
''' ControlBox is off, so btnClose is the only close path in this form and the only place that
''' clears gfrmEFMDevice.
''' </summary>
Friend Class frmEFMDevice
    Inherits System.Windows.Forms.Form

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Constants
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Private Const mstrModuleName As String = "frmEFMDevice"


    '***********************************************************************************************
    'Close the dialog box if close button is pressed
    '***********************************************************************************************
    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click

        ' Clear global form reference
        gfrmEFMDevice = Nothing

        ' Close the form
        Me.Close()

    End Sub


    '***********************************************************************************************
    'Save data and close dialog box
    '***********************************************************************************************
    Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
        Const cstrProcName As String = "frmEFMDevice_btnSave_Click"
        ' Shows the wait cursor for the whole save; the Finally block restores it whether or not
        ' the save throws.
        Me.Cursor = Cursors.WaitCursor
        Try

            ' Update global variables
            gstrSerialDevice = Me.cbxCommPort.Text
            ' CInt turns the chosen text into a number, e.g. "9600" becomes 9600. Typed text that
            ' is not numeric throws here and goes to the Catch. In that case gstrSerialDevice has
            ' already been changed, the baud rate keeps its old value and nothing is written to
            ' the registry.
            gintSerialBaudRate = CInt(Me.cbxBaudRate.Text)

            ' Write serial device to the registry (global variables are used)
            Call WriteSerialDeviceToRegistry()

            ' Show message
            System.Windows.Forms.MessageBox.Show("Saved!", "MFM 3000 Software", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

        Catch exc As Exception
            ' Global error handler
            Call ErrorLogWrite(cstrProcName, exc.Source & ": " & exc.GetType.ToString & "/" & exc.Message)
            ' Only the port and baud rate are read back from the form. The parity and bits boxes
            ' are not saved.
            MessageBox.Show(gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & cstrProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub


    '***********************************************************************************************
    'Set the layout on load
    '***********************************************************************************************
    Private Sub frmEFMDevice_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The procedure name is passed to ErrorLogWrite and the message box so a logged error
        ' shows where it came from.
        Const cstrProcName As String = "frmEFMDevice_Load"
        Dim strPortNames() As String
        Dim li As Integer

        ' Get the names of the serial port
        strPortNames = System.IO.Ports.SerialPort.GetPortNames

        Try
            Me.gbxSerialComm.Text = gstrLge_SerialCommunication
            Me.lblCommPort.Text = gstrLge_Port & ":"
            Me.lblParity.Text = gstrLge_Parity & ":"
            Me.lblBits.Text = gstrLge_DataStopBits & ":"
            Me.lblBaudRate.Text = gstrLge_BaudRate & ":"
            Me.btnSave.Text = gstrLge_Save
            Me.btnClose.Text = gstrLge_Close

            ' Fill combo list box
            Me.cbxCommPort.Items.Clear()
            ' "---" always sits at index 0, ahead of any real port. Picking it and pressing Save
            ' stores "---" as the serial device, because btnSave_Click does not filter it out.
            Me.cbxCommPort.Items.Add("---")
            ' When no ports exist, GetPortNames returns an empty array, UBound gives -1 and the
            ' loop is skipped, which leaves only "---".
            For li = 0 To UBound(strPortNames)
                ' In Visual Basic, comparing a string with Nothing treats Nothing as "", so both
                ' null and empty names are skipped.
                If strPortNames(li) <> Nothing Then
                    Me.cbxCommPort.Items.Add(strPortNames(li))
                End If
            Next li

            Me.cbxBaudRate.Items.Clear()
            ' These are the only baud rates offered. The stored rate is still written into the
            ' box's Text in frmEFMDevice_ShowConfig, even when it is not in this list.
            Me.cbxBaudRate.Items.Add("300")
            Me.cbxBaudRate.Items.Add("1200")
            Me.cbxBaudRate.Items.Add("2400")
            Me.cbxBaudRate.Items.Add("4800")
            Me.cbxBaudRate.Items.Add("9600")
            Me.cbxBaudRate.Items.Add("14400")
            Me.cbxBaudRate.Items.Add("19200")
            Me.cbxBaudRate.Items.Add("28800")
            Me.cbxBaudRate.Items.Add("38400")

            Me.cbxBits.Items.Clear()
            ' Each item is data bits / stop bits, matching the lblBits caption.
            Me.cbxBits.Items.Add("7/1")
            Me.cbxBits.Items.Add("7/2")
            Me.cbxBits.Items.Add("8/1")
            Me.cbxBits.Items.Add("8/2")

            Me.cbxParity.Items.Clear()
            ' Parity enum names are used as the display text, giving "None", "Even", "Odd", "Mark"
            ' and "Space".
            Me.cbxParity.Items.Add(System.IO.Ports.Parity.None.ToString)
            Me.cbxParity.Items.Add(System.IO.Ports.Parity.Even.ToString)
            Me.cbxParity.Items.Add(System.IO.Ports.Parity.Odd.ToString)
            Me.cbxParity.Items.Add(System.IO.Ports.Parity.Mark.ToString)
            Me.cbxParity.Items.Add(System.IO.Ports.Parity.Space.ToString)

            ' Display the system Device
            Me.Cursor = Cursors.WaitCursor
            ' This must run after the lists are filled, because it sets each box's Text to the
            ' loaded values. It catches its own errors, so failures there never reach this Catch,
            ' and the Finally below still resets the cursor.
            Call frmEFMDevice_ShowConfig()

        Catch exc As Exception
            ' Global error handler
            Call ErrorLogWrite(cstrProcName, exc.Source & ": " & exc.GetType.ToString & "/" & exc.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & cstrProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Resets the wait cursor that was set just before frmEFMDevice_ShowConfig.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    '***********************************************************************************************
    'Display the properties of the EFM Device
    '***********************************************************************************************
    Private Sub frmEFMDevice_ShowConfig()
        Const cstrProcname As String = "frmEFMDevice_ShowConfig"

        ' ConfigRead fills the globals that the next lines copy into the form, so it must come
        ' first.
        Try
            ' Read System Device Properties
            Call ConfigRead()

            ' The box's text comes straight from the global, and it can hold a name that is not in
            ' the current port list.
            Me.cbxCommPort.Text = gstrSerialDevice
            Me.cbxBaudRate.Text = gintSerialBaudRate.ToString
            ' Parity and bits are always shown as None and 8/1, whatever is stored in the
            ' configuration.
            Me.cbxParity.Text = System.IO.Ports.Parity.None.ToString
            Me.cbxBits.Text = "8/1"

        Catch exc As Exception
            ' Global error handler
            Call ErrorLogWrite(cstrProcname, exc.Source & ": " & exc.GetType.ToString & "/" & exc.Message)
            ' Errors are logged and shown here and not passed on, so the form still opens with
            ' whatever values were set before the failure.
            MessageBox.Show(gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & cstrProcname, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try

    End Sub

End Class
