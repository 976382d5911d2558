' Keeps a serial link to a measuring device. Port settings are loaded from and saved to a registry
' subkey under HKEY_LOCAL_MACHINE, then applied to a SerialPort that uses ASCII encoding and no
' handshake. A one-second timer drives everything: while the link is not marked online, each tick
' runs the start-up sequence, and afterwards each tick runs one step of a send-and-wait poll
' cycle. Bytes arriving on the port's event thread are appended, under a lock, to a shared receive
' buffer. The poll cycle reads that buffer, passes any reply to the parser, and clears it just
' before the next request is written.
Option Explicit On
Option Strict On
Imports System.Runtime.InteropServices
Imports Microsoft
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Threading
Imports System.Threading.Thread
Imports System.Timers

Friend Class EFMSerialComm
    ''' <summary>
    ''' Prefixed to each routine name so error-log entries identify where they came from, e.g.
    ''' "EFMSerialComm_ConfigRead".
    ''' </summary>
    Private Const strMeName As String = "EFMSerialComm"

    ''' <summary>
    ''' Declared WithEvents so DataReceived is wired to the handler below; created once in New and
    ''' then reconfigured and reopened by the open routines.
    ''' </summary>
    Private WithEvents SerialPortEFM As System.IO.Ports.SerialPort
    ''' <summary>
    ''' Raises Elapsed on a thread-pool thread every 1000 ms; the handler disables it while working
    ''' so ticks don't run concurrently.
    ''' </summary>
    Private WithEvents tmrMonitorMeas As Timers.Timer
    Private strLastRequest As String
    ''' <summary>
    ''' Filled by DataReceived on the port's thread and read or cleared by the poll cycle on the
    ''' timer thread, so every access goes through objReceiveLock.
    ''' </summary>
    Private strReceiveBuffer As String
    Private ReadOnly objReceiveLock As New Object
    ''' <summary>
    ''' Set True at the end of MonitorMeasInit even when no port could be opened, so start-up runs
    ''' once unless it throws.
    ''' </summary>
    Private flagOnline As Boolean
    ''' <summary>
    ''' Consecutive time-outs; reset to 0 by an accepted reply and exposed through CommErrorCount.
    ''' </summary>
    Private intSerialCommErrorCount As Integer
    ''' <summary>
    ''' Selects the reply layout ReadMeasValues parses: 1 status, 2 date and time, 3 pressure and
    ''' temperature; other values parse nothing.
    ''' </summary>
    Private bytDataRequestValue As Byte

    ''' <summary>
    ''' Holds the five port settings that ConfigRead and ConfigWrite persist and the open routines
    ''' apply; the properties below are its only accessors.
    ''' </summary>
    Structure structMeasConfigDataType
        Dim CommDevice As String
        Dim CommBaudRate As Integer
        Dim CommParity As System.IO.Ports.Parity
        Dim CommDataBits As Byte
        Dim CommStopBits As System.IO.Ports.StopBits
    End Structure

    Private mudtMeasConfigData As structMeasConfigDataType

    ''' <summary>
    ''' Opens the EFMComm subkey writable, creating it if absent, and loads each setting with a
    ''' default for missing values. The defaults are "---" for the device (the marker that makes the
    ''' open routines skip opening), 0 baud, no parity, 8 data bits and one stop bit. Returns False
    ''' after logging and showing a message box if any step throws.
    ''' </summary>
    Friend Function ConfigRead() As Boolean
        Dim strMyName As String = strMeName & "_ConfigRead"
        Dim objReg As Microsoft.Win32.RegistryKey = Nothing
        Dim ReadOK As Boolean = False

        Try
            objReg = Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath & "EFMComm", True)
            If objReg Is Nothing Then
                objReg = Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath & "EFMComm")
            End If

            Me.CommDevice = objReg.GetValue("CommDevice", "---").ToString
            Me.Baudrate = CInt(objReg.GetValue("BaudRate", 0))
            ' Parity is stored as the enum's text form and parsed back. Text that is not a Parity
            ' name throws, so ReadOK stays False, while the device and baud rate already assigned
            ' are kept.
            Me.ParityCode = DirectCast([Enum].Parse(GetType(System.IO.Ports.Parity), objReg.GetValue("ParityCode", System.IO.Ports.Parity.None).ToString), System.IO.Ports.Parity)
            Me.Databits = CByte(objReg.GetValue("Databits", 8))
            Me.StopbitsCode = DirectCast([Enum].Parse(GetType(System.IO.Ports.StopBits), objReg.GetValue("StopbitsCode", System.IO.Ports.StopBits.One).ToString), System.IO.Ports.StopBits)

            ReadOK = True
        Catch ex As Exception
            ErrorLogWrite(strMyName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strMyName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If objReg IsNot Nothing Then
                objReg.Close()
            End If
            objReg = Nothing
        End Try

        Return ReadOK
    End Function

    ''' <summary>
    ''' Mirrors ConfigRead on the same subkey. Errors are logged and shown but not returned, so
    ''' callers get no success indication.
    ''' </summary>
    Friend Sub ConfigWrite()
        Dim strMyName As String = strMeName & "_ConfigWrite"
        Dim objReg As Microsoft.Win32.RegistryKey = Nothing

        Try
            objReg = Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath & "EFMComm", True)
            If objReg Is Nothing Then
                objReg = Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath & "EFMComm")
            End If

            objReg.SetValue("CommDevice", Me.CommDevice)
            objReg.SetValue("BaudRate", Me.Baudrate)
            ' The enums go through SetValue's object overload, and ConfigRead reads them back with
            ' Enum.Parse, so the two routines must stay paired.
            objReg.SetValue("ParityCode", Me.ParityCode)
            objReg.SetValue("Databits", Me.Databits)
            objReg.SetValue("StopbitsCode", Me.StopbitsCode)
        Catch ex As Exception
            ErrorLogWrite(strMyName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strMyName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If objReg IsNot Nothing Then
                objReg.Close()
            End If
            objReg = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Applies the stored settings and opens the port unless the device is "---". An open port is
    ''' closed first, since PortName can't be changed while open. Failures are shown in a message
    ''' box rather than returned.
    ''' </summary>
    Friend Sub CommOpen()
        Dim strMyName As String = strMeName & "_CommOpen"

        Try
            If SerialPortEFM.IsOpen Then
                SerialPortEFM.Close()
                SerialPortEFM.Dispose()
            End If
            If Me.CommDevice <> "---" Then
                SerialPortEFM.PortName = Me.CommDevice
                SerialPortEFM.BaudRate = Me.Baudrate
                SerialPortEFM.Parity = Me.ParityCode
                SerialPortEFM.DataBits = CInt(Me.Databits)
                SerialPortEFM.StopBits = Me.StopbitsCode
                SerialPortEFM.Handshake = IO.Ports.Handshake.None
                SerialPortEFM.DtrEnable = False
                SerialPortEFM.RtsEnable = False
                ' A single byte is enough to raise DataReceived, so a reply may arrive in several
                ' pieces that the receive buffer reassembles.
                SerialPortEFM.ReceivedBytesThreshold = 1
                ' With ASCII, characters map one-to-one to bytes, and received bytes above 127
                ' decode as '?'.
                SerialPortEFM.Encoding = System.Text.Encoding.ASCII
                SerialPortEFM.Open()
            End If

        Catch ex As Exception
            ErrorLogWrite(strMyName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strMyName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Friend Property CommDevice() As String
        Get
            Return mudtMeasConfigData.CommDevice
        End Get
        Set(ByVal Value As String)
            mudtMeasConfigData.CommDevice = Value
        End Set
    End Property

    Friend Property Baudrate() As Integer
        Get
            Return mudtMeasConfigData.CommBaudRate
        End Get
        Set(ByVal Value As Integer)
            mudtMeasConfigData.CommBaudRate = Value
        End Set
    End Property

    Friend Property Databits() As Byte
        Get
            Return mudtMeasConfigData.CommDataBits
        End Get
        Set(ByVal Value As Byte)
            mudtMeasConfigData.CommDataBits = Value
        End Set
    End Property

    ''' <summary>
    ''' Numeric form of the stop bits: 0, 1, 2, and 15 for one and a half. The setter maps unknown
    ''' codes to one stop bit, while the getter maps unknown enum values to 0.
    ''' </summary>
    Friend Property Stopbits() As Byte
        Get

            Select Case mudtMeasConfigData.CommStopBits
                Case IO.Ports.StopBits.None
                    Stopbits = 0
                Case IO.Ports.StopBits.One
                    Stopbits = 1
                Case IO.Ports.StopBits.OnePointFive
                    Stopbits = 15
                Case IO.Ports.StopBits.Two
                    Stopbits = 2
                Case Else
                    Stopbits = 0
            End Select
        End Get
        Set(ByVal Value As Byte)
            Select Case Value
                Case 0
                    mudtMeasConfigData.CommStopBits = IO.Ports.StopBits.None
                Case 1
                    mudtMeasConfigData.CommStopBits = IO.Ports.StopBits.One
                Case 15
                    mudtMeasConfigData.CommStopBits = IO.Ports.StopBits.OnePointFive
                Case 2
                    mudtMeasConfigData.CommStopBits = IO.Ports.StopBits.Two
                Case Else
                    mudtMeasConfigData.CommStopBits = IO.Ports.StopBits.One
            End Select
        End Set
    End Property

    Friend Property StopbitsCode() As System.IO.Ports.StopBits
        Get
            Return mudtMeasConfigData.CommStopBits
        End Get
        Set(ByVal Value As System.IO.Ports.StopBits)
            mudtMeasConfigData.CommStopBits = Value
        End Set
    End Property

    ''' <summary>
    ''' Text form of the parity. The setter is case-insensitive through UCase and falls back to no
    ''' parity, e.g. "odd" gives Parity.Odd and "x" gives Parity.None.
    ''' </summary>
    Friend Property Parity() As String
        Get
            Select Case mudtMeasConfigData.CommParity
                Case IO.Ports.Parity.Even
                    Return "EVEN"
                Case IO.Ports.Parity.Mark
                    Return "MARK"
                Case IO.Ports.Parity.None
                    Return "NONE"
                Case IO.Ports.Parity.Odd
                    Return "ODD"
                Case IO.Ports.Parity.Space
                    Return "SPACE"
                Case Else
                    Return "NONE"
            End Select
        End Get
        Set(ByVal Value As String)
            Select Case UCase(Value)
                Case "EVEN"
                    mudtMeasConfigData.CommParity = IO.Ports.Parity.Even
                Case "MARK"
                    mudtMeasConfigData.CommParity = IO.Ports.Parity.Mark
                Case "NONE"
                    mudtMeasConfigData.CommParity = IO.Ports.Parity.None
                Case "ODD"
                    mudtMeasConfigData.CommParity = IO.Ports.Parity.Odd
                Case "SPACE"
                    mudtMeasConfigData.CommParity = IO.Ports.Parity.Space
                Case Else
                    mudtMeasConfigData.CommParity = IO.Ports.Parity.None
            End Select
        End Set
    End Property

    Friend Property ParityCode() As IO.Ports.Parity
        Get
            Return mudtMeasConfigData.CommParity
        End Get
        Set(ByVal Value As IO.Ports.Parity)
            mudtMeasConfigData.CommParity = Value
        End Set
    End Property

    ''' <summary>
    ''' Start-up sequence run by the timer while flagOnline is False. bytCount starts at 1 and each
    ''' loop stops once it exceeds 3, giving up to three ConfigRead attempts and then up to three
    ''' SerialCommPortInit attempts, each ending early on success. Only an exception leaves
    ''' flagOnline False and causes a retry on the next tick.
    ''' </summary>
    Private Sub MonitorMeasInit()
        Dim bytCount As Byte
        Dim flagOK As Boolean
        Dim strMyName As String = strMeName & "_MonitorMeasInit"

        Try
            bytCount = 1
            Do
                If ConfigRead() Then
                    Exit Do
                End If
                bytCount += CByte(1)
            Loop Until bytCount > 3
            ' Comparing to Nothing in VB also matches an empty string. The "---" default passes
            ' this test and is then rejected inside SerialCommPortInit, which returns False on all
            ' three attempts.
            If Me.CommDevice <> Nothing Then
                bytCount = 1
                Do
                    flagOK = SerialCommPortInit()
                    If flagOK Then
                        Exit Do
                    End If
                    bytCount += CByte(1)
                Loop Until bytCount > 3
            End If

            flagOnline = True

        Catch ex As Exception
            ErrorLogWrite(strMyName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            'no dialog here to avoid closing the application
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' One step of the poll cycle per tick, with static locals keeping the wait state between
    ''' calls. When not waiting, the buffer is logged and cleared, the request is written and the
    ''' send time is stamped. When waiting, a non-empty buffer accepted by ReadMeasValues ends the
    ''' wait. If TimeOutSeconds pass first, the wait is abandoned and counted, so the same tick
    ''' sends a fresh request.
    ''' </summary>
    Friend Sub SerialCommunicationTimer()
        Static dtstartCommTimeOut As Date
        Static flagCMbusy As Boolean
        Static flagSerialWaitingForResult As Boolean
        Static flagCommunicationError As Boolean
        Dim strMyName As String = strMeName & "_SerialCommunicationTimer"
        Dim intTimeOut As Integer
        Dim strReply As String

        Try
            If SerialPortEFM.IsOpen Then
                intTimeOut = TimeOutSeconds
                strReply = ReceiveBufferText()
                If DateDiff(DateInterval.Second, dtstartCommTimeOut, DateAndTime.Now) >= intTimeOut Then 'time-out
                    flagCMbusy = False
                    flagSerialWaitingForResult = False
                    intSerialCommErrorCount += 1
                    ' At the 5-second limit, three consecutive time-outs, about 15 seconds without
                    ' an accepted reply, set the error state; an accepted reply clears it.
                    If intSerialCommErrorCount >= 3 Then
                        flagCommunicationError = True
                    End If
                End If
                If Not flagSerialWaitingForResult Then
                    strLastRequest = RequestString
                    ' Clearing under the lock just before writing stops bytes from an earlier
                    ' exchange from being taken as the reply to this request; any leftover text is
                    ' logged first when logging is on.
                    SyncLock objReceiveLock
                        If gflagCommLogging Then
                            WriteMessageToLog("Receive " & strReceiveBuffer)
                        End If
                        strReceiveBuffer = Nothing
                    End SyncLock
                    SerialPortEFM.Write(strLastRequest)
                    If gflagCommLogging Then
                        WriteMessageToLog("Send " & strLastRequest)
                    End If
                    flagSerialWaitingForResult = True
                    dtstartCommTimeOut = DateAndTime.Now
                ElseIf Not String.IsNullOrEmpty(strReply) AndAlso ReadMeasValues(strReply) Then
                    intSerialCommErrorCount = 0
                    flagCommunicationError = False
                    flagCMbusy = True
                    flagSerialWaitingForResult = False
                End If
            End If
        Catch ex As Exception
            ErrorLogWrite(strMyName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' The timer is enabled at once, so start-up begins about a second after construction. The port
    ''' starts with no settings until MonitorMeasInit or CommOpen configures it.
    ''' </summary>
    Friend Sub New()
        Me.tmrMonitorMeas = New System.Timers.Timer(1000)
        Me.tmrMonitorMeas.AutoReset = True
        Me.tmrMonitorMeas.Enabled = True
        Me.SerialPortEFM = New System.IO.Ports.SerialPort
    End Sub

    ''' <summary>
    ''' Disables the timer during the work and re-enables it in Finally. A slow serial step
    ''' therefore never overlaps the next tick, and an exception still lets polling resume.
    ''' </summary>
    Private Sub tmrMonitorMeas_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrMonitorMeas.Elapsed
        Static dtstartReconnectScan As Date
        Dim strMyName As String = strMeName & "_tmrMonitorMeas_Elapsed"

        Try
            Me.tmrMonitorMeas.Enabled = False

            If flagOnline Then
                If Me.CommDevice <> Nothing Then
                    SerialCommunicationTimer()
                End If
            Else
                MonitorMeasInit()
            End If
            If DateDiff(DateInterval.Second, dtstartReconnectScan, DateAndTime.Now) >= 60 Then
                dtstartReconnectScan = DateAndTime.Now
            End If

        Catch ex As Exception
            ErrorLogWrite(strMyName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            tmrMonitorMeas.Enabled = True
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Same configuration as CommOpen but silent: failures are only logged and reported through the
    ''' False result, which MonitorMeasInit uses to retry.
    ''' </summary>
    Private Function SerialCommPortInit() As Boolean
        Dim strMyName As String = strMeName & "_SerialCommPortInit"
        Dim flagOK As Boolean = False

        Try
            If SerialPortEFM.IsOpen Then
                SerialPortEFM.Close()
            End If

            If CommDevice <> "---" Then
                SerialPortEFM.PortName = CommDevice
                SerialPortEFM.BaudRate = Baudrate
                SerialPortEFM.Parity = ParityCode
                SerialPortEFM.DataBits = CInt(Databits)
                SerialPortEFM.StopBits = StopbitsCode
                SerialPortEFM.Handshake = IO.Ports.Handshake.None
                SerialPortEFM.DtrEnable = False
                SerialPortEFM.RtsEnable = False
                SerialPortEFM.ReceivedBytesThreshold = 1
                SerialPortEFM.Encoding = System.Text.Encoding.ASCII
                SerialPortEFM.Open()
                flagOK = True
            End If

        Catch ex As Exception
            ErrorLogWrite(strMyName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
        End Try

        Return flagOK
    End Function

    ''' <summary>
    ''' Runs on a SerialPort worker thread. ReadExisting takes whatever has arrived, and += on a
    ''' Nothing buffer yields just the new text.
    ''' </summary>
    Private Sub SerialPortEFM_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPortEFM.DataReceived
        Dim serialString As String

        If SerialPortEFM.IsOpen Then
            serialString = SerialPortEFM.ReadExisting
            SyncLock objReceiveLock
                strReceiveBuffer += serialString
            End SyncLock
        End If

    End Sub

    ''' <summary>
    ''' Snapshot taken under the lock; strings are immutable, so later appends don't change the
    ''' returned value.
    ''' </summary>
    Private Function ReceiveBufferText() As String
        SyncLock objReceiveLock
            Return strReceiveBuffer
        End SyncLock
    End Function

    Friend ReadOnly Property RequestString() As String
        Get
            Dim strMyName As String = strMeName & "_RequestString"
            Dim strReturn As String = Nothing

            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Seconds SerialCommunicationTimer waits for a reply before counting a time-out.
    ''' </summary>
    Friend ReadOnly Property TimeOutSeconds() As Integer
        Get
            Return 5
        End Get
    End Property

    Friend ReadOnly Property CommErrorCount() As Integer
        Get
            Return intSerialCommErrorCount
        End Get
    End Property

    ''' <summary>
    ''' Keeps the text between the first Chr(1) and the first Chr(4) and splits it on spaces
    ''' according to bytDataRequestValue. Case 1 expects four fields and case 3 expects pressure,
    ''' temperature and a remainder. Text without that framing is not parsed, and True is still
    ''' returned. False comes only from an exception, e.g. case 1 with no space makes InStr return 0
    ''' and Mid with length -1 throw.
    ''' </summary>
    Friend Function ReadMeasValues(ByVal strAnswer As String) As Boolean
        Dim strTemp As String
        Dim strData As String
        Dim iTemp As Integer
        Dim iACKpos As Integer
        Dim iNAKpos As Integer
        Dim iStartOfTextPos As Integer
        Dim iEndOfTextPos As Integer

        Dim strSerialNumberHigh As String
        Dim strSerialNumberLow As String
        Dim strCALvolumeHigh As String
        Dim strCALvolumeLow As String
        Dim strAbsolutePressure As String
        Dim strGasTemperature As String
        Dim strMyName As String = strMeName & "_ReadMeasValues"
        Dim flagReturn As Boolean = False

        Try

            iACKpos = InStr(strAnswer, Chr(ACK))
            iNAKpos = InStr(strAnswer, Chr(NAK))
            iStartOfTextPos = InStr(strAnswer, Chr(1))
            iEndOfTextPos = InStr(strAnswer, Chr(4))
            If iStartOfTextPos > 0 And iEndOfTextPos > iStartOfTextPos Then
                ' Example: Chr(1) at position 3 and Chr(4) at 10 give Mid starting at 4 with
                ' 10-3-1 = 6 characters, exactly the text between the markers.
                strAnswer = Mid(strAnswer, iStartOfTextPos + 1, iEndOfTextPos - iStartOfTextPos - 1)	'cut text
                Select Case bytDataRequestValue
                    Case 1	'Status
                        iTemp = InStr(strAnswer, " ")
                        strSerialNumberHigh = Mid(strAnswer, 1, iTemp - 1)
                        ' Mid from the space's position keeps the space, and Trim removes it along
                        ' with any repeated spaces before the next field.
                        strAnswer = Trim(Mid(strAnswer, iTemp))
                        iTemp = InStr(strAnswer, " ")
                        strSerialNumberLow = Mid(strAnswer, 1, iTemp - 1)
                        strAnswer = Trim(Mid(strAnswer, iTemp))
                        iTemp = InStr(strAnswer, " ")
                        strCALvolumeHigh = Mid(strAnswer, 1, iTemp - 1)
                        strCALvolumeLow = Trim(Mid(strAnswer, iTemp))

                    Case 2	'Date and Time
                        'ignore
                        strData = strAnswer
                    Case 3	'Pressure and Temperature
                        iTemp = InStr(strAnswer, " ")
                        strAbsolutePressure = Mid(strAnswer, 1, iTemp - 1)
                        strAnswer = Trim(Mid(strAnswer, iTemp))
                        iTemp = InStr(strAnswer, " ")
                        strGasTemperature = Mid(strAnswer, 1, iTemp - 1)
                        strTemp = Trim(Mid(strAnswer, iTemp))
                    Case Else

                End Select

            ElseIf iACKpos <= 0 AndAlso iNAKpos > 0 Then
            End If
            flagReturn = True

        Catch ex As Exception
            ErrorLogWrite(strMyName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        End Try
        Return flagReturn
    End Function

    ''' <summary>
    ''' Appends a timestamped line to MFM3000SerialComm.log in the log folder. Once the file exceeds
    ''' 1,000,000 bytes, KillFile is called on the hour-stamped MFM3000Error name and the log is
    ''' renamed to it. An existing MFM3000Error.log is renamed with a day stamp, so the next write
    ''' starts a new file.
    ''' </summary>
    Private Sub WriteMessageToLog(ByVal strSerialCommExchangeMessage As String)
        Dim LogFile As System.IO.FileInfo
        Dim strTemp As String = gstrMFMLogPath & "\MFM3000SerialComm.log"
        Dim iFileNr As Integer
        Dim lngFileLength As Long

        LogFile = New System.IO.FileInfo(strTemp)
        If LogFile.Exists = True Then
            lngFileLength = LogFile.Length
        End If
        LogFile = Nothing
        If lngFileLength > 1000000 Then
            KillFile(gstrMFMLogPath & "\MFM3000Error" & Format(Now, "yyyyMMddHH") & ".log")
            Rename(strTemp, gstrMFMLogPath & "\MFM3000Error" & Format(Now, "yyyyMMddHH") & ".log")
            If System.IO.File.Exists(gstrMFMLogPath & "\MFM3000Error.log") Then Rename(gstrMFMLogPath & "\MFM3000Error.log", gstrMFMLogPath & "\MFM3000Error" & Format(Now, "yyyyMMdd") & ".log")
        End If
        ' Each line has the form "yyyy-MM-dd HH:mm:ss,message".
        strSerialCommExchangeMessage = Format(Now, "yyyy-MM-dd HH:mm:ss") & "," & strSerialCommExchangeMessage
        ' FreeFile supplies an unused VB file number. The file is opened for append, written and
        ' closed on every call, so no handle stays open between messages.
        iFileNr = FreeFile()
        FileOpen(iFileNr, strTemp, OpenMode.Append)
        Print(iFileNr, strSerialCommExchangeMessage & Chr(13) & Chr(10))
        FileClose(iFileNr)
    End Sub

End Class
