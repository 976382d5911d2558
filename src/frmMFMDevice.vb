' Lists attached USB devices whose serial strings contain "B", lets the user pick one and asks it
' for its configuration. Selecting a device stores its name in the global slot
' gintCurrentDeviceNo, resets that slot's serial number and instrument type, opens the port and
' sends a framed ":SYST:CONFIG?" request. The timer then runs CommunicationGlobalTimer and
' refreshes the labels, and it enables OK once both values are positive. OK checks the licence,
' closes the device, writes the registry and disposes the form.
Option Strict Off
Option Explicit On

Friend Class frmMFMDevice
    Inherits System.Windows.Forms.Form

    Const Const_Module_Name As String = "frmUSBDevice"
    Dim gstrCommand As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmUSBDevice_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor 'change cursor to hour glass
        Me.Text = "MFM 3000"
        btnOK.Text = "OK"

        'Search USB devices
        SearchUSBDevices()

        'Display configuration
        ShowConfig()

        Me.Cursor = Cursors.Default 'change cursor to default
    End Sub

    Private Sub tmrUSBComm_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrUSBComm.Tick
        Call CommunicationGlobalTimer()

        'Validate
        If gintSerialNo(gintCurrentDeviceNo) > 0 And gintInstrumentType(gintCurrentDeviceNo) > 0 Then
            btnOK.Enabled = True
        End If

        'Display configuration
        ShowConfig()
    End Sub

    Private Sub SearchUSBDevices()
        Dim lflagFunctionError As Boolean
        Dim lintNumberOfDevices As Integer
        Dim lintDevice As Integer
        Dim lstrTemp As String
        Dim lstrFunctionName As String

        lstrFunctionName = "frmUSBDevice_SearchUSBDevices"
        lflagFunctionError = False

        Try
            FT_Status = FT_GetNumberOfDevices(lintNumberOfDevices, vbNullChar, &H80000000)
            ' A failed count or zero devices returns before the list is cleared, so any earlier
            ' entries stay visible.
            If FT_Status <> 0 Or lintNumberOfDevices = 0 Then
                MessageBox.Show("No USB devices attached!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            'Load USB devices found
            lvwDevice.Items.Clear()

            For lintDevice = 0 To lintNumberOfDevices - 1
                lstrTemp = Space(16)
                FT_Status = FT_GetDeviceString(lintDevice, lstrTemp, &H40000001)
                ' An error here leaves the list holding only the devices read so far.
                If FT_Status <> 0 Then
                    MessageBox.Show("USB device error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                FT_Serial_Number = Strings.Left(lstrTemp, InStr(1, lstrTemp, vbNullChar) - 1)
                ' Only serial strings that contain "B" are offered; the others are skipped
                ' silently.
                If InStr(FT_Serial_Number, "B") > 0 Then lvwDevice.Items.Add(FT_Serial_Number)
            Next lintDevice

        Catch ex As System.Exception
            ErrorLogWrite(lstrFunctionName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & lstrFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Friend Sub ShowConfig()
        lblSelectedDevice.Text = LanguageGlobal.gstrLge_Selected & " Device: " & gstrUSBDeviceName(gintCurrentDeviceNo)
        lblSerialNo.Text = LanguageGlobal.gstrLge_SerialNo & ": " & gintSerialNo(gintCurrentDeviceNo).ToString
    End Sub

    Private Sub lvwDevice_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvwDevice.SelectedIndexChanged
        Dim lintIndex As Integer
        Dim lstrFunctionName As String = "frmUSBDevice_lvwDevice_SelectedIndexChanged"
        Dim lstrCommand As String = ":SYST:CONFIG?"

        Try
            Me.Cursor = Cursors.WaitCursor
            btnOK.Enabled = False

            'Searching for selected device
            For lintIndex = 0 To lvwDevice.Items.Count - 1
                ' Only the first selected item is taken. If nothing is selected, which also raises
                ' this event, the stored name keeps its previous value.
                If lvwDevice.Items(lintIndex).Selected() Then
                    gstrUSBDeviceName(gintCurrentDeviceNo) = lvwDevice.Items(lintIndex).Text
                    Exit For
                End If
            Next lintIndex

            'Board testing ------------------------------------
            If gstrUSBDeviceName(gintCurrentDeviceNo) = "99B" Then
                gintSerialNo(gintCurrentDeviceNo) = 99
                gintInstrumentType(gintCurrentDeviceNo) = 3000

                GoTo lblExit
            Else
                'Reset system configuration
                gintSerialNo(gintCurrentDeviceNo) = 0
                gintInstrumentType(gintCurrentDeviceNo) = 0
            End If

            'Open USB device
            If OpenUSBDevice(gstrUSBDeviceName(gintCurrentDeviceNo), 115000) Then
                'Send commands
                Call MFMSendString(Chr(STX) & lstrCommand & Format(Checksum(lstrCommand), "000") & Chr(ETX))
            End If

        Catch ex As System.Exception
            ErrorLogWrite(lstrFunctionName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & lstrFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

' The normal path, the exception path and the test-board jump all end here, so the cursor is
' always restored.
lblExit:
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click

        'Validating licence
        If CheckDeviceLicence(gintCurrentDeviceNo) Then
            gflagDeviceLicence = True
            Beep()
        Else
            gflagDeviceLicence = False
            Beep()
            LicenceMessage()
        End If

        'Close USB device
        CloseUSBDevice()

        'Update registry
        WriteUSBDeviceToRegistry()

        ' Clears the global reference before disposing, so it no longer points at this form.
        gfrmUSBDevice = Nothing
        Me.Dispose()
    End Sub

End Class
