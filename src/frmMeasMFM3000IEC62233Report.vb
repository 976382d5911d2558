' Lets the user pick a Word template and an output file, shows which placeholder tags the template
' may contain, and on request fills a copy of the template with data from the current measurement
' and its applicant. Loading the form reads the last template and report paths from the HKLM
' registry key and builds the numbered per-position tags before the text boxes are filled.
' Creating the report writes the paths back to the registry and reloads them, then opens the
' template with Aspose.Words. It replaces the plain tags with text and uses two replace evaluators
' to insert a position table and spectrum images. Each spectrum image comes from a hidden spectrum
' graph form, held in a shared global, that draws into a temporary GIF file which the evaluator
' then inserts. So the form must live until that replace call returns.
Option Strict Off
Option Explicit On
Friend Class frmMeasMFM3000IEC62233Report
    Inherits System.Windows.Forms.Form
    '================================================================================
    'frmMeasMFM3000IEC62233Report
    '================================================================================
    'Description: Dialog for createing a measurement report of a mfm 3000
    'Date/Ver.:   2007-10-18/1.0.0
    '
    'Parameters:  -
    'Returns:     -
    '
    'Sub/Func.:   frmMeasMFM3000IEC62233Report_Load
    '             frmMeasMFM3000IEC62233Report_btnClose_Click
    '             frmMeasMFM3000IEC62233Report_btnTemplate_Click
    '             frmMeasMFM3000IEC62233Report_btnBrowseReport_Click
    '             frmMeasMFM3000IEC62233Report_btnCreateReport_Click
    '             frmMeasMFM3000IEC62233Report_IncludePositionTableEvaluator
    '             frmMeasMFM3000IEC62233Report_IncludePositionSpectrumEvaluator
    '================================================================================
    'History: 
    '14.11.2007, 1.2.3608.17106, Report with description. 
    '================================================================================

    Private Const cstrModuleName As String = "frmMeasMFM3000IEC62233Report" 'Name of this module for error handling
    '--------------------------------------------------------------------------------
    'CONSTANTS FOR REPORT
    '--------------------------------------------------------------------------------
    Private Const cstrTagDate As String = "#Date#"
    ''' <summary>
    ''' Each tag below is shown to the user in a text box on this form and is also searched for
    ''' literally in the Word template, where it is replaced by the matching measurement or
    ''' applicant value.
    ''' </summary>
    Private Const cstrTagDescription As String = "#Report#"
    Private Const cstrTagMeasNo As String = "#ReportNo#"
    Private Const cstrTagCompanyName As String = "#CompanyName#"
    Private Const cstrTagDepartment As String = "#Department#"
    Private Const cstrTagAdress As String = "#Address#"
    Private Const cstrTagCity As String = "#City#"
    Private Const cstrTagCountry As String = "#Country#"
    Private Const cstrTagMeasObjectBrand As String = "#Brand#"
    Private Const cstrTagMeasObjectType As String = "#Type#"
    Private Const cstrTagMeasObjectModel As String = "#Model#"
    Private Const cstrTagMeasObjectSerialNo As String = "#SerialNo#"
    Private Const cstrTagMeasObjectElData As String = "#MeasObjectElData#"
    Private Const cstrTagMeasObjectComment As String = "#MeasObjectComment#"
    Private Const cstrTagOpConditions1 As String = "#OperatingCondition1#"
    Private Const cstrTagOpConditions2 As String = "#OperatingCondition2#"
    Private Const cstrTagOpConditions3 As String = "#OperatingCondition3#"
    Private Const cstrTagComments1 As String = "#Comment1#"
    Private Const cstrTagComments2 As String = "#Comment2#"
    Private Const cstrTagComments3 As String = "#Comment3#"
    Private Const cstrTagOperator As String = "#Operator#"
    Private Const cstrTagTestInstrument As String = "#TestInstrument#"
    Private Const cstrTagMeasPositions As String = "#MeasPositions#"
    Private Const cstrTagMeasDistance As String = "#MeasDistance#"
    Private Const cstrTagCouplingFactor As String = "#CouplingFactor#"
    Private Const cstrTagAmbTemperature As String = "#AmbTemperature#"
    Private Const cstrTagAmbHumidity As String = "#AmbHumidity#"
    '--------------------------------------------------------------------------------
    Private Const cstrTagPosTable As String = "#POSTABLE#" 'TableOfData
    '--------------------------------------------------------------------------------

    Private astrPositionTags(8500) As String
    Private astrPositionRMSValueTags(8500) As String
    Private astrPositionSpectrumTags(8500) As String
    Private strTemplateFileName As String
    Private strReportFileName As String
    Private intApplicantCount As Integer = 0
    Private lastDates(53) As Date

    '================================================================================
    'frmMeasMFM3000IEC62233Report_Close                                          [EVENT]
    '================================================================================
    'Description: Closing current dialog
    '
    'Parameters: none
    'Returns:    -
    '================================================================================
    Private Sub frmMeasMFM3000IEC62233Report_btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        Me.Close()
        'Delete global reference
        gfrmMeasMFM3000IEC62233Report = Nothing
    End Sub
    '================================================================================
    'frmMeasMFM3000IEC62233Report_Load                                         [EVENT]
    '================================================================================
    'Description: Initialize and create current dialog for the user
    '
    'Parameters: none
    'Returns:    -
    '================================================================================
    '1.2.3612.17308
    Private Sub frmMeasMFM3000IEC62233Report_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Registry read errors and other failures are logged and shown by the handler below, and
        ' the Finally block restores the arrow cursor either way.
        Dim strProcName As String
        Dim RegKey As Microsoft.Win32.RegistryKey
        strProcName = cstrModuleName & "_" & "Load"
        RegKey = Nothing
        Try
            'change mouse pointer to hourglass
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            ' Position the screen
            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

            btnClose.Text = LanguageGlobal.gstrLge_Close 'CloseButton
            'Read data from registery
            RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath)
            ' On a first run the key does not exist yet. It is created and the two file names stay
            ' Nothing, so the text boxes start empty.
            If RegKey Is Nothing Then
                'create the path in the registery
                RegKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
            Else
                strTemplateFileName = RegKey.GetValue("ReportTemplateFile")
                strReportFileName = RegKey.GetValue("ReportFile")
            End If
            ' Both branches leave RegKey set, because CreateSubKey returns a key or throws, so
            ' Close is reached with a key.
            RegKey.Close()
            ' The position tags must be built before LoadMFM3000IEC62233Report. Otherwise the
            ' three position text boxes would show only " -".
            SetPosReportTags()
            LoadMFM3000IEC62233Report()
            Me.Cursor = Windows.Forms.Cursors.Default     'change mouse pointer to Arrow
            Exit Sub

        Catch exc As Exception 'error handling
            ErrorLogWrite(strProcName, exc.Source & ": " & exc.GetType.ToString & "/" & exc.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally 'finishing the function
            Me.Cursor = Windows.Forms.Cursors.Default     'change mouse pointer to Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Puts the stored file names and the literal tag strings into the text boxes, so the user can
    ''' see the exact placeholders to type into a template.
    ''' </summary>
    Private Sub LoadMFM3000IEC62233Report()
        tbxTemplate.Text = strTemplateFileName
        tbxReport.Text = strReportFileName
        tbxMeasNo.Text = cstrTagMeasNo
        tbxDescription.Text = cstrTagDescription
        tbxCompanyName.Text = cstrTagCompanyName
        tbxDepartment.Text = cstrTagDepartment
        tbxAdress.Text = cstrTagAdress
        tbxCity.Text = cstrTagCity
        tbxCountry.Text = cstrTagCountry
        tbxMeasObjectBrand.Text = cstrTagMeasObjectBrand
        tbxMeasObjectType.Text = cstrTagMeasObjectType
        tbxMeasObjectModel.Text = cstrTagMeasObjectModel
        tbxMeasObjectSerialNo.Text = cstrTagMeasObjectSerialNo
        tbxMeasObjectElData.Text = cstrTagMeasObjectElData
        tbxMeasObjectComment.Text = cstrTagMeasObjectComment
        tbxOperator.Text = cstrTagOperator
        tbxDate.Text = cstrTagDate

        tbxTestInstrument.Text = cstrTagTestInstrument
        tbxOpConditions_1.Text = cstrTagOpConditions1
        tbxOpConditions_2.Text = cstrTagOpConditions2
        tbxOpConditions_3.Text = cstrTagOpConditions3
        tbxComments_1.Text = cstrTagComments1
        tbxComments_2.Text = cstrTagComments2
        tbxComments_3.Text = cstrTagComments3
        tbxMeasPositions.Text = cstrTagMeasPositions
        tbxMeasDistance.Text = cstrTagMeasDistance
        tbxCouplingFactor.Text = cstrTagCouplingFactor
        tbxAmbTemperature.Text = cstrTagAmbTemperature
        tbxAmbHumidity.Text = cstrTagAmbHumidity

        tbxPositionTable.Text = cstrTagPosTable
        ' For position 1 the box shows a sample such as "#POSDESCR1# -". The same pattern with a
        ' higher number works for every later position.
        tbxPositionDesc.Text = astrPositionTags(1) & " -"
        tbxPositionRMSValues.Text = astrPositionRMSValueTags(1) & " -"
        tbxPositionSpectrum.Text = astrPositionSpectrumTags(1) & " -"
    End Sub
    '================================================================================
    'frmMeasMFM3000IEC62233Report_btnTemplate_Click                           [EVENT]
    '================================================================================
    'Description: Dialog for selecting path to a template file.
    '
    'Parameters: none
    'Returns:    -
    '================================================================================
    '1.2.3608.20622
    Private Sub frmMeasMFM3000IEC62233Report_btnTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnTemplate.Click
        Dim strProcedureName As String
        'Define procedure string for easy error handling
        strProcedureName = cstrModuleName & "_" & "btnTemplate_Click"
        Try
            ' The dialog is preset with the current template name. The chosen name is taken
            ' whenever it is non-empty.
            OpenFileDialog = New OpenFileDialog
            OpenFileDialog.InitialDirectory = Application.StartupPath
            OpenFileDialog.FileName = strTemplateFileName
            OpenFileDialog.Filter = "MS Word document (*.doc)|*.doc|All files (*.*)|*.*"
            OpenFileDialog.FilterIndex = 0
            OpenFileDialog.RestoreDirectory = True
            OpenFileDialog.Multiselect = False
            OpenFileDialog.ShowDialog()

            If Len(OpenFileDialog.FileName) > 0 Then
                strTemplateFileName = OpenFileDialog.FileName
                tbxTemplate.Text = strTemplateFileName
            End If
        Catch exc As Exception
            ErrorLogWrite(strProcedureName, exc.Source & ": " & exc.GetType.ToString & "/" & exc.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & strProcedureName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '================================================================================
    'frmMeasMFM3000IEC62233Report_btnBrowseReport_Click                           [EVENT]
    '================================================================================
    'Description: Dialog for selecting path to a report file.
    '
    'Parameters: none
    'Returns:    -
    '================================================================================
    '1.2.3608.20622
    Private Sub frmMeasMFM3000IEC62233Report_btnBrowseReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBrowseReport.Click
        Dim strProcedureName As String
        'Define procedure string for easy error handling
        strProcedureName = cstrModuleName & "_" & "btnBrowseReport_Click"
        Try
            ' The report path is taken only when the user confirms with OK. Cancelling keeps the
            ' previous report file name.
            SaveFileDialog = New SaveFileDialog
            SaveFileDialog.CreatePrompt = True
            SaveFileDialog.OverwritePrompt = True
            SaveFileDialog.FileName = strReportFileName
            SaveFileDialog.Filter = "MS Word document (*.doc)|*.doc|All files (*.*)|*.*"
            SaveFileDialog.FilterIndex = 0
            SaveFileDialog.RestoreDirectory = True

            If SaveFileDialog.ShowDialog = DialogResult.OK Then
                If Len(SaveFileDialog.FileName) > 0 Then
                    strReportFileName = SaveFileDialog.FileName
                    tbxReport.Text = strReportFileName
                End If
            End If
        Catch exc As Exception
            ErrorLogWrite(strProcedureName, exc.Source & ": " & exc.GetType.ToString & "/" & exc.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & strProcedureName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '================================================================================
    'frmMeasMFM3000IEC62233Report_btnCreateReport_Click                           [EVENT]
    '================================================================================
    'Description: Creating the report by filling the wanted data to the word file.
    '
    'Parameters: none
    'Returns:    -
    '================================================================================
    '1.10.3758.27652
    Private Sub frmMeasMFM3000IEC62233Report_btnCreateReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCreateReport.Click
        Dim strProcedureName As String
        Dim i As Integer
        Dim idxApplicant As Integer
        Dim objMasterDoc As Aspose.Words.Document
        Dim RegKey As Microsoft.Win32.RegistryKey

        'Define procedure string for easy error handling
        strProcedureName = cstrModuleName & "_" & "btnCreateReport_Click"
        RegKey = Nothing
        Try
            'change mouse pointer to hourglass
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            'Change state in registry
            RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)
            'If the registry key doesn't exist, create it
            If RegKey Is Nothing Then
                'create the path in the registery
                RegKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
            End If
            ' RegistryKey.SetValue rejects Nothing, so a name that is still unset is skipped and
            ' any value stored earlier stays in the registry.
            If strTemplateFileName IsNot Nothing Then RegKey.SetValue("ReportTemplateFile", strTemplateFileName)
            If strReportFileName IsNot Nothing Then RegKey.SetValue("ReportFile", strReportFileName)
            RegKey.Close()
            'reload of last states from registry
            RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)
            'If the registry key doesn't exist, create it
            If RegKey Is Nothing Then
                'create the path in the registery
                RegKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
            Else
                ' Reading the values back means a name not chosen in this session falls back to
                ' the one stored earlier. For example, with only a new report path picked, the
                ' stored template path is used.
                strTemplateFileName = RegKey.GetValue("ReportTemplateFile")
                strReportFileName = RegKey.GetValue("ReportFile")
            End If
            RegKey.Close()

            ' The template is opened and saved at once under the report name. The output file then
            ' exists as a copy of the template before any replacing, and an unusable output path
            ' fails here before any work is done.
            objMasterDoc = New Aspose.Words.Document(strTemplateFileName)
            objMasterDoc.Save(strReportFileName)

            'Finding the Applicant
            For i = 1 To gclsApplicant.ItemCount
                If gclsApplicant(i) = gclsCurrentMeasurement.ApplicantNo Then
                    idxApplicant = i
                    Exit For
                End If
            Next i
            'Replace properties from measurement and unit
            objMasterDoc.Range.Replace(cstrTagDate, Format(gclsCurrentMeasurement.MeasDate, "yyyy-MM-dd"), False, False)
            objMasterDoc.Range.Replace(cstrTagMeasNo, gclsCurrentMeasurement.IDNo.ToString, False, False)
            objMasterDoc.Range.Replace(cstrTagDescription, gclsCurrentMeasurement.Description, False, False)
            objMasterDoc.Range.Replace(cstrTagOperator, gclsCurrentMeasurement.TestOperator, False, False)

            objMasterDoc.Range.Replace(cstrTagCompanyName, gclsApplicant.CompanyName(idxApplicant), False, False)
            objMasterDoc.Range.Replace(cstrTagDepartment, gclsApplicant.Department(idxApplicant), False, False)
            objMasterDoc.Range.Replace(cstrTagAdress, gclsApplicant.Adress(idxApplicant), False, False)
            objMasterDoc.Range.Replace(cstrTagCity, gclsApplicant.City(idxApplicant), False, False)
            objMasterDoc.Range.Replace(cstrTagCountry, gclsApplicant.Country(idxApplicant), False, False)

            'MeasureOUT
            objMasterDoc.Range.Replace(cstrTagMeasObjectBrand, gclsCurrentMeasurement.MeasObjectBrand, False, False)
            objMasterDoc.Range.Replace(cstrTagMeasObjectType, gclsCurrentMeasurement.MeasObjectType, False, False)
            objMasterDoc.Range.Replace(cstrTagMeasObjectModel, gclsCurrentMeasurement.MeasObjectModel, False, False)
            objMasterDoc.Range.Replace(cstrTagMeasObjectSerialNo, gclsCurrentMeasurement.MeasObjectSerialNo, False, False)
            objMasterDoc.Range.Replace(cstrTagMeasObjectElData, gclsCurrentMeasurement.MeasObjectElData, False, False)
            ' Only the first element is used for the object comment, and likewise for test
            ' instruments and measuring position further down.
            objMasterDoc.Range.Replace(cstrTagMeasObjectComment, gclsCurrentMeasurement.MeasObjectComment(1), False, False)

            'OperatingConditions
            objMasterDoc.Range.Replace(cstrTagOpConditions1, gclsCurrentMeasurement.OpConditions(1), False, False)
            objMasterDoc.Range.Replace(cstrTagOpConditions2, gclsCurrentMeasurement.OpConditions(2), False, False)
            objMasterDoc.Range.Replace(cstrTagOpConditions3, gclsCurrentMeasurement.OpConditions(3), False, False)

            objMasterDoc.Range.Replace(cstrTagComments1, gclsCurrentMeasurement.Comments(1), False, False)
            objMasterDoc.Range.Replace(cstrTagComments2, gclsCurrentMeasurement.Comments(2), False, False)
            objMasterDoc.Range.Replace(cstrTagComments3, gclsCurrentMeasurement.Comments(3), False, False)

            'Instruments
            objMasterDoc.Range.Replace(cstrTagTestInstrument, gclsCurrentMeasurement.TestInstruments(1), False, False)
            ' The three operating conditions and the three comments each have their own tag, while
            ' the measuring position uses only its first entry.
            objMasterDoc.Range.Replace(cstrTagMeasPositions, gclsCurrentMeasurement.MeasPosition(1), False, False)

            objMasterDoc.Range.Replace(cstrTagMeasDistance, gclsCurrentMeasurement.MeasDistance, False, False)
            objMasterDoc.Range.Replace(cstrTagCouplingFactor, gclsCurrentMeasurement.CouplingFactor, False, False)
            objMasterDoc.Range.Replace(cstrTagAmbTemperature, gclsCurrentMeasurement.AmbientTemperature, False, False)
            objMasterDoc.Range.Replace(cstrTagAmbHumidity, gclsCurrentMeasurement.AmbientHumidity, False, False)

            ' The "#" characters are not regex metacharacters in default mode, so the pattern
            ' matches the tag literally. The evaluator builds the position table at each match and
            ' then removes the tag text.
            objMasterDoc.Range.Replace(New System.Text.RegularExpressions.Regex(cstrTagPosTable) _
                                    , AddressOf frmMeasMFM3000IEC62233Report_IncludePositionTableEvaluator _
                                    , False)
            'Positon's
            For i = 1 To gclsCurrentMeasurement.PositionsCount
                ' The document text is read again before every check, so it reflects replacements
                ' already made earlier in this loop.
                If InStr(objMasterDoc.Range.Text, astrPositionTags(i)) > 0 Then
                    objMasterDoc.Range.Replace(astrPositionTags(i), gclsCurrentMeasurement.PosDescription(i), False, False)
                End If
                If InStr(objMasterDoc.Range.Text, astrPositionRMSValueTags(i)) > 0 Then
                    ' Unlike the position table, a value of -1 is written here as its number
                    ' rather than as "*".
                    objMasterDoc.Range.Replace(astrPositionRMSValueTags(i), gclsCurrentMeasurement.RMSValue(i, 1).ToString, False, False)
                End If
                If InStr(objMasterDoc.Range.Text, astrPositionSpectrumTags(i)) > 0 Then
                    ' A fresh hidden graph form is made per position. The shared position number
                    ' and band 1 are set before SetGraphSpectrum is called.
                    gfrmSpectrumGraph = New frmSpectrumGraph
                    Try
                        gfrmSpectrumGraph.Activate()
                        gfrmSpectrumGraph.Hide()
                        gintCurrentViewPositionNo = i
                        gintCurrentViewBandNo = 1
                        gfrmSpectrumGraph.SetGraphSpectrum()
                        'only one time
                        gfrmSpectrumGraph.CreateImageFile("Tempgraph.gif")
                        ' The evaluator reads the chart size from gfrmSpectrumGraph, so this
                        ' replace must run before the Finally block disposes the form.
                        objMasterDoc.Range.Replace(New System.Text.RegularExpressions.Regex(astrPositionSpectrumTags(i)) _
                                            , AddressOf frmMeasMFM3000IEC62233Report_IncludePositionSpectrumEvaluator _
                                            , False)

                    Finally
                        ' Runs even when drawing or inserting fails, so the hidden form is always
                        ' closed, disposed and cleared from the global before the next position.
                        gfrmSpectrumGraph.Close()
                        gfrmSpectrumGraph.Dispose()
                        gfrmSpectrumGraph = Nothing
                    End Try
                End If
            Next i
            'Save the results
            objMasterDoc.Save(strReportFileName)

        Catch exc As Exception
            ErrorLogWrite(strProcedureName, exc.Source & ": " & exc.GetType.ToString & "/" & exc.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & strProcedureName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        'Finishing the function
        Me.Cursor = Windows.Forms.Cursors.Default     'change mouse pointer to Arrow
    End Sub
    '================================================================================
    'frmMeasMFM3000IEC62233Report_IncludePositionTableEvaluator                [EVENT]
    '================================================================================
    'Description: Replace Position Tag with table
    '
    'Parameters: none
    'Returns:    -
    '================================================================================
    '1.2.3608.17106
    Private Function frmMeasMFM3000IEC62233Report_IncludePositionTableEvaluator(ByVal sender As Object, ByVal e As Aspose.Words.ReplaceEvaluatorArgs) As Aspose.Words.ReplaceAction
        ' Called by Aspose.Words once for each match of the position table tag. The builder
        ' inserts the table where the match is, and the tag text itself is then replaced with an
        ' empty string.
        Dim strProcedureName As String = cstrModuleName & "_" & "IncludePositionTableEvaluator"
        Dim builder As New Aspose.Words.DocumentBuilder(e.MatchNode.Document) 'take nodes
        Dim PosNo As Integer
        Try
            ' Placing the builder on the matched node puts the table at the tag's position in the
            ' template.
            builder.MoveTo(e.MatchNode) 'move DocumentBuider to this node

            ' Start the table
            builder.StartTable()
            ' Every cell uses 7-point text, a row height of exactly 18 with centred vertical
            ' alignment, and a width of 90.
            builder.Font.Size = 7
            builder.RowFormat.Height = 18
            builder.RowFormat.HeightRule = Aspose.Words.HeightRule.Exactly
            builder.RowFormat.Alignment = Aspose.Words.RowAlignment.Left
            builder.CellFormat.VerticalAlignment = Aspose.Words.CellVerticalAlignment.Center
            builder.CellFormat.Orientation = Aspose.Words.TextOrientation.Horizontal
            builder.CellFormat.Width = 90

            ' Header row with three columns: number, description and RMS value.
            builder.InsertCell()
            builder.Writeln("No")

            builder.InsertCell()
            builder.Writeln("Description")

            builder.InsertCell()
            builder.Writeln("RMS Value nT")
            builder.EndRow()

            For PosNo = 1 To gclsCurrentMeasurement.PositionsCount
                'MeasureOUT
                If Len(Trim(gclsCurrentMeasurement.PosDescription(PosNo))) > 0 Then
                    builder.InsertCell()
                    builder.Writeln(PosNo.ToString)

                    builder.InsertCell()
                    builder.Writeln(gclsCurrentMeasurement.PosDescription(PosNo))

                    builder.InsertCell()
                    ' A value of -1 is written as "*".
                    builder.Writeln(If(gclsCurrentMeasurement.RMSValue(PosNo, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(PosNo, 1).ToString))
                    builder.EndRow()
                End If
            Next PosNo
            builder.EndTable()

            ' Replace the matched text with empty string
            e.Replacement = ""
        Catch exc As Exception
            ErrorLogWrite(strProcedureName, exc.Source & ": " & exc.GetType.ToString & "/" & exc.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & strProcedureName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Aspose.Words.ReplaceAction.Replace
    End Function
    '================================================================================
    'frmMeasMFM3000IEC62233Report_IncludePositionSpectrumEvaluator                [EVENT]
    '================================================================================
    'Description: Replace Position Tag with Spectrum Image
    '
    'Parameters: none
    'Returns:    -
    '================================================================================
    '1.2.3608.17106
    Private Function frmMeasMFM3000IEC62233Report_IncludePositionSpectrumEvaluator(ByVal sender As Object, ByVal e As Aspose.Words.ReplaceEvaluatorArgs) As Aspose.Words.ReplaceAction
        ' Inserts the temporary GIF drawn by the caller at the spectrum tag's position, then
        ' removes the tag text. It relies on gfrmSpectrumGraph still being set when it is called.
        Dim builder As New Aspose.Words.DocumentBuilder(e.MatchNode.Document) 'take nodes
        builder.MoveTo(e.MatchNode) 'move DocumentBuider to this node
        ' The image is sized to 60 percent of the chart control. For example, a chart 500 wide and
        ' 300 high gives an image 300 by 180.
        builder.InsertImage("Tempgraph.gif", gfrmSpectrumGraph.TChart1.Width * 0.6, gfrmSpectrumGraph.TChart1.Height * 0.6)
        e.Replacement = ""
        Return Aspose.Words.ReplaceAction.Replace
    End Function
    '================================================================================
    'SetPosReportTags                                                  [PROCEDURE]
    '================================================================================
    'Description: Filling the position replace tags with number
    '
    'Parameters: -
    'Returns:    -
    '================================================================================
    '1.2.3607.18221
    Private Sub SetPosReportTags()
        ' Each tag ends with "#", so the tag for position 1, "#POSDESCR1#", is not found inside
        ' "#POSDESCR12#". The literal replace, the InStr check and the regex therefore each hit
        ' only their own position.
        Dim i As Integer
        ' All 8500 slots of each array are filled whatever the current number of positions, so any
        ' position number up to that limit has a tag.
        For i = 1 To 8500
            astrPositionTags(i) = "#POSDESCR" & i.ToString & "#"
        Next i
        For i = 1 To 8500
            astrPositionRMSValueTags(i) = "#POSRMSVALUE" & i.ToString & "#"
        Next i
        For i = 1 To 8500
            astrPositionSpectrumTags(i) = "#POSSPECTRUM" & i.ToString & "#"
        Next i
    End Sub
End Class
