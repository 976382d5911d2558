Imports BelreRio.PelsalixGlobal
Imports BelreRio.LanguageGlobal

Public Class StartTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        StopProgram()
    End Sub

    <Theory>
    <InlineData(1, "Arkiv")>
    <InlineData(2, "File")>
    <InlineData(8, "Datei")>
    Public Sub MainWindowShowsMenusInStoredLanguage(intLanguageNo As Integer, strFileMenu As String)
        StartProgram(, intLanguageNo)
        Assert.Equal(strFileMenu, gfrmMain.mnuFile.Text)
        Assert.Equal(intLanguageNo = 2, gfrmMain.mnuFileLangEnglish.Checked)
        Assert.Equal(intLanguageNo = 1, gfrmMain.mnuFileLangSwedish.Checked)
        Assert.Equal("MFM 3000 Software", gfrmMain.Text)
    End Sub

    <Fact>
    Public Sub LanguageEnglishIsCheckedAndStored()
        StartProgram(, 1)
        Click(gfrmMain.mnuFileLangEnglish)
        Assert.Equal("File", gfrmMain.mnuFile.Text)
        Assert.True(gfrmMain.mnuFileLangEnglish.Checked)
        Assert.False(gfrmMain.mnuFileLangSwedish.Checked)
        Dim rgKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath)
        Assert.Equal("2", CStr(rgKey.GetValue("ViewLanguageNo")))
    End Sub

End Class
