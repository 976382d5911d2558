' Fills a Word report template for the current MFM 3000 measurement and saves it as a report file,
' using Aspose.Words to replace #...# placeholder tags with measurement, applicant and position
' data. On load the template and report paths come from the registry under gstrRegistryPath, and
' numbered per-position tags are generated before the text boxes are filled. The browse buttons
' change the two paths, and Create Report writes them back to the registry, reads them again, then
' loads the template and replaces the tags. The #POSTABLE# tag and any #POSSPECTRUMn# tags are
' replaced through evaluator callbacks that insert a table or a chart image at the match. The
' chart is drawn by a temporary spectrum form that is shared through the global gfrmSpectrumGraph
' while the callback runs.
Imports Microsoft.Win32
Imports Aspose.Words
Imports System.Text.RegularExpressions

Partial Friend Class frmMeasMFM3000EN50366Report
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tag text per position number, filled for indexes 1 to 8500 by GetPositionTags; index 0 stays
    ''' empty.
    ''' </summary>
    Dim PositionDescriptions(8500) As String
    Dim PositionRMSValues(8500) As String
    Dim PositionSpectrums(8500) As String

    ''' <summary>
    ''' Paths are read from the registry on load, changed by the browse buttons and stored back to
    ''' the registry when a report is created.
    ''' </summary>
    Dim ReportTemplateFile As String
    Dim ReportFile As String

    Dim intCurrentIndex As Integer = 0
    Dim MeasDates(53) As Date

    Private ReportNo As String
    Private bytStatus As Byte

    Const cstrModuleName As String = "frmMeasMFM3000EN50366Report"

    ''' <summary>
    ''' Placeholder tags searched in the template; the report is built from these constants, not
    ''' from the text shown in the form's text boxes.
    ''' </summary>
    Const cstrDate As String = "#Date#"
    Const cstrReport As String = "#Report#"
    Const cstrReportNo As String = "#ReportNo#"
    Const cstrCompanyName As String = "#CompanyName#"
    Const cstrDepartment As String = "#Department#"
    Const cstrAddress As String = "#Address#"
    Const cstrCity As String = "#City#"
    Const cstrCountry As String = "#Country#"
    Const cstrBrand As String = "#Brand#"
    Const cstrType As String = "#Type#"
    Const cstrModel As String = "#Model#"
    Const cstrSerialNo As String = "#SerialNo#"
    Const cstrElData As String = "#MeasObjectElData#"
    Const cstrMeasObjectComment As String = "#MeasObjectComment#"
    Const cstrOpCondition1 As String = "#OperatingCondition1#"
    Const cstrOpCondition2 As String = "#OperatingCondition2#"
    Const cstrOpCondition3 As String = "#OperatingCondition3#"
    Const cstrComment1 As String = "#Comment1#"
    Const cstrComment2 As String = "#Comment2#"
    Const cstrComment3 As String = "#Comment3#"
    Const cstrOperator As String = "#Operator#"
    Const cstrTestInstrument As String = "#TestInstrument#"
    Const cstrMeasPositions As String = "#MeasPositions#"
    Const cstrMeasDistance As String = "#MeasDistance#"
    Const cstrCouplingFactor As String = "#CouplingFactor#"
    Const cstrAmbTemperature As String = "#AmbTemperature#"
    Const cstrAmbHumidity As String = "#AmbHumidity#"
    Const cstrPositionTable As String = "#POSTABLE#"

    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region " Code Module Procedures "

    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click

        'close report form
        Me.Close()

        ' Clears the global form reference so the next request builds a new report form.
        gfrmMeasMFM3000EN50366Report = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Order matters here: GetPositionTags must run before FillControls, which reads the tag for
    ''' position 1.
    ''' </summary>
    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim clsReg As Microsoft.Win32.RegistryKey

        Dim strProcName As String = "frmMeasMFM3000EN50366Report_Load"

        clsReg = Nothing
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Me.WindowState = FormWindowState.Maximized

            btnClose.Text = gstrLge_Close


            ' get values from registry
            ' ===============================================
            clsReg = Registry.LocalMachine.OpenSubKey(gstrRegistryPath, False)

            ' When the key is missing it is created and both paths stay Nothing, so the text boxes
            ' start empty.
            If clsReg Is Nothing Then
                clsReg = Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
            Else
                ReportTemplateFile = clsReg.GetValue("ReportTemplateFile")
                ReportFile = clsReg.GetValue("ReportFile")
            End If
            clsReg.Close()

            Call GetPositionTags()

            Call FillControls()

            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' The Finally block still resets the cursor after this exit and after the Catch.
            Exit Sub

        Catch excep As Exception
            ErrorLogWrite(strProcName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strProcName, _
                    "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Shows the tag names so the user can see which placeholders the template may contain; the
    ''' position fields show the tags generated for position 1, e.g. "#POSDESCR1# -".
    ''' </summary>
    Private Sub FillControls()

        tbxTemplate.Text = ReportTemplateFile
        tbxReport.Text = ReportFile

        tbxMeasNo.Text = cstrReportNo
        tbxDescription.Text = cstrReport
        tbxCompanyName.Text = cstrCompanyName
        tbxDepartment.Text = cstrDepartment
        tbxAdress.Text = cstrAddress
        tbxCity.Text = cstrCity
        tbxCountry.Text = cstrCountry

        tbxMeasObjectBrand.Text = cstrBrand
        tbxMeasObjectType.Text = cstrType
        tbxMeasObjectModel.Text = cstrModel
        tbxMeasObjectSerialNo.Text = cstrSerialNo
        tbxMeasObjectElData.Text = cstrElData
        tbxMeasObjectComment.Text = cstrMeasObjectComment

        tbxOperator.Text = cstrOperator
        tbxDate.Text = cstrDate
        tbxTestInstrument.Text = "#TestInstrument#"

        tbxOpConditions_1.Text = cstrOpCondition1
        tbxOpConditions_2.Text = cstrOpCondition2
        tbxOpConditions_3.Text = cstrOpCondition3

        tbxComments_1.Text = cstrComment1
        tbxComments_2.Text = cstrComment2
        tbxComments_3.Text = cstrComment3



        tbxMeasPositions.Text = "#MeasPositions#"
        tbxMeasDistance.Text = cstrMeasDistance
        tbxCouplingFactor.Text = cstrCouplingFactor
        tbxAmbTemperature.Text = cstrAmbTemperature
        tbxAmbHumidity.Text = cstrAmbHumidity

        tbxPositionTable.Text = "#POSTABLE#"
        tbxPositionDesc.Text = PositionDescriptions(1) & " -"
        tbxPositionRMSValues.Text = PositionRMSValues(1) & " -"
        tbxPositionSpectrum.Text = PositionSpectrums(1) & " -"

    End Sub

    Private Sub btnTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTemplate.Click

        '************************************************************************
        'function: - opens browse form to search template file
        '
        'parameters: -
        '
        '************************************************************************

        Dim strProcName As String = "frmMeasMFM3000EN50366Report_btnTemplate_Click"

        Try
            ' A new dialog is created on each click and preset with the current template path.
            OpenFileDialog = New OpenFileDialog


            With Me.OpenFileDialog
                .InitialDirectory = Application.StartupPath
                .FileName = ReportTemplateFile
                .Filter = "MS Word document (*.doc)|*.doc|All files (*.*)|*.*"
                .FilterIndex = 0
                .RestoreDirectory = True
                .Multiselect = False
                .ShowDialog()
            End With
            ' The dialog result is not checked; FileName starts as the current path, so after
            ' Cancel that same path is written back, and only an empty name leaves the field
            ' unchanged.
            If Len(OpenFileDialog.FileName) > 0 Then
                ReportTemplateFile = OpenFileDialog.FileName
                tbxTemplate.Text = ReportTemplateFile
            End If

        Catch excep As Exception
            ErrorLogWrite(strProcName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strProcName, _
                "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub btnBrowseReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseReport.Click

        '************************************************************************
        'function: - opens browse form to search report file
        '
        'parameters: -
        '
        '************************************************************************
        Dim strProcName As String = "frmMeasMFM3000EN50366Report_btnBrowseReport_Click"

        Try

            SaveFileDialog = New SaveFileDialog

            'prepare file dialog
            With Me.SaveFileDialog
                ' Asks before creating a new file and before overwriting an existing one.
                .CreatePrompt = True
                .OverwritePrompt = True
                .FileName = ReportFile
                .Filter = "MS Word document (*.doc)|*.doc|All files (*.*)|*.*"
                .FilterIndex = 0
                .RestoreDirectory = True

                'save chosen report name
                If .ShowDialog() = DialogResult.OK Then
                    If Len(Me.SaveFileDialog.FileName) > 0 Then
                        ReportFile = Me.SaveFileDialog.FileName
                        tbxReport.Text = ReportFile
                    End If
                End If
            End With

        Catch excep As Exception
            ErrorLogWrite(strProcName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strProcName, _
                "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the paths, copies the template to the report file, replaces every tag and saves again;
    ''' any failure is logged and shown by the single Catch.
    ''' </summary>
    Private Sub btnCreateReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCreateReport.Click
        Dim clsWord As Document

        Dim intApplicantNo As Integer

        Dim strProcName As String = "frmMeasMFM3000EN50366Report_btnCreateReport_Click"
        Dim Reg As RegistryKey = Nothing

        ' change cursor
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' write values to registry
            ' ===============================================
            Reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)

            If Reg Is Nothing Then
                Reg = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
            End If

            ' A path that was never set is not written, so an older registry value survives and is
            ' read back below.
            If ReportTemplateFile IsNot Nothing Then Reg.SetValue("ReportTemplateFile", ReportTemplateFile)
            If ReportFile IsNot Nothing Then Reg.SetValue("ReportFile", ReportFile)

            Reg.Close()


            ' Re-reading makes the fields hold exactly what the registry now stores.
            Reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gstrRegistryPath, True)

            If Reg Is Nothing Then
                Reg = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(gstrRegistryPath)
            Else
                ReportTemplateFile = Reg.GetValue("ReportTemplateFile")
                ReportFile = Reg.GetValue("ReportFile")
            End If
            Reg.Close()


            ' carry out Word document
            ' ===============================================
            clsWord = New Document(ReportTemplateFile)

            ' This first save writes an unfilled copy of the template, so the report file already
            ' exists if a later step throws; the save at the end overwrites it.
            clsWord.Save(ReportFile)

            ' get Applicant no
            ' ===============================================
            For intApplicantNo = 1 To gclsApplicant.ItemCount
                ' Looks for the applicant whose ID matches the measurement; with no match the loop
                ' ends one past the count, e.g. ItemCount 3 leaves intApplicantNo at 4, and the
                ' applicant tags below become empty strings.
                If gclsApplicant.IDNo(intApplicantNo) = gclsCurrentMeasurement.ApplicantNo Then
                    Exit For
                End If
            Next intApplicantNo


            ' set tag values
            ' ===============================================

            clsWord.Range.Replace(cstrDate, Format(gclsCurrentMeasurement.MeasDate, "yyyy-MM-dd"), False, False)
            ' The False arguments make each search case-insensitive and allow matches inside
            ' longer words.
            clsWord.Range.Replace(cstrReportNo, gclsCurrentMeasurement.IDNo.ToString, False, False)
            clsWord.Range.Replace(cstrReport, gclsCurrentMeasurement.Description, False, False)
            clsWord.Range.Replace(cstrOperator, gclsCurrentMeasurement.TestOperator, False, False)

            clsWord.Range.Replace(cstrCompanyName, If(intApplicantNo <= gclsApplicant.ItemCount, gclsApplicant.CompanyName(intApplicantNo), String.Empty), False, False)
            clsWord.Range.Replace(cstrDepartment, If(intApplicantNo <= gclsApplicant.ItemCount, gclsApplicant.Department(intApplicantNo), String.Empty), False, False)
            clsWord.Range.Replace(cstrAddress, If(intApplicantNo <= gclsApplicant.ItemCount, gclsApplicant.Adress(intApplicantNo), String.Empty), False, False)
            clsWord.Range.Replace(cstrCity, If(intApplicantNo <= gclsApplicant.ItemCount, gclsApplicant.City(intApplicantNo), String.Empty), False, False)
            clsWord.Range.Replace(cstrCountry, If(intApplicantNo <= gclsApplicant.ItemCount, gclsApplicant.Country(intApplicantNo), String.Empty), False, False)

            clsWord.Range.Replace(cstrBrand, gclsCurrentMeasurement.MeasObjectBrand, False, False)
            clsWord.Range.Replace(cstrType, gclsCurrentMeasurement.MeasObjectType, False, False)
            clsWord.Range.Replace(cstrModel, gclsCurrentMeasurement.MeasObjectModel, False, False)
            clsWord.Range.Replace(cstrSerialNo, gclsCurrentMeasurement.MeasObjectSerialNo, False, False)
            clsWord.Range.Replace(cstrElData, gclsCurrentMeasurement.MeasObjectElData, False, False)
            clsWord.Range.Replace(cstrMeasObjectComment, gclsCurrentMeasurement.MeasObjectComment(1), False, False)

            clsWord.Range.Replace(cstrOpCondition1, gclsCurrentMeasurement.OpConditions(1), False, False)
            clsWord.Range.Replace(cstrOpCondition2, gclsCurrentMeasurement.OpConditions(2), False, False)
            clsWord.Range.Replace(cstrOpCondition3, gclsCurrentMeasurement.OpConditions(3), False, False)

            clsWord.Range.Replace(cstrComment1, gclsCurrentMeasurement.Comments(1), False, False)
            clsWord.Range.Replace(cstrComment2, gclsCurrentMeasurement.Comments(2), False, False)
            clsWord.Range.Replace(cstrComment3, gclsCurrentMeasurement.Comments(3), False, False)

            clsWord.Range.Replace("#TestInstrument#", gclsCurrentMeasurement.TestInstruments(1), False, False)


            clsWord.Range.Replace("#MeasPositions#", gclsCurrentMeasurement.MeasPosition(1), False, False)
            clsWord.Range.Replace(cstrMeasDistance, gclsCurrentMeasurement.MeasDistance, False, False)
            clsWord.Range.Replace(cstrCouplingFactor, gclsCurrentMeasurement.CouplingFactor, False, False)
            clsWord.Range.Replace(cstrAmbTemperature, gclsCurrentMeasurement.AmbientTemperature, False, False)
            clsWord.Range.Replace(cstrAmbHumidity, gclsCurrentMeasurement.AmbientHumidity, False, False)

            ' Every #POSTABLE# match is passed to IncludePositionTableEvaluator, which inserts the
            ' position table in its place.
            clsWord.Range.Replace(New Regex("#POSTABLE#"), AddressOf IncludePositionTableEvaluator, False)

            Dim intNo As Integer

            ' Numbered tags are only handled for positions 1 to PositionsCount; tags for higher
            ' numbers stay in the report as written.
            For intNo = 1 To gclsCurrentMeasurement.PositionsCount
                'set tag value to position description
                If InStr(clsWord.Range.Text, PositionDescriptions(intNo), CompareMethod.Binary) > 0 Then
                    ' Each tag ends with "#", so "#POSDESCR1#" is not found inside "#POSDESCR10#"
                    ' and replacing position 1 leaves position 10's tag intact.
                    clsWord.Range.Replace(PositionDescriptions(intNo), gclsCurrentMeasurement.PosDescription(intNo), False, False)
                End If

                ' set tag value to RMS value
                If InStr(clsWord.Range.Text, PositionRMSValues(intNo), CompareMethod.Binary) > 0 Then
                    ' Uses band 1 for the RMS value, the same band the spectrum graph below is
                    ' drawn for.
                    clsWord.Range.Replace(PositionRMSValues(intNo), gclsCurrentMeasurement.RMSValue(intNo, 1).ToString, False, False)
                End If

                ' set tag value to spectrum value
                If InStr(clsWord.Range.Text, PositionSpectrums(intNo), CompareMethod.Binary) > 0 Then

                    ' create spectrum form
                    gfrmSpectrumGraph = New frmSpectrumGraph
                    Try

                        ' set position to view
                        gfrmSpectrumGraph.Activate()
                        ' The form is activated and then hidden, so the graph is drawn for export
                        ' without remaining on screen.
                        gfrmSpectrumGraph.Hide()

                        ' The shared position and band numbers are set before SetGraphSpectrum is
                        ' called for this position.
                        gintCurrentViewPositionNo = intNo
                        gintCurrentViewBandNo = 1
                        gfrmSpectrumGraph.SetGraphSpectrum()

                        ' The relative file name must match the one
                        ' IncludePositionSpectrumEvaluator loads, and both resolve against the
                        ' current working directory.
                        gfrmSpectrumGraph.CreateImageFile("Tempgraph.gif")
                        ' The tag holds only "#", letters and digits, so as a regex it matches
                        ' itself literally; the callback reads gfrmSpectrumGraph, which is why
                        ' this runs before the Finally clears it.
                        clsWord.Range.Replace(New Regex(PositionSpectrums(intNo)), AddressOf IncludePositionSpectrumEvaluator, False)

                    Finally
                        ' Runs even when drawing or replacing fails, so no hidden graph form is
                        ' left open between positions.
                        gfrmSpectrumGraph.Close()
                        gfrmSpectrumGraph.Dispose()
                        gfrmSpectrumGraph = Nothing
                    End Try
                End If

            Next intNo


            clsWord.Save(ReportFile)

        Catch excep As Exception
            ErrorLogWrite(strProcName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strProcName, _
                "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Placed after the Try so the cursor is restored whether the report succeeded or the error
        ' was reported.
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Replaces one #POSTABLE# match with a three-column table of position number, description and
    ''' band-1 RMS value; returning Replace with an empty replacement deletes the tag text itself.
    ''' </summary>
    Private Function IncludePositionTableEvaluator(ByVal sender As Object, ByVal args As ReplaceEvaluatorArgs) As ReplaceAction


        Dim strProcName As String = "frmMeasMFM3000EN50366Report_IncludePositionTableEvaluator"
        Dim intNo As Integer


        ' The builder works on the document that owns the match, so the table lands in the report
        ' being filled.
        Dim builder As New DocumentBuilder(args.MatchNode.Document)

        Try
            'insert a table at the position of the match
            builder.MoveTo(args.MatchNode)
            builder.StartTable()
            builder.Font.Size = 7
            ' Rows have a fixed height of 18 points and each cell is 90 points wide, with 7-point
            ' text.
            builder.RowFormat.Height = 18
            builder.RowFormat.HeightRule = HeightRule.Exactly
            builder.RowFormat.Alignment = RowAlignment.Left
            builder.CellFormat.VerticalAlignment = CellVerticalAlignment.Center
            builder.CellFormat.Orientation = TextOrientation.Horizontal
            builder.CellFormat.Width = 90

            'heading
            builder.InsertCell()
            builder.Writeln("No")
            builder.InsertCell()
            builder.Writeln("Description")
            builder.InsertCell()
            builder.Writeln("RMS Value nT")
            builder.EndRow()
            'data
            For intNo = 1 To gclsCurrentMeasurement.PositionsCount

                ' Positions with a blank or all-space description get no row, but the numbers of
                ' kept rows are unchanged, e.g. with three positions and a blank second one the
                ' rows are numbered 1 and 3.
                If Len(Trim(gclsCurrentMeasurement.PosDescription(intNo))) > 0 Then
                    builder.InsertCell()
                    builder.Writeln(intNo.ToString)
                    builder.InsertCell()
                    builder.Writeln(gclsCurrentMeasurement.PosDescription(intNo))
                    builder.InsertCell()
                    ' An RMS value of -1 is printed as "*" instead of a number.
                    builder.Writeln(If(gclsCurrentMeasurement.RMSValue(intNo, 1) = -1, "*", gclsCurrentMeasurement.RMSValue(intNo, 1).ToString))
                    builder.EndRow()
                End If

            Next intNo

            builder.EndTable()
            args.Replacement = ""

        Catch excep As Exception
            ErrorLogWrite(strProcName, excep.Source & ": " & excep.GetType.ToString & "/" & excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excep.GetType.ToString & "/" & excep.Message & "/" & strProcName, _
                "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Replace is returned even after the Catch ran, so the tag is still handled as a match.
        Return ReplaceAction.Replace
    End Function


    ''' <summary>
    ''' Replaces one #POSSPECTRUMn# match with the chart image written just before the Replace call,
    ''' sized to 60% of the chart control's width and height, e.g. a 500 by 300 chart becomes a 300
    ''' by 180 image.
    ''' </summary>
    Private Function IncludePositionSpectrumEvaluator(ByVal sender As Object, ByVal args As ReplaceEvaluatorArgs) As ReplaceAction

        Dim builder As New DocumentBuilder(args.MatchNode.Document)

        'insert a chart at the position of the match
        builder.MoveTo(args.MatchNode)

        builder.InsertImage("Tempgraph.gif", gfrmSpectrumGraph.TChart1.Width * 0.6, gfrmSpectrumGraph.TChart1.Height * 0.6)

        'remove anchor
        args.Replacement = ""

        Return ReplaceAction.Replace
    End Function

    ''' <summary>
    ''' Builds the three numbered tag families for positions 1 to 8500, e.g. position 12 gives
    ''' "#POSDESCR12#", "#POSRMSVALUE12#" and "#POSSPECTRUM12#".
    ''' </summary>
    Private Sub GetPositionTags()

        Dim intNo As Integer

        For intNo = 1 To 8500
            PositionDescriptions(intNo) = "#POSDESCR" & intNo.ToString & "#"
            PositionRMSValues(intNo) = "#POSRMSVALUE" & intNo.ToString & "#"
            PositionSpectrums(intNo) = "#POSSPECTRUM" & intNo.ToString & "#"

        Next intNo

    End Sub

End Class
