' Fills a Word template with measurement data through Aspose.Words and saves it as a report.
' CreateReport copies the template to the report path, then replaces #...# placeholders with
' values from the global measurement and applicant objects. A #POSTABLE# placeholder becomes a
' generated table of positions. Numbered per-position placeholders receive a description, an RMS
' value or a spectrum image. For each image, a hidden spectrum form writes Tempgraph.gif, and the
' form must stay open until the image evaluator has read its chart size.
Option Strict Off
Option Explicit On 
Imports System.Text.RegularExpressions
Imports Aspose.Words

Module MFM3000SWReportGlobal

    Const cstrModule As String = "MFM3000SWReportGlobal"


    Const cstrConDate As String = "#Date#"
    Const cstrConReport As String = "#Report#"
    Const cstrConReportNo As String = "#ReportNo#"
    Const cstrConCompanyName As String = "#CompanyName#"
    Const cstrConDepartment As String = "#Department#"
    Const cstrConAdress As String = "#Address#"
    Const cstrConCity As String = "#City#"
    Const cstrConCountry As String = "#Country#"
    Const cstrConBrand As String = "#Brand#"
    Const cstrConType As String = "#Type#"
    Const cstrModel As String = "#Model#"
    Const cstrSerialNo As String = "#SerialNo#"
    Const cstrMeasObjectElData As String = "#MeasObjectElData#"
    Const cstrMeasObjectComment As String = "#MeasObjectComment#"
    Const cstrOperatingCondition1 As String = "#OperatingCondition1#"
    Const cstrOperatingCondition2 As String = "#OperatingCondition2#"
    Const cstrOperatingCondition3 As String = "#OperatingCondition3#"
    Const cstrMeasPositions As String = "#MeasPositions#"
    Const cstrMeasDistance As String = "#MeasDistance#"
    Const cstrCouplingFactor As String = "#CouplingFactor#"
    Const cstrAmbTemperature As String = "#AmbTemperature#"
    Const cstrAmbHumidity As String = "#AmbHumidity#"

    Const cstrConDesc1 As String = "#MeasObjectDesc1#"
    Const cstrConDesc2 As String = "#MeasObjectDesc2#"
    Const cstrConDesc3 As String = "#MeasObjectDesc3#"
    Const cstrConMeasObjectComment1 As String = "#MeasObjectComment1#"
    Const cstrConMeasObjectComment2 As String = "#MeasObjectComment2#"
    Const cstrConMeasObjectComment3 As String = "#MeasObjectComment3#"
    Const cstrConEquipmentInUse1 As String = "#EquipmentInUse1#"
    Const cstrConEquipmentInUse2 As String = "#EquipmentInUse2#"
    Const cstrConEquipmentInUse3 As String = "#EquipmentInUse3#"
    Const cstrConEquipmentInUse4 As String = "#EquipmentInUse4#"
    Const cstrConMeasPositions1 As String = "#MeasPositions1#"
    Const cstrConMeasPositions2 As String = "#MeasPositions2#"
    Const cstrConMeasPositions3 As String = "#MeasPositions3#"
    Const cstrConMeasPositions4 As String = "#MeasPositions4#"
    Const cstrConComment1 As String = "#Comment1#"
    Const cstrConComment2 As String = "#Comment2#"
    Const cstrConComments3 As String = "#Comment3#"
    Const cstrConOperator As String = "#Operator#"
    Const cstrConTestInstrument As String = "#TestInstrument#"
    Const cstrConPositionTable As String = "#POSTABLE#"


    ''' <summary>
    ''' Placeholder names per position, filled for indexes 1 to 8500 by SetPosReplaceDescription;
    ''' index 0 stays unused, so CreateReport can handle at most 8500 positions.
    ''' </summary>
    Dim mstrPosDescr(8500) As String
    Dim mstrSpecDescr(8500) As String
    Dim mstrRMSDescr(8500) As String

    ''' <summary>
    ''' Expects gclsCurrentMeasurement and gclsApplicant to be loaded first; any failure is logged
    ''' and shown here and is not passed to the caller.
    ''' </summary>
    Sub CreateReport(ByVal strTemplateFile As String, ByVal strReportFile As String)
        Const cstrProc As String = cstrModule & "_CreateReport"
        Dim doc As Document
        Dim i As Integer
        Dim intApplicantNo As Integer

        Try

            ' build the position placeholder names
            SetPosReplaceDescription()

            ' open template file and store report to name intended report file
            doc = New Document(strTemplateFile)
            ' Saving before any replacement means that if a later step fails, the report file
            ' already exists and holds the unfilled template.
            doc.Save(strReportFile)

            ' get applicant data
            For i = 1 To gclsApplicant.ItemCount
                ' If no applicant ID matches, intApplicantNo stays 0 and the applicant fields
                ' below are read with index 0.
                If gclsApplicant.IDNo(i) = gclsCurrentMeasurement.ApplicantNo Then
                    intApplicantNo = i
                    Exit For
                End If
            Next i

            ' The two False arguments make the match case-insensitive and allow it inside words;
            ' the date is written as four-digit year, two-digit month and two-digit day joined by
            ' hyphens.
            doc.Range.Replace(cstrConDate, Format(gclsCurrentMeasurement.MeasDate, "yyyy-MM-dd"), False, False)
            doc.Range.Replace(cstrConReportNo, gclsCurrentMeasurement.IDNo.ToString, False, False)
            doc.Range.Replace(cstrConReport, gclsCurrentMeasurement.Description, False, False)
            doc.Range.Replace(cstrConOperator, gclsCurrentMeasurement.TestOperator, False, False)
            doc.Range.Replace(cstrConCompanyName, gclsApplicant.CompanyName(intApplicantNo), False, False)
            doc.Range.Replace(cstrConDepartment, gclsApplicant.Department(intApplicantNo), False, False)
            doc.Range.Replace(cstrConAdress, gclsApplicant.Adress(intApplicantNo), False, False)
            doc.Range.Replace(cstrConCity, gclsApplicant.City(intApplicantNo), False, False)
            doc.Range.Replace(cstrConCountry, gclsApplicant.Country(intApplicantNo), False, False)
            doc.Range.Replace(cstrConDesc1, gclsCurrentMeasurement.MeasObjectDescription(1), False, False)
            doc.Range.Replace(cstrConDesc2, gclsCurrentMeasurement.MeasObjectDescription(2), False, False)
            doc.Range.Replace(cstrConDesc3, gclsCurrentMeasurement.MeasObjectDescription(3), False, False)
            doc.Range.Replace(cstrConMeasObjectComment1, gclsCurrentMeasurement.MeasObjectComment(1), False, False)
            doc.Range.Replace(cstrConMeasObjectComment2, gclsCurrentMeasurement.MeasObjectComment(2), False, False)
            doc.Range.Replace(cstrConMeasObjectComment3, gclsCurrentMeasurement.MeasObjectComment(3), False, False)
            doc.Range.Replace(cstrConComment1, gclsCurrentMeasurement.Comments(1), False, False)
            doc.Range.Replace(cstrConComment2, gclsCurrentMeasurement.Comments(2), False, False)
            doc.Range.Replace(cstrConComments3, gclsCurrentMeasurement.Comments(3), False, False)
            doc.Range.Replace(cstrConTestInstrument, gclsCurrentMeasurement.TestInstruments(1), False, False)

            ' add position table
            doc.Range.Replace(New Regex(cstrConPositionTable), AddressOf IncludePositionTableEvaluator, False)

            ' get all the position names
            For i = 1 To gclsCurrentMeasurement.PositionsCount

                ' The closing # keeps "#POSDESCR1#" from matching inside "#POSDESCR10#", so
                ' positions can be replaced in any order; InStr returns 0 when the name is absent,
                ' which skips the replacement.
                If InStr(doc.Range.Text, mstrPosDescr(i)) > 0 Then
                    doc.Range.Replace(mstrPosDescr(i), gclsCurrentMeasurement.PosDescription(i), False, False)
                End If

                If InStr(doc.Range.Text, mstrRMSDescr(i)) > 0 Then
                    doc.Range.Replace(mstrRMSDescr(i), gclsCurrentMeasurement.RMSValue(i, 1).ToString, False, False)
                End If

                ' A new form is built only for positions whose spectrum placeholder is present,
                ' because drawing and saving the graph is the costly step.
                If InStr(doc.Range.Text, mstrSpecDescr(i)) > 0 Then
                    ' get measurement view
                    gfrmSpectrumGraph = New frmSpectrumGraph
                    Try
                        gfrmSpectrumGraph.Activate()
                        gfrmSpectrumGraph.Hide()
                        ' The shared position and band numbers are set before SetGraphSpectrum is
                        ' called; the band is always the first one.
                        gintCurrentViewPositionNo = i
                        gintCurrentViewBandNo = 1

                        gfrmSpectrumGraph.SetGraphSpectrum()

                        ' copy the view
                        gfrmSpectrumGraph.CreateImageFile("Tempgraph.gif")

                        ' This must run before the Finally block closes the form, because
                        ' InlcudeTempGraphFileEvaluator reads the chart size from
                        ' gfrmSpectrumGraph.
                        doc.Range.Replace(New Regex(mstrSpecDescr(i)), AddressOf InlcudeTempGraphFileEvaluator, False)
                    Finally
                        ' This cleanup also runs when drawing or inserting fails, and the
                        ' exception then reaches the outer Catch.
                        gfrmSpectrumGraph.Close()
                        gfrmSpectrumGraph.Dispose()
                        gfrmSpectrumGraph = Nothing
                    End Try

                End If
            Next i


            ' The second save writes the filled document over the template copy saved at the
            ' start.
            doc.Save(strReportFile)

        Catch ex As Exception

            ErrorLogWrite(cstrProc, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & cstrProc, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Builds a three-column table at the matched placeholder, with a header row and then one row
    ''' for each position whose trimmed description is not empty. There is no Return statement, so
    ''' the enum's default value is returned.
    ''' </summary>
    Private Function IncludePositionTableEvaluator(ByVal sender As Object, ByVal e As ReplaceEvaluatorArgs) As ReplaceAction

        Const cstrProc As String = "IncludePositionTableEvaluator"

        Dim builder As DocumentBuilder = New DocumentBuilder(e.MatchNode.Document)
        Dim i As Integer

        Try

            ' Moving to the match node makes the table start where the placeholder text sits.
            builder.MoveTo(e.MatchNode)

            ' build table
            builder.StartTable()

            ' Insert the first cell of the table
            builder.Font.Size = 7
            ' Each row is exactly 18 points tall and each cell 90 points wide, so the table is 270
            ' points across.
            builder.RowFormat.Height = 18
            builder.RowFormat.HeightRule = HeightRule.Exactly
            builder.RowFormat.Alignment = RowAlignment.Left
            builder.CellFormat.VerticalAlignment = CellVerticalAlignment.Center
            builder.CellFormat.Orientation = TextOrientation.Horizontal
            builder.CellFormat.Width = 90

            builder.InsertCell()
            builder.Writeln("No")

            ' and after the next cell
            builder.InsertCell()
            builder.Writeln("Description")

            ' and the last cell of the row
            builder.InsertCell()
            builder.Writeln("RMS Value nT")
            builder.EndRow()

            ' Rows keep the position index rather than a running count: if position 2 has a blank
            ' description, the rows are numbered 1, 3, and so on.
            For i = 1 To gclsCurrentMeasurement.PositionsCount
                If Len(Trim(gclsCurrentMeasurement.PosDescription(i))) > 0 Then
                    ' and after the next cell
                    builder.InsertCell()
                    builder.Writeln(i.ToString)

                    ' and the last cell of the row
                    builder.InsertCell()
                    builder.Writeln(gclsCurrentMeasurement.PosDescription(i))

                    ' and the last cell of the row
                    builder.InsertCell()
                    ' An RMS value of -1 is printed as "*"; for example, position 3 "Desk" with
                    ' RMS 0.25 gives the row 3 | Desk | 0.25.
                    builder.Writeln(If(gclsCurrentMeasurement.RMSValue(i, 1).ToString = "-1", "*", gclsCurrentMeasurement.RMSValue(i, 1).ToString))
                    builder.EndRow()
                End If
            Next i


            builder.EndTable()

            ' An empty replacement deletes the #POSTABLE# text that is left after the table has
            ' been inserted.
            e.Replacement = ""

        Catch ex As Exception

            ErrorLogWrite(cstrProc, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & cstrProc, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try


    End Function

    ''' <summary>
    ''' Inserts Tempgraph.gif from the current directory at the match and scales it to 60% of the
    ''' chart's size, for example a 500 by 300 chart gives 300 by 180. gfrmSpectrumGraph must be
    ''' set, and there is no local error handling, so errors reach CreateReport's Catch.
    ''' </summary>
    Private Function InlcudeTempGraphFileEvaluator(ByVal sender As Object, ByVal e As ReplaceEvaluatorArgs) As ReplaceAction
        Dim builder As DocumentBuilder = New DocumentBuilder(e.MatchNode.Document)
        builder.MoveTo(e.MatchNode)

        ' with size 60%
        builder.InsertImage("Tempgraph.gif", gfrmSpectrumGraph.TChart1.Width * 0.6, gfrmSpectrumGraph.TChart1.Height * 0.6)

        e.Replacement = ""

    End Function

    ''' <summary>
    ''' Rebuilds all three name arrays on each call; for example, i = 12 gives "#POSDESCR12#",
    ''' "#POSRMSVALUE12#" and "#POSSPECTRUM12#".
    ''' </summary>
    Private Sub SetPosReplaceDescription()
        Dim i As Integer
        For i = 1 To 8500
            mstrPosDescr(i) = "#POSDESCR" & i.ToString & "#"
            mstrRMSDescr(i) = "#POSRMSVALUE" & i.ToString & "#"
            mstrSpecDescr(i) = "#POSSPECTRUM" & i.ToString & "#"
        Next i
    End Sub


End Module
