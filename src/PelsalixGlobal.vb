' Starts the program and holds the state the rest of it shares. Main shows a splash screen, stops
' a second copy in release builds, loads settings from a local-machine registry key, checks the
' first instrument's licence, takes the device count from the command line, sets up the database,
' language and report licence, then runs the main form. Settings sit in the ConfigDatatype and
' USB4761Config globals and in arrays indexed by device number; the Write*ToRegistry subs store
' them under the same value names that Main and ConfigRead read back. Other routines save and load
' measurements in a binary .dat file, export them as semicolon-separated text, append to a rolling
' error log, encrypt and check licences, change window styles and compute a CRC-CCITT checksum.
#Region " Imports "

Imports System.IO
Imports System.IO.Ports
Imports System.Math
Imports System.Reflection
Imports System.Runtime.InteropServices

#End Region

Module PelsalixGlobal

    ''' <summary>
    ''' Prefix for each PROC_NAME, so log entries name their routine, for example
    ''' "PelsalixGlobal_ConfigRead".
    ''' </summary>
    Private Const MODULE_NAME As String = "PelsalixGlobal"

#Region " Window style constants "

    ''' <summary>
    ''' Standard Win32 values: GWL_* are GetWindowLong/SetWindowLong indexes, WS_* are style bits,
    ''' SWP_* are SetWindowPos flags and SW_* are ShowWindow commands, all used by
    ''' Add_Or_Remove_AppWindow_Style.
    ''' </summary>
    Private Const GWL_STYLE As Integer = -16
    Private Const GWL_EXSTYLE As Integer = -20
    Private Const WS_CAPTION As Integer = &HC00000
    Private Const WS_EX_APPWINDOW As Integer = &H40000
    Private Const WS_EX_TOOLWINDOW As Integer = &H80
    Private Const WS_SYSMENU As Integer = &H80000
    Private Const WS_MINIMIZEBOX As Integer = &H20000
    Private Const WS_MAXIMIZEBOX As Integer = &H10000
    Private Const WS_THICKFRAME As Integer = &H40000
    Private Const SWP_FRAMECHANGED As Integer = &H20
    Private Const SWP_NOMOVE As Integer = &H2
    Private Const SWP_NOSIZE As Integer = &H1
    Private Const SWP_NOZORDER As Integer = &H4
    Private Const SW_HIDE As Integer = 0
    Private Const SW_SHOW As Integer = 5

#End Region

#Region " Conection strings for databases "

    ''' <summary>
    ''' gstrDBConnection starts as the first of these strings; both use Windows integrated security
    ''' and leave the database name empty.
    ''' </summary>
    Friend Const SQL_CONNECTION_STRING As String = "Server=localhost;DataBase=;Integrated Security=SSPI"
    Friend Const MSDE_CONNECTION_STRING As String = "Server=(local)\NetSDK;DataBase=;Integrated Security=SSPI"

#End Region

#Region " Globals constant declarations "

    ''' <summary>
    ''' gcintMaxMeasurementCount equals the second upper bound of gintMeasValue, so both must change
    ''' together.
    ''' </summary>
    Friend Const gcintUSBBaudRate As Integer = 115000
    Friend Const gcintMaxMeasurementCount As Integer = 8500
    Friend Const gcintMaxApplicantCount As Integer = 100
    Friend Const gcintMaxReportCount As Integer = 1000

#End Region

#Region " Structures and enums "

    ''' <summary>
    ''' Main fills DatabaseName and MeasStoragePath from the registry, and ConfigRead fills Units,
    ''' the chart sizes, the four colours and the nine limit values; MeasStoragePath is the folder
    ''' that StoredMeasurementFileWrite writes .dat files into.
    ''' </summary>
    Public Structure ConfigDatatype
        Public ComputerName As String
        Public DatabaseName As String
        Public DatabaseConnectionString As String
        Public MeasStoragePath As String
        Public LastMeasNo As Long
        Public LastAppNo As Integer
        Public Name As String
        Public USBCommDevice As String
        Public Units As String
        Public LimitValue_1 As Integer
        Public LimitValue_2 As Integer
        Public LimitValue_3 As Integer
        Public LimitValue_4 As Integer
        Public LimitValue_5 As Integer
        Public LimitValue_6 As Integer
        Public LimitValue_7 As Integer
        Public LimitValue_8 As Integer
        Public LimitValue_9 As Integer
        Public SpectrumBarsPerDecade As Integer
        Public LineChartMaxPoints As Integer
        Public MaxValColor As System.Drawing.Color
        Public MinValColor As System.Drawing.Color
        Public MeanValColor As System.Drawing.Color
        Public MarkerColor As System.Drawing.Color
    End Structure

    ''' <summary>
    ''' Channel numbers of digital inputs (DI) and outputs (DO), kept as bytes; Main reads them with
    ''' defaults 7, 6, 4 and 5 for the inputs and 5, 3 and 4 for the outputs, and
    ''' WriteUSB4761DeviceToRegistry stores them under the same names.
    ''' </summary>
    Public Structure USB4761Config
        Public HomePositionDI As Byte
        Public MeasPositionDI As Byte
        Public GreenButtonDI As Byte
        Public RedButtonDI As Byte
        Public TurnTableMotorDO As Byte
        Public GreenLightDO As Byte
        Public RedLightDO As Byte
        ''' <summary>
        ''' These two hold genumScreenPosition and genumTurnTableMethod values; they default to
        ''' Normal and Automatic when the registry has none.
        ''' </summary>
        Public ScreenPosition As Integer
        Public TurnTableMethod As Integer
    End Structure

    ''' <summary>
    ''' gintCurLanguageNo holds one of these numbers; Main sets 2 when it has to create the registry
    ''' key.
    ''' </summary>
    Friend Enum genumLanguageNo As Integer
        Swedish = 1
        English = 2
        Danish = 3
        Spanish = 4
        Norwegian = 5
        Finnish = 6
        French = 7
        German = 8
    End Enum

    Friend Enum genumScreenPosition As Integer
        Normal = 1
        UpsideDown = 2
    End Enum

    Friend Enum genumStartMethodNo As Integer
        Manual = 1
        Time = 2
        Notbok = 3
        Spanish = 4
        Norwegian = 5
        Finnish = 6
        French = 7
        German = 8
    End Enum

    Friend Enum genumTurnTableMethod As Integer
        Manual = 1
        Automatic = 2
    End Enum

#End Region

#Region " Makros for sending and receiving data from Serial port "

    ''' <summary>
    ''' Each member equals the ASCII control code of the same name; the S suffix makes a Short
    ''' literal, which is converted to the Byte base type.
    ''' </summary>
    Friend Enum genumCC As Byte
        SOH = &H1S '  Start of Header
        STX = &H2S '  Start of Text
        ETX = &H3S '  End of Text
        EOT = &H4S '  End of Transmission
        ENQ = &H5S '  Enquiry
        ACK = &H6S '  Acknowledge
        BEL = &H7S '  Bell
        BS = &H8S '  Backspace
        HT = &H9S '  Horizontal Tab
        LF = &HAS '  Line Feed
        VT = &HBS '  Vertical Tab
        FF = &HCS '  Form Feed
        CR = &HDS '  Carriage Return
        SO = &HES '  Shift Out
        SI = &HFS '  Shift In
        DLE = &H10S '  Data Link Escape
        DC1 = &H11S '  (XON) Device Control 1
        DC2 = &H12S '  Device Control 2
        DC3 = &H13S '  (XOFF) Device Control 3
        DC4 = &H14S '  Device Control 4
        NAK = &H15S '  Negative Ack
        SYN = &H16S '  Synchronous Idle
        ETB = &H17S '  End of Trans. Block
        CAN = &H18S '  Cancel
        EM = &H19S '  End of Medium
        SUBS = &H1AS '  Substitute
        ESC = &H1BS '  Escape
        FS = &H1CS '  File Separator
        GS = &H1DS '  Group Separator
        RS = &H1ES '  Record Sepa.
        US = &H1FS '  Unit Separator
        SPC = &H20S '  Space

    End Enum

#End Region

#Region " Global Form object declarations  "

    ''' <summary>
    ''' Shared single instances that other code creates and reaches through these names; gfrmMain is
    ''' set in Main, and Application.Run runs it only when it is not Nothing.
    ''' </summary>
    Friend gfrmMain As frmMain

    Friend gclsMeasConfig As clsMeasConfig

    Friend gclsApplicant As clsApplicant

    Friend gclsReport As clsReport

    Friend gclsCrypto As clsCrypto

    Friend gfrmEFMDevice As frmEFMDevice
    Friend gfrmMeasMFM3000Search As frmMeasMFM3000Search
    Friend gfrmMeasTCOTestSearch As frmMeasTCOTestSearch
    Friend gfrmMeasurementMFM3000ICNIRP As frmMeasurementMFM3000ICNIRP
    Friend gfrmMeasurementMFM3000Normal As frmMeasurementMFM3000Normal
    Friend gfrmMeasurementMFM3000EN50366 As frmMeasurementMFM3000EN50366
    Friend gfrmMeasurementMFM3000IEC62233 As frmMeasurementMFM3000IEC62233
    Friend gfrmMeasurementTCOTest As frmMeasurementTCOTest
    Friend gfrmNewMeasMFM3000ICNIRP As frmNewMeasMFM3000ICNIRP
    Friend gfrmNewMeasMFM3000Normal As frmNewMeasMFM3000Normal
    Friend gfrmNewMeasMFM3000EN50366 As frmNewMeasMFM3000EN50366
    Friend gfrmNewMeasMFM3000IEC62233 As frmNewMeasMFM3000IEC62233
    Friend gfrmMeasMFM3000NormalReport As frmMeasMFM3000NormalReport
    Friend gfrmMeasMFM3000EN50366Report As frmMeasMFM3000EN50366Report
    Friend gfrmMeasMFM3000IEC62233Report As frmMeasMFM3000IEC62233Report
    Friend gfrmMeasMFM3000ICNIRPReport As frmMeasMFM3000ICNIRPReport
    Friend gfrmNewMeasTCOTest As frmNewMeasTCOTest
    Friend gfrmMeasTCOTestReport As frmMeasTCOTestReport
    Friend gfrmMeasInfo As frmMeasInfo
    Friend gfrmMeasConfig As frmMeasConfig
    Friend gfrmSpectrumGraph As frmSpectrumGraph
    Friend gfrmPositionGraph As frmPositionGraph
    Friend gfrmLogConfigAuto As frmLogConfigAuto
    Friend gfrmLogConfigManual As frmLogConfigManual
    Friend gfrmInfo As frmInfo
    Friend gfrmUSBDevice As frmMFMDevice
    Friend gfrmApplicant As frmApplicant
    ''' <summary>
    ''' gobjSerialComm is declared here like the forms but is not created in this module.
    ''' </summary>
    Friend gobjSerialComm As EFMSerialComm
    Friend gfrmMFMStorageHandler As frmMFMStorageHandler
    Friend gfrmMFMEraseMemory As frmMFMEraseMemory
    Friend gfrmUSB_4761 As frmUSB_4761

