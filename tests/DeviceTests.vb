Imports System.Linq
Imports BelreRio.PelsalixGlobal

''' <summary>
''' The device jobs (measure, fetch, device form, erase, logging, export, import) and the rules they rest on, against the
''' instrument of the D2XX stand-in, whose state each test gives in a settings file. Behind the
''' device licence: the test sets gflagDeviceLicence itself.
''' </summary>
Public Class DeviceTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own instance, so this runs after every test. Logging and licence flags
    ''' are set to False here because tests turn them on directly, and a flag left on would carry
    ''' into the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        gflagCommLogging = False
        gflagDeviceLicence = False
        ' The device dialogs are top-level windows: a fetch ends with its Close button, the rest
        ' is disposed.
        For Each frmFetch In Application.OpenForms.Cast(Of Form).Where(Function(f) TypeOf f Is frmMFMStorageFetch Or TypeOf f Is frmMFMSpectrumFetch).ToArray()
            ' The fetch forms are filtered by type and snapshotted with ToArray before clicking,
            ' because closing a form removes it from Application.OpenForms while the loop walks
            ' it.
            Child(Of Button)(frmFetch, "btnClose").PerformClick()
        Next
        ' The main form is skipped here and everything else still open is disposed; StopProgram
        ' runs only after both passes.
        For Each frmOpen In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot gfrmMain).ToArray()
            frmOpen.Dispose()
        Next
        StopProgram()
    End Sub

    ''' <summary>
    ''' Starts the program with the instrument of these settings lines attached, as Main leaves
    ''' it after the device form (device name, type and serial read from the registry).
    ''' </summary>
    Private Sub StartWithInstrument(ByVal strDatabase As String, ParamArray astrSettings() As String)
        StartProgram(strDatabase)
        ' A folder of this run's own: its .dat files are counted.
        gstructConfig.MeasStoragePath = Directory.CreateDirectory(Path.Combine(Folder, "Device" & Process.GetCurrentProcess().Id)).FullName
        Dim strSettings = Path.Combine(gstructConfig.MeasStoragePath, "MFMSimulator.txt")
        ' Every settings file starts with MeasureSeconds=0 and the test's own lines follow it. So
        ' BusyInstrumentAnswersCanAndMeasureFetchesAgain adds a second MeasureSeconds line after
        ' it.
        File.WriteAllLines(strSettings, {"MeasureSeconds=0"}.Concat(astrSettings).ToArray())
        MFM3000Simulator.LoadSettings(strSettings)
        ' Device slot 0 is filled by hand. Its serial 1234 is what
        ' ImportWritesStoredSpectraToDatFileAndErasesMemory later finds at the end of the .dat
        ' name, as in _2_1234.dat.
        gintCurrentDeviceNo = 0
        gstrUSBDeviceName(0) = "MFM3000B"
        gintInstrumentType(0) = 3000
        gintSerialNo(0) = 1234
        gflagDeviceLicence = True
        ' Messages is cleared last, so each test's assertions on Messages see only the boxes its
        ' own clicks raised, not any from start-up.
        Messages.Clear()
    End Sub

    ''' <summary>Lets the timers run until the condition holds or the seconds have passed.</summary>
    Private Sub WaitFor(ByVal fnDone As Func(Of Boolean), ByVal intSeconds As Integer)
        ' Polls fnDone, pumping the message loop between polls so WinForms timers and dialog
        ' updates run on this thread. On timeout it returns silently, so callers assert the
        ' condition themselves afterwards, as EraseMemory does.
        Dim dateEnd = Now.AddSeconds(intSeconds)
        Do Until fnDone() OrElse Now > dateEnd
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    Private Function Child(Of T As Control)(ByVal ctlParent As Control, ByVal strName As String) As T
        ' First throws if no control of type T has that name, so a renamed control fails the test
        ' at this lookup.
        Return Controls(ctlParent).OfType(Of T).First(Function(c) c.Name = strName)
    End Function

    ''' <summary>Import ▸ From Instrument until the fetch has ended; the .dat files it wrote.</summary>
    Private Function ImportFromInstrument() As String()
        ' Leftover .dat files are deleted first, so the returned list holds only what this fetch
        ' wrote. Callers rely on that with .Single() and Assert.Empty.
        For Each strOld In Directory.GetFiles(gstructConfig.MeasStoragePath, "*.dat")
            File.Delete(strOld)
        Next
        Click(gfrmMain.mnuFileImportFromInstrument)
        ' InProgress turning False is not enough on its own: the status label is updated
        ' separately. The second wait holds until the label shows the fetch's StatusText.
        WaitFor(Function() Not gclsMFMStorageFetch.InProgress, 10)
        Dim lblStatus = Child(Of Label)(gfrmMFMStorageFetch, "lblStatus")
        WaitFor(Function() lblStatus.Text = gclsMFMStorageFetch.StatusText, 3)
        Return Directory.GetFiles(gstructConfig.MeasStoragePath, "*.dat")
    End Function

    ''' <summary>A Normal measurement with one unmeasured position, opened as the search form opens it.</summary>
    Private Function OpenNormalMeasurement() As frmMeasurementMFM3000Normal
        gclsCurrentMeasurement = New clsMeasurement
        With gclsCurrentMeasurement
            .MeasStandardNo = 1
            .MeasDate = New Date(2024, 3, 15)
            .Description = "Hair dryer"
            .PositionsCount = 1
            .PosDescription(1) = "Handle"
            ' An RMS value of -1 is how the position is left unmeasured before the measure button
            ' fills it.
            .RMSValue(1, 1) = -1
        End With
        MFMAccess.MeasurementWrite()
        MFMAccess.BandWrite(1)
        MFMAccess.MeasValueWrite(1)
        MFMAccess.PositionWrite()
        ' IDNo is read only after the writes, since MeasurementWrite comes first and the later
        ' writes belong to the same measurement.
        Dim lngIDNo = gclsCurrentMeasurement.IDNo
        ' A fresh object carrying only IDNo and the standard number replaces the one just written.
        ' The form then works from what is stored, not from the values set above.
        gclsCurrentMeasurement = New clsMeasurement With {.IDNo = lngIDNo, .MeasStandardNo = 1}
        gfrmMeasurementMFM3000Normal = New frmMeasurementMFM3000Normal With {.MdiParent = gfrmMain}
        gfrmMeasurementMFM3000Normal.Show()
        ' DoEvents lets the form's pending load and paint messages run before the caller touches
        ' its controls.
        Application.DoEvents()
        Return gfrmMeasurementMFM3000Normal
    End Function

    ''' <summary>Configuration ▸ Erase MFM 3000 Memory, Yes; the dialog has to close itself.</summary>
    Private Sub EraseMemory()
        ' The answer is queued before the click, because the confirmation box comes up during the
        ' click.
        Answer("Yes")
        Click(gfrmMain.mnuFileConfigEraseUSBDevice)
        WaitFor(Function() Not Application.OpenForms.OfType(Of frmMFMEraseMemory).Any(), 5)
        ' WaitFor gives up silently after 5 s, so this assertion is what fails the test if the
        ' erase dialog stayed open.
        Assert.Empty(Application.OpenForms.OfType(Of frmMFMEraseMemory))
    End Sub

    ''' <summary>Import ▸ Low Spectrum into the file; returns the status the dialog shows at the end.</summary>
    Private Function ImportLowSpectrum(ByVal strFile As String) As String
        ' The file is deleted first so that a refused import leaves no file, which
        ' RefusedSpectrumCommandIsReportedAsNotAccepted checks with File.Exists.
        If File.Exists(strFile) Then File.Delete(strFile)
        ' Answers are queued in the order the dialogs come up: the file name for the save dialog,
        ' then OK for the closing message box.
        Answer(strFile, "OK")
        Click(gfrmMain.mnuFileImportLowSpectrum)
        Dim lblStatus = Child(Of Label)(gfrmMFMSpectrumFetch, "lblStatus")
        ' The wait also ends on a status starting with "Instrument", such as "Instrument is not
        ' accepting the command!". A refused import therefore returns at once instead of waiting
        ' the full 30 s.
        WaitFor(Function() gflagFetchSpectrumDone Or gclsMFMSpectrumFetch.StatusText.StartsWith("Instrument"), 30)
        WaitFor(Function() lblStatus.Text = gclsMFMSpectrumFetch.StatusText, 3)
        Return lblStatus.Text
    End Function

    <Fact>
    Public Sub DeviceFormReadsSerialAndTypeAndOKWritesRegistry()
        StartWithInstrument("", "SerialNo=4711", "InstrumentType=3000")
        ' Licence flag and serial are reset after start-up, so the shown serial 4711 can only come
        ' from the form reading the instrument.
        gflagDeviceLicence = False
        gintSerialNo(0) = 0
        Click(gfrmMain.mnuFileConfigUSBDevice)
        Dim frmDevice As Form = gfrmUSBDevice
        Dim lvwDevice = Child(Of ListView)(frmDevice, "lvwDevice")
        Assert.Equal({"MFM3000B"}, lvwDevice.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        lvwDevice.Items(0).Selected = True
        Dim btnOK = Child(Of Button)(frmDevice, "btnOK")
        ' The serial label is checked only after OK becomes enabled, waiting up to 5 s.
        WaitFor(Function() btnOK.Enabled, 5)
        Assert.Equal("Serial number: 4711", Child(Of Label)(frmDevice, "lblSerialNo").Text)

        ' No licence file: the check refuses.
        Answer("OK", "OK")
        btnOK.PerformClick()
        ' Two OK answers are queued and two messages are expected; the last one is the licence
        ' refusal.
        WaitFor(Function() Messages.Count = 2, 5)
        Assert.Equal("Sorry, you don't have a proper licence for this MFM instrument!", Messages.Last())
        Assert.False(gflagDeviceLicence)
        Dim rgKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath)
        ' The registry is written even though the licence check refuses. The serial stored is 4711
        ' as read, not the 1234 set in StartWithInstrument.
        Assert.Equal("MFM3000B", CStr(rgKey.GetValue("USBDeviceName_0")))
        Assert.Equal(3000, CInt(rgKey.GetValue("USBDeviceType_0")))
        Assert.Equal(4711, CInt(rgKey.GetValue("USBDeviceSerial_0")))
        Assert.True(frmDevice.IsDisposed)
    End Sub

    <Fact>
    Public Sub MeasureFillsPositionAndSaveStoresBandAndValues()
        ' RMS 250 with the 5 Hz to 400000 Hz band is what gives the grid text "250.0 (5Hz -
        ' 400kHz)" checked below.
        StartWithInstrument(NewDatabase("Device12"), "RMS=250", "Frequency=50", "LowFreq=5", "HighFreq=400000")
        Dim frmMeasurement = OpenNormalMeasurement()
        Dim dgridPositions = Child(Of DataGridView)(frmMeasurement, "dgridPositions")
        ' A click on a column header (row -1, as Windows reports it; Mono raises none) keeps the position picked.
        GetType(frmMeasurementMFM3000Normal).GetMethod("dgridPositions_CellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmMeasurement, {dgridPositions, New DataGridViewCellEventArgs(0, -1)})
        Child(Of Button)(frmMeasurement, "btnMeasure").PerformClick()
        ' A gintMeasureStatus of 0 is taken as the measurement having finished; the wait is at
        ' most 10 s.
        WaitFor(Function() gintMeasureStatus = 0, 10)
        Assert.Equal("250.0 (5Hz - 400kHz)", dgridPositions.Rows(0).Cells(2).Value)
        Dim aintBins = Enumerable.Range(1, 295).Select(Function(k) gclsCurrentMeasurement.MeasValue(1, 1, k)).ToArray()
        ' Max greater than Min checks that the 295 bins hold a spectrum and not one repeated
        ' value.
        Assert.True(aintBins.Max() > aintBins.Min())

        ' Saved on a day-first, decimal-comma system; Jet reads date literals month first.
        Child(Of DateTimePicker)(frmMeasurement, "MeasDateTimePicker").Value = New Date(2024, 3, 16, 9, 5, 0)
        Dim cultureBefore = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is switched only around the save and restored in Finally, even if the click
        ' throws. Later code on this thread then parses with the original culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Answer("OK")
            Child(Of Button)(frmMeasurement, "btnSave").PerformClick()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultureBefore
        End Try
        Assert.Equal({"Saved!"}, Messages)
        Dim lngIDNo = gclsCurrentMeasurement.IDNo
        ' A fresh object with only IDNo is filled by the four reads, so every value asserted below
        ' has come back from the database.
        gclsCurrentMeasurement = New clsMeasurement With {.IDNo = lngIDNo}
        MFMAccess.MeasurementRead()
        MFMAccess.PositionsRead()
        MFMAccess.BandRead()
        MFMAccess.MeasValueRead()
        With gclsCurrentMeasurement
            ' 16 March 09:05 must come back unchanged. If day and month were swapped on the de-DE
            ' save, this would read as 3 April.
            Assert.Equal(New Date(2024, 3, 16, 9, 5, 0), .MeasDate)
            Assert.Equal(1, .PositionsCount)
            Assert.Equal(250, .RMSValue(1, 1), 2)
            Assert.Equal(1, .BandStandardNo(1, 1))
            Assert.Equal(5, .LowFreqLimit(1, 1))
            Assert.Equal(400000, .HighFreqLimit(1, 1))
            Assert.Equal(50, .FreqHiValue(1, 1), 2)
            Assert.Equal(aintBins, Enumerable.Range(1, 295).Select(Function(k) .MeasValue(1, 1, k)).ToArray())
        End With
    End Sub

    <Fact>
    Public Sub ImportWritesStoredSpectraToDatFileAndErasesMemory()
        ' Each Stored line gives a yyyyMMddHHmmss time, then fields that the assertions below read
        ' back as the band standard number and the RMS value.
        StartWithInstrument("", "Stored=20240115100000,1,120,50", "Stored=20240115110000,2,35.5,60")
        Dim astrFiles = ImportFromInstrument()
        Assert.Equal("Loading done!", Child(Of Label)(gfrmMFMStorageFetch, "lblStatus").Text)
        Assert.Single(astrFiles)
        Assert.Matches("^\d{12}_2_1234\.dat$", Path.GetFileName(astrFiles(0)))
        ' The import empties the instrument memory, so the same spectra cannot be fetched twice.
        Assert.Empty(MFM3000Simulator.Stored)
        ' StoredMeasurementFileRead returns 2, one for each Stored line, and fills
        ' gclsStoredMeasurement with positions indexed from 1.
        Assert.Equal(2, StoredMeasurementFileRead(astrFiles(0)))
        With gclsStoredMeasurement
            Assert.Equal(New Date(2024, 1, 15, 11, 0, 0), .MeasPositionDate(2))
            Assert.Equal(2, .BandStandardNo(2, 1))
            Assert.Equal(120, .RMSValue(1, 1), 2)
            Assert.Equal(35.5, .RMSValue(2, 1), 2)
        End With
    End Sub

    <Fact>
    Public Sub FetchListsDatFileAndCopyAppendsPositions()
        StartWithInstrument(NewDatabase("Device17"), "Stored=20240115100000,1,120,50", "Stored=20240115110000,1,480,16.7")
        Dim strDat = ImportFromInstrument().Single()
        ' The storage fetch dialog is closed here, so the only visible modal form later is the
        ' storage handler.
        gfrmMFMStorageFetch.Close()
        Dim frmMeasurement = OpenNormalMeasurement()

        ' The storage dialog is modal and opens its file dialog while loading: the .dat file is
        ' picked, then the list read, all selected, Copy, Close.
        Dim astrListed As String() = Nothing
        ' PerformClick on btnFetch does not return while the modal handler is open. The timer's
        ' ticks run inside that modal loop and play the user.
        Dim tmrUser As New Timer With {.Interval = 100}
        AddHandler tmrUser.Tick, Sub()
                                     ' Until the handler is the last visible modal form, for
                                     ' example while the pre-answered file dialog is up, the tick
                                     ' does nothing and tries again 100 ms later.
                                     Dim frmHandler = TryCast(Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible And f.Modal), frmMFMStorageHandler)
                                     If frmHandler Is Nothing Then Exit Sub
                                     ' The timer is stopped before any clicks, so a later tick
                                     ' cannot re-enter while Copy and Close run.
                                     tmrUser.Stop()
                                     Dim lvwStorage = Child(Of ListView)(frmHandler, "lvwStorage")
                                     ' Each row's subitems are joined with "|", giving e.g.
                                     ' "2024-01-15 10:00:00|Normal|120.0".
                                     astrListed = lvwStorage.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray()
                                     For Each itmStored As ListViewItem In lvwStorage.Items
                                         itmStored.Selected = True
                                     Next
                                     Child(Of Button)(frmHandler, "btnCopy").PerformClick()
                                     Child(Of Button)(frmHandler, "btnClose").PerformClick()
                                 End Sub
        Answer(strDat)
        tmrUser.Start()
        ' When this returns, the handler has closed, so astrListed has already been filled by the
        ' tick.
        Child(Of Button)(frmMeasurement, "btnFetch").PerformClick()

        Assert.Equal({"2024-01-15 10:00:00|Normal|120.0", "2024-01-15 11:00:00|Normal|480.0"}, astrListed)
        Dim dgridPositions = Child(Of DataGridView)(frmMeasurement, "dgridPositions")
        ' The grid ends with 3 rows: the one position from OpenNormalMeasurement plus the two
        ' copied ones. The copied rows are described as "Stored" followed by their date.
        WaitFor(Function() dgridPositions.RowCount = 3, 3)
        Assert.Equal(3, gclsCurrentMeasurement.PositionsCount)
        Assert.Equal("Stored 2024-01-15 11:00:00", dgridPositions.Rows(2).Cells(1).Value)
        Assert.Equal("480.0 (5Hz - 400kHz)", dgridPositions.Rows(2).Cells(2).Value)
    End Sub

    <Fact>
    Public Sub ExportStoredMeasurementWritesTextOfItsSpectra()
        StartWithInstrument("", "Stored=20240115100000,1,120,50", "Stored=20240115110000,2,35.5,60")
        Dim strDat = ImportFromInstrument().Single()
        Dim strTxt = Path.Combine(gstructConfig.MeasStoragePath, "Stored.txt")
        If File.Exists(strTxt) Then File.Delete(strTxt)
        ' Three answers in dialog order: the .dat file to open, the .txt file to save, and OK for
        ' the final message.
        Answer(strDat, strTxt, "OK")
        Click(gfrmMain.mnuFileExportStoredMeas)
        Dim astrLines = File.ReadAllLines(strTxt)
        Assert.Equal(2, astrLines.Length)
        ' Fields are separated by semicolons. The first line is the first entry: standard 1, band
        ' 5 to 400000, RMS 120. The second line is standard 2 with RMS 35.5.
        Assert.StartsWith("2024-01-15 10:00:00;1;5;400000;0;120;", astrLines(0))
        Assert.StartsWith("2024-01-15 11:00:00;2;5;400000;0;35.5;", astrLines(1))
    End Sub

    <Fact>
    Public Sub StoredFileInAFolderWithUnderscoreIsExported()
        StartWithInstrument("", "Stored=20240115100000,1,120,50")
        ' As Configuration ▸ Stored Measurements Path leaves it.
        gstructConfig.MeasStoragePath = Directory.CreateDirectory(Path.Combine(gstructConfig.MeasStoragePath, "Meas_Store")).FullName
        Dim strDat = ImportFromInstrument().Single()
        Dim strTxt = Path.Combine(gstructConfig.MeasStoragePath, "Stored.txt")
        If File.Exists(strTxt) Then File.Delete(strTxt)
        Answer(strDat, strTxt, "OK")
        Click(gfrmMain.mnuFileExportStoredMeas)
        Assert.StartsWith("2024-01-15 10:00:00;1;", File.ReadAllLines(strTxt).Single())
    End Sub

    <Fact>
    Public Sub LowSpectrumImportWritesFrequencyValueLines()
        StartWithInstrument("", "RMS=100", "Frequency=50")
        Dim strFile = Path.Combine(gstructConfig.MeasStoragePath, "Low.txt")
        Assert.Equal("Done!", ImportLowSpectrum(strFile))
        Dim astrLines = File.ReadAllLines(strFile)
        ' A low spectrum always gives 2400 lines of frequency;value, the first at 0.00.
        Assert.Equal(2400, astrLines.Length)
        Assert.StartsWith("0.00;", astrLines(0))
        ' The strongest line is the 50 Hz field, in the point nearest to it.
        Dim strPeak = astrLines.OrderByDescending(Function(l) CDbl(l.Split(";"c)(1))).First()
        Assert.StartsWith("50.22;", strPeak)
    End Sub

    ' A High Spectrum import closed half-way must not leave the next import waiting for packets.
    <Fact>
    Public Sub ImportClosedHalfWayLeavesNextImportClean()
        StartWithInstrument("", "RMS=100", "Frequency=50")
        Answer(Path.Combine(gstructConfig.MeasStoragePath, "High.txt"), "OK")
        Click(gfrmMain.mnuFileImportHighSpectrum)
        ' More than 3 XMODEM packets means the transfer is under way, and the status still reads
        ' "Importing..." when Close is pressed.
        WaitFor(Function() gclsMFMSpectrumFetch.CurrentXmodemPacketNo > 3, 30)
        Assert.Equal("Importing...", gclsMFMSpectrumFetch.StatusText)
        Child(Of Button)(gfrmMFMSpectrumFetch, "btnClose").PerformClick()
        Dim strFile = Path.Combine(gstructConfig.MeasStoragePath, "Low.txt")
        ' After the half-finished high spectrum, a low import must still end "Done!" with all 2400
        ' lines.
        Assert.Equal("Done!", ImportLowSpectrum(strFile))
        Assert.Equal(2400, File.ReadAllLines(strFile).Length)
    End Sub

    <Fact>
    Public Sub EraseClosesOnAcknowledgeWithMemoryEmpty()
        StartWithInstrument("", "Stored=20240115100000,1,120,50")
        ' Memory is checked as non-empty first, so the empty memory afterwards shows the erase
        ' emptied it.
        Assert.NotEmpty(MFM3000Simulator.Stored)
        EraseMemory()
        Assert.Empty(MFM3000Simulator.Stored)
    End Sub

    <Fact>
    Public Sub EraseAfterSpectrumImportAndClosedPortStillSendsAndCloses()
        StartWithInstrument("", "Stored=20240115100000,1,120,50")
        Assert.Equal("Done!", ImportLowSpectrum(Path.Combine(gstructConfig.MeasStoragePath, "Low.txt")))
        Child(Of Button)(gfrmMFMSpectrumFetch, "btnClose").PerformClick()
        ' As OK of the device form does.
        CloseUSBDevice()
        EraseMemory()
        Assert.Empty(MFM3000Simulator.Stored)
    End Sub

    <Fact>
    Public Sub CommLogGetsSendAndReceiveLinesWhileLoggingIsOn()
        StartWithInstrument("")
        Dim strLog = Path.Combine(Application.StartupPath, "Comm.log")
        ' The log is deleted first so the line counts below cover only this test's traffic.
        If File.Exists(strLog) Then File.Delete(strLog)
        Click(gfrmMain.mnuCommLogging)
        Assert.True(gfrmMain.mnuCommLogging.Checked)
        EraseMemory()
        Dim astrLines = File.ReadAllLines(strLog)
        ' The erase frame is STX, the command, its checksum 114 (the same value
        ' Checksum(":SYST:ERASE;") gives below), then ETX. The instrument answers with a single
        ' ACK.
        Assert.Contains(astrLines, Function(l) l.EndsWith(", Send: " & Chr(2) & ":SYST:ERASE;114" & Chr(3)))
        Assert.Contains(astrLines, Function(l) l.EndsWith(", Receive: " & Chr(6)))

        ' Off again: no more traffic is logged.
        Click(gfrmMain.mnuCommLogging)
        Assert.False(gfrmMain.mnuCommLogging.Checked)
        EraseMemory()
        Dim fnTraffic As Func(Of String, Boolean) = Function(l) l.Contains(", Send: ") Or l.Contains(", Receive: ")
        ' With logging off, the second erase adds no Send or Receive lines, so the traffic line
        ' count stays as it was.
        Assert.Equal(astrLines.Count(fnTraffic), File.ReadAllLines(strLog).Count(fnTraffic))
    End Sub

    <Fact>
    Public Sub FramesAreChecksummedAndParsedWithTheLocalDecimalSeparator()
        StartProgram()
        ' Byte sums mod 256 of the commands, counted by hand.
        Assert.Equal(188, USBCommGlobal.Checksum(":SYST:CONFIG?"))
        Assert.Equal(114, USBCommGlobal.Checksum(":SYST:ERASE;"))
        Dim cultureBefore = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            gclsCurrentMeasurement = New clsMeasurement With {.MeasStandardNo = 1, .PositionsCount = 1}
            gintCurrentMeasPositionNo = 1
            Dim dgridPositions As New DataGridView
            ConfigureDataGrid(dgridPositions)
            ' The frame's fields land in order: 20240301123456 becomes 2024-03-01 12:34:56, 2000
            ' the high limit, 12.5 the RMS value and 150.0 the second frequency. The 295 hex "1F"
            ' bins each become 31.
            ReadMFM3000Message(dgridPositions, ":FETC:SPECT:COMP=20240301123456;0;1;5;2000;0;12.5;12.25;50.0;2.5;150.0;" & String.Concat(Enumerable.Repeat("1F", 295)) & ";")
            With gclsCurrentMeasurement
                Assert.Equal(New Date(2024, 3, 1, 12, 34, 56), .MeasPositionDate(1))
                Assert.Equal(2000, .HighFreqLimit(1, 1))
                Assert.Equal(12.5, .RMSValue(1, 1), 3)
                Assert.Equal(150, .FreqSecondValue(1, 1), 3)
                Assert.Equal(31, .MeasValue(1, 1, 295))
            End With
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultureBefore
        End Try
    End Sub

    <Fact>
    Public Sub BusyInstrumentAnswersCanAndMeasureFetchesAgain()
        ' With MeasureSeconds=4 the instrument is still busy when first asked. Measure must still
        ' end with RMS 75 within 15 s.
        StartWithInstrument(NewDatabase("DeviceBusy"), "MeasureSeconds=4", "RMS=75")
        Dim frmMeasurement = OpenNormalMeasurement()
        Child(Of Button)(frmMeasurement, "btnMeasure").PerformClick()
        WaitFor(Function() gintMeasureStatus = 0, 15)
        Assert.Equal("75.0 (5Hz - 400kHz)", Child(Of DataGridView)(frmMeasurement, "dgridPositions").Rows(0).Cells(2).Value)
    End Sub

    <Fact>
    Public Sub RefusedSpectrumCommandIsReportedAsNotAccepted()
        ' A Refuse line makes the instrument reject exactly that command string. The import then
        ' stops with the refusal status and writes no file.
        StartWithInstrument("", "Refuse=:FETC:SPECT:LOW?;")
        Dim strFile = Path.Combine(gstructConfig.MeasStoragePath, "Refused.txt")
        Assert.Equal("Instrument is not accepting the command!", ImportLowSpectrum(strFile))
        Assert.False(File.Exists(strFile))
    End Sub

    <Fact>
    Public Sub BadXmodemPacketIsAnsweredWithNakAndSentAgain()
        StartWithInstrument("", "BadPacket=3")
        ' Logging is turned on through the flag instead of the menu; Dispose turns it off again.
        gflagCommLogging = True
        Dim strLog = Path.Combine(Application.StartupPath, "Comm.log")
        If File.Exists(strLog) Then File.Delete(strLog)
        Dim strFile = Path.Combine(gstructConfig.MeasStoragePath, "LowBad.txt")
        Assert.Equal("Done!", ImportLowSpectrum(strFile))
        ' Exactly one NAK (Chr(21)) is sent for the bad packet, and the packet sent again
        ' completes all 2400 lines.
        Assert.Single(File.ReadAllLines(strLog), Function(l) l.EndsWith(", Send: " & Chr(21)))
        Assert.Equal(2400, File.ReadAllLines(strFile).Length)
    End Sub

    <Fact>
    Public Sub EmptyMemoryImportSaysNoStoredValuesAndWritesNoFile()
        StartWithInstrument("")
        ' With nothing stored, the fetch writes no .dat file and reports "No stored values!".
        Assert.Empty(ImportFromInstrument())
        Assert.Equal("No stored values!", Child(Of Label)(gfrmMFMStorageFetch, "lblStatus").Text)
    End Sub

End Class
