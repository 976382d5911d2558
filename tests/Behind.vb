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

    ''' <summary>Opens the stored measurement as the user does: File ▸ Open, Search from 2000 on, a click on its row.</summary>
    Friend Function OpenMeasurement() As Form
        Dim strIDNo = gclsCurrentMeasurement.IDNo.ToString
        Click(gfrmMain.mnuFileOpen)
        gfrmMeasMFM3000Search.FromDateTimePicker.Value = New Date(2000, 1, 1)
        gfrmMeasMFM3000Search.btnSearch.PerformClick()
        Dim dgrid = gfrmMeasMFM3000Search.dgridMeasurement
        ClickCell(dgrid, dgrid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value).Trim() = strIDNo).Index)
        Return gfrmMain.ActiveMdiChild
    End Function

    ''' <summary>Clicks a cell of a grid as the user does.</summary>
    Friend Sub ClickCell(ByVal dgrid As DataGridView, ByVal intRow As Integer, Optional ByVal intColumn As Integer = 0)
        dgrid.CurrentCell = dgrid.Rows(intRow).Cells(intColumn)
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dgrid, {New DataGridViewCellEventArgs(intColumn, intRow)})
        Application.DoEvents()
    End Sub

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