#End Region

#Region "Globals variable initialization "

    Friend Const gcflgDemoMode As Boolean = False
    ''' <summary>
    ''' Main sets this before any registry access, and every registry routine here opens this path
    ''' under HKEY_LOCAL_MACHINE, so it must be set before any of them is called.
    ''' </summary>
    Friend gstrRegistryPath As String
    Friend gstrSerialDevice As String
    Friend gintSerialBaudRate As Integer

    ''' <summary>
    ''' Device numbers index the per-device arrays, whose bounds allow 0 to 3.
    ''' </summary>
    Friend gintCurrentDeviceNo As Integer
    Friend gintCurrentMeasPositionNo As Integer
    Friend gintCurrentViewPositionNo As Integer
    Friend gintCurrentViewDeviceNo As Integer
    Friend gintCurrentViewBandNo As Integer

    ' Spectrum graph: zoom modes as the instrument reports them, axis ranges and label texts.
    Friend Const gintZoomMinFreq As Integer = 0
    Friend Const gintZoomHalfFreq As Integer = 1
    Friend Const gintZoomSet10kHz As Integer = 2
    Friend Const gintZoomSet100kHz As Integer = 3
    Friend Const gintZoomSet1MHz As Integer = 4
    Friend Const cdblMinFreq As Double = 10
    Friend Const cdblSet100Hz As Double = 100
    Friend Const cdblSet1kHz As Double = 1000
    Friend Const cdblSet10kHz As Double = 10000
    Friend Const cintHFFieldLimits As Integer = 1
    Friend Const cdblMinHighField As Double = 10
    Friend Const cdblMaxHighField As Double = 10000000
    Friend Const cdblMinPercent As Double = 0.01
    Friend Const cdblMaxPercent As Double = 10000
    Friend Const cintAxisFontSize As Integer = 12
    Friend Const cstrEmpty As String = ""
    Friend Const cstrFloatFormat0 As String = "0"
    Friend Const cstrFloatFormatPos2 As String = "0.00"
    Friend Const cstrHzUnit As String = "Hz"
    Friend Const cstrkHzUnit As String = "kHz"
    Friend Const cdblkHzMeasUnit As Double = 1000


    Friend gflagAck As Boolean
    Friend gflagNAck As Boolean
    Friend gflagBusy As Boolean
    Friend gflagSerialSend As Boolean
    Friend gflagXModemInProgress As Boolean
    Friend gflagCommLogging As Boolean

    Friend gstrFetchSpectrumType As String
    Friend gflagFetchSpectrumDone As Boolean
    Friend gstrSpectrumFileName As String
    Friend gintCurrentSpectrumNo As Integer
    Friend gintPositionsCount As Integer
    Friend gintCurLanguageNo As Integer
    Friend gintStartMethodNo As Integer
    Friend Const gcintNotCorrectValue As Integer = -1000

#End Region

#Region " Misc globals variables  "

    ''' <summary>
    ''' Filled by Main and ConfigRead at start-up.
    ''' </summary>
    Friend gstructConfig As ConfigDatatype
    Friend gclsCurrentMeasurement As New clsMeasurement
    ''' <summary>
    ''' StoredMeasurementFileRead loads into this object and StoredMeasurementFileWrite saves from
    ''' it, so a save writes whatever was last loaded or stored there.
    ''' </summary>
    Friend gclsStoredMeasurement As New clsMeasurement
    Friend gclsShortMeasurement As New clsShortMeasurement
    Friend gclsMFMStorageFetch As New clsMFMStorageFetch
    Friend gclsMFMSpectrumFetch As New clsMFMSpectrumFetch
    Friend gclsUSB4761Module As New clsUSB4761Module
    Friend gfrmMFMStorageFetch As New frmMFMStorageFetch
    Friend gfrmMFMSpectrumFetch As New frmMFMSpectrumFetch
    Friend gUSB4761Config As USB4761Config

#End Region

