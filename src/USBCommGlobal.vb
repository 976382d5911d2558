''' <summary>
''' Opens, configures, reads and writes an FTDI USB serial device through D2XX calls, and decodes
''' the replies it sends. Every device call goes through FT_CurrentHandle(gintCurrentDeviceNo), so
''' the device number chosen elsewhere decides which handle is used, and zero there means no open
''' device. OpenUSBDevice must succeed before the read, write and polling routines can reach the
''' device. CommunicationGlobalTimer builds up received bytes across calls in a module string until
''' a full STX/ETX frame or a control byte turns up. A frame with a good checksum goes to
''' Read2000GlobalMessage, and the control bytes set the shared ACK, NAK and busy flags. A failed
''' queue query or read sets the handle to zero, so polling stops until the device is opened again.
''' </summary>
Module USBCommGlobal

#Region "Variables"
    Private Const mstrModuleName As String = "USBCommGlobal"
    Friend Const STX As Byte = genumCC.STX
    Friend Const ETX As Byte = genumCC.ETX
    Friend Const ACK As Byte = genumCC.ACK
    Friend Const NAK As Byte = genumCC.NAK
    Friend Const CAN As Byte = genumCC.CAN
    ''' <summary>
    ''' XON and XOFF are the ASCII DC1 and DC3 codes, passed to the driver as the software
    ''' flow-control characters.
    ''' </summary>
    Friend Const XON As Byte = genumCC.DC1
    Friend Const XOFF As Byte = genumCC.DC3

