Imports System.Runtime.CompilerServices
Imports BelreRio.PelsalixGlobal

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as Sub Main does up to the report licence, which its stand-in refuses:
''' registry, standard names, ConfigRead, the database when one is given, SetLanguage.
''' Message boxes are answered by Answer (Mono shows them modally).
''' </summary>
Friend Module Behind

    Friend ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "BelreRioTests")

    Friend Sub StartProgram(Optional ByVal strDatabase As String = "", Optional ByVal intLanguageNo As Integer = 2)
        Directory.CreateDirectory(Folder)
        gstrRegistryPath = "SOFTWARE\Pelsalix\MFM3000"
        Dim rgKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
        rgKey.SetValue("DatabaseName", strDatabase)
        rgKey.SetValue("MeasStoragePath", Folder)
        rgKey.Close()
        gstructConfig.DatabaseName = strDatabase
        gstructConfig.MeasStoragePath = Folder
        gintCurLanguageNo = intLanguageNo
        gstrMeasStandard(1) = "Normal"
        gstrMeasStandard(2) = "EN50366"
        gstrMeasStandard(3) = "ICNIRP Public"
        gstrMeasStandard(4) = "ICNIRP Occupational"
        gstrMeasStandard(5) = "IEC62233"
        ConfigRead()
        If strDatabase <> "" Then AccessDatabaseInit()
        SetLanguage()
        gfrmMain = New frmMain
        gfrmMain.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>A new empty database made the way File ▸ Database ▸ Create makes it.</summary>
    Friend Function NewDatabase(ByVal strName As String) As String
        Directory.CreateDirectory(Folder)
        Dim strPath = Path.Combine(Folder, strName & ".mdb")
        If File.Exists(strPath) Then File.Delete(strPath)
        Dim objCatalog As New ADOX.CatalogClass
        objCatalog.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strPath)
        Return strPath
    End Function

    Friend Sub StopProgram()
        If gfrmMain IsNot Nothing AndAlso Not gfrmMain.IsDisposed Then
            For Each frmChild As Form In gfrmMain.MdiChildren
                frmChild.Dispose()
            Next
            gfrmMain.Dispose()
        End If
        gfrmMain = Nothing
    End Sub

    ''' <summary>Clicks a menu entry as the user does.</summary>
    Friend Sub Click(ByVal mnuItem As MenuItem)
        mnuItem.PerformClick()
        Application.DoEvents()
    End Sub

End Module
