Imports System.Runtime.CompilerServices
Imports System.Linq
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
        gstrTCOStandard(1) = "TCO '99"
        gstrTCOStandard(2) = "TCO '03"
        gstrTCOStandard(3) = "TCO '05"
        gstrTCOStandard(4) = "TCO '06"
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
        ' The forms went with the main window; the globals that name them must not outlive it.
        gfrmNewMeasMFM3000Normal = Nothing : gfrmNewMeasMFM3000EN50366 = Nothing
        gfrmNewMeasMFM3000ICNIRP = Nothing : gfrmNewMeasMFM3000IEC62233 = Nothing
        gfrmMeasurementMFM3000Normal = Nothing : gfrmMeasurementMFM3000EN50366 = Nothing
        gfrmMeasurementMFM3000ICNIRP = Nothing : gfrmMeasurementMFM3000IEC62233 = Nothing
        gfrmMeasMFM3000Search = Nothing : gfrmApplicant = Nothing : gfrmInfo = Nothing
        mqueAnswers.Clear()
        Messages.Clear()
    End Sub

    ''' <summary>Opens the stored measurement in the form of its standard as the search form does.</summary>
    Friend Function OpenMeasurement() As Form
        Dim lngIDNo = gclsCurrentMeasurement.IDNo
        Dim intStandardNo = gclsCurrentMeasurement.MeasStandardNo
        gclsCurrentMeasurement = New clsMeasurement
        gclsCurrentMeasurement.IDNo = lngIDNo
        gclsCurrentMeasurement.MeasStandardNo = intStandardNo
        Dim frmMeasurement As Form
        Select Case intStandardNo
            Case 1 : gfrmMeasurementMFM3000Normal = New frmMeasurementMFM3000Normal : frmMeasurement = gfrmMeasurementMFM3000Normal
            Case 2 : gfrmMeasurementMFM3000EN50366 = New frmMeasurementMFM3000EN50366 : frmMeasurement = gfrmMeasurementMFM3000EN50366
            Case 3, 4 : gfrmMeasurementMFM3000ICNIRP = New frmMeasurementMFM3000ICNIRP : frmMeasurement = gfrmMeasurementMFM3000ICNIRP
            Case Else : gfrmMeasurementMFM3000IEC62233 = New frmMeasurementMFM3000IEC62233 : frmMeasurement = gfrmMeasurementMFM3000IEC62233
        End Select
        frmMeasurement.MdiParent = gfrmMain
        frmMeasurement.Show()
        frmMeasurement.Activate()
        Application.DoEvents()
        Return frmMeasurement
    End Function

    ''' <summary>Clicks a menu entry as the user does.</summary>
    Friend Sub Click(ByVal mnuItem As MenuItem)
        mnuItem.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Texts of the message boxes that Answer has answered, in order.</summary>
    Friend ReadOnly Messages As New List(Of String)
    Private ReadOnly mqueAnswers As New Queue(Of String)
    Private WithEvents mtmrAnswer As Timer

    ''' <summary>
    ''' Answers the next modal windows as a user does: a message box by the button text given
    ''' ("OK", "Yes", "No"), a file or print dialog by a file name typed into it (or "" for its
    ''' default) and its accept button.
    ''' </summary>
    Friend Sub Answer(ParamArray astrAnswers() As String)
        For Each strAnswer In astrAnswers
            mqueAnswers.Enqueue(strAnswer)
        Next
        If mtmrAnswer Is Nothing Then mtmrAnswer = New Timer With {.Interval = 50}
        mtmrAnswer.Start()
    End Sub

    Private Sub mtmrAnswer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mtmrAnswer.Tick
        If mqueAnswers.Count = 0 Then mtmrAnswer.Stop() : Exit Sub
        For Each frmDialog As Form In Application.OpenForms.Cast(Of Form).Reverse().ToArray()
            If Not frmDialog.Modal OrElse Not frmDialog.Visible Then Continue For
            Dim strAnswer = mqueAnswers.Dequeue()
            Dim fldText = frmDialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If fldText IsNot Nothing Then
                Messages.Add(CStr(fldText.GetValue(frmDialog)))
                Controls(frmDialog).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = strAnswer).PerformClick()
            Else
                If strAnswer <> "" Then Controls(frmDialog).OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = strAnswer
                ' Posted, so that a prompt the accept opens is answered by a later tick.
                frmDialog.BeginInvoke(New MethodInvoker(AddressOf CType(frmDialog.AcceptButton, Button).PerformClick))
            End If
            Exit For
        Next
    End Sub

    Friend Function Controls(ByVal ctlParent As Control) As IEnumerable(Of Control)
        Return ctlParent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

End Module
