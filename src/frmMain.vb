Imports Microsoft.Win32

''' <summary>
''' Main window of the program and the MDI parent of the measurement, search, configuration,
''' applicant and info forms it opens. Most menu handlers follow one pattern: a global variable
''' holds each window, a Yes/No prompt comes before an open instance is replaced, and then a new
''' instance is created, given MdiParent = Me where the code sets it, shown and activated. Settings
''' chosen here (database name, storage path, language number) are kept in gstructConfig or the
''' language globals and written under HKEY_LOCAL_MACHINE at gstrRegistryPath. tmrMain drives the
''' two fetch objects one step at a time.
''' </summary>
Friend Class frmMain
    Const LogicName As String = "frmMain"

    ''' <summary>
    ''' The menu language and the checked language entry come from gintCurLanguageNo and the
    ''' gstrLge_ strings as they stand when the form is constructed.
    ''' </summary>
    Friend Sub New()
        InitializeComponent()
        ' This reads the menu items created by InitializeComponent, so it has to follow it.
        frmMain_SetMenuTexts()
    End Sub

    ''' <summary>
    ''' Closing an MDI parent also closes the children attached with MdiParent = Me. The windows
    ''' shown without an MdiParent, such as the device, fetch and erase forms, are not children of
    ''' this form.
    ''' </summary>
    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        ' Dispose after Close releases the form and its components container at once.
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Brings the language check marks and the translated captions in line with gintCurLanguageNo.
    ''' Only the out-of-range branch loads strings here. For 1 to 8 it copies whatever the gstrLge_
    ''' globals hold at that moment, which is why each language handler calls SetLanguage before
    ''' calling this method. It is called from the constructor and from all eight language handlers.
    ''' </summary>
    Private Sub frmMain_SetMenuTexts()
        Const cstrSub As String = "frmMain_SetMenuTexts"

        Try
            ' All checks are cleared first, so exactly one language is checked afterwards.
            mnuFileLangEnglish.Checked = False
            mnuFileLangSwedish.Checked = False
            mnuFileLangGerman.Checked = False
            mnuFileLangFrench.Checked = False
            mnuFileLangSpanish.Checked = False
            mnuFileLangDanish.Checked = False
            mnuFileLangFinnish.Checked = False
            mnuFileLangNorwegian.Checked = False

            ' The numbers do not follow menu order: 1 Swedish, 2 English, 3 Danish, 4 Spanish, 5
            ' Norwegian, 6 Finnish, 7 French, 8 German. Any other value, including 0, loads the
            ' English strings and checks English.
            Select Case gintCurLanguageNo
                Case 1 ' Swedish
                    mnuFileLangSwedish.Checked = True
                Case 2 ' English
                    mnuFileLangEnglish.Checked = True
                Case 3 ' Danish
                    mnuFileLangDanish.Checked = True
                Case 4 ' Spanish
                    mnuFileLangSpanish.Checked = True
                Case 5 ' Norwegian
                    mnuFileLangNorwegian.Checked = True
                Case 6 ' Finnish
                    mnuFileLangFinnish.Checked = True
                Case 7 ' French
                    mnuFileLangFrench.Checked = True
                Case 8 ' German
                    mnuFileLangGerman.Checked = True
                Case Else
                    ' This branch leaves gintCurLanguageNo untouched. With a stored value of 0,
                    ' the English strings are loaded and English is checked, but the global stays
                    ' 0, so the next call takes this branch again and reloads English.
                    LanguageEnglish.SetEnglish()
                    mnuFileLangEnglish.Checked = True
            End Select

            ' The texts are read after the Select, so for an out-of-range number the English
            ' strings are already loaded when they are assigned.
            mnuFile.Text = gstrLge_Mnu_File
            ' With the File caption above, these are the fifteen items whose text comes from the
            ' language strings. The New, Export and device entries get fixed English text in
            ' frmMain_Load, so a language change leaves them as they are.
            mnuFileExit.Text = gstrLge_Mnu_Exit
            mnuOptions.Text = gstrLge_Options
            mnuOptionsConfig.Text = gstrLge_Configuration
            mnuInfo.Text = gstrLge_Mnu_Info
            mnuInfoAbout.Text = gstrLge_MnuInfo_About
            ' The eight language captions are refreshed here even while frmMain_Load keeps seven
            ' of those entries hidden.
            mnuFileLanguage.Text = gstrLge_Language
            mnuFileLangEnglish.Text = gstrLge_English
            mnuFileLangSwedish.Text = gstrLge_Swedish
            mnuFileLangGerman.Text = gstrLge_German
            mnuFileLangFrench.Text = gstrLge_French
            mnuFileLangSpanish.Text = gstrLge_Spanish
            mnuFileLangDanish.Text = gstrLge_Danish
            mnuFileLangFinnish.Text = gstrLge_Finnish
            mnuFileLangNorwegian.Text = gstrLge_Norwegian

        Catch ex As Exception
            ' The message box shows only source and message. The log line adds the exception type
            ' and is filed under cstrSub. The handler ends after this, so the event dispatch that
            ' raised the click does not see the exception.
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            ' Every handler ends with a forced full collection and a wait for pending finalizers.
            ' This blocks the UI thread until both finish.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Norwegian is number 5. frmMain_Load hides this entry, so the handler can be reached from the
    ''' menu only while the entry is visible.
    ''' </summary>
    Private Sub mnuFileLangNorwegian_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuFileLangNorwegian.Click
        Const cstrSub As String = "frmMain_mnuFileLangSwedish_Click"

        Try

            ' The order is fixed: the number is set, written and applied, and the menu refresh
            ' comes last so it reads the strings after SetLanguage has run.
            gintCurLanguageNo = 5
            ' Storing comes before applying. If SetLanguage throws, WriteLanguageToRegistry has
            ' already run and gintCurLanguageNo is already 5. frmMain_SetMenuTexts is then
            ' skipped, so the menu keeps its previous texts and check marks.
            WriteLanguageToRegistry()
            SetLanguage()
            frmMain_SetMenuTexts()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Finnish is number 6. The sequence matches the Norwegian handler: set the global, write it,
    ''' apply it, then refresh the menu.
    ''' </summary>
    Private Sub mnuFileLangFinnish_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuFileLangFinnish.Click
        Const cstrSub As String = "frmMain_mnuFileLangSwedish_Click"

        Try

            gintCurLanguageNo = 6
            WriteLanguageToRegistry()
            SetLanguage()
            ' frmMain_SetMenuTexts sees 6 and checks Finnish, after clearing all eight check marks
            ' first.
            frmMain_SetMenuTexts()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Danish is number 3, although it comes between Spanish and Finnish in the order the check
    ''' marks are cleared. The number, not the menu position, decides which entry
    ''' frmMain_SetMenuTexts checks.
    ''' </summary>
    Private Sub mnuFileLangDanish_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuFileLangDanish.Click
        Const cstrSub As String = "frmMain_mnuFileLangSwedish_Click"

        Try

            gintCurLanguageNo = 3
            WriteLanguageToRegistry()
            SetLanguage()
            frmMain_SetMenuTexts()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Spanish is number 4. Like the other hidden language entries, it cannot be picked from the
    ''' menu while frmMain_Load keeps it invisible.
    ''' </summary>
    Private Sub mnuFileLangSpanish_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuFileLangSpanish.Click
        Const cstrSub As String = "frmMain_mnuFileLangSwedish_Click"

        Try

            gintCurLanguageNo = 4
            WriteLanguageToRegistry()
            SetLanguage()
            frmMain_SetMenuTexts()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' French is number 7. The handler differs from its neighbours only in that number.
    ''' </summary>
    Private Sub mnuFileLangFrench_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuFileLangFrench.Click
        Const cstrSub As String = "frmMain_mnuFileLangSwedish_Click"

        Try

            gintCurLanguageNo = 7
            WriteLanguageToRegistry()
            SetLanguage()
            frmMain_SetMenuTexts()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' German is number 8, the highest value the Select in frmMain_SetMenuTexts matches. A stored 9
    ''' or more falls to the English branch instead.
    ''' </summary>
    Private Sub mnuFileLangGerman_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuFileLangGerman.Click
        Const cstrSub As String = "frmMain_mnuFileLangSwedish_Click"

        Try

            gintCurLanguageNo = 8
            WriteLanguageToRegistry()
            SetLanguage()
            frmMain_SetMenuTexts()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Swedish is number 1, the lowest value the Select matches. A stored 0 or a negative number
    ''' falls to the English branch.
    ''' </summary>
    Private Sub mnuFileLangSwedish_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuFileLangSwedish.Click
        Const cstrSub As String = "frmMain_mnuFileLangSwedish_Click"

        Try

            gintCurLanguageNo = 1
            WriteLanguageToRegistry()
            SetLanguage()
            frmMain_SetMenuTexts()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' English is number 2 and the only language entry frmMain_Load leaves visible. Choosing it
    ''' applies English through SetLanguage, whereas an out-of-range number reaches English through
    ''' LanguageEnglish.SetEnglish inside frmMain_SetMenuTexts.
    ''' </summary>
    Private Sub mnuFileLangEnglish_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuFileLangEnglish.Click
        Const cstrSub As String = "frmMain_mnuFileLangEnglish_Click"

        Try

            gintCurLanguageNo = 2
            WriteLanguageToRegistry()
            SetLanguage()
            frmMain_SetMenuTexts()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmEFMDevice as an MDI child. Unlike the EFM entry, this handler does not assign
    ''' gintCurrentDeviceNo, so it keeps whatever value a device entry last set.
    ''' </summary>
    Private Sub mnuOptionsConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsConfig.Click
        Const cstrSub As String = "frmMain_mnuOptionsConfig_Click"

        Try

            ' The configuration entry and the EFM entry share gfrmEFMDevice, so either one
            ' replaces a form opened by the other.
            If Not gfrmEFMDevice Is Nothing Then
                ' No keeps the open form and opens nothing new. Yes closes it first, so afterwards
                ' the global refers only to the new instance.
                If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    gfrmEFMDevice.Close()
                    ' The reference is cleared before the new form is created. If the constructor
                    ' below throws, the global is left as Nothing instead of pointing at the
                    ' closed form.
                    gfrmEFMDevice = Nothing
                End If
            End If

            gfrmEFMDevice = New frmEFMDevice
            gfrmEFMDevice.MdiParent = Me
            gfrmEFMDevice.Show()
            ' After Show, Activate brings the new child to the front of the MDI client area.
            gfrmEFMDevice.Activate()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmInfo as an MDI child with the same replace-after-confirmation steps. No attached
    ''' database is needed.
    ''' </summary>
    Private Sub mnuInfoAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfoAbout.Click
        Const cstrSub As String = "frmMain_mnuInfoAbout_Click"

        Try

            If Not gfrmInfo Is Nothing Then
                If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    gfrmInfo.Close()
                    gfrmInfo = Nothing
                End If
            End If

            gfrmInfo = New frmInfo
            gfrmInfo.MdiParent = Me
            gfrmInfo.Show()
            gfrmInfo.Activate()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmMeasMFM3000Search as an MDI child, but only when a database name is configured. It
    ''' replaces the search form and the four forms held in the gfrmMeasurementMFM3000 globals. The
    ''' forms opened by the New entries are held in the separate gfrmNewMeas globals and stay open.
    ''' </summary>
    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click
        Const cstrSub As String = "frmMain_mnuFileOpen_Click"

        Try

            ' A trimmed empty name counts as no database. The box has only an OK button, so the
            ' comparison holds and the handler leaves without opening a form.
            If Len(Trim(gstructConfig.DatabaseName)) = 0 Then
                If MessageBox.Show("No database is attached!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            Else

                ' Opening the search form closes any of the four measurement forms after a single
                ' confirmation.
                If (gfrmMeasMFM3000Search Is Nothing And gfrmMeasurementMFM3000Normal Is Nothing And _
                        gfrmMeasurementMFM3000EN50366 Is Nothing And gfrmMeasurementMFM3000ICNIRP Is Nothing And _
                        gfrmMeasurementMFM3000IEC62233 Is Nothing) = False Then
                    If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    Else
                        ' In a single-line If, both statements joined by the colon belong to Then.
                        ' The reference is therefore cleared only when that form exists.
                        If Not gfrmMeasMFM3000Search Is Nothing Then gfrmMeasMFM3000Search.Close() : gfrmMeasMFM3000Search = Nothing
                        If Not gfrmMeasurementMFM3000Normal Is Nothing Then gfrmMeasurementMFM3000Normal.Close() : gfrmMeasurementMFM3000Normal = Nothing
                        If Not gfrmMeasurementMFM3000EN50366 Is Nothing Then gfrmMeasurementMFM3000EN50366.Close() : gfrmMeasurementMFM3000EN50366 = Nothing
                        If Not gfrmMeasurementMFM3000ICNIRP Is Nothing Then gfrmMeasurementMFM3000ICNIRP.Close() : gfrmMeasurementMFM3000ICNIRP = Nothing
                        If Not gfrmMeasurementMFM3000IEC62233 Is Nothing Then gfrmMeasurementMFM3000IEC62233.Close() : gfrmMeasurementMFM3000IEC62233 = Nothing
                    End If
                End If

                ' After the block above, all five globals are Nothing. Only the search form is
                ' recreated here, and the four measurement globals stay empty.
                gfrmMeasMFM3000Search = New frmMeasMFM3000Search()
                ' Setting MdiParent requires this form to be an MDI container. The search form
                ' then stays inside its client area.
                gfrmMeasMFM3000Search.MdiParent = Me
                gfrmMeasMFM3000Search.Show()
                gfrmMeasMFM3000Search.Activate()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmMeasConfig as an MDI child. Like the Configuration and About entries, it does not
    ''' check for an attached database.
    ''' </summary>
    Private Sub mnuOptionsMeasConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsMeasConfig.Click
        Const cstrSub As String = "frmMain_mnuOptionsMeasConfig_Click"

        Try

            If Not gfrmMeasConfig Is Nothing Then
                If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    gfrmMeasConfig.Close()
                    gfrmMeasConfig = Nothing
                End If
            End If

            gfrmMeasConfig = New frmMeasConfig
            gfrmMeasConfig.MdiParent = Me
            gfrmMeasConfig.Show()
            gfrmMeasConfig.Activate()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Runs after the constructor, so the translated captions are already in place. This handler
    ''' then fixes the window title, starts polling, and sets the visibility and fixed English texts
    ''' of the device, New and Export entries, which frmMain_SetMenuTexts does not touch.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Const cstrSub As String = "frmMain_frmMain_Load"

        Try

            ' This replaces the caption set in the designer.
            Me.Text = "MFM 3000 Software"

            ' Polling starts only here; the designer leaves the timer disabled.
            tmrMain.Enabled = True

            'Last version with MFM3000
            mnuFileConfigUSBDevice.Visible = True
            ' This text is fixed English, and frmMain_SetMenuTexts does not overwrite it when the
            ' language changes.
            mnuFileConfigUSBDevice.Text = "MFM 3000 Device"
            ' The 2000-series position entries and the EFM entry stay hidden, so their handlers
            ' cannot be reached from the menu while these lines stand.
            mnuFileConfigUSBDeviceDown.Visible = False
            mnuFileConfigUSBDeviceCenter.Visible = False
            mnuFileConfigUSBDeviceUp.Visible = False
            mnuFileConfigEFMDevice.Visible = False

            ' gstrMeasStandard is read at indexes 1 to 5, one per New entry. Entry 1 is labelled
            ' as a mode, the rest as standards.
            mnuFileNew1.Text = gstrMeasStandard(1) & " Mode"
            ' New entry n opens the form for standard n and sets MeasStandardNo to n, so the
            ' caption index matches the standard number. If gstrMeasStandard(2) holds "X", the
            ' second entry reads "X Standard". gstrMeasStandard must have an element at index 5
            ' when this runs, or the reads throw and the Catch below reports it.
            mnuFileNew2.Text = gstrMeasStandard(2) & " Standard"
            mnuFileNew3.Text = gstrMeasStandard(3) & " Standard"
            mnuFileNew4.Text = gstrMeasStandard(4) & " Standard"
            mnuFileNew5.Text = gstrMeasStandard(5) & " Standard"
            mnuFileConfigEraseUSBDevice.Visible = True
            mnuFileConfigStoragePath.Visible = True
            mnuFileConfigUSB_4761.Visible = False
            mnuSep4.Visible = True
            ' The Export menu and both of its entries are shown with fixed English texts.
            ' mnuFileImport is made visible without a text being set here.
            mnuFileExport.Visible = True
            mnuFileExportMeasurement.Visible = True
            mnuFileExportMeasurement.Text = "Export current measurement"
            mnuFileExportStoredMeas.Visible = True
            mnuFileExportStoredMeas.Text = "Export stored measurement"
            mnuFileExportToDatabase.Visible = False
            mnuFileImport.Visible = True
            ' Only English stays visible among the languages. A stored number can still select
            ' another language through frmMain_SetMenuTexts at start-up.
            mnuFileLangDanish.Visible = False
            mnuFileLangFinnish.Visible = False
            mnuFileLangFrench.Visible = False
            mnuFileLangGerman.Visible = False
            mnuFileLangNorwegian.Visible = False
            mnuFileLangSpanish.Visible = False
            mnuFileLangSwedish.Visible = False

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' This handler has no Finally, so the forced collection that the menu handlers run does not
    ''' happen on every tick.
    ''' </summary>
    Private Sub tmrMain_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMain.Tick
        Const cstrSub As String = "frmMain_tmrMain_Tick"

        Try

            ' Ticks are stopped while the fetch steps run, so a slow FetchTimer call cannot be
            ' entered again by a tick arriving at the 10 ms interval. If either call throws, the
            ' Catch below does not set Enabled back, and polling stays off after that error.
            tmrMain.Enabled = False

            ' Both fetches can be polled in the same tick, storage before spectrum; each is
            ' stepped only while its own InProgress flag is set.
            If gclsMFMStorageFetch.InProgress Then
                ' Runs one step of the storage fetch. The tick skips this object once InProgress
                ' is false, and nothing in this form clears that flag.
                gclsMFMStorageFetch.FetchTimer()
            End If
            If gclsMFMSpectrumFetch.InProgress Then
                ' This runs after the storage step in the same tick. A tick with both fetches
                ' active therefore does two steps back to back before the timer is enabled again.
                gclsMFMSpectrumFetch.FetchTimer()
            End If

            ' Re-enabling only after both calls return makes the 10 ms the gap between steps, not
            ' their period.
            tmrMain.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        End Try

    End Sub

    Private Sub mnuCommUSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommUSB.Click
        Const cstrSub As String = "frmMain_mnuCommUSB_Click"

        Try

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    Private Sub mnuMFM2000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMFM2000.Click
        Const cstrSub As String = "frmMain_mnuMFM2000_Click"

        Try

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Selects device 0 and opens frmMFMDevice as a separate window. All four device entries share
    ''' gfrmUSBDevice, so choosing one replaces a device form opened by another entry, whatever
    ''' position it was opened for.
    ''' </summary>
    Private Sub mnuFileConfigUSBDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileConfigUSBDevice.Click
        Const cstrSub As String = "frmMain_mnuFileConfigUSBDevice_Click"

        Try

            ' The device number is set before the prompt, so answering No still leaves the
            ' selection changed. 0 is the MFM 3000 entry; the other entries use 1 for -300mm, 2
            ' for Center and 3 for +300mm, and the EFM entry also uses 0.
            gintCurrentDeviceNo = 0
            If Not gfrmUSBDevice Is Nothing Then
                If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    gfrmUSBDevice.Close()
                    gfrmUSBDevice = Nothing
                End If
            End If

            ' This form gets no MdiParent, so it opens as a separate top-level window, unlike the
            ' measurement forms.
            gfrmUSBDevice = New frmMFMDevice

            ' Show returns at once, so the device window is modeless and this form stays usable
            ' while it is open.
            gfrmUSBDevice.Show()
            gfrmUSBDevice.Activate()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Selects the Center position, device 2. frmMain_Load hides this entry, so it can be reached
    ''' from the menu only while the entry is visible.
    ''' </summary>
    Private Sub mnuFileConfigUSBDeviceCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileConfigUSBDeviceCenter.Click
        Const cstrSub As String = "frmMain_mnuFileConfigUSBDeviceCenter_Click"

        Try

            gintCurrentDeviceNo = 2
            If Not gfrmUSBDevice Is Nothing Then
                If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    gfrmUSBDevice.Close()
                    gfrmUSBDevice = Nothing
                End If
            End If

            gfrmUSBDevice = New frmMFMDevice

            gfrmUSBDevice.Show()
            gfrmUSBDevice.Activate()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Selects device 1, the -300mm position in the numbering listed in the MFM 3000 handler. It is
    ''' hidden by frmMain_Load, like the Center entry.
    ''' </summary>
    Private Sub mnuFileConfigUSBDeviceDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileConfigUSBDeviceDown.Click
        Const cstrSub As String = "frmMain_mnuFileConfigUSBDeviceDown_Click"

        Try

            gintCurrentDeviceNo = 1
            If Not gfrmUSBDevice Is Nothing Then
                If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    gfrmUSBDevice.Close()
                    gfrmUSBDevice = Nothing
                End If
            End If

            gfrmUSBDevice = New frmMFMDevice

            gfrmUSBDevice.Show()
            gfrmUSBDevice.Activate()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Selects device 3, the +300mm position. Only the number assigned differs from the Down and
    ''' Center handlers.
    ''' </summary>
    Private Sub mnuFileConfigUSBDeviceUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileConfigUSBDeviceUp.Click
        Const cstrSub As String = "frmMain_mnuFileConfigUSBDeviceUp_Click"

        Try

            gintCurrentDeviceNo = 3
            If Not gfrmUSBDevice Is Nothing Then
                If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    gfrmUSBDevice.Close()
                    gfrmUSBDevice = Nothing
                End If
            End If

            gfrmUSBDevice = New frmMFMDevice

            gfrmUSBDevice.Show()
            gfrmUSBDevice.Activate()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Starts a new measurement of standard 1 in frmNewMeasMFM3000Normal, shown as an MDI child. A
    ''' database name must be configured first. Without one, the user gets a warning and no form
    ''' opens.
    ''' </summary>
    Private Sub mnuFileNew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew1.Click
        Const cstrSub As String = "frmMain_mnuFileNew1_Click"

        Try

            If Len(Trim(gstructConfig.DatabaseName)) = 0 Then
                If MessageBox.Show("No database is attached!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            Else

                ' The Is Nothing tests are joined with a non-short-circuit And. The prompt appears
                ' if any one of these forms exists, and Yes closes all of them, not only the one
                ' being replaced.
                If (gfrmNewMeasMFM3000Normal Is Nothing And gfrmNewMeasMFM3000EN50366 Is Nothing And _
                        gfrmNewMeasMFM3000IEC62233 Is Nothing And gfrmNewMeasMFM3000ICNIRP Is Nothing) = False Then
                    If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    Else
                        If Not gfrmNewMeasMFM3000Normal Is Nothing Then gfrmNewMeasMFM3000Normal.Close() : gfrmNewMeasMFM3000Normal = Nothing
                        If Not gfrmNewMeasMFM3000EN50366 Is Nothing Then gfrmNewMeasMFM3000EN50366.Close() : gfrmNewMeasMFM3000EN50366 = Nothing
                        If Not gfrmNewMeasMFM3000IEC62233 Is Nothing Then gfrmNewMeasMFM3000IEC62233.Close() : gfrmNewMeasMFM3000IEC62233 = Nothing
                        If Not gfrmNewMeasMFM3000ICNIRP Is Nothing Then gfrmNewMeasMFM3000ICNIRP.Close() : gfrmNewMeasMFM3000ICNIRP = Nothing
                    End If
                End If

                ' MeasStandardNo is set before the form is constructed, so anything the form reads
                ' during construction or Load already sees 1. If the user answered No above, the
                ' handler left before this line and MeasStandardNo keeps its previous value.
                gclsCurrentMeasurement.MeasStandardNo = 1
                gfrmNewMeasMFM3000Normal = New frmNewMeasMFM3000Normal()
                gfrmNewMeasMFM3000Normal.MdiParent = Me
                gfrmNewMeasMFM3000Normal.Show()
                gfrmNewMeasMFM3000Normal.Activate()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Starts standard 2 in frmNewMeasMFM3000EN50366. The database check, the prompt and the
    ''' closing of the four New forms match the standard 1 handler.
    ''' </summary>
    Private Sub mnuFileNew2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew2.Click
        Const cstrSub As String = "frmMain_mnuFileNew2_Click"

        Try

            If Len(Trim(gstructConfig.DatabaseName)) = 0 Then
                If MessageBox.Show("No database is attached!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            Else

                If (gfrmNewMeasMFM3000Normal Is Nothing And gfrmNewMeasMFM3000EN50366 Is Nothing And _
                        gfrmNewMeasMFM3000IEC62233 Is Nothing And gfrmNewMeasMFM3000ICNIRP Is Nothing) = False Then
                    If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    Else
                        If Not gfrmNewMeasMFM3000Normal Is Nothing Then gfrmNewMeasMFM3000Normal.Close() : gfrmNewMeasMFM3000Normal = Nothing
                        If Not gfrmNewMeasMFM3000EN50366 Is Nothing Then gfrmNewMeasMFM3000EN50366.Close() : gfrmNewMeasMFM3000EN50366 = Nothing
                        If Not gfrmNewMeasMFM3000IEC62233 Is Nothing Then gfrmNewMeasMFM3000IEC62233.Close() : gfrmNewMeasMFM3000IEC62233 = Nothing
                        If Not gfrmNewMeasMFM3000ICNIRP Is Nothing Then gfrmNewMeasMFM3000ICNIRP.Close() : gfrmNewMeasMFM3000ICNIRP = Nothing
                    End If
                End If

                gclsCurrentMeasurement.MeasStandardNo = 2
                gfrmNewMeasMFM3000EN50366 = New frmNewMeasMFM3000EN50366()
                gfrmNewMeasMFM3000EN50366.MdiParent = Me
                gfrmNewMeasMFM3000EN50366.Show()
                gfrmNewMeasMFM3000EN50366.Activate()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Starts standard 3 in frmNewMeasMFM3000ICNIRP. The prompt checks the same four New forms, so
    ''' an ICNIRP form opened for standard 4 is also replaced here.
    ''' </summary>
    Private Sub mnuFileNew3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew3.Click
        Const cstrSub As String = "frmMain_mnuFileNew3_Click"

        Try

            If Len(Trim(gstructConfig.DatabaseName)) = 0 Then
                If MessageBox.Show("No database is attached!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            Else

                If (gfrmNewMeasMFM3000Normal Is Nothing And gfrmNewMeasMFM3000EN50366 Is Nothing And _
                        gfrmNewMeasMFM3000IEC62233 Is Nothing And gfrmNewMeasMFM3000ICNIRP Is Nothing) = False Then
                    If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    Else
                        If Not gfrmNewMeasMFM3000Normal Is Nothing Then gfrmNewMeasMFM3000Normal.Close() : gfrmNewMeasMFM3000Normal = Nothing
                        If Not gfrmNewMeasMFM3000EN50366 Is Nothing Then gfrmNewMeasMFM3000EN50366.Close() : gfrmNewMeasMFM3000EN50366 = Nothing
                        If Not gfrmNewMeasMFM3000IEC62233 Is Nothing Then gfrmNewMeasMFM3000IEC62233.Close() : gfrmNewMeasMFM3000IEC62233 = Nothing
                        If Not gfrmNewMeasMFM3000ICNIRP Is Nothing Then gfrmNewMeasMFM3000ICNIRP.Close() : gfrmNewMeasMFM3000ICNIRP = Nothing
                    End If
                End If

                gclsCurrentMeasurement.MeasStandardNo = 3
                gfrmNewMeasMFM3000ICNIRP = New frmNewMeasMFM3000ICNIRP()
                gfrmNewMeasMFM3000ICNIRP.MdiParent = Me
                gfrmNewMeasMFM3000ICNIRP.Show()
                gfrmNewMeasMFM3000ICNIRP.Activate()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Standard 4 uses gfrmNewMeasMFM3000ICNIRP, the same global as standard 3. Through these
    ''' entries, the two cannot be open at the same time.
    ''' </summary>
    Private Sub mnuFileNew4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew4.Click
        Const cstrSub As String = "frmMain_mnuFileNew4_Click"

        Try

            If Len(Trim(gstructConfig.DatabaseName)) = 0 Then
                If MessageBox.Show("No database is attached!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            Else

                If (gfrmNewMeasMFM3000Normal Is Nothing And gfrmNewMeasMFM3000EN50366 Is Nothing And _
                        gfrmNewMeasMFM3000IEC62233 Is Nothing And gfrmNewMeasMFM3000ICNIRP Is Nothing) = False Then
                    If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    Else
                        If Not gfrmNewMeasMFM3000Normal Is Nothing Then gfrmNewMeasMFM3000Normal.Close() : gfrmNewMeasMFM3000Normal = Nothing
                        If Not gfrmNewMeasMFM3000EN50366 Is Nothing Then gfrmNewMeasMFM3000EN50366.Close() : gfrmNewMeasMFM3000EN50366 = Nothing
                        If Not gfrmNewMeasMFM3000IEC62233 Is Nothing Then gfrmNewMeasMFM3000IEC62233.Close() : gfrmNewMeasMFM3000IEC62233 = Nothing
                        If Not gfrmNewMeasMFM3000ICNIRP Is Nothing Then gfrmNewMeasMFM3000ICNIRP.Close() : gfrmNewMeasMFM3000ICNIRP = Nothing
                    End If
                End If

                gclsCurrentMeasurement.MeasStandardNo = 4
                ' Standard 4 opens the same ICNIRP form class as standard 3; only MeasStandardNo
                ' differs between the two.
                gfrmNewMeasMFM3000ICNIRP = New frmNewMeasMFM3000ICNIRP()
                gfrmNewMeasMFM3000ICNIRP.MdiParent = Me
                gfrmNewMeasMFM3000ICNIRP.Show()
                gfrmNewMeasMFM3000ICNIRP.Activate()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Sets device number 0, as the MFM 3000 entry does, then opens frmEFMDevice as an MDI child.
    ''' frmMain_Load hides this entry, and the Configuration entry opens the same form class through
    ''' the same global.
    ''' </summary>
    Private Sub mnuFileConfigEFMDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileConfigEFMDevice.Click
        Const cstrSub As String = "frmMain_mnuFileConfigEFMDevice_Click"

        Try

            gintCurrentDeviceNo = 0
            If Not gfrmEFMDevice Is Nothing Then
                If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    gfrmEFMDevice.Close()
                    gfrmEFMDevice = Nothing
                End If
            End If

            gfrmEFMDevice = New frmEFMDevice
            gfrmEFMDevice.MdiParent = Me
            gfrmEFMDevice.Show()
            gfrmEFMDevice.Activate()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick an existing .mdb file. Its name is stored in gstructConfig and in the
    ''' "DatabaseName" registry value, and then AccessDatabaseInit runs on it.
    ''' </summary>
    Private Sub mnuFileDataseAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileDataseAttach.Click
        Const cstrSub As String = "frmMain_mnuFileDataseAttach_Click"
        Dim clsJetEngine As New ADOX.CatalogClass
        Dim rkRegistry As RegistryKey = Nothing 'used for accessing registry settings

        Try

            ' A new dialog object is assigned to the form's OpenFileDialog member on each click,
            ' so no settings carry over from an earlier use.
            OpenFileDialog = New OpenFileDialog
            OpenFileDialog.InitialDirectory = Application.StartupPath
            OpenFileDialog.FileName = gstructConfig.DatabaseName
            ' The .mdb filter comes first and FilterIndex 1 selects it. The "All files" entry
            ' still lets a file with another extension be chosen.
            OpenFileDialog.Filter = "MS Access database (*.mdb)|*.mdb|All files (*.*)|*.*"
            OpenFileDialog.FilterIndex = 1
            OpenFileDialog.RestoreDirectory = True
            OpenFileDialog.Multiselect = False
            OpenFileDialog.ShowDialog()

            ' Only the length of FileName decides whether to attach. The ShowDialog result is not
            ' checked, and the name starts out as the currently attached database.
            If Len(OpenFileDialog.FileName) > 0 Then
                ' As with Create, the name is changed in memory before the registry write, so a
                ' failing write leaves it changed for this session only.
                gstructConfig.DatabaseName = OpenFileDialog.FileName
                ' Settings live under HKEY_LOCAL_MACHINE. The key is opened writable and created
                ' when missing, so the first attach also works on a machine without it, provided
                ' the process may write there.
                rkRegistry = Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)
                If rkRegistry Is Nothing Then
                    ' CreateSubKey also creates any missing parent keys of gstrRegistryPath, and
                    ' it returns the key opened for writing, so SetValue below works on either
                    ' path.
                    rkRegistry = Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
                End If
                ' "DatabaseName" is the same value name the Create handler writes.
                rkRegistry.SetValue("DatabaseName", gstructConfig.DatabaseName)
                rkRegistry.Close()

                ' This runs only after the name is persisted, and works on the newly chosen file.
                AccessDatabaseInit()
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Creates a new, empty .mdb file through ADOX, then attaches it the same way as the Attach
    ''' entry: it sets the name in memory, writes the "DatabaseName" registry value and calls
    ''' AccessDatabaseInit. Only an OK result from the dialog continues.
    ''' </summary>
    Private Sub mnuFileDatabaseCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileDataseCreate.Click
        Const cstrSub As String = "frmMain_mnuFileDatabaseCreate_Click"
        Dim clsJetEngine As New ADOX.CatalogClass
        Dim rkRegistry As RegistryKey = Nothing 'used for accessing registry settings

        Try
            SaveFileDialog = New SaveFileDialog
            ' CreatePrompt asks when the name does not exist yet, and OverwritePrompt asks when it
            ' does, so the user confirms the target in both cases.
            SaveFileDialog.CreatePrompt = True
            SaveFileDialog.OverwritePrompt = True
            SaveFileDialog.FileName = gstructConfig.DatabaseName
            SaveFileDialog.Filter = "MS Access database (*.mdb)|*.mdb|All files (*.*)|*.*"
            SaveFileDialog.FilterIndex = 1
            SaveFileDialog.RestoreDirectory = True
            ' Cancel leaves the attached database and the registry value unchanged.
            If SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Len(SaveFileDialog.FileName) > 0 Then
                    ' ADOX Create will not open or replace an existing file, so an old one is
                    ' removed first. The overwrite prompt has already asked the user about this.
                    If Dir(SaveFileDialog.FileName) <> "" Then Kill(SaveFileDialog.FileName)
                    ' The Jet 4.0 OLE DB provider creates the file in the .mdb format offered by
                    ' the filter.
                    clsJetEngine.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SaveFileDialog.FileName)
                    ' The in-memory name changes before the registry write. If opening or writing
                    ' the key throws, the new database is only known for this session, and
                    ' AccessDatabaseInit is not called.
                    gstructConfig.DatabaseName = SaveFileDialog.FileName
                    rkRegistry = Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)
                    If rkRegistry Is Nothing Then
                        rkRegistry = Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
                    End If
                    rkRegistry.SetValue("DatabaseName", gstructConfig.DatabaseName)
                    rkRegistry.Close()

                    ' The file was created just above, so here AccessDatabaseInit starts from an
                    ' empty database, whereas the Attach entry runs it on an existing file.
                    AccessDatabaseInit()

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' No database-name check comes before the prompt, unlike the Open and New entries. The caption
    ''' uses Application.ProductName instead of the fixed title the other prompts show.
    ''' </summary>
    Private Sub mnuFileDataseRepair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileDataseRepair.Click
        Const cstrSub As String = "frmMain_mnuFileDatabaseRepair_Click"

        Try

            ' The default button is No, so pressing Enter does not start a repair.
            If MessageBox.Show("Are you sure about repairing the database?", Application.ProductName, _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                RepairAndCompactDatabase()

                ' This runs only when the repair returned without throwing.
                UpdateAccessDatabase()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Starts standard 5 in frmNewMeasMFM3000IEC62233, which has its own global. It follows the
    ''' same sequence as standards 1 to 4.
    ''' </summary>
    Private Sub mnuFileNew5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew5.Click
        Const cstrSub As String = "frmMain_mnuFileNew5_Click"

        Try

            If Len(Trim(gstructConfig.DatabaseName)) = 0 Then
                If MessageBox.Show("No database is attached!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            Else

                ' This check also covers the IEC62233 form, so starting standard 5 closes it along
                ' with the other three.
                If (gfrmNewMeasMFM3000Normal Is Nothing And gfrmNewMeasMFM3000EN50366 Is Nothing And _
                        gfrmNewMeasMFM3000IEC62233 Is Nothing And gfrmNewMeasMFM3000ICNIRP Is Nothing) = False Then
                    If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    Else
                        If Not gfrmNewMeasMFM3000Normal Is Nothing Then gfrmNewMeasMFM3000Normal.Close() : gfrmNewMeasMFM3000Normal = Nothing
                        If Not gfrmNewMeasMFM3000EN50366 Is Nothing Then gfrmNewMeasMFM3000EN50366.Close() : gfrmNewMeasMFM3000EN50366 = Nothing
                        If Not gfrmNewMeasMFM3000IEC62233 Is Nothing Then gfrmNewMeasMFM3000IEC62233.Close() : gfrmNewMeasMFM3000IEC62233 = Nothing
                        If Not gfrmNewMeasMFM3000ICNIRP Is Nothing Then gfrmNewMeasMFM3000ICNIRP.Close() : gfrmNewMeasMFM3000ICNIRP = Nothing
                    End If
                End If

                ' As in the other New entries, the standard number is set before the form object
                ' exists.
                gclsCurrentMeasurement.MeasStandardNo = 5
                gfrmNewMeasMFM3000IEC62233 = New frmNewMeasMFM3000IEC62233()
                gfrmNewMeasMFM3000IEC62233.MdiParent = Me
                gfrmNewMeasMFM3000IEC62233.Show()
                gfrmNewMeasMFM3000IEC62233.Activate()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    Private Sub mnuFileImportFromInstrument_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuFileImportFromInstrument.Click
        Const cstrSub As String = "frmMain_mnuFileImportFromInstrument_Click"

        Try
            ' The licence is checked before any form is created. The fetch form is shown without
            ' an MdiParent.
            If gflagDeviceLicence = False Then
                LicenceMessage()
                Exit Sub
            End If

            ' On each licensed click a new frmMFMStorageFetch replaces the reference in
            ' gfrmMFMStorageFetch, without the prompt used for the MDI forms.
            gfrmMFMStorageFetch = New frmMFMStorageFetch
            ' Show returns at once, so this handler and its Finally finish while the fetch window
            ' stays open.
            gfrmMFMStorageFetch.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user choose the folder that the export and spectrum-import dialogs below start from
    ''' or build their proposed names on. The choice goes to gstructConfig and to the
    ''' "MeasStoragePath" registry value.
    ''' </summary>
    Private Sub mnuFileConfigStoragePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileConfigStoragePath.Click
        Const cstrSub As String = "frmMain_mnuFileConfigStoragePath_Click"
        Dim rkRegistry As RegistryKey = Nothing 'used for accessing registry settings

        Try
            FolderBrowserDialog = New FolderBrowserDialog()
            ' The browser opens at the current storage path.
            FolderBrowserDialog.SelectedPath = gstructConfig.MeasStoragePath
            ' Cancel leaves both the in-memory path and the registry value unchanged.
            If FolderBrowserDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The length check keeps an empty path from replacing the stored one.
                If Len(FolderBrowserDialog.SelectedPath) > 0 Then
                    ' The path is changed in memory before the registry write, so a failing write
                    ' leaves it changed for this session only.
                    gstructConfig.MeasStoragePath = FolderBrowserDialog.SelectedPath
                    ' This is the same open-or-create sequence as in the database handlers, here
                    ' writing the "MeasStoragePath" value.
                    rkRegistry = Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)
                    If rkRegistry Is Nothing Then
                        rkRegistry = Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
                    End If
                    ' The path is stored as the dialog returns it. The export handlers append the
                    ' separator themselves, so "C:\Data" leads to a proposal of
                    ' "C:\Data\Measurement.txt".
                    rkRegistry.SetValue("MeasStoragePath", gstructConfig.MeasStoragePath)
                    rkRegistry.Close()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Erases the instrument memory through frmMFMEraseMemory after a Yes answer and a licence
    ''' check. Answering No does nothing.
    ''' </summary>
    Private Sub mnuFileConfigEraseUSBDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileConfigEraseUSBDevice.Click
        Const cstrSub As String = "frmMain_mnuFileConfigEraseUSBDevice_Click"

        Try
            ' The user confirms before the licence check, so an unlicensed user sees both the
            ' question and the licence message.
            If MessageBox.Show("Are you sure about erasing memory in instrument?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                If gflagDeviceLicence = False Then
                    LicenceMessage()
                    Exit Sub
                End If

                ' Like the storage fetch form, this window has no MdiParent and is created anew on
                ' each confirmed, licensed click.
                gfrmMFMEraseMemory = New frmMFMEraseMemory()
                gfrmMFMEraseMemory.Show()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmApplicant as an MDI child, but only when a database name is configured. An open
    ''' instance is replaced after confirmation.
    ''' </summary>
    Private Sub mnuFileApplicant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileApplicant.Click
        Const cstrSub As String = "frmMain_mnuFileApplicant_Click"

        Try

            If Len(Trim(gstructConfig.DatabaseName)) = 0 Then
                If MessageBox.Show("No database is attached!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            Else
                If Not gfrmApplicant Is Nothing Then
                    If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    Else
                        gfrmApplicant.Close()
                        gfrmApplicant = Nothing
                    End If
                End If

                gfrmApplicant = New frmApplicant()
                gfrmApplicant.MdiParent = Me
                gfrmApplicant.Show()
                gfrmApplicant.Activate()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmUSB_4761. frmMain_Load hides this entry, so the handler can be reached from the
    ''' menu only while the entry is visible.
    ''' </summary>
    Private Sub mnuFileConfigUSB_4761_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileConfigUSB_4761.Click
        Const cstrSub As String = "frmMain_mnuFileConfigUSB_4761_Click"

        Try
            If Not gfrmUSB_4761 Is Nothing Then
                If MessageBox.Show("Are you sure about closing existing form?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    gfrmUSB_4761.Close()
                    gfrmUSB_4761 = Nothing
                End If
            End If

            gfrmUSB_4761 = New frmUSB_4761()
            ' This is modal, so the handler waits here until the dialog closes.
            gfrmUSB_4761.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Starting from False, the first click sets the flag and shows the check mark, and a second
    ''' click clears both.
    ''' </summary>
    Private Sub mnuCommLogging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommLogging.Click
        Const cstrSub As String = "frmMain_mnuCommLogging_Click"

        Try
            ' The check mark mirrors the flag after each toggle; nothing in this handler stores
            ' the flag.
            gflagCommLogging = Not gflagCommLogging
            mnuCommLogging.Checked = gflagCommLogging

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try


    End Sub

    ''' <summary>
    ''' Writes gclsCurrentMeasurement to a text file the user picks, with the name proposed inside
    ''' the storage path.
    ''' </summary>
    Private Sub mnuFileExportMeasurement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExportMeasurement.Click
        Const cstrSub As String = "frmMain_mnuFileExportMeasurement_Click"

        Try
            SaveFileDialog = New SaveFileDialog
            SaveFileDialog.CreatePrompt = True
            SaveFileDialog.OverwritePrompt = True
            ' With an empty storage path the proposal becomes "\Measurement.txt", at the root of
            ' the current drive.
            SaveFileDialog.FileName = gstructConfig.MeasStoragePath & "\Measurement.txt"
            SaveFileDialog.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            SaveFileDialog.FilterIndex = 1
            ' With AddExtension at its default, a name typed without an extension gets ".txt", so
            ' "report" is saved as "report.txt".
            SaveFileDialog.DefaultExt = "txt"
            SaveFileDialog.RestoreDirectory = True
            If SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' An OK result with an empty name goes no further, so no file is deleted or
                ' written.
                If Len(SaveFileDialog.FileName) > 0 Then
                    ' Deleting first means the writer always starts on a new file. If
                    ' ExportFileWrite throws, the previous file is already gone.
                    If Dir(SaveFileDialog.FileName) <> "" Then Kill(SaveFileDialog.FileName)
                    ' ExportFileWrite receives the chosen path and the current measurement object,
                    ' whose MeasStandardNo is set by the New entries.
                    ExportFileWrite(SaveFileDialog.FileName, gclsCurrentMeasurement)
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Turns a stored .dat file into a text export through two dialogs, one for the source and then
    ''' one for the target. The target name is proposed from the source path with the extension
    ''' swapped.
    ''' </summary>
    Private Sub mnuFileExportStoredMeas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExportStoredMeas.Click
        Const cstrSub As String = "frmMain_mnuFileExportStoredMeas_Click"
        Dim clsJetEngine As New ADOX.CatalogClass
        Dim rkRegistry As RegistryKey = Nothing 'used for accessing registry settings

        Try

            OpenFileDialog = New OpenFileDialog
            ' The picker starts in the storage path, where the stored .dat files are expected.
            OpenFileDialog.InitialDirectory = gstructConfig.MeasStoragePath
            ' The .dat filter comes first. A file with another extension can still be picked
            ' through the second entry, and it is passed to StoredMeasurementFileRead in the same
            ' way.
            OpenFileDialog.Filter = "Stored measurement file (*.dat)|*.dat|All files (*.*)|*.*"
            OpenFileDialog.FilterIndex = 1
            OpenFileDialog.RestoreDirectory = True
            OpenFileDialog.Multiselect = False
            OpenFileDialog.ShowDialog()

            ' A fresh dialog has no preset name, so a cancelled pick leaves FileName empty and
            ' nothing further happens.
            If Len(OpenFileDialog.FileName) > 0 Then


                ' The save dialog is created only after a source file is named, so cancelling the
                ' first dialog shows no second one.
                SaveFileDialog = New SaveFileDialog
                SaveFileDialog.CreatePrompt = True
                SaveFileDialog.OverwritePrompt = True
                ' Replace changes every ".dat" in the path and matches case exactly.
                ' "C:\m.dat\a.dat" becomes "C:\m.txt\a.txt", while "A.DAT" is proposed unchanged.
                SaveFileDialog.FileName = Replace(OpenFileDialog.FileName, ".dat", ".txt")
                ' Unlike the current-measurement export, this save dialog offers only the text
                ' filter.
                SaveFileDialog.Filter = "Text files (*.txt)|*.txt"
                SaveFileDialog.FilterIndex = 1
                SaveFileDialog.DefaultExt = "txt"
                SaveFileDialog.RestoreDirectory = True
                ' Cancelling here ends the handler after the source was picked, and nothing is
                ' read or deleted.
                If SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If Len(SaveFileDialog.FileName) > 0 Then
                        ' The old text file is deleted before the .dat file is read, so a failing
                        ' read or write leaves no text file at all.
                        If Dir(SaveFileDialog.FileName) <> "" Then Kill(SaveFileDialog.FileName)
                        ' If this read throws, the Catch reports it and ExportFileWrite is not
                        ' called.
                        StoredMeasurementFileRead(OpenFileDialog.FileName)
                        ' This exports gclsStoredMeasurement, not the current measurement, and
                        ' runs after the read above.
                        ExportFileWrite(SaveFileDialog.FileName, gclsStoredMeasurement)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Starts a fetch of the "HIGH" spectrum into a text file. The type, the file name and the
    ''' fetch form are set in that order, so both globals are filled before the form is created.
    ''' </summary>
    Private Sub mnuFileImportHighSpectrum_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileImportHighSpectrum.Click
        Const cstrSub As String = "frmMain_mnuFileImportHighSpectrum_Click"
        Try

            ' The type is set before the licence check, so a refused import still leaves the
            ' global at "HIGH".
            gstrFetchSpectrumType = "HIGH"
            If gflagDeviceLicence = False Then
                LicenceMessage()
                Exit Sub
            End If

            SaveFileDialog = New SaveFileDialog
            SaveFileDialog.CreatePrompt = True
            SaveFileDialog.OverwritePrompt = True
            ' The proposed name is storage path, serial number of the selected device, an
            ' underscore, the time to the minute and the type suffix. Serial 1234 gives "1234_"
            ' followed by twelve digits and "High.txt". Two fetches in the same minute propose the
            ' same name, and the overwrite prompt then asks. gintCurrentDeviceNo has to be a valid
            ' index into gintSerialNo here.
            SaveFileDialog.FileName = gstructConfig.MeasStoragePath & "\" & gintSerialNo(gintCurrentDeviceNo).ToString & _
                    "_" & Format(Now, "yyyyMMddHHmm") & "High.txt"
            SaveFileDialog.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            SaveFileDialog.FilterIndex = 1
            SaveFileDialog.DefaultExt = "txt"
            SaveFileDialog.RestoreDirectory = True
            If SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Len(SaveFileDialog.FileName) > 0 Then
                    If Dir(SaveFileDialog.FileName) <> "" Then Kill(SaveFileDialog.FileName)
                    ' The chosen name is placed in the global before the fetch form is created.
                    ' Any existing file of that name has already been deleted by then.
                    gstrSpectrumFileName = SaveFileDialog.FileName

                    ' A new fetch form is created for each confirmed save and shown without an
                    ' MdiParent. The reference in gfrmMFMSpectrumFetch is replaced without a
                    ' prompt.
                    gfrmMFMSpectrumFetch = New frmMFMSpectrumFetch
                    ' Show returns at once, so the Finally collection runs while the fetch window
                    ' is still open.
                    gfrmMFMSpectrumFetch.Show()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' The LOW counterpart of the High import. Only the type string and the file-name suffix
    ''' differ.
    ''' </summary>
    Private Sub mnuFileImportLowSpectrum_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileImportLowSpectrum.Click
        Const cstrSub As String = "frmMain_mnuFileImportLowSpectrum_Click"
        Try

            ' The type is set before the licence check here too, so a refused import still leaves
            ' the global at "LOW".
            gstrFetchSpectrumType = "LOW"
            If gflagDeviceLicence = False Then
                LicenceMessage()
                Exit Sub
            End If

            SaveFileDialog = New SaveFileDialog
            SaveFileDialog.CreatePrompt = True
            SaveFileDialog.OverwritePrompt = True
            ' This uses the same name scheme as the High import with "Low.txt" as the suffix. A
            ' High and a Low fetch in the same minute therefore get different proposals: "1234_"
            ' and twelve digits, followed by "High.txt" or "Low.txt".
            SaveFileDialog.FileName = gstructConfig.MeasStoragePath & "\" & gintSerialNo(gintCurrentDeviceNo).ToString & _
                    "_" & Format(Now, "yyyyMMddHHmm") & "Low.txt"
            SaveFileDialog.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            SaveFileDialog.FilterIndex = 1
            SaveFileDialog.DefaultExt = "txt"
            SaveFileDialog.RestoreDirectory = True
            If SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Len(SaveFileDialog.FileName) > 0 Then
                    If Dir(SaveFileDialog.FileName) <> "" Then Kill(SaveFileDialog.FileName)
                    ' The High and Low handlers share gstrSpectrumFileName, so the last handler to
                    ' reach this line decides which file name the global holds.
                    gstrSpectrumFileName = SaveFileDialog.FileName

                    gfrmMFMSpectrumFetch = New frmMFMSpectrumFetch
                    gfrmMFMSpectrumFetch.Show()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(cstrSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

End Class