#Region " Globals arrays for USB devices  "

    ''' <summary>
    ''' One slot per device, 0 to 3; Main reads only slot 0 from the registry, and
    ''' WriteUSBDeviceToRegistry stores the slot given by gintCurrentDeviceNo.
    ''' </summary>
    Friend gintInstrumentType(3) As Integer
    Friend gintSerialNo(3) As Integer
    Friend gstrUSBDeviceName(3) As String
    Friend gsngHiValue(3, 100, 2) As Single
    Friend gsngFreqHiValue(3, 100, 2) As Single
    Friend gsngSecondValue(3, 100, 2) As Single
    Friend gsngFreqSecondValue(3, 100, 2) As Single
    ''' <summary>
    ''' Indexed by device, measurement (up to 8500), a middle index of 0 to 2, and value (up to
    ''' 295), which matches the 295 values per spectrum kept in the .dat file.
    ''' </summary>
    Friend gintMeasValue(3, 8500, 2, 295) As Integer
    Friend gintPowerMode(3) As Integer
    Friend gintBatteryStatus(3) As Integer
    Friend gintBootError(3) As Integer
    Friend gintSavedSpectrumCount(3) As Integer
    Friend gintLoggStatus(3) As Integer

#End Region

#Region " Defined globals arrays "

    ''' <summary>
    ''' Main fills the measurement standard texts at 1 to 5 and the TCO standards at 1 to 4;
    ''' SetTCOPositionTexts fills the position arrays at 1 to 57 and the EFM arrays at 1 to 7, so
    ''' index 0 stays empty in each.
    ''' </summary>
    Friend gstrMeasStandard(5) As String
    Friend gstrTCOStandard(4) As String
    Friend gstrTCOPosition(57) As String
    Friend gstrTCOPosDegrees(57) As String
    Friend gstrTCOPosDistance(57) As String
    Friend gstrTCOPosBackground(57) As String
    Friend gstrTCOEFMPosDegrees(7) As String
    Friend gstrTCOEFMPosDistance(7) As String
    Friend gstrTCOEFMPosBackground(7) As String

    ''' <summary>
    ''' Main sets the licence flag from the check on device 0; the device count of 3 is replaced by
    ''' the last command-line argument in release builds.
    ''' </summary>
    Friend gflagDeviceLicence As Boolean = False
    Friend gintDeviceCount As Integer = 3

#End Region

#Region " Const and variables for EFM and Spectrum download "

    ''' <summary>
    ''' The program folder holds both the error log and the licence file MFMDevice.lic.
    ''' </summary>
    Friend gstrMFMLogPath As String = Application.StartupPath
    Friend gstrDBConnection As String = SQL_CONNECTION_STRING

#End Region

#Region " Member functions and subs "

    ''' <summary>
    ''' Only a main form that was created gets a message loop. Any exception during start-up is
    ''' shown, logged and swallowed, so the program then ends without a main window.
    ''' </summary>
    <STAThread()> _
    Friend Sub Main()

        Const PROC_NAME As String = MODULE_NAME & "_Main"

        Dim rgKey As Microsoft.Win32.RegistryKey = Nothing
        Dim objSplash As New frmPelsalixSplash

#If Not Debug Then
        ' Declared only outside Debug builds, because only those builds walk the command-line
        ' arguments.
        Dim strArgument As String
#End If
        Try
            objSplash.Show()
            objSplash.Refresh()

            'Check if the current executable is already started
#If Not Debug Then
            ' Debug builds skip the single-instance test so they can run beside an installed copy;
            ' leaving here also skips Application.Run, so the second copy ends at once.
            If CurrentExecutableStarted() Then Exit Sub
#End If

            'Set registry path name
            gstrRegistryPath = "SOFTWARE\Pelsalix\MFM3000"

            'Configure registry path
            rgKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)
            ' A missing key means a first start: the key is created and only the language is set,
            ' so the device, serial and I/O settings keep their zero defaults.
            If rgKey Is Nothing Then
                'Set default registry values 
                rgKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
                ' English in genumLanguageNo; WriteLanguageToRegistry stores it just after, so the
                ' next start finds a value.
                gintCurLanguageNo = 2
            Else
                ' GetValue returns Nothing for a missing name; CStr turns that into an empty
                ' string and CInt into 0, so absent values read as blank or zero.
                gstructConfig.DatabaseName = CStr(rgKey.GetValue("DatabaseName"))
                gstructConfig.MeasStoragePath = CStr(rgKey.GetValue("MeasStoragePath"))
                gintCurLanguageNo = CInt(rgKey.GetValue("ViewLanguageNo"))

                'Read data from registry
                gstrUSBDeviceName(0) = CStr(rgKey.GetValue("USBDeviceName_0"))
                gintInstrumentType(0) = CInt(rgKey.GetValue("USBDeviceType_0"))
                gintSerialNo(0) = CInt(rgKey.GetValue("USBDeviceSerial_0"))
                ' A serial number of 0 (none stored) skips the licence check; on a check there is
                ' a beep either way, and the licence message only on failure.
                If gintSerialNo(0) > 0 Then
                    'Check device licence
                    If CheckDeviceLicence(0) Then
                        gflagDeviceLicence = True
                        Beep()
                    Else
                        gflagDeviceLicence = False
                        Beep()
                        LicenceMessage()
                    End If
                End If

                gstrSerialDevice = CStr(rgKey.GetValue("SerialComPort"))
                ' Defaults apply only when a value name is missing; a baud rate of 4800 is used
                ' when none has been stored.
                gintSerialBaudRate = CInt(rgKey.GetValue("SerialBaudRate", 4800))
                gUSB4761Config.HomePositionDI = CByte(rgKey.GetValue("HomePositionDI", 7))
                gUSB4761Config.MeasPositionDI = CByte(rgKey.GetValue("MeasPositionDI", 6))
                gUSB4761Config.GreenButtonDI = CByte(rgKey.GetValue("GreenButtonDI", 4))
                gUSB4761Config.RedButtonDI = CByte(rgKey.GetValue("RedButtonDI", 5))
                gUSB4761Config.TurnTableMotorDO = CByte(rgKey.GetValue("TurnTableMotorDO", 5))
                gUSB4761Config.GreenLightDO = CByte(rgKey.GetValue("GreenLightDO", 3))
                gUSB4761Config.RedLightDO = CByte(rgKey.GetValue("RedLightDO", 4))
                ' The enum defaults convert to 2 (Automatic) and 1 (Normal) through CByte.
                gUSB4761Config.TurnTableMethod = CByte(rgKey.GetValue("TurnTableMethod", genumTurnTableMethod.Automatic))
                gUSB4761Config.ScreenPosition = CByte(rgKey.GetValue("ScreenPosition", genumScreenPosition.Normal))
            End If
            ' Both branches leave rgKey set, so closing here releases the key before other
            ' routines open it again.
            rgKey.Close()

            'Write current language number to registry
            WriteLanguageToRegistry()

            ' Index 0 of each array stays unset; the texts are filled from 1.
            gstrMeasStandard(1) = "Normal"
            gstrMeasStandard(2) = "EN50366"
            gstrMeasStandard(3) = "ICNIRP Public"
            gstrMeasStandard(4) = "ICNIRP Occupational"
            gstrMeasStandard(5) = "IEC62233"
            gstrTCOStandard(1) = "TCO '99"
            gstrTCOStandard(2) = "TCO '03"
            gstrTCOStandard(3) = "TCO '05"
            gstrTCOStandard(4) = "TCO '06"

            'Handle commandline parameters
            gflagCommLogging = False
#If Not Debug Then
            ' Each argument overwrites the count, so only the last one counts; a non-numeric
            ' argument makes CInt throw, which the Catch below reports and which leaves the
            ' program without a main form.
            For Each strArgument In My.Application.CommandLineArgs
                gintDeviceCount = CInt(strArgument)
            Next
