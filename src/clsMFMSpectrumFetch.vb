' Fetches a spectrum from an MFM3000 over an FTDI USB serial link and appends it, point by point,
' to a CSV file. FetchInit opens the device, sends the framed fetch command and resets the shared
' receive state. FetchTimer is then called again and again, and each call first runs
' CommunicationTimer to move any waiting bytes into bArrIn. When the instrument ACKs the command,
' FetchTimer starts an XMODEM-CRC transfer by sending "C". It then checks each 133-byte packet's
' sequence number, complement and CRC, writes its 32 four-byte values and answers ACK or NAK. EOT
' ends the fetch and CAN stops it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Text
Friend Class clsMFMSpectrumFetch
    Const mstrModuleName As String = "clsMFMSpectrumFetch"

    ''' <summary>
    ''' Set by FetchInit and read through InProgress; nothing in this class clears it, so callers
    ''' reset it through the property setter.
    ''' </summary>
    Private mflagInProgress As Boolean
    Private mflagReceiving As Boolean
    ''' <summary>
    ''' CommunicationTimer appends to this receive buffer and FetchTimer parses it. Index 0 holds
    ''' the first byte of the current packet or reply, and after each read the upper bound is
    ''' resized to mintRxLen.
    ''' </summary>
    Private bArrIn(2000) As Byte
    ''' <summary>
    ''' Count of valid bytes in bArrIn; setting it to zero discards what was buffered, so the next
    ''' read writes from index 0 again.
    ''' </summary>
    Private mintRxLen As Integer
    ''' <summary>
    ''' Packet count starting at 1 with no wrap, used to place each point at (packet - 1) * 32 +
    ''' offset.
    ''' </summary>
    Private mintCurrentXmodemPacketNo As Integer
    Private mintXmodemPacketCount As Integer
    Private mstrStatusText As String
    '======
    Private mintHead As Integer 'Xmodem packet no
    ''' <summary>
    ''' Receives each decoded Single before it is scaled and written.
    ''' </summary>
    Private msngHead As Single 'head of calculation value
    '======


    Friend Property InProgress() As Boolean
        Get
            InProgress = mflagInProgress
        End Get
        Set(ByVal Value As Boolean)
            mflagInProgress = Value
        End Set
    End Property
    Friend Property CurrentXmodemPacketNo() As Integer
        Get
            CurrentXmodemPacketNo = mintCurrentXmodemPacketNo
        End Get
        Set(ByVal Value As Integer)
            mintCurrentXmodemPacketNo = Value
        End Set
    End Property
    ''' <summary>
    ''' Recomputed on every read from the global spectrum type, so it replaces the -1 left by
    ''' FetchInit. Any type containing "HIGH" gives 256 and every other type gives 75. At 32 points
    ''' per packet that is 8192 or 2400 points, matching the limits in FetchTimer.
    ''' </summary>
    Friend ReadOnly Property XmodemPacketCount() As Integer
        Get
            'Get the spectrum type and adjust the XmodemPacketCount according to the spectrum type
            'HIGH = higher resolution >>> biggest number = 256
            'STD  = standard resolution >>> biggest number = 75
            If InStr(gstrFetchSpectrumType, "HIGH") > 0 Then
                mintXmodemPacketCount = 256
            Else
                mintXmodemPacketCount = 75
            End If
            XmodemPacketCount = mintXmodemPacketCount
        End Get
    End Property
    Friend Property StatusText() As String
        Get
            StatusText = mstrStatusText
        End Get
        Set(ByVal Value As String)
            mstrStatusText = Value
        End Set
    End Property
    Friend Sub FetchInit()
        Const mstrFunctionName As String = mstrModuleName _
                                                    & "_FetchInit"
        Dim strCommand As String = ":FETC:SPECT:" & gstrFetchSpectrumType & "?;"

        Try
            ' Without a licence the fetch returns before the device is touched, and InProgress and
            ' the receive state stay as they were.
            If gflagDeviceLicence = False Then
                LicenceMessage()
                Exit Sub
            End If
            ' OpenUSBDevice closes any handle already open for this device before reopening it;
            ' the command is only sent when every setup step succeeded.
            If OpenUSBDevice(gstrUSBDeviceName(gintCurrentDeviceNo), 115000) Then
                ' Frame is STX, the command text, a checksum of the command text alone as three
                ' digits (7 becomes "007"), then ETX.
                MFMSendString(Chr(STX) & strCommand & Format$(Checksum(strCommand), "000") & Chr(ETX))
                ' The send time lets CommunicationTimer drop a partial reply after 2 seconds
                ' without new bytes.
                gdateUSBSend = Now
                gflagUSBSend = True
            End If
            ' The state is reset after the send; within this class bytes are only read from the
            ' driver in CommunicationTimer, so the reply is classified on the next FetchTimer
            ' call.
            mintRxLen = 0
            mflagReceiving = False
            gflagAck = False 'Get response from MFM3000
            gflagNAck = False
            gflagBusy = False
            ' -1 marks that no transfer has started; FetchTimer sets the packet number to 1 when
            ' the instrument ACKs.
            mintXmodemPacketCount = -1
            mintCurrentXmodemPacketNo = -1

            mflagInProgress = True
            mstrStatusText = "Importing..."
        Catch ex As Exception
            ErrorLogWrite(mstrFunctionName, ex.Source & ": " & ex.GetType().ToString & "/" & ex.Message)
            System.Windows.Forms.MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType().ToString & "/" & ex.Message & "/" & mstrFunctionName, "MFM 3000 Software", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Advances the fetch by one step per call, after CommunicationTimer has pulled in waiting
    ''' bytes. Before the transfer it reacts to the ACK, busy or NAK flag set from the instrument's
    ''' first reply. During the transfer, a buffer starting with 1 is handled only once it holds
    ''' exactly 133 bytes. A first byte of 4 (EOT) or 24 (CAN) is handled at any other length.
    ''' Nothing runs once gflagFetchSpectrumDone is set.
    ''' </summary>
    Friend Sub FetchTimer()
        Const mstrFunctionName As String = mstrModuleName _
                                                    & "_FetchTimer"
        Dim strHexHigh As String
        Dim strHexLow As String
        Dim fileXmodem As Integer
        Dim intBin As Integer
        Dim strCommandAck As String = Nothing
        Dim objStreamWriter_CSV As System.IO.StreamWriter = Nothing
        Dim strSingleLine As String
        ' Records how far the call got, 0 to 4, so the error log shows the stage reached.
        Dim dblCount As Integer
        Dim utf32 As New System.Text.UTF32Encoding
        Dim intSpectrumPointLimit As Integer
        Dim intBinFileNumber As Integer
        Dim intPacketHead As Integer

        dblCount = 0

        Try
            ' Inclusive upper bound on the point index: HIGH expects 256 packets times 32 = 8192
            ' points, otherwise 75 times 32 = 2400.
            If InStr(gstrFetchSpectrumType, "HIGH") > 0 Then
                intSpectrumPointLimit = 8192
            Else
                intSpectrumPointLimit = 2400
            End If

            CommunicationTimer()
            If gflagFetchSpectrumDone = False Then
                dblCount = 1
                'Receives data from usb port
                'Check response
                If mflagReceiving Then

                    dblCount = 2

                    Try
                        'head of packet
                        intPacketHead = bArrIn(0)
                    Catch ex As Exception
                        ' An unreadable index 0 counts as no header, so none of the branches below
                        ' match.
                        intPacketHead = 0
                    End Try

                    ' A full packet is the header, the sequence byte, its complement, 128 data
                    ' bytes and 2 CRC bytes, 133 in all; a shorter buffer waits for more bytes on
                    ' a later call.
                    If mintRxLen = 133 Then
                        dblCount = 3
                        If intPacketHead = 1 Then

                            If gflagCommLogging Then
                                'for checking purpose
                                CommLogWrite("Head: " & bArrIn(1).ToString & " " & bArrIn(2).ToString & " " & mintHead.ToString)
                            End If

                            'hex ecc value
                            strHexHigh = Hex(bArrIn(mintRxLen - 1))
                            ' Hex drops leading zeros, so each byte is padded to two digits: &H0A
                            ' gives "A", which becomes "0A". This keeps the joined string
                            ' comparable with byteArrayCRC_CCITT's result.
                            If Len(strHexHigh) < 2 Then
                                strHexHigh = "0" & strHexHigh
                            End If
                            strHexLow = Hex(bArrIn(mintRxLen))
                            If Len(strHexLow) < 2 Then
                                strHexLow = "0" & strHexLow
                            End If

                            'packet no + 1's complement of packet no = 255
                            If (bArrIn(1) = mintHead) And
                                (CInt(bArrIn(1)) + bArrIn(2) = 255) And
                                (strHexHigh & strHexLow = byteArrayCRC_CCITT(bArrIn, 3, mintRxLen - 2, True)) Then

                                ' Reached only when the sequence byte equals mintHead, the byte
                                ' and its complement sum to 255 (3 and 252, say) and the CRC
                                ' matches; a repeated or out-of-order packet fails the first test
                                ' and gets a NAK.
                                dblCount = 4

                                'take 4 bytes at a time, after the 3 header bytes
                                For intSpectrumPointer As Integer = 1 To 32
                                    'for 32 * 4 = 128 bytes of packet data
                                    intBinFileNumber = (mintCurrentXmodemPacketNo - 1) * 32 + intSpectrumPointer - 1
                                    ' Zero-based point index: in packet 2, point 1 gives (2 - 1) *
                                    ' 32 + 1 - 1 = 32.
                                    If intBinFileNumber <= intSpectrumPointLimit Then
                                        ' The four bytes go through a binary temp file in the
                                        ' working directory and are read back as a Single, in the
                                        ' order they arrived; each point overwrites the file's
                                        ' first four bytes.
                                        fileXmodem = FreeFile()
                                        FileOpen(fileXmodem, "Convert.tmp", OpenMode.Binary)
                                        ' Byte offset is 3 + (point - 1) * 4 + intBin, so point 1
                                        ' uses bytes 3 to 6 and point 32 uses bytes 127 to 130.
                                        For intBin = 0 To 3
                                            ' read 4 bytes from arrray (1 spectrum information) into a temp file
                                            FilePut(fileXmodem, bArrIn(3 + intSpectrumPointer * 4 - 4 + intBin))
                                        Next
                                        FileClose(fileXmodem)

                                        'Open temp file and read the value back
                                        FileOpen(fileXmodem, "Convert.tmp", OpenMode.Binary)
                                        FileGet(fileXmodem, msngHead)
                                        FileClose(fileXmodem)

                                        'Open a file for appending. CSV file.

                                        objStreamWriter_CSV = New System.IO.StreamWriter(System.IO.File.Open(gstrSpectrumFileName, System.IO.FileMode.Append))


                                        ' The frequency column comes from the point index. For
                                        ' HIGH it is index / 16384 * 1000000, so index 16 gives
                                        ' 976.56; otherwise it is index * 96000 / 7 / 16384, so
                                        ' index 16 gives 13.39.
                                        If InStr(gstrFetchSpectrumType, "HIGH") > 0 Then
                                            'GHz scale
                                            strSingleLine = Format$(intBinFileNumber / 16384 * 1000000, "0.00")
                                        Else
                                            'Multiply frequency by 96000 (sampling frequency)... then divide by the total number
                                            strSingleLine = Format$(intBinFileNumber * 96000 / 7 / 16384, "0.00")
                                        End If
                                        ' Each row is frequency;value with the value divided by
                                        ' 100, so 1234.5 gives 12.3450. The file is opened for
                                        ' appending and closed for every point, so rows build up
                                        ' across packets after any earlier contents.
                                        objStreamWriter_CSV.WriteLine(strSingleLine & ";" & Format$(msngHead / 100, "0.0000"))
                                        objStreamWriter_CSV.Flush()
                                        objStreamWriter_CSV.Close()


                                    End If
                                Next intSpectrumPointer

                                ' Clearing the length puts the next packet at index 0.
                                mintRxLen = 0

                                'Prepare for the next packet
                                mintCurrentXmodemPacketNo = mintCurrentXmodemPacketNo + 1 ' 1 represent 1 packet has been received thus 1+1 waiting for second packet
                                ' The sequence byte wraps: after packet 255 the count becomes 256
                                ' and the expected byte becomes 0; the subtraction covers counts
                                ' up to 511.
                                If mintCurrentXmodemPacketNo > 255 Then
                                    mintHead = mintCurrentXmodemPacketNo - 256
                                Else
                                    mintHead = mintCurrentXmodemPacketNo
                                End If

                                'Send ACK to MFM3000
                                MFMSendString(Chr(ACK))
                                ' ACK asks for the next packet, and the send time restarts the
                                ' 2-second idle check in CommunicationTimer.
                                gdateUSBSend = Now
                                gflagUSBSend = True
                            Else
                                'Not a valid packet
                                mintRxLen = 0

                                ' NAK asks for the same packet again; the buffer is cleared for
                                ' the resend and the expected sequence stays unchanged.
                                MFMSendString(Chr(NAK))
                                gdateUSBSend = Now
                                gflagUSBSend = True
                            End If
                        End If
                    ElseIf intPacketHead = 4 Then
                        'Finish, received EOT from MFM3000
                        CommLogWrite("Received EOT")
                        ' Setting gflagFetchSpectrumDone makes later calls skip all processing,
                        ' and the final ACK closes the transfer.
                        mflagReceiving = False
                        gflagFetchSpectrumDone = True
                        mstrStatusText = "Done!"

                        MFMSendString(Chr(ACK))
                        gdateUSBSend = Now
                        gflagUSBSend = True
                    ElseIf intPacketHead = 24 Then
                        'Cancel from MFM3000 instrument
                        mflagReceiving = False
                        ' Receiving stops but gflagFetchSpectrumDone stays unset, so later calls
                        ' fall through to the ACK, busy and NAK checks.
                        mstrStatusText = "Instrument cancelled!"

                        MFMSendString(Chr(ACK))
                        gdateUSBSend = Now
                        gflagUSBSend = True
                    End If
                ElseIf gflagAck Then
                    'Receiving ACK from MFM3000, prepare to receive data from the instrument
                    mintRxLen = 0

                    ' "C" asks the sender to start XMODEM with CRC checks, which matches the CRC
                    ' test on each packet.
                    strCommandAck = "C"

                    MFMSendString(strCommandAck)
                    gdateUSBSend = Now
                    gflagUSBSend = True
                    mflagReceiving = True
                    ' Both counters start at 1, the number of the first XMODEM packet.
                    mintCurrentXmodemPacketNo = 1
                    mintHead = 1
                ElseIf gflagBusy Then
                    ' Only the status changes; within this class the command is sent only by
                    ' FetchInit, so a retry needs a new FetchInit.
                    mstrStatusText = "Instrument is not ready!"
                ElseIf gflagNAck Then
                    mstrStatusText = "Instrument is not accepting the command!"
                End If

            End If
        Catch ex As Exception
            ErrorLogWrite(mstrFunctionName, ex.Source & ": " & ex.GetType().ToString & "/" & ex.Message & " " & dblCount.ToString)
            System.Windows.Forms.MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType().ToString & "/" & ex.Message & "/" & mstrFunctionName, "MFM 3000 Software", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Polls the FTDI driver for waiting bytes and appends them to bArrIn after mintRxLen, so a
    ''' packet split across reads is rebuilt over several calls. Before a transfer it classifies the
    ''' first buffered byte as ACK (6), NAK (21) or busy (24) and clears the buffer; during a
    ''' transfer it leaves parsing to FetchTimer. A driver error is logged and zeroes the device
    ''' handle, which stops polling until OpenUSBDevice runs again.
    ''' </summary>
    Private Sub CommunicationTimer()
        Const mstrFunctionName As String = mstrModuleName _
                                                    & "_CommunicationTimer"
        Dim bArr(200) As Byte
        Dim intDummy As Integer
        Dim strCommLogString As String = Nothing
        ' Stage marker written to the error log to show which driver call was reached.
        Dim intStage As Integer = Nothing


        Try
            If FT_CurrentHandle(gintCurrentDeviceNo) <> 0 Then
                'Check any data from USB port 
                intStage = 1
                FT_Status = FT_GetQueueStatus(FT_CurrentHandle(gintCurrentDeviceNo), FT_RxQ_Bytes)
                intStage = 2
                If FT_Status = 0 Then
                    intStage = 3
                    If FT_RxQ_Bytes > 0 Then

                        'Receives data from USB port
                        ReDim FT_In_Buffer(FT_RxQ_Bytes)
                        ' FT_In_Buffer was sized one past the count; the read fills FT_RxQ_Bytes
                        ' bytes from index 0.
                        FT_Status = FT_Read_Bytes(FT_CurrentHandle(gintCurrentDeviceNo), FT_In_Buffer(0), FT_RxQ_Bytes, intDummy)
                        intStage = 4

                        If FT_Status = 0 Then
                            intStage = 5
                            'Saving the data received to the buffer array, will take care next time when monitoringData is true
                            ReDim Preserve bArrIn(mintRxLen + FT_RxQ_Bytes)

                            ' With 100 bytes buffered and 33 arriving, the new bytes go to indexes
                            ' 100 to 132 and mintRxLen becomes 133, a full packet.
                            Array.Copy(FT_In_Buffer, 0, bArrIn, mintRxLen, FT_RxQ_Bytes)
                            mintRxLen = mintRxLen + FT_RxQ_Bytes
                            ' Sets the upper bound to mintRxLen, one element past the last valid
                            ' byte.
                            ReDim Preserve bArrIn(mintRxLen)

                            'comm log
                            If gflagCommLogging Then
                                ' Logs the whole buffer each time, not just the bytes that arrived
                                ' now.
                                For intIndex As Integer = 0 To (mintRxLen - 1)
                                    strCommLogString = strCommLogString & Hex(bArrIn(intIndex)) & " "
                                Next intIndex
                                CommLogWrite("Receive: " & strCommLogString)
                            End If

                            ' New bytes cancel any earlier reply flags, so an old ACK cannot
                            ' restart the transfer.
                            gflagAck = False 'Get response from MFM3000
                            gflagNAck = False
                            gflagBusy = False

                            If mflagReceiving = False Then
                                gflagAck = False
                                gflagNAck = False
                                gflagBusy = False
                                ' Only the first byte is checked, and only while not receiving;
                                ' any other value stays buffered.
                                If bArrIn(0) = 6 Then
                                    gflagAck = True
                                    gflagUSBSend = False
                                    mintRxLen = 0
                                ElseIf bArrIn(0) = 21 Then
                                    gflagNAck = True
                                    gflagUSBSend = False
                                    mintRxLen = 0
                                ElseIf bArrIn(0) = 24 Then
                                    gflagBusy = True
                                    gflagUSBSend = False
                                    mintRxLen = 0
                                End If
                            End If
                        Else
                            ErrorLogWrite(mstrFunctionName, "FT_Read_String error " & FT_Status.ToString)
                            ' A zero handle makes later calls skip polling entirely.
                            FT_CurrentHandle(gintCurrentDeviceNo) = 0
                        End If
                    Else
                        ' With no bytes waiting and 2 seconds or more since the last send, the
                        ' partial buffer is dropped and gflagUSBSend cleared.
                        If DateDiff(DateInterval.Second, gdateUSBSend, Now) >= 2 Then
                            gflagUSBSend = False
                            mintRxLen = 0
                        End If
                    End If
                Else
                    ErrorLogWrite(mstrFunctionName, "FT_GetQueueStatus error " & FT_Status.ToString)
                    FT_CurrentHandle(gintCurrentDeviceNo) = 0
                End If
            End If
        Catch ex As Exception
            ErrorLogWrite(mstrFunctionName, ex.Source & ": " & ex.GetType().ToString & "/" & ex.Message & " #" & intStage.ToString)
            System.Windows.Forms.MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType().ToString & "/" & ex.Message & "/" & mstrFunctionName, "MFM 3000 Software", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the device by serial number and sets it up in a fixed order: reset, purge of both
    ''' queues, baud rate, 8 data bits with 1 stop bit and no parity, flow control, then RTS and
    ''' DTR. The first failing step shows a message and leaves the result False; True is returned
    ''' only when every step returned FT_OK.
    ''' </summary>
    Private Function OpenUSBDevice(ByVal c_USBDevice As String, ByVal c_lngBaudRate As Integer) As Boolean
        Const mstrFunctionName As String = mstrModuleName _
                                                    & "_OpenUSBDevice"
        Dim flagResult As Boolean

        flagResult = False
        Try
            ' A handle already open for this device slot is closed before the open.
            If FT_CurrentHandle(gintCurrentDeviceNo) <> 0 Then
                CloseUSBDevice()
            End If
            FT_Status = FT_OpenBySerialNumber(c_USBDevice, 1, FT_CurrentHandle(gintCurrentDeviceNo))

            If FT_Status <> FT_OK Then
                System.Windows.Forms.MessageBox.Show("USB device error!", "MFM 3000 Software", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            'Purge the device before sending the command 
            FT_Status = FT_ResetDevice(FT_CurrentHandle(gintCurrentDeviceNo))
            If FT_Status <> FT_OK Then
                System.Windows.Forms.MessageBox.Show("USB device reset error!", "MFM 3000 Software", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            ' Purging both queues drops old bytes, so the first reply read belongs to the new
            ' command.
            FT_Status = FT_Purge(FT_CurrentHandle(gintCurrentDeviceNo), FT_PURGE_TX Or FT_PURGE_RX)
            If FT_Status <> FT_OK Then
                System.Windows.Forms.MessageBox.Show("USB device purge error!", "MFM 3000 Software", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            FT_Status = FT_SetBaudRate(FT_CurrentHandle(gintCurrentDeviceNo), c_lngBaudRate)
            If FT_Status <> FT_OK Then
                System.Windows.Forms.MessageBox.Show("USB device baudrate error!", "MFM 3000 Software", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            FT_Status = FT_SetDataCharacteristics(FT_CurrentHandle(gintCurrentDeviceNo), FT_BITS_8, FT_STOP_BITS_1, FT_PARITY_NONE)
            If FT_Status <> FT_OK Then
                System.Windows.Forms.MessageBox.Show("USB device parameter error!", "MFM 3000 Software", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            ' &H11 and &H13 are the ASCII DC1 and DC3 codes commonly used as XON and XOFF.
            FT_Status = FT_SetFlowControl(FT_CurrentHandle(gintCurrentDeviceNo), &H100, &H11, &H13)
            If FT_Status <> FT_OK Then
                System.Windows.Forms.MessageBox.Show("USB device flow error!", "MFM 3000 Software", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            FT_Status = FT_SetRts(FT_CurrentHandle(gintCurrentDeviceNo))
            If FT_Status <> FT_OK Then
                System.Windows.Forms.MessageBox.Show("USB device RTS error!", "MFM 3000 Software", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            FT_Status = FT_SetDtr(FT_CurrentHandle(gintCurrentDeviceNo))
            If FT_Status <> FT_OK Then
                System.Windows.Forms.MessageBox.Show("USB device DTR error!", "MFM 3000 Software", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            flagResult = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(mstrFunctionName, ex.Source & ": " & ex.Message)
        End Try

        OpenUSBDevice = flagResult
    End Function
    ''' <summary>
    ''' Zeroes the handle only when the driver reports FT_OK; on failure the old value stays, so the
    ''' handle still reads as open.
    ''' </summary>
    Private Sub CloseUSBDevice()
        Const mstrFunctionName As String = mstrModuleName _
                                                  & "_CloseUSBDevice"

        Try
            FT_Status = FT_Close(FT_CurrentHandle(gintCurrentDeviceNo))

            If FT_Status <> FT_OK Then
                Exit Sub
            Else
                FT_CurrentHandle(gintCurrentDeviceNo) = 0
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(mstrFunctionName, ex.Source & ": " & ex.Message)
        End Try
    End Sub

End Class
