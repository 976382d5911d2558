''' <summary>
''' Sends an erase command to the device on the current USB port and closes itself once the device
''' acknowledges it. Load arms the job by setting mblnStartProtocolDone and clearing gflagUSBSend.
''' Each tmrEraseMemory tick first polls the port through USB_CommunicationTimer. It then either
''' opens the port and sends the erase frame, or, after an ACK, closes the form. The reply flags
''' gflagAck, gflagNAck, gflagBusy and gflagUSBSend are globals shared with the rest of the program,
''' and the port handle lives in FT_CurrentHandle at index gintCurrentDeviceNo. Each place that
''' closes the form also sets gfrmMFMEraseMemory to Nothing.
''' </summary>
Friend Class frmMFMEraseMemory
    Inherits System.Windows.Forms.Form
    '===============================================================================

    Private Const mconstrThisForm As String = "frmMFMEraseMemory"

    ''' <summary>
    ''' True from Load until the device answers with ACK; while it stays True the tick keeps taking
    ''' the send branch, so a NAK, a busy reply or a reply timeout all lead to the frame being sent
    ''' again.
    ''' </summary>
    Private mblnStartProtocolDone As Boolean

    Private Const mconstFindFlagAck As Integer = 1
    Private Const mconstFindFlagNack As Integer = 2
    Private Const mconstFindFlagBusy As Integer = 3

    ''' <summary>
    ''' Set after the first send attempt; together with mblnStartProtocolDone being cleared by the
    ''' ACK it lets the tick take the closing branch.
    ''' </summary>
    Private mblnEraseMemoryDone As Boolean

    ''' <summary>
    ''' Received text collected over several polls; it is emptied only when an ACK, NAK or CAN
    ''' character is found in it or when the reply wait times out, so partial replies build up
    ''' across ticks.
    ''' </summary>
    Private mstrPortDataRxBuffer As String

    '------------------------------------------------------------------------------
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Setting DialogResult before Close lets a caller that opened the form with ShowDialog see
        ' the cancel.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
        gfrmMFMEraseMemory = Nothing
    End Sub

    '------------------------------------------------------------------------------
    Private Sub frmMFMEraseMemory_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The wait cursor stays until a timer tick reaches its end and sets it back to Default.
        Me.Cursor = Cursors.WaitCursor
        mblnStartProtocolDone = True
        ' No reply is awaited yet: a flag left set by an earlier job, with the port closed since,
        ' would hold the first send back for good.
        gflagUSBSend = False

        ' Without a licence, Load returns here, so the title is not set, the status label is not
        ' shown and nothing is logged.
        If gflagDeviceLicence = False Then
            LicenceMessage()
            Exit Sub
        End If

        ' set text for first control
        Me.Text = "Erasing memory"

        Me.lblStatus.Visible = True

        CommLogWrite(Now.ToString & " Erasing...")

    End Sub

    '------------------------------------------------------------------------------
    Private Sub tmrEraseMemory_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrEraseMemory.Tick

        Dim strInstruction As String

        ' The timer is stopped while a tick runs, so a slow port poll or a message box cannot let
        ' a second tick start; it is switched on again at the end.
        tmrEraseMemory.Enabled = False

        ' Polling first means a reply read on this tick can already change the flags that the
        ' branches below test.
        USB_CommunicationTimer()

        '-----------------------------------------------------------------------------
        ' start protocol 
        '-----------------------------------------------------------------------------
        If mblnStartProtocolDone = True And gflagUSBSend = False Then

            ' The frame is STX, the instruction, its checksum padded by Format to at least three
            ' digits, then ETX; a checksum of 7 is sent as 007.
            strInstruction = ":SYST:ERASE;"

            ' OpenUSBDevice closes any handle already held, then reopens and configures the port
            ' on every send; if it fails nothing is sent, the conditions stay the same and the
            ' next tick tries again.
            If OpenUSBDevice(gstrUSBDeviceName(gintCurrentDeviceNo), 115000) Then
                MFMSendString(Chr(ASCIIModule.ASCIITranslation.STX) & strInstruction & Format(Checksum(strInstruction), "000") & Chr(ASCIIModule.ASCIITranslation.ETX))

            End If

            ' Set even when the open failed; closing still waits for the ACK, because the ElseIf
            ' can only be true once mblnStartProtocolDone is False.
            mblnEraseMemoryDone = True

        ElseIf mblnEraseMemoryDone = True And gflagUSBSend = False Then

            Me.Close()
            gfrmMFMEraseMemory = Nothing
            ' The timer stays off: started again, the closed form would go on reading the port.
            Exit Sub

        End If

 
        Me.Cursor = System.Windows.Forms.Cursors.Default
        tmrEraseMemory.Enabled = True

    End Sub

    '------------------------------------------------------------------------------
    Private Sub USB_CommunicationTimer()

        '----------------------------------------------------------------------
        Dim lngBytesReceived As Integer
        ' intHelp records how far the poll got, and the catch handler appends it after "#" to the
        ' error log; for example #4 means the read call itself had returned.
        Dim intHelp As Integer
        Dim lngPos As Integer
        Dim intHelpStart As Integer
        '----------------------------------------------------------------------
        Const constThisProc As String = "frmMFMEraseMemory_CommunicationTimer"

        intHelp = 0

        Try

            '-----------------------------------------------------------------------------------------------------------
            ' check if USB port is open
            '-----------------------------------------------------------------------------------------------------------
            If FT_CurrentHandle(gintCurrentDeviceNo) <> 0 Then

                intHelp = 1
                ' A zero handle means the port is closed, so nothing is polled; a failed queue
                ' query or read below sets the handle to 0 and so stops polling until the port is
                ' opened again.
                FT_Status = FT_GetQueueStatus(FT_CurrentHandle(gintCurrentDeviceNo), FT_RxQ_Bytes)

                intHelp = 2
                '-----------------------------------------------------------------------------------------------------------
                ' get serial receive buffer
                '-----------------------------------------------------------------------------------------------------------
                If FT_Status = FT_OK Then

                    intHelp = 3
                    '-----------------------------------------------------------------------------------------------------------
                    ' data available?
                    '-----------------------------------------------------------------------------------------------------------
                    If FT_RxQ_Bytes > 0 Then

                        '-----------------------------------------------------------------------------------------------------------
                        ' reserving the required workspace
                        Dim strResult As String = Space(FT_RxQ_Bytes + 1)

                        ' reading string
                        FT_Status = FT_Read_String(FT_CurrentHandle(gintCurrentDeviceNo), strResult, FT_RxQ_Bytes, lngBytesReceived)

                        intHelp = 4
                        'display string
                        If FT_Status = FT_OK Then

                            intHelp = 5

                            ' Space reserved one character more than the queued byte count; Trim
                            ' removes the unfilled spaces, and also any leading or trailing spaces
                            ' that came from the device.
                            mstrPortDataRxBuffer = mstrPortDataRxBuffer & Trim(strResult)

                            If gflagCommLogging = True Then
                                ' The whole buffer is logged, so text kept from earlier polls
                                ' appears again in each log line.
                                CommLogWrite("Receive: " & mstrPortDataRxBuffer)
                            End If

                            '-----------------------------------------------------------------------------------------------------------
                            ' check if frame is complete: STX is first, ETX is last character
                            '-----------------------------------------------------------------------------------------------------------
                            intHelpStart = InStr(mstrPortDataRxBuffer, Chr(ASCIIModule.ASCIITranslation.STX))
                            lngPos = InStr(mstrPortDataRxBuffer, Chr(ASCIIModule.ASCIITranslation.ETX))

                            '-----------------------------------------------------------------------------------------------------------
                            ' check for Acknowledge 
                            '-----------------------------------------------------------------------------------------------------------
                            gflagAck = False
                            gflagNAck = False
                            gflagBusy = False

                            ' The checks run in the order ACK, NAK, CAN, so when a buffer holds
                            ' several of these, only the first in that order sets its flag. Any
                            ' match empties the buffer and ends the wait for a reply. Because the
                            ' flags were just cleared, a read with none of the three leaves all of
                            ' them False and keeps the buffer.
                            If InStr(mstrPortDataRxBuffer, Chr(ASCIIModule.ASCIITranslation.ACK)) > 0 Then
                                gflagAck = True
                                mstrPortDataRxBuffer = Nothing
                                gflagUSBSend = False
                                ' Only the ACK clears this flag, which stops further sends and
                                ' lets the next tick close the form.
                                mblnStartProtocolDone = False

                                '-----------------------------------------------------------------------------------------------------------
                                ' check for negative Acknowledge 
                                '-----------------------------------------------------------------------------------------------------------
                            ElseIf InStr(mstrPortDataRxBuffer, Chr(ASCIIModule.ASCIITranslation.NAK)) > 0 Then
                                gflagNAck = True
                                mstrPortDataRxBuffer = Nothing
                                ' NAK ends the wait but leaves mblnStartProtocolDone set, so the
                                ' next tick sends the erase frame again.
                                gflagUSBSend = False

                                '-----------------------------------------------------------------------------------------------------------
                                ' check for Busy
                                '-----------------------------------------------------------------------------------------------------------
                            ElseIf InStr(mstrPortDataRxBuffer, Chr(ASCIIModule.ASCIITranslation.CAN)) > 0 Then
                                gflagBusy = True
                                mstrPortDataRxBuffer = Nothing
                                ' A busy reply is handled like NAK: the wait ends and the frame is
                                ' sent again on a later tick.
                                gflagUSBSend = False
                            End If

                        Else
                            ErrorLogWrite(constThisProc, "FT_Read_String error " & FT_Status.ToString)
                            ' With the handle zeroed, polling stops and OpenUSBDevice skips
                            ' CloseUSBDevice and opens a fresh handle on the next send.
                            FT_CurrentHandle(gintCurrentDeviceNo) = 0
                        End If

                    Else

                        ' With nothing queued, a reply that has not come within two seconds of
                        ' gdateUSBSend is given up: the partial buffer is dropped and gflagUSBSend
                        ' cleared, which lets the tick send again.
                        If DateDiff(DateInterval.Second, gdateUSBSend, Now) >= 2 Then
                            mstrPortDataRxBuffer = Nothing
                            gflagUSBSend = False
                        End If

                    End If

                Else
                    ErrorLogWrite(constThisProc, "FT_GetQueueStatus error " & FT_Status.ToString)
                    FT_CurrentHandle(gintCurrentDeviceNo) = 0
                End If

            End If

        Catch ex As Exception
            ErrorLogWrite(constThisProc, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message & " #" & intHelp.ToString)
            ' The error is also shown to the user; the tick that called this still goes on and
            ' re-enables the timer.
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & constThisProc, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

    '------------------------------------------------------------------------------
    Private Function OpenUSBDevice(ByVal strDeviceSerNo As String, ByVal lngBaudrate As Integer) As Boolean

        '------------------------------------------------------------------------
        Const constThisProc As String = "frmMFMEraseMemory_OpenUSBDevice"
        '------------------------------------------------------------------------

        OpenUSBDevice = False

        Try

            ' A handle still held is closed first, so the port is shut before it is opened again
            ' by serial number.
            If FT_CurrentHandle(gintCurrentDeviceNo) <> 0 Then
                CloseUSBDevice()
            End If

            ' Open device
            FT_Status = FT_OpenBySerialNumber(strDeviceSerNo, FT_OPEN_BY_SERIAL_NUMBER, FT_CurrentHandle(gintCurrentDeviceNo))

            ' Each configuration step from here on stops at the first failing status, shows its
            ' own message and returns False; the steps that already succeeded are left as they
            ' are.
            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' reset
            FT_Status = FT_ResetDevice(FT_CurrentHandle(gintCurrentDeviceNo))

            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device reset error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' Purge transmit buffers
            FT_Status = FT_Purge(FT_CurrentHandle(gintCurrentDeviceNo), FT_PURGE_RX Or FT_PURGE_TX)

            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device purge error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' baudrate
            FT_Status = FT_SetBaudRate(FT_CurrentHandle(gintCurrentDeviceNo), lngBaudrate)

            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device baudrate error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' bit setting
            FT_Status = FT_SetDataCharacteristics(FT_CurrentHandle(gintCurrentDeviceNo), FT_BITS_8, FT_STOP_BITS_1, FT_PARITY_NONE)

            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device parameter error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' flow control
            FT_Status = FT_SetFlowControl(FT_CurrentHandle(gintCurrentDeviceNo), FT_FLOW_RTS_CTS, 17, 19)

            ' 17 and 19 in the call above are the XON and XOFF character arguments of
            ' FT_SetFlowControl; RTS/CTS is the flow control chosen.
            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device flow error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' init rts line
            FT_Status = FT_SetRts(FT_CurrentHandle(gintCurrentDeviceNo))

            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device RTS error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' init dtr line
            FT_Status = FT_SetDtr(FT_CurrentHandle(gintCurrentDeviceNo))

            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device DTR error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' True is returned only when every step from open through DTR succeeded.
            OpenUSBDevice = True

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(constThisProc, ex.Source & ": " & ex.Message)
        End Try

    End Function

    '------------------------------------------------------------------------------
    Private Sub CloseUSBDevice()

        '------------------------------------------------------------------------
        Const constThisProc As String = "frmMFMEraseMemory_CloseUSBDevice"
        '------------------------------------------------------------------------

        Try

            ' close device
            FT_Status = FT_Close(FT_CurrentHandle(gintCurrentDeviceNo))

            ' When FT_Close fails the handle is kept unchanged; OpenUSBDevice then goes on and
            ' stores the new handle over it.
            If FT_Status <> FT_OK Then
                ' do nothing 
                Exit Sub
            End If

            FT_CurrentHandle(gintCurrentDeviceNo) = 0

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(constThisProc, ex.Source & ": " & ex.Message)
        End Try

    End Sub

    '------------------------------------------------------------------------------
    Private Sub tmrCloseDelay_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Closes the form and clears the global reference, the same as the other closing paths.
        Me.Close()
        gfrmMFMEraseMemory = Nothing
    End Sub


End Class