#End If

            ' Must follow the registry path set above; it reads display and limit settings from
            ' the same key.
            ConfigRead()

            'Init global database settings
            If Len(Trim(gstructConfig.DatabaseName)) > 0 Then AccessDatabaseInit()

            'Set current language
            SetLanguage()

            'Initiate Aspose license
            Dim license As Aspose.Words.License = New Aspose.Words.License()
            ' Loaded once before the main form exists; the file name is a relative path.
            license.SetLicense("MFMReport.lic")

            'Show mainform
            gfrmMain = New frmMain
            gfrmMain.Show()

        Catch exc As Exception
            ' The same text goes to a message box and to the error log; execution then falls
            ' through to hide the splash screen.
            MessageBox.Show(exc.Source & ": " & exc.Message)
            ErrorLogWrite(PROC_NAME, exc.Source & ": " & exc.GetType().ToString & "/" & exc.Message)
        End Try
        ' The splash screen is hidden whether start-up worked or not.
        objSplash.Hide()

        ' Without a main window there is nothing to run, and the program ends.
        If Not gfrmMain Is Nothing Then Application.Run(gfrmMain)

    End Sub

    ''' <summary>
    ''' Appends one line, "yyyy-MM-dd HH:mm:ss,&lt;procedure&gt;, &lt;description&gt;", to the log
    ''' in the program folder. The file is created on the first write through append mode.
    ''' </summary>
    Friend Sub ErrorLogWrite(ByVal strProcedureName As String, ByVal strErrorDescription As String)

        Dim strText As String
        Dim strFileName As String = gstrMFMLogPath & "\" & "BelreRioError.log"

        Dim inti As Integer
        Dim longFileLen As Long
        Dim fiInfo As FileInfo

        fiInfo = New FileInfo(strFileName)
        ' A missing file leaves the length at 0, so no rollover takes place.
        If fiInfo.Exists Then longFileLen = fiInfo.Length
        fiInfo = Nothing

        'Rename file if bigger than 1000000 bytes
        If longFileLen > 1000000 Then
            ' When the log passes 1,000,000 bytes, any archive with the current hour stamp is
            ' removed and the log is renamed to that name, so the append below starts a new file.
            KillFile(gstrMFMLogPath & "\MFM3000Error" & Format(Now, "yyyyMMddHH") & ".log")
            Rename(strFileName, gstrMFMLogPath & "\MFM3000Error" & Format(Now, "yyyyMMddHH") & ".log")
            If File.Exists(gstrMFMLogPath & "\MFM3000Error.log") Then Rename(gstrMFMLogPath & "\MFM3000Error.log", gstrMFMLogPath & "\MFM3000Error" & Format(Now, "yyyyMMdd") & ".log")
        End If

        'Add First part to string
        strText = Format(Now, "yyyy-MM-dd HH:mm:ss") & "," & strProcedureName & ", "

        'Add Second part to string
        strText = strText & strErrorDescription

        ' FreeFile gives an unused file number for the old-style FileOpen, Print and FileClose
        ' calls.
        inti = FreeFile()

        FileOpen(inti, strFileName, OpenMode.Append)
        Print(inti, strText & ControlChars.CrLf)
        FileClose(inti)

    End Sub

    ''' <summary>
    ''' Deletes a file and ignores every error, so callers can clear a path that may not exist.
    ''' </summary>
    Friend Sub KillFile(ByVal strFilename As String)

        Try
            Kill(strFilename)
        Catch exc As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same query and rule as CheckTimeStamp, with its own Static timestamp, so the two functions
    ''' track updates separately.
    ''' </summary>
    Friend Function CheckTimeStampOld() As Boolean
        'Check if Database is updated and returns true if data is updated

        Const PROC_NAME As String = MODULE_NAME & "_CheckTimeStampOld"
        Dim objOleDbConnection As New OleDb.OleDbConnection
        Dim objOleDbCommand As New OleDb.OleDbCommand
        Dim objOleDbDataReader As OleDb.OleDbDataReader = Nothing

        Dim strSql As String
        Dim flgDataUpdated As Boolean = False

        Static datOld As System.DateTime

        Try

            If IsDBNull(datOld) Then datOld = Now

            'Set connection properties
            objOleDbCommand.Connection = objOleDbConnection
            objOleDbCommand.Connection.ConnectionString = gstrDBConnection

            'Open connection and read the time stamp
            objOleDbCommand.Connection.Open()

            strSql = "SELECT * FROM tblUpdateTimeStamp;"
            objOleDbCommand.CommandText = strSql
            objOleDbDataReader = objOleDbCommand.ExecuteReader(CommandBehavior.CloseConnection)

            If objOleDbDataReader.Read Then
                If DateDiff(DateInterval.Second, datOld, CDate(objOleDbDataReader.Item("LastUpdated"))) > 10 Then
                    datOld = CDate(objOleDbDataReader.Item("LastUpdated"))
                    flgDataUpdated = True
                End If
            End If

            Return flgDataUpdated

        Catch exc As Exception
            ErrorLogWrite(PROC_NAME, exc.Source & ": " & exc.GetType().ToString & "/" & exc.Message)
        Finally
            If Not objOleDbDataReader Is Nothing Then
                objOleDbDataReader.Close()
                objOleDbDataReader = Nothing
            End If
            If objOleDbConnection.State = ConnectionState.Open Then objOleDbConnection.Close()
            objOleDbCommand.Dispose()
            objOleDbConnection.Dispose()
        End Try

    End Function

    Friend Function CheckTimeStampNew() As Boolean
        'Check if Database is updated and returns true if data is updated

        Dim Message As String
        Dim EventLogEntry As System.Diagnostics.EventLogEntry
        Dim objEventLog As EventLog
        Dim intCounter As Integer

        objEventLog = New EventLog("Application", ".", "mcdMomentaryLog")

        For Each EventLogEntry In objEventLog.Entries
            Message = EventLogEntry.Message
            Message = EventLogEntry.Category
            Message = EventLogEntry.InstanceId.ToString
            For intCounter = 0 To UBound(EventLogEntry.ReplacementStrings)
                Message = EventLogEntry.ReplacementStrings(intCounter)
            Next
            Message = EventLogEntry.Source
            Message = EventLogEntry.UserName
        Next

        Return False

    End Function

    ''' <summary>
    ''' Tells callers whether the single row in tblUpdateTimeStamp has moved on since the last
    ''' accepted stamp. It returns False on any database error, since the Catch only logs and the
    ''' function then ends without a value.
    ''' </summary>
    Friend Function CheckTimeStamp() As Boolean
        'Check if Database is updated and returns true if data is updated

        Const PROC_NAME As String = MODULE_NAME & "_CheckTimeStamp"
        Dim objOleDbConnection As New OleDb.OleDbConnection
        Dim objOleDbCommand As New OleDb.OleDbCommand
        Dim objOleDbDataReader As OleDb.OleDbDataReader = Nothing

        Dim strSql As String
        Dim flgDataUpdated As Boolean = False

        ' Static, so the last accepted stamp lives on between calls for the life of the program.
        Static datOld As System.DateTime

        Try

            If IsDBNull(datOld) Then datOld = Now

            'Set connection properties
            objOleDbCommand.Connection = objOleDbConnection
            objOleDbCommand.Connection.ConnectionString = gstrDBConnection

            'Open connection and read the time stamp
            objOleDbCommand.Connection.Open()

            strSql = "SELECT * FROM tblUpdateTimeStamp;"
            objOleDbCommand.CommandText = strSql
            ' CloseConnection makes closing the reader also close the connection; the Finally
            ' still checks the connection state.
            objOleDbDataReader = objOleDbCommand.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first row is read; an empty table gives False.
            If objOleDbDataReader.Read Then
                ' More than 10 seconds after the stored stamp counts as an update: with 10:00:00
                ' stored, 10:00:15 gives True and becomes the new stamp, while 10:00:08 gives
                ' False and leaves it unchanged.
                If DateDiff(DateInterval.Second, datOld, CDate(objOleDbDataReader.Item("LastUpdated"))) > 10 Then
                    datOld = CDate(objOleDbDataReader.Item("LastUpdated"))
                    flgDataUpdated = True
                End If
            End If

            Return flgDataUpdated

        Catch exc As Exception
            ErrorLogWrite(PROC_NAME, exc.Source & ": " & exc.GetType().ToString & "/" & exc.Message)
        Finally
            If Not objOleDbDataReader Is Nothing Then
                objOleDbDataReader.Close()
                objOleDbDataReader = Nothing
            End If
            If objOleDbConnection.State = ConnectionState.Open Then objOleDbConnection.Close()
            objOleDbCommand.Dispose()
            objOleDbConnection.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Stores the language number as a string; Main's CInt turns it back into a number on the next
    ''' start. Errors only show a message box.
    ''' </summary>
    Friend Sub WriteLanguageToRegistry()
        Try
            'Configure registry path
            Dim rgKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)
            'Save values to the registry 
            rgKey.SetValue("ViewLanguageNo", gintCurLanguageNo.ToString)
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the name, type and serial of the device in gintCurrentDeviceNo under names ending in
    ''' that number; for device 2 the serial goes to "USBDeviceSerial_2". Main reads back only the
    ''' names ending in _0.
    ''' </summary>
    Friend Sub WriteUSBDeviceToRegistry()

        Dim rgKey As Microsoft.Win32.RegistryKey
        Dim strDeviceType As String
        Dim strDeviceSerial As String
        Dim strDeviceName As String

        strDeviceSerial = "USBDeviceSerial_" & gintCurrentDeviceNo.ToString
        strDeviceType = "USBDeviceType_" & gintCurrentDeviceNo.ToString
        strDeviceName = "USBDeviceName_" & gintCurrentDeviceNo.ToString
        Try
            'Configure registry path
            rgKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)
            'Save values to the registry 
            rgKey.SetValue(strDeviceName, gstrUSBDeviceName(gintCurrentDeviceNo))
            rgKey.SetValue(strDeviceType, gintInstrumentType(gintCurrentDeviceNo))
            rgKey.SetValue(strDeviceSerial, gintSerialNo(gintCurrentDeviceNo))
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the COM port and baud rate under the names Main reads at start-up.
    ''' </summary>
    Friend Sub WriteSerialDeviceToRegistry()

        Dim rgKey As Microsoft.Win32.RegistryKey
        Dim strComPort As String
        Dim strBaudRate As String

        strComPort = "SerialComPort"
        strBaudRate = "SerialBaudRate"
        Try
            'Configure registry path
            rgKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)
            'Save values to the registry 
            rgKey.SetValue(strComPort, gstrSerialDevice)
            rgKey.SetValue(strBaudRate, gintSerialBaudRate)
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Writes each I/O setting under the same name Main reads with a default, so stored values
    ''' replace those defaults on the next start.
    ''' </summary>
    Friend Sub WriteUSB4761DeviceToRegistry()

        Dim rgKey As Microsoft.Win32.RegistryKey
        Dim strTurnTableMotorDO As String
        Dim strHomePositionDI As String
        Dim strMeasPositionDI As String
        Dim strGreenButtonDI As String
        Dim strRedButtonDI As String
        Dim strGreenLightDO As String
        Dim strRedLightDO As String
        Dim strScreenPosition As String
        Dim strTurnTableMethod As String

        strHomePositionDI = "HomePositionDI"
        strMeasPositionDI = "MeasPositionDI"
        strGreenButtonDI = "GreenButtonDI"
        strRedButtonDI = "RedButtonDI"
        strTurnTableMotorDO = "TurnTableMotorDO"
        strGreenLightDO = "GreenLightDO"
        strRedLightDO = "RedLightDO"
        strTurnTableMethod = "TurnTableMethod"
        strScreenPosition = "ScreenPosition"
        Try
            'Configure registry path
            rgKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)
            'Save values to the registry 
            rgKey.SetValue(strHomePositionDI, gUSB4761Config.HomePositionDI)
            rgKey.SetValue(strMeasPositionDI, gUSB4761Config.MeasPositionDI)
            rgKey.SetValue(strGreenButtonDI, gUSB4761Config.GreenButtonDI)
            rgKey.SetValue(strRedButtonDI, gUSB4761Config.RedButtonDI)
            rgKey.SetValue(strTurnTableMotorDO, gUSB4761Config.TurnTableMotorDO)
            rgKey.SetValue(strGreenLightDO, gUSB4761Config.GreenLightDO)
            rgKey.SetValue(strRedLightDO, gUSB4761Config.RedLightDO)
            rgKey.SetValue(strTurnTableMethod, gUSB4761Config.TurnTableMethod)
            rgKey.SetValue(strScreenPosition, gUSB4761Config.ScreenPosition)
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads display settings into gstructConfig, creating the registry key first if it is missing,
    ''' so each value falls back to its default on a new install. Errors are logged and shown, and
    ''' the fields read so far keep their values.
    ''' </summary>
    Friend Sub ConfigRead()

        Dim exc As Exception
        Dim rgKey As Microsoft.Win32.RegistryKey

        Const PROC_NAME As String = MODULE_NAME & "_ConfigRead"

        rgKey = Nothing

        Try
            'Configure registry path
            rgKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)
            If rgKey Is Nothing Then rgKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath)

            ' Units default to "Gauss" when no value is stored.
            gstructConfig.Units = rgKey.GetValue("Units", "Gauss").ToString

            gstructConfig.SpectrumBarsPerDecade = CInt(rgKey.GetValue("SpectrumBarsPerDecade", 0))
            gstructConfig.LineChartMaxPoints = CInt(rgKey.GetValue("LineChartMaxPoints", 0))
            ' Colours are stored as ARGB integers; the default Color.Red.ToArgb is &HFFFF0000,
            ' which as an Integer is -65536, and FromArgb rebuilds the colour from it.
            gstructConfig.MaxValColor = System.Drawing.Color.FromArgb(CInt(rgKey.GetValue("MaxValColor", System.Drawing.Color.Red.ToArgb)))
            gstructConfig.MinValColor = System.Drawing.Color.FromArgb(CInt(rgKey.GetValue("MinValColor", System.Drawing.Color.Green.ToArgb)))
            gstructConfig.MeanValColor = System.Drawing.Color.FromArgb(CInt(rgKey.GetValue("MeanValColor", System.Drawing.Color.Blue.ToArgb)))
            gstructConfig.MarkerColor = System.Drawing.Color.FromArgb(CInt(rgKey.GetValue("MarkerColor", System.Drawing.Color.Black.ToArgb)))

            ' A limit value without an entry becomes 0.
            gstructConfig.LimitValue_1 = CInt(rgKey.GetValue("LimitValue_1", 0))
            gstructConfig.LimitValue_2 = CInt(rgKey.GetValue("LimitValue_2", 0))
            gstructConfig.LimitValue_3 = CInt(rgKey.GetValue("LimitValue_3", 0))
            gstructConfig.LimitValue_4 = CInt(rgKey.GetValue("LimitValue_4", 0))
            gstructConfig.LimitValue_5 = CInt(rgKey.GetValue("LimitValue_5", 0))
            gstructConfig.LimitValue_6 = CInt(rgKey.GetValue("LimitValue_6", 0))
            gstructConfig.LimitValue_7 = CInt(rgKey.GetValue("LimitValue_7", 0))
            gstructConfig.LimitValue_8 = CInt(rgKey.GetValue("LimitValue_8", 0))
            gstructConfig.LimitValue_9 = CInt(rgKey.GetValue("LimitValue_9", 0))

        Catch exc
            ErrorLogWrite(PROC_NAME, exc.Source & ": " & exc.GetType().ToString() & "/" & exc.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            rgKey.Close()
            rgKey = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Another copy is found by process name: the list always contains the current process, so an
    ''' upper bound above 0 means at least two processes with this name.
    ''' </summary>
    Private Function CurrentExecutableStarted() As Boolean

        Dim colProcesses As Process()

        colProcesses = System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)
        If UBound(colProcesses) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Builds the label texts for the 57 measuring positions: three groups of 19 (offsets -300mm,
    ''' Center and +300mm), each laid out the same way. For example position 24 is Center, 500mm,
    ''' 22,5° and EUT On.
    ''' </summary>
    Friend Sub SetTCOPositionTexts()

        Dim intCount As Integer

        ' Positions 1-19, 20-38 and 39-57 form the three offset groups.
        For intCount = 1 To 19
            gstrTCOPosition(intCount) = "-300mm"
        Next

        For intCount = 20 To 38
            gstrTCOPosition(intCount) = "Center"
        Next

        For intCount = 39 To 57
            gstrTCOPosition(intCount) = "+300mm"
        Next

        ' Within each group the first two positions are measured at 300mm and the other 17 at
        ' 500mm.
        For intCount = 1 To 57
            Select Case intCount
                Case 1, 2, 20, 21, 39, 40
                    gstrTCOPosDistance(intCount) = "300mm"
                Case Else
                    gstrTCOPosDistance(intCount) = "500mm"
            End Select
        Next

        ' Within each group the first four positions are at 0°, and the next 15 go round in 22,5°
        ' steps up to 337,5°.
        For intCount = 1 To 57
            Select Case intCount
                Case 1, 2, 3, 4, 20, 21, 22, 23, 39, 40, 41, 42
                    gstrTCOPosDegrees(intCount) = "0°"
                Case 5, 24, 43
                    gstrTCOPosDegrees(intCount) = "22,5°"
                Case 6, 25, 44
                    gstrTCOPosDegrees(intCount) = "45°"
                Case 7, 26, 45
                    gstrTCOPosDegrees(intCount) = "67,5°"
                Case 8, 27, 46
                    gstrTCOPosDegrees(intCount) = "90°"
                Case 9, 28, 47
                    gstrTCOPosDegrees(intCount) = "112,5°"
                Case 10, 29, 48
                    gstrTCOPosDegrees(intCount) = "135°"
                Case 11, 30, 49
                    gstrTCOPosDegrees(intCount) = "157,5°"
                Case 12, 31, 50
                    gstrTCOPosDegrees(intCount) = "180°"
                Case 13, 32, 51
                    gstrTCOPosDegrees(intCount) = "202,5°"
                Case 14, 33, 52
                    gstrTCOPosDegrees(intCount) = "225°"
                Case 15, 34, 53
                    gstrTCOPosDegrees(intCount) = "247,5°"
                Case 16, 35, 54
                    gstrTCOPosDegrees(intCount) = "270°"
                Case 17, 36, 55
                    gstrTCOPosDegrees(intCount) = "292,5°"
                Case 18, 37, 56
                    gstrTCOPosDegrees(intCount) = "315°"
                Case 19, 38, 57
                    gstrTCOPosDegrees(intCount) = "337,5°"
            End Select
        Next

        ' The first and third position of each group are taken with the equipment off; all others
        ' with it on.
        For intCount = 1 To 57
            If intCount = 1 Or _
                        intCount = 3 Or _
                        intCount = 20 Or _
                        intCount = 22 Or _
                        intCount = 39 Or _
                        intCount = 41 Then
                gstrTCOPosBackground(intCount) = "EUT Off"
            Else
                gstrTCOPosBackground(intCount) = "EUT On"
            End If
        Next

        'EFM sattings
        gstrTCOEFMPosDegrees(1) = "0°"
        gstrTCOEFMPosDegrees(2) = "0°"
        gstrTCOEFMPosDegrees(3) = "0°"
        gstrTCOEFMPosDegrees(4) = "0°"
        gstrTCOEFMPosDegrees(5) = "90°"
        gstrTCOEFMPosDegrees(6) = "180°"
        gstrTCOEFMPosDegrees(7) = "270°"
        ' The seven EFM positions: two at 300mm and five at 500mm, the last three also turned to
        ' 90°, 180° and 270°.
        gstrTCOEFMPosDistance(1) = "300mm"
        gstrTCOEFMPosDistance(2) = "300mm"
        gstrTCOEFMPosDistance(3) = "500mm"
        gstrTCOEFMPosDistance(4) = "500mm"
        gstrTCOEFMPosDistance(5) = "500mm"
        gstrTCOEFMPosDistance(6) = "500mm"
        gstrTCOEFMPosDistance(7) = "500mm"
        ' Entries 1 and 3 are the EUT Off readings at each distance.
        gstrTCOEFMPosBackground(1) = "EUT Off"
        gstrTCOEFMPosBackground(2) = "EUT On"
        gstrTCOEFMPosBackground(3) = "EUT Off"
        gstrTCOEFMPosBackground(4) = "EUT On"
        gstrTCOEFMPosBackground(5) = "EUT On"
        gstrTCOEFMPosBackground(6) = "EUT On"
        gstrTCOEFMPosBackground(7) = "EUT On"

    End Sub

    ''' <summary>
    ''' Passes when the decrypted licence file contains the device's type and serial as two 4-digit
    ''' numbers, for example type 3 and serial 125 as "00030125", or when the serial is 99. A file
    ''' that cannot be read throws before the test, so even serial 99 then gets False after the
    ''' error is logged and shown.
    ''' </summary>
    Friend Function CheckDeviceLicence(ByVal intIndex As Integer) As Boolean
        'Read the licence file to read how many devices the running version are allowed to communicate with

        Const PROC_NAME As String = MODULE_NAME & "_CheckDeviceLicence"

        Dim decRead() As Byte
        Dim returnValue As Boolean = False
        Dim strFile As String
        Dim strCryptoFile As String
        Dim strDecryptFile As String

        strFile = gstrMFMLogPath & "\" & "MFMDevice.lic"

        Try

            ' The file is looked for in the program folder.
            decRead = My.Computer.FileSystem.ReadAllBytes(strFile)

            ' Bytes are turned into text with the system's default code page, the same encoding
            ' EncryptSerialNo uses to write them.
            strCryptoFile = System.Text.Encoding.Default.GetString(decRead)
            strDecryptFile = DecryptSerialNo(strCryptoFile)


            ' If decryption failed, DecryptSerialNo returns Nothing, and InStr then gives 0, so
            ' only the serial-99 case can pass.
            If InStr(strDecryptFile, Format(gintInstrumentType(intIndex), "0000") & Format(gintSerialNo(intIndex), "0000")) > 0 Or gintSerialNo(intIndex) = 99 Then
                returnValue = True
            Else
                returnValue = False
            End If

        Catch exc As Exception
            ErrorLogWrite(PROC_NAME, exc.Source & ": " & exc.GetType().ToString() & "/" & exc.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' Writes a licence file for one device: the 8-digit type-and-serial text, encrypted with the
    ''' same fixed password DecryptSerialNo uses. Any earlier file is replaced, so it then holds
    ''' only this device.
    ''' </summary>
    Friend Sub EncryptSerialNo(ByVal intType As Integer, ByVal intSerialNo As Integer)

        Const PROC_NAME As String = MODULE_NAME & "_EncryptSerialNo"

        Dim strFile As String
        Dim strCryptoFile As String
        Dim strCryptoPassword As String
        Dim strDecryptFile As String = Nothing
        Dim objCrypto As New clsCrypto(clsCrypto.Providers.Rijndael)

        strFile = gstrMFMLogPath & "\" & "MFMDevice.lic"

        Try
            ' Type 3 and serial 125 give "00030125", the text CheckDeviceLicence searches for.
            strDecryptFile = Format(intType, "0000") & Format(intSerialNo, "0000")
            strCryptoPassword = "LICENCE_PASSWORD_PLACEHOLDER"
            strCryptoFile = objCrypto.Encrypt(strDecryptFile, strCryptoPassword)
            ' The final False means overwrite instead of append.
            My.Computer.FileSystem.WriteAllBytes(strFile, System.Text.Encoding.Default.GetBytes(strCryptoFile), False)
        Catch exc As Exception
            ErrorLogWrite(PROC_NAME, exc.Source & ": " & exc.GetType().ToString() & "/" & exc.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Decrypts licence text with the fixed password; on failure it logs, shows a message and
    ''' returns Nothing.
    ''' </summary>
    Friend Function DecryptSerialNo(ByVal strCrypto As String) As String

        Const PROC_NAME As String = MODULE_NAME & "_DecryptSerialNo"

        Dim strCryptoPassword As String
        Dim objCrypto As New clsCrypto(clsCrypto.Providers.Rijndael)
        Dim strSerialNo As String = Nothing

        Try
            strCryptoPassword = "LICENCE_PASSWORD_PLACEHOLDER"
            strSerialNo = objCrypto.Decrypt(strCrypto, strCryptoPassword)
        Catch exc As Exception
            ErrorLogWrite(PROC_NAME, exc.Source & ": " & exc.GetType().ToString() & "/" & exc.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return strSerialNo

    End Function

    ''' <summary>
    ''' Shown by Main when device 0's licence check fails.
    ''' </summary>
    Friend Sub LicenceMessage()
        MessageBox.Show("Sorry, you don't have a proper licence for this MFM instrument!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Saves the first intSavedSpectrumCount positions of gclsStoredMeasurement to a new .dat file
    ''' in MeasStoragePath. Errors are only logged.
    ''' </summary>
    Friend Sub StoredMeasurementFileWrite(ByVal intSavedSpectrumCount As Integer)

        Const PROC_NAME As String = MODULE_NAME & "_StoredMeasurementFileWrite"

        Dim strFileName As String
        Dim intSpectrumCount As Integer
        Dim intCount As Integer
        Dim objBinaryWriter As BinaryWriter = Nothing

        ' The name is "<yyyyMMddHHmm>_<count>_<serial>.dat"; StoredMeasurementFileRead parses the
        ' count from between the first and last underscores, so this layout and the reader must
        ' change together.
        strFileName = gstructConfig.MeasStoragePath & "\" & Format(Now, "yyyyMMddHHmm") & "_" & intSavedSpectrumCount.ToString & "_" & gintSerialNo(gintCurrentDeviceNo).ToString & ".dat"

        Try
            ' FileMode.Create replaces a file of the same name, for example when two saves with
            ' the same count and device fall in the same minute.
            objBinaryWriter = New BinaryWriter(File.Open(strFileName, FileMode.Create))

            For intSpectrumCount = 1 To intSavedSpectrumCount
                ' BinaryWriter stores the date text with a length prefix, which ReadString relies
                ' on when reading.
                objBinaryWriter.Write(Format(gclsStoredMeasurement.MeasPositionDate(intSpectrumCount), "yyyy-MM-dd HH:mm:ss"))
                ' The reader expects this exact order: the date, four Int32 values, five Single
                ' values, then 295 Int32 values, all for band index 1; any change here needs the
                ' same change in StoredMeasurementFileRead.
                objBinaryWriter.Write(gclsStoredMeasurement.BandStandardNo(intSpectrumCount, 1))
                objBinaryWriter.Write(gclsStoredMeasurement.LowFreqLimit(intSpectrumCount, 1))
                objBinaryWriter.Write(gclsStoredMeasurement.HighFreqLimit(intSpectrumCount, 1))
                objBinaryWriter.Write(gclsStoredMeasurement.ZoomMode(intSpectrumCount, 1))
                objBinaryWriter.Write(gclsStoredMeasurement.RMSValue(intSpectrumCount, 1))
                objBinaryWriter.Write(gclsStoredMeasurement.HighValue(intSpectrumCount, 1))
                objBinaryWriter.Write(gclsStoredMeasurement.FreqHiValue(intSpectrumCount, 1))
                objBinaryWriter.Write(gclsStoredMeasurement.SecondValue(intSpectrumCount, 1))
                objBinaryWriter.Write(gclsStoredMeasurement.FreqSecondValue(intSpectrumCount, 1))
                ' Exactly 295 values per position, matching the read loop and the last bound of
                ' gintMeasValue.
                For intCount = 1 To 295
                    objBinaryWriter.Write(gclsStoredMeasurement.MeasValue(intSpectrumCount, 1, intCount))
                Next
            Next

            objBinaryWriter.Flush()
            objBinaryWriter.Close()

        Catch exc As Exception
            ErrorLogWrite(PROC_NAME, exc.Source & ": " & exc.GetType().ToString() & "/" & exc.Message)
        Finally
            If Not objBinaryWriter Is Nothing Then
                objBinaryWriter.Close()
                objBinaryWriter = Nothing
            End If
            ' Forcing a collection and waiting for finalizers runs the file handles' cleanup at
            ' once, before the next file operation.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Loads a .dat file into gclsStoredMeasurement and returns the number of positions taken from
    ''' the file name. A missing file returns 0 and changes nothing.
    ''' </summary>
    Friend Function StoredMeasurementFileRead(ByVal strFileName As String) As Integer

        Const PROC_NAME As String = MODULE_NAME & "_StoredMeasurementFileRead"

        Dim intPositionsCount As Integer
        Dim intCount As Integer
        Dim intSpectrumCount As Integer = 1
        Dim strName As String
        Dim objBinaryReader As BinaryReader = Nothing

        Try
            If File.Exists(strFileName) Then
                ' The position count is taken from the text between the first and the last
                ' underscore of the file name, so this relies on the name layout built in
                ' StoredMeasurementFileWrite. For example, "<stamp>_12_345.dat" yields 12.
                strName = Path.GetFileName(strFileName)
                intPositionsCount = CInt(Mid(strName, InStr(strName, "_") + 1, (InStrRev(strName, "_") - InStr(strName, "_") - 1)))

                ' The data is read in the same field order StoredMeasurementFileWrite used; the
                ' file must hold at least as many records as the name claims, or ReadString or
                ' ReadInt32 throws at the end of the stream.
                objBinaryReader = New BinaryReader(File.Open(strFileName, FileMode.Open))
                ' PositionsCount is set before the data is read, so after an error part-way it
                ' still holds the full count while later positions keep their old values.
                gclsStoredMeasurement.PositionsCount = intPositionsCount
                For intSpectrumCount = 1 To intPositionsCount
                    ' CDate parses the "yyyy-MM-dd HH:mm:ss" text written by the save routine.
                    gclsStoredMeasurement.MeasPositionDate(intSpectrumCount) = CDate(objBinaryReader.ReadString())
                    gclsStoredMeasurement.BandStandardNo(intSpectrumCount, 1) = objBinaryReader.ReadInt32()
                    gclsStoredMeasurement.LowFreqLimit(intSpectrumCount, 1) = objBinaryReader.ReadInt32()
                    gclsStoredMeasurement.HighFreqLimit(intSpectrumCount, 1) = objBinaryReader.ReadInt32()
                    gclsStoredMeasurement.ZoomMode(intSpectrumCount, 1) = objBinaryReader.ReadInt32()
                    gclsStoredMeasurement.RMSValue(intSpectrumCount, 1) = objBinaryReader.ReadSingle()
                    gclsStoredMeasurement.HighValue(intSpectrumCount, 1) = objBinaryReader.ReadSingle()
                    gclsStoredMeasurement.FreqHiValue(intSpectrumCount, 1) = objBinaryReader.ReadSingle()
                    gclsStoredMeasurement.SecondValue(intSpectrumCount, 1) = objBinaryReader.ReadSingle()
                    gclsStoredMeasurement.FreqSecondValue(intSpectrumCount, 1) = objBinaryReader.ReadSingle()
                    For intCount = 1 To 295
                        gclsStoredMeasurement.MeasValue(intSpectrumCount, 1, intCount) = objBinaryReader.ReadInt32()
                    Next
                Next
            End If
        Catch exc As Exception
            ErrorLogWrite(PROC_NAME, exc.Source & ": " & exc.GetType().ToString() & "/" & exc.Message)
        Finally
            If Not objBinaryReader Is Nothing Then
                objBinaryReader.Close()
                objBinaryReader = Nothing
            End If
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

        ' On a read error the count parsed from the name is still returned.
        Return intPositionsCount

    End Function

    ''' <summary>
    ''' Writes one semicolon-separated line per position of clsMeas, with no header and without the
    ''' 295 spectrum values. An existing file is replaced.
    ''' </summary>
    Friend Sub ExportFileWrite(ByVal strFileName As String, ByVal clsMeas As clsMeasurement)

        Const PROC_NAME As String = MODULE_NAME & "_ExportFileWrite"

        Dim intSpectrumCount As Integer
        Dim strLine As String
        Dim objStreamWriter As StreamWriter = Nothing

        Try
            objStreamWriter = New StreamWriter(File.Open(strFileName, FileMode.Create))

            ' A measurement with PositionsCount 0 gives an empty file.
            For intSpectrumCount = 1 To clsMeas.PositionsCount
                strLine = Format(clsMeas.MeasPositionDate(intSpectrumCount), "yyyy-MM-dd HH:mm:ss") & ";"
                strLine = strLine & clsMeas.BandStandardNo(intSpectrumCount, 1) & ";"
                strLine = strLine & clsMeas.LowFreqLimit(intSpectrumCount, 1) & ";"
                strLine = strLine & clsMeas.HighFreqLimit(intSpectrumCount, 1) & ";"
                strLine = strLine & clsMeas.ZoomMode(intSpectrumCount, 1) & ";"
                ' The Single values are turned to text by string concatenation, which follows the
                ' current culture, so the decimal mark can vary between machines.
                strLine = strLine & clsMeas.RMSValue(intSpectrumCount, 1) & ";"
                strLine = strLine & clsMeas.HighValue(intSpectrumCount, 1) & ";"
                strLine = strLine & clsMeas.FreqHiValue(intSpectrumCount, 1) & ";"
                strLine = strLine & clsMeas.SecondValue(intSpectrumCount, 1) & ";"
                strLine = strLine & clsMeas.FreqSecondValue(intSpectrumCount, 1)
                objStreamWriter.WriteLine(strLine)
            Next

            objStreamWriter.Flush()
            objStreamWriter.Close()

        Catch exc As Exception
            ErrorLogWrite(PROC_NAME, exc.Source & ": " & exc.GetType().ToString() & "/" & exc.Message)
        Finally
            If Not objStreamWriter Is Nothing Then
                objStreamWriter.Close()
                objStreamWriter = Nothing
            End If
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    Private Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Long, ByVal hWndInsertAfter As Long, ByVal x As Long, ByVal y As Long, ByVal cx As Long, ByVal cy As Long, ByVal wFlags As Long) As Long

    Private Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As Long, ByVal nIndex As Long) As Long
    Private Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Long, ByVal nIndex As Long, ByVal dwNewLong As Long) As Long
    Private Declare Function ShowWindow Lib "user32" (ByVal hwnd As Long, ByVal nCmdShow As Long) As Long

    ''' <summary>
    ''' Sets or clears the bits in dwFlag in a window's style word: vIsForm picks the extended style
    ''' (GWL_EXSTYLE), otherwise the normal style. VisibilityCorrection hides the window during the
    ''' change and shows it again after.
    ''' </summary>
    Private Sub Add_Or_Remove_AppWindow_Style(ByVal hwnd As Long, ByVal vIsForm As Boolean, ByVal dwFlag As Long, ByVal vState As Boolean, ByVal VisibilityCorrection As Boolean)
        Dim dwExStyle As Long
        Dim Flag As Long
        If vIsForm = True Then
            Flag = GWL_EXSTYLE
        Else
            Flag = GWL_STYLE
        End If
        dwExStyle = GetWindowLong(hwnd, Flag)
        ' vState True ORs the bits in; False masks them out and leaves every other bit as it was.
        If vState = True Then
            dwExStyle = dwExStyle Or dwFlag
        Else
            dwExStyle = dwExStyle And (Not dwFlag)
        End If
        ' Hiding before and showing after the change makes the window reappear with the new style.
        If VisibilityCorrection = True Then ShowWindow(hwnd, SW_HIDE)
        SetWindowLong(hwnd, Flag, dwExStyle)
        If VisibilityCorrection = True Then ShowWindow(hwnd, SW_SHOW)
        ' SWP_FRAMECHANGED makes the system apply the new frame style; NOMOVE, NOSIZE and NOZORDER
        ' keep position, size and stacking order, so the zero coordinates are ignored.
        SetWindowPos(hwnd, 0, 0, 0, 0, 0, SWP_FRAMECHANGED Or SWP_NOMOVE Or SWP_NOSIZE Or SWP_NOZORDER)
    End Sub

    ''' <summary>
    ''' CRC-CCITT over the text with polynomial &amp;H1021 and start value 0. The result is four hex
    ''' digits when flgHex is True, otherwise two characters, high byte then low byte. The single
    ''' byte &amp;H01 gives "1021".
    ''' </summary>
    Friend Function CRC_CCITT(ByVal strText As String, ByVal flgHex As Boolean) As String
        'Calculates the CCITT crc

        Dim intIndex As Integer
        Dim intjIndex As Integer
        Dim longAcc As Long
        Dim strHexCRC As String

        ' Stays Nothing when an exception is logged below.
        CRC_CCITT = Nothing

        Try
            longAcc = 0
            For intIndex = 1 To Len(strText)
                ' Asc gives the character's code; And &HFF keeps the low 8 bits, and multiplying
                ' by 256 puts that byte into the high half of the 16-bit register.
                longAcc = longAcc Xor 256 * (Asc(Mid(strText, intIndex, 1)) And &HFFS)
                For intjIndex = 1 To 8
                    ' Each of the eight steps shifts left one bit; when the top bit (&H8000) was
                    ' set it falls out and the polynomial is XORed in. Masking with &H7FFF before
                    ' doubling keeps the register below 65536.
                    If (longAcc And &H8000) > 0 Then
                        longAcc = 2 * (longAcc And &H7FFFS) Xor &H1021S
                    Else
                        longAcc = 2 * (longAcc And &H7FFFS)
                    End If
                Next
            Next
            ' Hex drops leading zeros, so the loop pads the result to four digits; for example
            ' &H21 becomes "0021".
            If flgHex Then
                strHexCRC = Hex(longAcc)
                Do While Len(strHexCRC) < 4
                    strHexCRC = "0" & strHexCRC
                Loop
                CRC_CCITT = strHexCRC
            Else
                ' Splits the 16-bit result into its high and low byte as characters.
                CRC_CCITT = Chr((longAcc And 65280) / 256) & Chr(longAcc And 255)
            End If
        Catch exc As Exception
            ErrorLogWrite("PelsalixGlobal_CRC_CCITT", exc.Source & ": " & exc.GetType().ToString() & "/" & exc.Message)
        End Try

    End Function

    ''' <summary>
    ''' Same CRC as CRC_CCITT over byteArray from intStartPos to intEndPos, both ends included, with
    ''' the same two output forms.
    ''' </summary>
    Friend Function byteArrayCRC_CCITT(ByVal byteArray() As Byte, ByVal intStartPos As Integer, ByVal intEndPos As Integer, ByVal flgHex As Boolean) As String
        'Calculates the CCITT crc

        Dim intIndex As Integer
        Dim intjIndex As Integer
        Dim longAcc As Long
        Dim strHexCRC As String

        byteArrayCRC_CCITT = Nothing

        Try
            longAcc = 0
            ' A start above the end skips the loop and gives "0000" or two zero characters.
            For intIndex = intStartPos To intEndPos
                ' Each byte goes straight into the high half of the register, so no character-code
                ' conversion is needed here.
                longAcc = longAcc Xor CInt(256 * byteArray(intIndex))
                For intjIndex = 1 To 8
                    If (longAcc And &H8000) > 0 Then
                        longAcc = 2 * (longAcc And &H7FFFS) Xor &H1021S
                    Else
                        longAcc = 2 * (longAcc And &H7FFFS)
                    End If
                Next
            Next
            If flgHex Then
                strHexCRC = Hex(longAcc)
                Do While Len(strHexCRC) < 4
                    strHexCRC = "0" & strHexCRC
                Loop
                byteArrayCRC_CCITT = strHexCRC
            Else
                byteArrayCRC_CCITT = Chr((longAcc And 65280) / 256) & Chr(longAcc And 255)
            End If
        Catch exc As Exception
            ErrorLogWrite("PelsalixGlobal_CRC_CCITT", exc.Source & ": " & exc.GetType().ToString() & "/" & exc.Message)
        End Try

    End Function

#End Region

End Module
