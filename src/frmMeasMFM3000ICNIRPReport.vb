' Fills a Word report template with data from the current measurement and its applicant, then
' saves the result as a new report file. On load, the template and report paths are read from the
' LocalMachine registry and the per-position placeholder tags are built. The text boxes then show
' the tag names a template must contain, not the measurement values. Creating a report writes the
' paths back to the registry and replaces the fixed tags with plain text. It then fills the
' position table tag and the per-position description, RMS and spectrum tags. The two evaluator
' functions are called by Aspose.Words during a Replace and read shared global state: the current
' measurement and the spectrum graph form, which must be set up before that Replace call.
Imports System.Text.RegularExpressions
Friend Class frmMeasMFM3000ICNIRPReport
    Inherits System.Windows.Forms.Form

    'Purpose: Create a new measurement report in a Word document

    Private Const mstrModuleName As String = "frmMeasMFM3000ICNIRPReport"

    ''' <summary>
    ''' Each tag is found as literal text in the template, so a template must spell it exactly,
    ''' including both "#" signs.
    ''' </summary>
    Private Const mstrReportDateField As String = "#Date#"
    Private Const mstrReportReportField As String = "#Report#"
    Private Const mstrReportReportNoField As String = "#ReportNo#"
    Private Const mstrReportCompanyNameField As String = "#CompanyName#"
    Private Const mstrReportDepartmentField As String = "#Department#"
    Private Const mstrReportAddressField As String = "#Address#"
    Private Const mstrReportCityField As String = "#City#"
    Private Const mstrReportCountryField As String = "#Country#"

    Private Const mstrReportBrandField As String = "#Brand#"
    Private Const mstrReportTypeField As String = "#Type#"
    Private Const mstrReportModelField As String = "#Model#"
    Private Const mstrReportSerialNoField As String = "#SerialNo#"
    Private Const mstrReportMeasObjectElDataField As String = "#MeasObjectElData#"
    Private Const mstrReportMeasObjectCommentField As String = "#MeasObjectComment#"
    Private Const mstrReportOpConditions1Field As String = "#EquipmentInUse1#"
    Private Const mstrReportOpConditions2Field As String = "#EquipmentInUse2#"
    Private Const mstrReportOpConditions3Field As String = "#EquipmentInUse3#"
    Private Const mstrReportOpConditions4Field As String = "#EquipmentInUse4#"
    Private Const mstrReportComments1Field As String = "#Comment1#"
    Private Const mstrReportComments2Field As String = "#Comment2#"
    Private Const mstrReportComments3Field As String = "#Comment3#"

    Private Const mstrReportMeasOperatorField As String = "#Operator#"
    Private Const mstrReportTestInstrumentField As String = "#TestInstrument#"

    Private Const mstrReportMeasPositions1Field As String = "#MeasPositions1#"
    Private Const mstrReportMeasPositions2Field As String = "#MeasPositions2#"
    Private Const mstrReportMeasPositions3Field As String = "#MeasPositions3#"
    Private Const mstrReportMeasPositions4Field As String = "#MeasPositions4#"
    ''' <summary>
    ''' This tag is also used as a regular expression pattern, which works because "#" and letters
    ''' carry no special regex meaning.
    ''' </summary>
    Private Const mstrReportPositionTableTable As String = "#POSTABLE#"
    ''' <summary>
    ''' The arrays hold indexes 0 to 8500, but only 1 to 8500 are filled by InitPositionFields, so
    ''' index 0 stays Nothing. A PositionsCount above 8500 would run past the end of these arrays in
    ''' the create loop.
    ''' </summary>
    Private mastrReportPosDescrField(8500) As String
    Private mastrReportPosRMSValueField(8500) As String
    Private mastrReportPosSpectrumField(8500) As String

    ''' <summary>
    ''' Loaded from the registry on form load, changed by the two browse buttons and written back to
    ''' the registry when a report is created.
    ''' </summary>
    Private mstrTemplateFileName As String
    Private mstrReportFileName As String
    Private mintFileNo As Integer = 0
    Private mdatReportDate(53) As Date

    Private mstrAdjustedFieldValue As String
    Private mbytPositionCount As Byte

    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Form events"

    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click

        Me.Close()
        ' Clearing the global reference after closing makes the next request for this report
        ' window build a fresh form instead of reusing a disposed one.
        PelsalixGlobal.gfrmMeasMFM3000ICNIRPReport = Nothing

    End Sub

    ''' <summary>
    ''' Order matters here: the paths must be read and InitPositionFields must run before ShowData,
    ''' because ShowData displays the paths and the position 1 tags.
    ''' </summary>
    Private Sub frmMeasMFM3000ICNIRPReport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'Purpose: Initiate the form

        Const strProcName As String = "frmMeasMFM3000ICNIRPReport_Load"
        Dim registry As Microsoft.Win32.RegistryKey = Nothing

        Try

            Me.Cursor = Cursors.WaitCursor
            'Show the window maximized
            Me.WindowState = FormWindowState.Maximized
            'Set labels and button text
            Me.btnClose.Text = LanguageGlobal.gstrLge_Close

            ' The key is opened for reading. When it is missing it is created, and both paths stay
            ' Nothing until a file is chosen.
            registry = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(PelsalixGlobal.gstrRegistryPath, False)
            If registry Is Nothing Then
                registry = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(PelsalixGlobal.gstrRegistryPath)
            Else
                mstrTemplateFileName = CStr(registry.GetValue("ReportTemplateFile"))
                mstrReportFileName = CStr(registry.GetValue("ReportFile"))
            End If
            ' The key is closed on both paths, including when it was just created. A failure to
            ' open or create it goes to the Catch, and the form then shows empty fields.
            registry.Close()

            Call InitPositionFields()

            Call ShowData()

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            PelsalixGlobal.ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType().ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType().ToString & "/" & ex.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Shows the literal tag text so the user can see which tags to place in a template. The
    ''' position boxes show the tag for position 1 followed by " -", for example "#POSDESCR1# -", as
    ''' a sample of the numbered pattern.
    ''' </summary>
    Private Sub ShowData()

        tbxTemplate.Text = mstrTemplateFileName
        tbxReport.Text = mstrReportFileName

        tbxMeasNo.Text = mstrReportReportNoField
        tbxDescription.Text = mstrReportReportField

        tbxCompanyName.Text = mstrReportCompanyNameField
        tbxDepartment.Text = mstrReportDepartmentField
        tbxAdress.Text = mstrReportAddressField
        tbxCity.Text = mstrReportCityField
        tbxCountry.Text = mstrReportCountryField

        tbxMeasObjectBrand.Text = mstrReportBrandField
        tbxMeasObjectType.Text = mstrReportTypeField
        tbxMeasObjectModel.Text = mstrReportModelField
        tbxMeasObjectSerialNo.Text = mstrReportSerialNoField
        tbxMeasObjectElData.Text = mstrReportMeasObjectElDataField
        tbxMeasObjectComment.Text = mstrReportMeasObjectCommentField

        tbxOperator.Text = mstrReportMeasOperatorField
        tbxDate.Text = mstrReportDateField
        tbxTestInstrument.Text = mstrReportTestInstrumentField

        tbxEquipmentInUse1.Text = mstrReportOpConditions1Field
        tbxEquipmentInUse2.Text = mstrReportOpConditions2Field
        tbxEquipmentInUse3.Text = mstrReportOpConditions3Field
        tbxEquipmentInUse4.Text = mstrReportOpConditions4Field

        tbxComments_1.Text = mstrReportComments1Field
        tbxComments_2.Text = mstrReportComments2Field
        tbxComments_3.Text = mstrReportComments3Field

        tbxMeasPosition1.Text = mstrReportMeasPositions1Field
        tbxMeasPosition2.Text = mstrReportMeasPositions2Field
        tbxMeasPosition3.Text = mstrReportMeasPositions3Field
        tbxMeasPosition4.Text = mstrReportMeasPositions4Field

        tbxPositionTable.Text = mstrReportPositionTableTable
        tbxPositionDesc.Text = mastrReportPosDescrField(1) & " -"
        tbxPositionRMSValues.Text = mastrReportPosRMSValueField(1) & " -"
        tbxPositionSpectrum.Text = mastrReportPosSpectrumField(1) & " -"

    End Sub

    Private Sub btnTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnTemplate.Click

        Const strProcName As String = "frmMeasMFM3000ICNIRPReport_btnTemplate_Click"

        Try

            ' A new dialog is created on each click and preset to the current template path. Only
            ' the returned file name is tested, not the dialog result.
            OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
            OpenFileDialog.InitialDirectory = Application.StartupPath
            OpenFileDialog.FileName = mstrTemplateFileName
            OpenFileDialog.Filter = "MS Word document (*.doc)|*.doc|All files (*.*)|*.*"
            OpenFileDialog.FilterIndex = 0
            OpenFileDialog.RestoreDirectory = True
            OpenFileDialog.Multiselect = False
            OpenFileDialog.ShowDialog()

            If Len(OpenFileDialog.FileName) > 0 Then
                mstrTemplateFileName = OpenFileDialog.FileName
                tbxTemplate.Text = mstrTemplateFileName
            Else
                'No file selected
            End If

        Catch ex As Exception

            PelsalixGlobal.ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType().ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType().ToString & "/" & ex.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub btnBrowseReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBrowseReport.Click

        Const strProcName As String = "frmMeasMFM3000ICNIRPReport_btnBrowseReport_Click"

        Try

            ' CreatePrompt asks before creating a file that does not yet exist, and
            ' OverwritePrompt asks before replacing one that does. The stored path changes only
            ' when the user confirms with OK.
            SaveFileDialog = New System.Windows.Forms.SaveFileDialog
            SaveFileDialog.CreatePrompt = True
            SaveFileDialog.OverwritePrompt = True
            SaveFileDialog.FileName = mstrReportFileName
            SaveFileDialog.Filter = "MS Word document (*.doc)|*.doc|All files (*.*)|*.*"
            SaveFileDialog.FilterIndex = 0
            SaveFileDialog.RestoreDirectory = True

            If SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then

                If Len(SaveFileDialog.FileName) > 0 Then

                    mstrReportFileName = SaveFileDialog.FileName
                    tbxReport.Text = mstrReportFileName

                End If

            Else
                'User pressed the cancel button
            End If

        Catch ex As Exception

            PelsalixGlobal.ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType().ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType().ToString & "/" & ex.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the report in a fixed order. It saves the paths, loads the template, writes an
    ''' untouched copy, replaces the simple tags, builds the position table, fills the per-position
    ''' tags and saves again. Any exception stops the remaining steps and is logged and shown in the
    ''' Catch.
    ''' </summary>
    Private Sub btnCreateReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCreateReport.Click

        Dim lngCounter As Integer
        Dim intApplicant As Integer

        Const strProcName As String = "frmMeasMFM3000ICNIRPReport_btnCreateReport_Click"

        Dim registry As Microsoft.Win32.RegistryKey = Nothing

        Try

            Me.Cursor = Cursors.WaitCursor

            'Save current file name for later
            registry = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(PelsalixGlobal.gstrRegistryPath, True)
            If registry Is Nothing Then registry = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(PelsalixGlobal.gstrRegistryPath)
            If mstrTemplateFileName IsNot Nothing Then registry.SetValue("ReportTemplateFile", mstrTemplateFileName)
            If mstrReportFileName IsNot Nothing Then registry.SetValue("ReportFile", mstrReportFileName)
            registry.Close()

            ' Reading the values back makes the fields match the registry. A field that was
            ' Nothing, and so not written, picks up whatever value the registry already held.
            registry = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(PelsalixGlobal.gstrRegistryPath, True)
            If registry Is Nothing Then
                registry = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(PelsalixGlobal.gstrRegistryPath)
            Else
                mstrTemplateFileName = CStr(registry.GetValue("ReportTemplateFile"))
                mstrReportFileName = CStr(registry.GetValue("ReportFile"))
            End If
            registry.Close()

            Me.btnCreateReport.Enabled = True

            Dim doc As Aspose.Words.Document = New Aspose.Words.Document(mstrTemplateFileName)

            ' Saving the unfilled template first means the report file exists even if a later
            ' replacement fails. The save at the end overwrites it with the filled version.
            doc.Save(mstrReportFileName)

            ' When no applicant matches, the loop ends with intApplicant one past ItemCount. For
            ' example, with 3 applicants and no match it ends at 4. The If expressions below test
            ' exactly this and write empty strings for all five address fields.
            For intApplicant = 1 To PelsalixGlobal.gclsApplicant.ItemCount
                If PelsalixGlobal.gclsApplicant.IDNo(intApplicant) = PelsalixGlobal.gclsCurrentMeasurement.ApplicantNo Then
                    Exit For
                End If
            Next

            ' The last two arguments of Replace turn off case matching and whole-word matching.
            ' The date is written as year-month-day with four-digit year and two-digit month and
            ' day.
            doc.Range.Replace(mstrReportDateField, Format(PelsalixGlobal.gclsCurrentMeasurement.MeasDate, "yyyy-MM-dd"), False, False)

            doc.Range.Replace(mstrReportReportNoField, PelsalixGlobal.gclsCurrentMeasurement.IDNo.ToString, False, False)
            doc.Range.Replace(mstrReportReportField, PelsalixGlobal.gclsCurrentMeasurement.Description, False, False)
            doc.Range.Replace(mstrReportMeasOperatorField, PelsalixGlobal.gclsCurrentMeasurement.TestOperator, False, False)

            doc.Range.Replace(mstrReportCompanyNameField, If(intApplicant <= PelsalixGlobal.gclsApplicant.ItemCount, PelsalixGlobal.gclsApplicant.CompanyName(intApplicant), String.Empty), False, False)
            doc.Range.Replace(mstrReportDepartmentField, If(intApplicant <= PelsalixGlobal.gclsApplicant.ItemCount, PelsalixGlobal.gclsApplicant.Department(intApplicant), String.Empty), False, False)
            doc.Range.Replace(mstrReportAddressField, If(intApplicant <= PelsalixGlobal.gclsApplicant.ItemCount, PelsalixGlobal.gclsApplicant.Adress(intApplicant), String.Empty), False, False)
            doc.Range.Replace(mstrReportCityField, If(intApplicant <= PelsalixGlobal.gclsApplicant.ItemCount, PelsalixGlobal.gclsApplicant.City(intApplicant), String.Empty), False, False)
            doc.Range.Replace(mstrReportCountryField, If(intApplicant <= PelsalixGlobal.gclsApplicant.ItemCount, PelsalixGlobal.gclsApplicant.Country(intApplicant), String.Empty), False, False)

            doc.Range.Replace(mstrReportBrandField, PelsalixGlobal.gclsCurrentMeasurement.MeasObjectBrand, False, False)
            doc.Range.Replace(mstrReportTypeField, PelsalixGlobal.gclsCurrentMeasurement.MeasObjectType, False, False)
            doc.Range.Replace(mstrReportModelField, PelsalixGlobal.gclsCurrentMeasurement.MeasObjectModel, False, False)
            doc.Range.Replace(mstrReportSerialNoField, PelsalixGlobal.gclsCurrentMeasurement.MeasObjectSerialNo, False, False)
            doc.Range.Replace(mstrReportMeasObjectElDataField, PelsalixGlobal.gclsCurrentMeasurement.MeasObjectElData, False, False)
            ' Only the first element of the comment and test instrument lists is placed in the
            ' report.
            doc.Range.Replace(mstrReportMeasObjectCommentField, PelsalixGlobal.gclsCurrentMeasurement.MeasObjectComment(1), False, False)

            doc.Range.Replace(mstrReportOpConditions1Field, PelsalixGlobal.gclsCurrentMeasurement.OpConditions(1), False, False)
            doc.Range.Replace(mstrReportOpConditions2Field, PelsalixGlobal.gclsCurrentMeasurement.OpConditions(2), False, False)
            doc.Range.Replace(mstrReportOpConditions3Field, PelsalixGlobal.gclsCurrentMeasurement.OpConditions(3), False, False)
            doc.Range.Replace(mstrReportOpConditions4Field, PelsalixGlobal.gclsCurrentMeasurement.OpConditions(4), False, False)

            doc.Range.Replace(mstrReportComments1Field, PelsalixGlobal.gclsCurrentMeasurement.Comments(1), False, False)
            doc.Range.Replace(mstrReportComments2Field, PelsalixGlobal.gclsCurrentMeasurement.Comments(2), False, False)
            doc.Range.Replace(mstrReportComments3Field, PelsalixGlobal.gclsCurrentMeasurement.Comments(3), False, False)

            doc.Range.Replace(mstrReportTestInstrumentField, PelsalixGlobal.gclsCurrentMeasurement.TestInstruments(1), False, False)

            doc.Range.Replace(mstrReportMeasPositions1Field, PelsalixGlobal.gclsCurrentMeasurement.MeasPosition(1), False, False)
            doc.Range.Replace(mstrReportMeasPositions2Field, PelsalixGlobal.gclsCurrentMeasurement.MeasPosition(2), False, False)
            doc.Range.Replace(mstrReportMeasPositions3Field, PelsalixGlobal.gclsCurrentMeasurement.MeasPosition(3), False, False)
            doc.Range.Replace(mstrReportMeasPositions4Field, PelsalixGlobal.gclsCurrentMeasurement.MeasPosition(4), False, False)

            ' Replace calls IncludePositionTableEvaluator for each match of the table tag, and
            ' that function builds the table at the match.
            doc.Range.Replace(New Regex(mstrReportPositionTableTable), AddressOf IncludePositionTableEvaluator, False)

            ' Each tag is looked for in the current document text before replacing. For spectrum
            ' tags, this keeps a graph form from being built for positions the template does not
            ' mention. The closing "#" keeps "#POSDESCR1#" from matching inside "#POSDESCR10#".
            For lngCounter = 1 To PelsalixGlobal.gclsCurrentMeasurement.PositionsCount
                'The position tags may not appear in the same order in the report
                If InStr(doc.Range.Text, mastrReportPosDescrField(lngCounter)) > 0 Then
                    doc.Range.Replace(mastrReportPosDescrField(lngCounter), PelsalixGlobal.gclsCurrentMeasurement.PosDescription(lngCounter), False, False)
                End If
                If InStr(doc.Range.Text, mastrReportPosRMSValueField(lngCounter)) > 0 Then
                    ' Band 1 is used here, as in the table. The value is written with ToString as
                    ' it stands, so -1 appears as "-1", whereas the table shows "*" for it.
                    doc.Range.Replace(mastrReportPosRMSValueField(lngCounter), PelsalixGlobal.gclsCurrentMeasurement.RMSValue(lngCounter, 1).ToString, False, False)
                End If
                If InStr(doc.Range.Text, mastrReportPosSpectrumField(lngCounter)) > 0 Then
                    ' A new graph form is built for each position whose spectrum tag is present.
                    ' It is kept in the global so IncludePositionSpectrumEvaluator can read the
                    ' chart size while Replace runs.
                    PelsalixGlobal.gfrmSpectrumGraph = New frmSpectrumGraph
                    Try
                        PelsalixGlobal.gfrmSpectrumGraph.Activate()
                        PelsalixGlobal.gfrmSpectrumGraph.Hide()
                        ' The position and band globals are set before SetGraphSpectrum is called,
                        ' so the graph is built for this position and band 1.
                        PelsalixGlobal.gintCurrentViewPositionNo = lngCounter
                        PelsalixGlobal.gintCurrentViewBandNo = 1
                        PelsalixGlobal.gfrmSpectrumGraph.SetGraphSpectrum()
                        ' The image file name is relative, so it lands in the current working
                        ' directory. IncludePositionSpectrumEvaluator reads the same name, and the
                        ' two names must stay equal.
                        PelsalixGlobal.gfrmSpectrumGraph.CreateImageFile("Tempgraph.gif")
                        doc.Range.Replace(New Regex(mastrReportPosSpectrumField(lngCounter)), AddressOf IncludePositionSpectrumEvaluator, False)
                    Finally
                        ' The Finally closes and disposes the form and clears the global even when
                        ' image creation or insertion throws. The exception then reaches the outer
                        ' Catch and the final save is skipped.
                        PelsalixGlobal.gfrmSpectrumGraph.Close()
                        PelsalixGlobal.gfrmSpectrumGraph.Dispose()
                        PelsalixGlobal.gfrmSpectrumGraph = Nothing
                    End Try
                End If
            Next

            doc.Save(mstrReportFileName)


        Catch ex As Exception

            PelsalixGlobal.ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType().ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType().ToString & "/" & ex.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        ' This sits after the Try, so the cursor is reset whether the report succeeded or an error
        ' was shown.
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds a three-column table (number, description, RMS value) at the matched tag, with a
    ''' header row and one row per position whose description is not blank. The number column shows
    ''' the position index, so skipped positions leave gaps: with positions 1 and 3 described, the
    ''' rows read "1" and "3". An RMS value of -1 is written as "*". The tag text is removed through
    ''' the empty replacement. Replace is returned even after an error, so the tag is removed even
    ''' if the table is only partly built.
    ''' </summary>
    Private Function IncludePositionTableEvaluator(ByVal sender As Object, ByVal e As Aspose.Words.ReplaceEvaluatorArgs) As Aspose.Words.ReplaceAction

        Const strProcName As String = "frmMeasMFM3000ICNIRPReport_IncludePositionTableEvaluator"

        Dim oBuilder As Aspose.Words.DocumentBuilder = New Aspose.Words.DocumentBuilder(e.MatchNode.Document)
        Dim counter As Integer

        Try

            oBuilder.MoveTo(e.MatchNode)
            oBuilder.StartTable()
            ' Sizes are in points: 7-point text, rows exactly 18 points high and cells 90 points
            ' wide. With an exact height rule, text taller than the row is cut off rather than
            ' growing the row.
            oBuilder.Font.Size = 7

            oBuilder.RowFormat.Height = 18
            oBuilder.RowFormat.HeightRule = Aspose.Words.HeightRule.Exactly
            oBuilder.RowFormat.Alignment = Aspose.Words.RowAlignment.Left
            oBuilder.CellFormat.VerticalAlignment = Aspose.Words.CellVerticalAlignment.Center
            oBuilder.CellFormat.Orientation = Aspose.Words.TextOrientation.Horizontal
            oBuilder.CellFormat.Width = 90

            oBuilder.InsertCell()
            oBuilder.Writeln("No")
            oBuilder.InsertCell()
            oBuilder.Writeln("Description")
            oBuilder.InsertCell()
            oBuilder.Writeln("RMS Value nT")
            oBuilder.EndRow()
            For counter = 1 To PelsalixGlobal.gclsCurrentMeasurement.PositionsCount
                If Len(Trim(PelsalixGlobal.gclsCurrentMeasurement.PosDescription(counter))) > 0 Then
                    oBuilder.InsertCell()
                    oBuilder.Writeln(counter.ToString)
                    oBuilder.InsertCell()
                    oBuilder.Writeln(PelsalixGlobal.gclsCurrentMeasurement.PosDescription(counter))
                    oBuilder.InsertCell()
                    oBuilder.Writeln(If(PelsalixGlobal.gclsCurrentMeasurement.RMSValue(counter, 1) = -1, "*", PelsalixGlobal.gclsCurrentMeasurement.RMSValue(counter, 1).ToString))
                    oBuilder.EndRow()
                End If
            Next

            oBuilder.EndTable()
            e.Replacement = ""

        Catch ex As Exception

            PelsalixGlobal.ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType().ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType().ToString & "/" & ex.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        Return Aspose.Words.ReplaceAction.Replace
    End Function

    ''' <summary>
    ''' Inserts the spectrum image written just before at the matched tag, scaled to 60% of the
    ''' chart control's width and height, and removes the tag text. It reads the global graph form,
    ''' so it works only while the create loop has that form open. It has no error handling, so any
    ''' failure passes back through Replace to the caller.
    ''' </summary>
    Private Function IncludePositionSpectrumEvaluator(ByVal sender As Object, ByVal e As Aspose.Words.ReplaceEvaluatorArgs) As Aspose.Words.ReplaceAction

        Dim builder As Aspose.Words.DocumentBuilder = New Aspose.Words.DocumentBuilder(e.MatchNode.Document)

        builder.MoveTo(e.MatchNode)
        builder.InsertImage("Tempgraph.gif", PelsalixGlobal.gfrmSpectrumGraph.TChart1.Width * 0.6, PelsalixGlobal.gfrmSpectrumGraph.TChart1.Height * 0.6)
        e.Replacement = ""

        Return Aspose.Words.ReplaceAction.Replace
    End Function

    ''' <summary>
    ''' Builds the numbered tags for indexes 1 to 8500, for example "#POSDESCR1#", "#POSRMSVALUE1#"
    ''' and "#POSSPECTRUM1#". The spectrum tags are later used as regex patterns, which works
    ''' because they contain only "#", letters and digits.
    ''' </summary>
    Private Sub InitPositionFields()

        Dim intCounter As Integer

        For intCounter = 1 To 8500
            mastrReportPosDescrField(intCounter) = "#POSDESCR" + intCounter.ToString + "#"
            mastrReportPosRMSValueField(intCounter) = "#POSRMSVALUE" + intCounter.ToString + "#"
            mastrReportPosSpectrumField(intCounter) = "#POSSPECTRUM" + intCounter.ToString + "#"
        Next

    End Sub

#End Region

End Class
