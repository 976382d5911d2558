Imports BelreRio.PelsalixGlobal
Imports BelreRio.LanguageGlobal
Imports BelreRio.MFMAccess

Public Class StartTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        StopProgram()
    End Sub

    <Fact>
    Public Sub MainWindowShowsMenusInStoredLanguage()
        ' The second argument 1 is a stored language under which the menus read in Swedish. After
        ' English is chosen, the registry holds 2.
        StartProgram(, 1)
        Assert.Equal("Arkiv", gfrmMain.mnuFile.Text)
        Assert.True(gfrmMain.mnuFileLangSwedish.Checked)
        Assert.False(gfrmMain.mnuFileLangEnglish.Checked)
        Assert.Equal("MFM 3000 Software", gfrmMain.Text)
    End Sub

    <Fact>
    Public Sub LanguageEnglishIsCheckedAndStored()
        StartProgram(, 1)
        ' Clicking English must do three things at once: rename the menus, swap the two check
        ' marks and store the choice in the registry.
        Click(gfrmMain.mnuFileLangEnglish)
        Assert.Equal("File", gfrmMain.mnuFile.Text)
        Assert.True(gfrmMain.mnuFileLangEnglish.Checked)
        Assert.False(gfrmMain.mnuFileLangSwedish.Checked)
        ' The stored choice is read back from LocalMachine under the program's registry path,
        ' where the next start will find it.
        Dim rgKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath)
        Assert.Equal("2", CStr(rgKey.GetValue("ViewLanguageNo")))
    End Sub

End Class

''' <summary>
''' This class has no Dispose. Each test cleans up in its own Finally block, because one runs a
''' separate process.
''' </summary>
Public Class StartProcessTests

    <Fact>
    Public Sub FirstStartCreatesRegistryKeyInEnglishAndStopsAtReportLicence()
        Dim strKey = "SOFTWARE\Pelsalix\MFM3000"
        ' Passing False means no exception is raised when the key is already absent. Either way,
        ' the program next starts as on a first run.
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(strKey, False)
        Dim strLog = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BelreRioError.log")
        If File.Exists(strLog) Then File.Delete(strLog)
        ' Starting without the shell makes objProcess the program itself, so HasExited and Kill
        ' act on it.
        Dim objStart As New ProcessStartInfo("mono", "BelreRio.exe") With {
            .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False}
        Dim objProcess = Process.Start(objStart)
        Try
            Dim rgKey As Microsoft.Win32.RegistryKey = Nothing
            ' The loop polls up to 100 times at 200 ms, about 20 seconds, until the key exists and
            ' holds the language value.
            For intWait = 1 To 100
                rgKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strKey)
                If rgKey IsNot Nothing AndAlso rgKey.GetValue("ViewLanguageNo") IsNot Nothing Then Exit For
                Threading.Thread.Sleep(200)
            Next
            ' A first start stores "2", the English language number.
            Assert.Equal("2", CStr(rgKey.GetValue("ViewLanguageNo")))
            ' The program waits in its message box about the licence: it is still running.
            Threading.Thread.Sleep(1000)
            Assert.False(objProcess.HasExited)
        Finally
            ' Killing the process in Finally ends the program even if an assertion failed, so it
            ' never stays blocked in its message box.
            objProcess.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub OKOnTheReportLicenceMessageEndsTheStart()
        ' Removing the key sends Main down the first-start path that shows the licence message.
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Pelsalix\MFM3000", False)
        ' Ends the message loop if Main is left in one with no window.
        Dim blnLeftRunning = False
        ' A WinForms timer ticks only while a message loop runs on this thread. If Main is stuck
        ' in one after 3 seconds, the tick records it and ExitThread ends that loop.
        Dim tmrStop As New Timer With {.Interval = 3000}
        AddHandler tmrStop.Tick, Sub()
                                     blnLeftRunning = True
                                     tmrStop.Stop()
                                     Application.ExitThread()
                                 End Sub
        tmrStop.Start()
        Try
            ' The queued "OK" answers the licence message that Main shows.
            Answer("OK")
            Main()
            ' The timer is stopped as soon as Main returns, so it cannot tick later.
            tmrStop.Stop()
            Assert.Contains("MFMReport.lic", Messages.Single())
            ' A False flag shows Main returned on its own, not because the timer ended its loop.
            Assert.False(blnLeftRunning)
        Finally
            StopProgram()
        End Try
    End Sub

End Class

Public Class MenuTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        StopProgram()
    End Sub

    <Fact>
    Public Sub NewMeasurementWithoutDatabaseSaysSo()
        StartProgram()
        ' Messages from start-up are cleared, so only those caused by the click are compared.
        Messages.Clear()
        Answer("OK")
        Click(gfrmMain.mnuFileNew1)
        Assert.Equal({"No database is attached!"}, Messages)
        ' The new-measurement form must not be created when the click is refused.
        Assert.Null(gfrmNewMeasMFM3000Normal)
    End Sub

    <Fact>
    Public Sub AboutShowsVersionFromAssembly()
        StartProgram()
        Click(gfrmMain.mnuInfoAbout)
        Assert.Equal("Version 3.0.0.0", gfrmInfo.lblVersion.Text)
        Assert.NotNull(gfrmInfo.imgLogotype.Image)
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgram()
        StartProgram()
        Click(gfrmMain.mnuFileExit)
        Assert.True(gfrmMain.IsDisposed)
    End Sub

End Class

Public Class StoragePathTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        StopProgram()
    End Sub

    <Fact>
    Public Sub StoredMeasurementsPathIsWrittenToRegistry()
        StartProgram()
        ' CreateSubKey opens or creates the key. Emptying the path first makes sure the compared
        ' value can only come from the menu.
        Dim rgKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
        rgKey.SetValue("MeasStoragePath", "")
        ' With an empty answer to the folder dialog, the value stored is Folder, as the assertion
        ' expects.
        Answer("")
        Click(gfrmMain.mnuFileConfigStoragePath)
        rgKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath)
        Assert.Equal(Folder, CStr(rgKey.GetValue("MeasStoragePath")))
    End Sub

End Class