#Region "Variables"

    'File Paths-
    Friend gstrCommtestLogPath As String = Application.StartupPath

    'Communication Counters-
    Private gintQRS(3) As Integer
    Private gintRAdd(3) As Integer
    Private gintRSub(3) As Integer
    Private gintDAUsebility(3) As Integer
    Private gintComError(3) As Integer
    Private gintRecCountError(3) As Integer
    Private gintRSubFinish(3) As Integer

    'Communication Counters variables(Test)-
    Private gintRecCountAll(3) As Integer
    ''' <summary>
    ''' Each counter array has indexes 0 to 3; this one is 4 by 8501 timestamps.
    ''' </summary>
    Private gdtmCommCount(3, 8500) As DateTime

#End Region

#End Region

#Region "Function"

    ''' <summary>
    ''' Passes a checked frame payload to ReadMFM3000Message, which parses the :SYST:CONFIG= reply
    ''' into gintInstrumentType and gintSerialNo of the current device.
    ''' </summary>
    Friend Sub Read2000GlobalMessage(ByVal strMessage As String)
        ReadMFM3000Message(Nothing, strMessage)
    End Sub

    Friend Function OpenUSBDevice(ByVal strDeviceName As String, ByVal intBaudRate As Integer) As Boolean
        Dim strProcessName As String = mstrModuleName & "_" & "OpenUSBDevice"

        ' The result stays False unless every configuration step below succeeds, so the caller can
        ' treat False as "not usable".
        OpenUSBDevice = False

        Try
            ' An existing handle for the current device number is closed first, so reopening does
            ' not leave the previous connection open.
            If FT_CurrentHandle(gintCurrentDeviceNo) <> 0 Then
                CloseUSBDevice()
            End If

            ' Each step below returns at the first driver status other than FT_OK, after a warning
            ' box, so later settings are not applied.
            FT_Status = FT_OpenBySerialNumber(strDeviceName, 1, FT_CurrentHandle(gintCurrentDeviceNo))
            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            FT_Status = FT_ResetDevice(FT_CurrentHandle(gintCurrentDeviceNo))
            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device reset error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            FT_Status = FT_Purge(FT_CurrentHandle(gintCurrentDeviceNo), FT_PURGE_RX Or FT_PURGE_TX)
            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device purge error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            FT_Status = FT_SetBaudRate(FT_CurrentHandle(gintCurrentDeviceNo), intBaudRate)
            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device baudrate error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' Sets 8 data bits, 1 stop bit and no parity, which gives 8N1 framing.
            FT_Status = FT_SetDataCharacteristics(FT_CurrentHandle(gintCurrentDeviceNo), FT_BITS_8, FT_STOP_BITS_1, FT_PARITY_NONE)
            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device parameter error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            FT_Status = FT_SetFlowControl(FT_CurrentHandle(gintCurrentDeviceNo), &H100, XON, XOFF)
            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device flow error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            FT_Status = FT_SetRts(FT_CurrentHandle(gintCurrentDeviceNo))
            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device RTS error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            FT_Status = FT_SetDtr(FT_CurrentHandle(gintCurrentDeviceNo))
            If FT_Status <> FT_OK Then
                MessageBox.Show("USB device DTR error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            OpenUSBDevice = True
        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(strProcessName, ex.Source & ": " & ex.Message)
        End Try
    End Function

    Friend Sub CloseUSBDevice()
        Dim strProcessName As String = mstrModuleName & "_" & "CloseUSBDevice"

        Try
            ' The handle is set to zero only when the driver confirms the close; after a failed
            ' close it stays non-zero.
            FT_Status = FT_Close(FT_CurrentHandle(gintCurrentDeviceNo))
            If FT_Status <> FT_OK Then
                Exit Sub
            End If
            FT_CurrentHandle(gintCurrentDeviceNo) = 0
        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(strProcessName, ex.Source & ": " & ex.Message)
        End Try
    End Sub

    Friend Function WriteUSBString(ByVal strOutput As String) As Integer

        ' The driver writes the bytes written into the function result by reference. Len counts
        ' characters, which gives the byte count only for single-byte text.
        FT_Status = FT_Write_String(FT_CurrentHandle(gintCurrentDeviceNo), strOutput, Len(strOutput), WriteUSBString)
        If FT_Status <> FT_OK Then
            MessageBox.Show("WriteUSBString!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Function

    Friend Function ReadUSBString(ByRef strInput As String) As Integer
        Dim strProcessName As String = mstrModuleName & "_" & "ReadUSBString"

        'Check how many bytes are in the rx queue
        FT_Status = FT_GetQueueStatus(FT_CurrentHandle(gintCurrentDeviceNo), FT_RxQ_Bytes)
        If FT_Status <> FT_OK Then
            MessageBox.Show("FT_GetQueueStatus!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        'check if something has arrived
        If FT_RxQ_Bytes > 0 Then
            ' The buffer is filled with spaces beforehand for the driver to write into, and the
            ' padding stays. Callers must use the returned count, not Len(strInput).
            strInput = Space(FT_RxQ_Bytes + 1)
            FT_Status = FT_Read_String(FT_CurrentHandle(gintCurrentDeviceNo), strInput, FT_RxQ_Bytes, ReadUSBString)
            If FT_Status <> FT_OK Then
                ErrorLogWrite(strProcessName, "FT_Read_String error " & CStr(FT_Status))
                ' Setting the handle to zero makes CommunicationGlobalTimer skip this device until
                ' it is reopened.
                FT_CurrentHandle(gintCurrentDeviceNo) = 0
            End If
        End If
    End Function

    Friend Function USBInBufferCount() As Integer
        ' FT_RxQ_Bytes is a shared variable. If the query fails, the value returned is whatever
        ' the last successful query left there.
        FT_Status = FT_GetQueueStatus(FT_CurrentHandle(gintCurrentDeviceNo), FT_RxQ_Bytes)
        If FT_Status <> FT_OK Then
            MessageBox.Show("FT_GetQueueStatus!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        USBInBufferCount = FT_RxQ_Bytes

    End Function

#End Region

#Region "Communication"

#Region "Variables"

    ''' <summary>
    ''' Holds received text between timer calls, so a frame split over several reads is joined
    ''' before it is decoded.
    ''' </summary>
    Private mstrCommunicationTimerString As String

#End Region

#Region "Subroutine"

    Friend Sub CommunicationGlobalTimer()
        Dim bytCheckSum As Byte
        Dim intBytesReturned As Integer
        Dim intPosition2 As Integer
        Dim intPosition3 As Integer
        Dim strPageInput As String
        Dim strProcessName As String = mstrModuleName & "_" & "CommunicationGlobalTimer"

        ' intStep records how far the routine got, and the catch block writes it to the log.
        Dim intStep As Integer = 0
        Try
            If FT_CurrentHandle(gintCurrentDeviceNo) <> 0 Then
                intStep = 1
                FT_Status = FT_GetQueueStatus(FT_CurrentHandle(gintCurrentDeviceNo), FT_RxQ_Bytes)
                intStep = 2
                If FT_Status = FT_OK Then
                    intStep = 3
                    If FT_RxQ_Bytes > 0 Then
                        strPageInput = Space(FT_RxQ_Bytes + 1)

                        FT_Status = FT_Read_String(FT_CurrentHandle(gintCurrentDeviceNo), strPageInput, FT_RxQ_Bytes, intBytesReturned)

                        intStep = 4
                        If FT_Status = FT_OK Then
                            intStep = 5
                            ' Left drops the padding from Space, keeping only the bytes actually
                            ' read.
                            mstrCommunicationTimerString = mstrCommunicationTimerString & Left(strPageInput, intBytesReturned)
                            If gflagCommLogging = True Then
                                ' The raw read is logged before it is cut to the bytes returned.
                                CommLogWrite("Receive: " & strPageInput)
                            End If
                            ' The ETX search starts just after the STX, so an ETX that comes
                            ' before the STX is not taken as the frame end.
                            intPosition2 = InStr(mstrCommunicationTimerString, Chr(STX))
                            intPosition3 = InStr(intPosition2 + 1, mstrCommunicationTimerString, Chr(ETX))

                            ' The flags are cleared only when new bytes arrive; a call with an
                            ' empty queue leaves them as they were.
                            gflagAck = False
                            gflagNAck = False
                            gflagBusy = False
                            ' A complete frame takes precedence over ACK, NAK and CAN. An ETX that
                            ' comes before the first STX is skipped.
                            If intPosition2 > 0 And intPosition3 > intPosition2 Then
                                ' The three characters just before ETX are the checksum as decimal
                                ' digits. A non-numeric value, a value over 255 or a frame too
                                ' short for them raises an exception, and the catch block then
                                ' clears the buffer.
                                bytCheckSum = CByte(Mid(mstrCommunicationTimerString, intPosition3 - 3, 3))
                                ' The length leaves out the STX, the three checksum digits and the
                                ' ETX. Example: STX "ABC198" ETX puts STX at 1 and ETX at 8, so
                                ' the checksum is Mid(5,3)="198" and the payload is Mid(2,
                                ' 8-1-4=3)="ABC".
                                mstrCommunicationTimerString = Mid(mstrCommunicationTimerString, intPosition2 + 1, intPosition3 - intPosition2 - 4)
                                If Checksum(mstrCommunicationTimerString) = bytCheckSum Then
                                    Read2000GlobalMessage(mstrCommunicationTimerString)
                                Else
                                    MessageBox.Show("Checksum Error!  " & (Checksum(mstrCommunicationTimerString)).ToString & " >< " & bytCheckSum.ToString)
                                End If
                                ' The whole buffer is cleared, including any bytes after the ETX.
                                mstrCommunicationTimerString = Nothing
                            ElseIf InStr(mstrCommunicationTimerString, Chr(ACK)) > 0 Then
                                gflagAck = True
                                mstrCommunicationTimerString = Nothing
                            ElseIf InStr(mstrCommunicationTimerString, Chr(NAK)) > 0 Then
                                gflagNAck = True
                                mstrCommunicationTimerString = Nothing
                            ElseIf InStr(mstrCommunicationTimerString, Chr(CAN)) > 0 Then
                                gflagBusy = True
                                mstrCommunicationTimerString = Nothing
                            End If
                        Else
                            ErrorLogWrite(strProcessName, "FT_Read_String error " & CStr(FT_Status))
                            FT_CurrentHandle(gintCurrentDeviceNo) = 0
                        End If
                    End If
                Else
                    ErrorLogWrite(strProcessName, "FT_GetQueueStatus error " & CStr(FT_Status))
                    FT_CurrentHandle(gintCurrentDeviceNo) = 0
                End If
            End If
        Catch ex As Exception
            ' The buffer is cleared so the input that caused the exception is not decoded again on
            ' the next call.
            mstrCommunicationTimerString = Nothing
            ErrorLogWrite(strProcessName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message & " #" & intStep.ToString)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strProcessName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Friend Function Checksum(ByVal strText As String) As Byte
        Dim intXCounter As Integer
        Dim lngTotal As Long
        Dim strProcessName As String = mstrModuleName & "_" & "Checksum"

        Try
            lngTotal = 0
            ' Adds the character codes and keeps the low byte. Example: "ABC" gives 65+66+67=198,
            ' so 198 Mod 256 = 198; an empty string gives 0.
            For intXCounter = 1 To Len(strText)

                lngTotal = lngTotal + Asc(Mid(strText, intXCounter, 1))

            Next intXCounter
            Checksum = CByte(lngTotal Mod 256)
        Catch ex As Exception
            ' After an exception the function returns its default of 0.
            ErrorLogWrite(strProcessName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        End Try

    End Function

#End Region

#End Region

#Region "General"

#Region "Function"

    Friend Sub CommLogWrite(ByVal strCommString As String)
        Dim CommFile As System.IO.FileInfo
        Dim oWrite As IO.StreamWriter
        Dim strFilename As String
        Dim strProcessName As String = mstrModuleName & "_" & "CommLogWrite"

        strFilename = Application.StartupPath & "\Comm.log"
        CommFile = New System.IO.FileInfo(strFilename)
        Try
            ' The file is opened, appended to and closed on every call, so it is not held open
            ' between entries. Errors are only shown in a message box, never rethrown.
            oWrite = IO.File.AppendText(strFilename)

            oWrite.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") & ", " & strCommString)
            oWrite.Flush()
            oWrite.Close()
        Catch ex As Exception
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strProcessName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' These run after every write attempt, whether or not it failed.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub

    Friend Function DecimalSeparator() As String
        ' Formats one half in the current culture, for example "0.5" or "0,5", and takes the
        ' second character, which is the decimal separator.
        DecimalSeparator = Mid(1 / 2, 2, 1)
    End Function

    Private Function PreviousInstance() As Boolean
        'Check the Process against the Name of the Current Process
        If UBound(System.Diagnostics.Process.GetProcessesByName _
          (System.Diagnostics.Process.GetCurrentProcess.ProcessName)) > 0 Then
            PreviousInstance = True
        Else
            PreviousInstance = False
        End If
    End Function

#End Region

#End Region

End Module
