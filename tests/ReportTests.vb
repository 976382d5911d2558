Imports System.Linq
Imports BelreRio.PelsalixGlobal
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

''' <summary>
''' Reports: a stored measurement opened in the form of its standard, Report, the template and report
''' chosen in the report form's dialogs, Create Report; then the report file is read.
''' </summary>
Public Class ReportTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test and disposes it afterwards, so each
    ''' test stops the program that its StartProgram call started.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        StopProgram()
    End Sub

    ''' <summary>
    ''' Stores an applicant and a measurement of the standard with four positions through the
    ''' program's own writes: position 2 has no description, position 3 was never measured (RMS -1).
    ''' </summary>
    Private Sub StoreMeasurement(ByVal intStandardNo As Integer, Optional ByVal subChange As Action = Nothing)
        ' Each standard number gets its own database name, so tests on different standards never
        ' share stored rows.
        StartProgram(NewDatabase("Report" & intStandardNo))
        gclsApplicant.CompanyName(0) = "Acme AB"
        gclsApplicant.Department(0) = "Test lab"
        gclsApplicant.Adress(0) = "Storgatan 1"
        gclsApplicant.City(0) = "Lund"
        gclsApplicant.Country(0) = "Sweden"
        ' The applicant is edited in slot 0 and written. Only after all applicants are read back
        ' does slot 1 hold the value the measurement uses as its applicant number.
        MFMAccess.ApplicantWrite(0)
        MFMAccess.ApplicantAllRead()

        gclsCurrentMeasurement = New clsMeasurement
        With gclsCurrentMeasurement
            .MeasStandardNo = intStandardNo
            ' A fixed date keeps the report's "Date:" line predictable for the normal-report
            ' assertion.
            .MeasDate = New Date(2024, 3, 15, 10, 30, 0)
            .ApplicantNo = gclsApplicant(1)
            .Description = "Hair dryer HD-1"
            .TestOperator = "Eva"
            .MeasObjectBrand = "Brandy"
            .MeasObjectType = "HD"
            .MeasObjectModel = "One"
            .MeasObjectSerialNo = "SN42"
            .MeasObjectElData = "230 V"
            .MeasObjectDescription(1) = "Object A"
            .MeasObjectDescription(2) = "Object B"
            .MeasObjectDescription(3) = "Object C"
            .MeasObjectComment(1) = "Remark 1"
            .MeasObjectComment(2) = "Remark 2"
            .MeasObjectComment(3) = "Remark 3"
            .OpConditions(1) = "Full power"
            .OpConditions(2) = "Cold air"
            .OpConditions(3) = "Stand-by"
            .OpConditions(4) = "Off"
            .Comments(1) = "First comment"
            .Comments(2) = "Second comment"
            .Comments(3) = "Third comment"
            .TestInstruments(1) = "MFM 3000 no. 1234"
            .MeasPosition(1) = "Front"
            .MeasPosition(2) = "Back"
            .MeasPosition(3) = "Left"
            .MeasPosition(4) = "Right"
            .MeasDistance = "30 cm"
            .CouplingFactor = "0.5"
            .AmbientTemperature = "21 C"
            .AmbientHumidity = "40 %"
            .PositionsCount = 4
            .PosDescription(1) = "Handle"
            ' An empty description for position 2 makes the positions table leave that row out, as
            ' PositionTableLeavesOutPositionsWithoutDescriptionAndStarsUnmeasured expects.
            .PosDescription(2) = ""
            .PosDescription(3) = "Nozzle"
            .PosDescription(4) = "Cord"
            For intPos = 1 To 4
                .MeasPositionDate(intPos) = New Date(2024, 3, 15, 10, 30 + intPos, 0)
                .BandStandardNo(intPos, 1) = 1
                .LowFreqLimit(intPos, 1) = 5
                .HighFreqLimit(intPos, 1) = 2000
                .ZoomMode(intPos, 1) = gintZoomMinFreq
                ' Position 3 gets no peak, second-peak or spectrum values. Together with RMS -1
                ' below, the table shows "*" for it.
                If intPos <> 3 Then
                    .HighValue(intPos, 1) = 50 * intPos
                    .FreqHiValue(intPos, 1) = 50 * intPos
                    .SecondValue(intPos, 1) = 5 * intPos
                    .FreqSecondValue(intPos, 1) = 150 * intPos
                    For intX = 1 To 295
                        ' Each spectrum is a base of 20 + 5 * position plus a bump of height 30
                        ' centred at bin 60 * position. For position 1, bin 60 gives 25 + CInt(30)
                        ' = 55, and bin 68 gives 25 + CInt(30 * e^-1 ≈ 11.04) = 36. Position 4
                        ' peaks at bin 240, inside the 295 bins.
                        .MeasValue(intPos, 1, intX) = 20 + 5 * intPos + CInt(30 * Math.Exp(-((intX - 60 * intPos) / 8.0) ^ 2))
                    Next
                End If
            Next
            ' These RMS values show up in the reports as "123.5" for Handle and "0.75" for Cord.
            ' Position 3's -1 marks it as never measured.
            .RMSValue(1, 1) = 123.5
            .RMSValue(2, 1) = 45
            .RMSValue(3, 1) = -1
            .RMSValue(4, 1) = 0.75
        End With
        ' The change runs after every field is set but before any write, so a test can blank a
        ' field and see the blank value stored and reported.
        If subChange IsNot Nothing Then subChange()
        MFMAccess.MeasurementWrite()
        ' The first write inserts; the second stores what only an update writes (test instruments).
        MFMAccess.MeasurementWrite()
        ' Band data, spectrum values and positions are written for band 1 only, the single band
        ' filled above.
        MFMAccess.BandWrite(1)
        MFMAccess.MeasValueWrite(1)
        MFMAccess.PositionWrite()
    End Sub

    ''' <summary>Report button, the template and report chosen in the "..." dialogs, Create Report.</summary>
    Private Function CreateReport(ByVal frmMeasurement As Form, ByVal strTemplate As String) As String
        ' The report file is named after the template and deleted first, so the file read
        ' afterwards comes from this run alone. It also means the report dialog always meets a new
        ' file and asks before creating it, which the "OK" answer below relies on.
        Dim strReport = Path.Combine(Folder, "Report" & strTemplate)
        If File.Exists(strReport) Then File.Delete(strReport)
        ' DoEvents lets the click's pending messages run so the report form exists before it is
        ' searched for. The last MDI child whose name ends in "Report" is taken.
        Controls(frmMeasurement).OfType(Of Button).First(Function(b) b.Name = "btnReport").PerformClick()
        Application.DoEvents()
        Dim frmReport = gfrmMain.MdiChildren.Last(Function(f) f.Name.EndsWith("Report"))
        ' Answers are queued before the click that opens their dialog. The template comes from the
        ' test binaries' folder.
        Answer(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strTemplate))
        Controls(frmReport).OfType(Of Button).First(Function(b) b.Name = "btnTemplate").PerformClick()
        ' A new report file: the dialog asks before creating it.
        Answer(strReport, "OK")
        Controls(frmReport).OfType(Of Button).First(Function(b) b.Name = "btnBrowseReport").PerformClick()
        Controls(frmReport).OfType(Of Button).First(Function(b) b.Name = "btnCreateReport").PerformClick()
        ' DoEvents lets report creation finish its pending messages before the caller opens the
        ' file.
        Application.DoEvents()
        Return strReport
    End Function

    ''' <summary>The body's paragraphs outside the table; no tag is left anywhere in the body.</summary>
    Private Function ReportLines(ByVal strReport As String, ByVal intImages As Integer) As List(Of String)
        Using objDocument = WordprocessingDocument.Open(strReport, False)
            Dim objBody = objDocument.MainDocumentPart.Document.Body
            ' A "#" left in the body text would mean a tag was neither filled nor removed.
            Assert.DoesNotContain("#", objBody.InnerText)
            ' The image count must match both the drawings placed in the body and the image parts
            ' stored in the package.
            Assert.Equal(intImages, objBody.Descendants(Of W.Drawing).Count())
            Assert.Equal(intImages, objDocument.MainDocumentPart.ImageParts.Count())
            ' Only top-level paragraphs are returned, so text inside the positions table is not in
            ' this list. TableRows reads that text.
            Return objBody.Elements(Of W.Paragraph).Select(Function(p) p.InnerText).ToList()
        End Using
    End Function

    ''' <summary>The rows of the positions table, cells joined by "|".</summary>
    Private Function TableRows(ByVal strReport As String) As List(Of String)
        Using objDocument = WordprocessingDocument.Open(strReport, False)
            ' Descendants also yields the header row, so the first entry is the column headings.
            Return objDocument.MainDocumentPart.Document.Body.Descendants(Of W.TableRow).Select(
                Function(r) String.Join("|", r.Elements(Of W.TableCell).Select(Function(c) c.InnerText))).ToList()
        End Using
    End Function

    <Fact>
    Public Sub NormalReportFillsTagsTableAndSpectra()
        StoreMeasurement(1)
        Dim strReport = CreateReport(OpenMeasurement(), "MFM3000Normal.doc")
        Dim astrLines = ReportLines(strReport, 4)
        Assert.Contains("Report: Hair dryer HD-1", astrLines)
        ' Report number 1 follows from this being the first measurement in a new database.
        Assert.Contains("Report no.: 1", astrLines)
        Assert.Contains("Date: 2024-03-15", astrLines)
        Assert.Contains("Operator: Eva", astrLines)
        Assert.Contains("Test lab", astrLines)
        Assert.Contains("Object B", astrLines)
        Assert.Contains("Remark 3", astrLines)
        Assert.Contains("Test instrument: MFM 3000 no. 1234", astrLines)
        Assert.Contains("Third comment", astrLines)
        ' Only the normal template prints the band width, built from the stored limits 5 and 2000
        ' as "5Hz - 2kHz".
        Assert.Contains("Position 4: Cord, RMS value 0.75 nT, band width 5Hz - 2kHz", astrLines)
        Assert.Equal("4|Cord|0.75 (5Hz - 2kHz)", TableRows(strReport).Last())
    End Sub

    <Fact>
    Public Sub EN50366ReportFillsTagsTableAndSpectra()
        StoreMeasurement(2)
        Dim strReport = CreateReport(OpenMeasurement(), "MFM3000EN50366.doc")
        Dim astrLines = ReportLines(strReport, 4)
        Assert.Contains("Report: Hair dryer HD-1", astrLines)
        Assert.Contains("Acme AB", astrLines)
        Assert.Contains("Serial no.: SN42", astrLines)
        Assert.Contains("Cold air", astrLines)
        Assert.Contains("Measuring positions: Front", astrLines)
        Assert.Contains("Coupling factor: 0.5", astrLines)
        Assert.Contains("Ambient humidity: 40 %", astrLines)
        Assert.Contains("Position 1: Handle, RMS value 123.5 nT", astrLines)
        ' In this template the RMS cell carries no band width, unlike the normal report's "0.75
        ' (5Hz - 2kHz)".
        Assert.Equal("4|Cord|0.75", TableRows(strReport).Last())
    End Sub

    <Fact>
    Public Sub ICNIRPReportFillsTagsTableAndSpectra()
        StoreMeasurement(3)
        Dim strReport = CreateReport(OpenMeasurement(), "MFM3000ICNIRP.doc")
        Dim astrLines = ReportLines(strReport, 4)
        Assert.Contains("Report: Hair dryer HD-1", astrLines)
        Assert.Contains("Sweden", astrLines)
        Assert.Contains("Off", astrLines)
        Assert.Contains("Right", astrLines)
        Assert.Contains("Test instrument: MFM 3000 no. 1234", astrLines)
        Assert.Contains("Position 4: Cord, RMS value 0.75 nT", astrLines)
        Assert.Equal("4|Cord|0.75", TableRows(strReport).Last())
    End Sub

    <Fact>
    Public Sub IEC62233ReportFillsTagsTableAndSpectra()
        StoreMeasurement(5)
        Dim strReport = CreateReport(OpenMeasurement(), "MFM3000IEC62233.doc")
        Dim astrLines = ReportLines(strReport, 4)
        Assert.Contains("Report: Hair dryer HD-1", astrLines)
        Assert.Contains("Lund", astrLines)
        Assert.Contains("Model: One", astrLines)
        Assert.Contains("Electrical data: 230 V", astrLines)
        Assert.Contains("Measuring distance: 30 cm", astrLines)
        Assert.Contains("Position 4: Cord, RMS value 0.75 nT", astrLines)
        Assert.Equal("4|Cord|0.75", TableRows(strReport).Last())
    End Sub

    <Fact>
    Public Sub PositionTableLeavesOutPositionsWithoutDescriptionAndStarsUnmeasured()
        StoreMeasurement(2)
        Dim strReport = CreateReport(OpenMeasurement(), "MFM3000EN50366.doc")
        ' Position 2 is left out because its description is empty. Position 3 shows "*" because
        ' its RMS value is -1.
        Assert.Equal({"No|Description|RMS Value nT", "1|Handle|123.5", "3|Nozzle|*", "4|Cord|0.75"}, TableRows(strReport))
    End Sub

    <Fact>
    Public Sub EmptyFieldsRemoveTheirTags()
        StoreMeasurement(5, Sub()
                                gclsCurrentMeasurement.MeasObjectBrand = ""
                                gclsCurrentMeasurement.Comments(2) = ""
                            End Sub)
        Dim strReport = CreateReport(OpenMeasurement(), "MFM3000IEC62233.doc")
        Dim astrLines = ReportLines(strReport, 4)
        ' With the brand blank, the label stays and only its tag is removed, leaving "Brand: "
        ' with nothing after it.
        Assert.Contains("Brand: ", astrLines)
        ' The blanked second comment still leaves an empty paragraph between the first and third,
        ' so the four lines from the "Comments" heading keep their places.
        Assert.Equal({"Comments", "First comment", "", "Third comment"}, astrLines.SkipWhile(Function(l) l <> "Comments").Take(4))
    End Sub

End Class
