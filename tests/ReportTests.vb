Imports System.Linq
Imports BelreRio.PelsalixGlobal
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

''' <summary>
''' J16: a stored measurement opened in the form of its standard, Report, the template and report
''' chosen in the report form's dialogs, Create Report; then the report file is read.
''' </summary>
Public Class ReportTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        StopProgram()
    End Sub

    ''' <summary>
    ''' Stores an applicant and a measurement of the standard with three positions through the
    ''' program's own writes: position 2 has no description, position 3 was never measured (RMS -1).
    ''' </summary>
    Private Sub StoreMeasurement(ByVal intStandardNo As Integer)
        StartProgram(NewDatabase("Report" & intStandardNo))
        gclsApplicant.CompanyName(0) = "Acme AB"
        gclsApplicant.Department(0) = "Test lab"
        gclsApplicant.Adress(0) = "Storgatan 1"
        gclsApplicant.City(0) = "Lund"
        gclsApplicant.Country(0) = "Sweden"
        MFMAccess.ApplicantWrite(0)
        MFMAccess.ApplicantAllRead()

        gclsCurrentMeasurement = New clsMeasurement
        With gclsCurrentMeasurement
            .MeasStandardNo = intStandardNo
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
            .MeasObjectComment(3) = ""
            .OpConditions(1) = "Full power"
            .OpConditions(2) = "Cold air"
            .OpConditions(3) = "Stand-by"
            .OpConditions(4) = "Off"
            .Comments(1) = "First comment"
            .Comments(2) = "Second comment"
            .Comments(3) = "Third comment"
            .TestInstruments(1) = "MFM 3000 #1234"
            .MeasPosition(1) = "Front"
            .MeasPosition(2) = "Back"
            .MeasPosition(3) = "Left"
            .MeasPosition(4) = "Right"
            .MeasDistance = "30 cm"
            .CouplingFactor = "0.5"
            .AmbientTemperature = "21 C"
            .AmbientHumidity = "40 %"
            .PositionsCount = 3
            .PosDescription(1) = "Handle"
            .PosDescription(2) = ""
            .PosDescription(3) = "Nozzle"
            For intPos = 1 To 3
                .MeasPositionDate(intPos) = New Date(2024, 3, 15, 10, 30 + intPos, 0)
                .BandStandardNo(intPos, 1) = 1
                .LowFreqLimit(intPos, 1) = 5
                .HighFreqLimit(intPos, 1) = 2000
                .ZoomMode(intPos, 1) = gintZoomMinFreq
                For intX = 1 To 295
                    .MeasValue(intPos, 1, intX) = 10 + (intX Mod 40) + 20 * intPos
                Next
            Next
            .RMSValue(1, 1) = 123.5
            .RMSValue(2, 1) = 45
            .RMSValue(3, 1) = -1
        End With
        MFMAccess.MeasurementWrite()
        ' The first write inserts; the second stores what only an update writes (test instruments).
        MFMAccess.MeasurementWrite()
        MFMAccess.BandWrite(1)
        MFMAccess.MeasValueWrite(1)
        MFMAccess.PositionWrite()
    End Sub

    ''' <summary>Opens the stored measurement in the form of its standard as the search form does.</summary>
    Private Function OpenMeasurement() As Form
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

    ''' <summary>Report button, the template and report chosen in the "..." dialogs, Create Report.</summary>
    Private Function CreateReport(ByVal frmMeasurement As Form, ByVal strTemplate As String) As String
        Dim strReport = Path.Combine(Folder, "Report" & strTemplate)
        If File.Exists(strReport) Then File.Delete(strReport)
        Controls(frmMeasurement).OfType(Of Button).First(Function(b) b.Name = "btnReport").PerformClick()
        Application.DoEvents()
        Dim frmReport = gfrmMain.MdiChildren.Last(Function(f) f.Name.EndsWith("Report"))
        Answer(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strTemplate))
        Controls(frmReport).OfType(Of Button).First(Function(b) b.Name = "btnTemplate").PerformClick()
        Answer(strReport, "Yes")
        Controls(frmReport).OfType(Of Button).First(Function(b) b.Name = "btnBrowseReport").PerformClick()
        Messages.Clear()
        Controls(frmReport).OfType(Of Button).First(Function(b) b.Name = "btnCreateReport").PerformClick()
        Application.DoEvents()
        Return strReport
    End Function

    ''' <summary>The body's paragraphs outside tables, each as one text.</summary>
    Private Function Paragraphs(ByVal objDocument As WordprocessingDocument) As List(Of String)
        Return objDocument.MainDocumentPart.Document.Body.Elements(Of W.Paragraph).Select(Function(p) p.InnerText).ToList()
    End Function

    Private Function TableRows(ByVal objDocument As WordprocessingDocument) As List(Of String)
        Return objDocument.MainDocumentPart.Document.Body.Descendants(Of W.TableRow).Select(
            Function(r) String.Join("|", r.Elements(Of W.TableCell).Select(Function(c) c.InnerText))).ToList()
    End Function

    <Fact>
    Public Sub NormalReportFillsTagsTableAndSpectra()
        StoreMeasurement(1)
        Dim strReport = CreateReport(OpenMeasurement(), "MFM3000Normal.doc")
        Assert.Empty(Messages)
        Using objDocument = WordprocessingDocument.Open(strReport, False)
            Dim astrText = Paragraphs(objDocument)
            Assert.DoesNotContain("#", String.Join("", astrText))
            Assert.Contains("Report: Hair dryer HD-1", astrText)
            Assert.Contains("Date: 2024-03-15", astrText)
            Assert.Contains("Acme AB", astrText)
            Assert.Contains("Object B", astrText)
            Assert.Contains("Test instrument: MFM 3000 #1234", astrText)
            Assert.Contains("Position 1: Handle, RMS value 123.5 nT, band width 5Hz - 2kHz", astrText)
            Assert.Equal({"No|Description|RMS Value nT", "1|Handle|123.5 (5Hz - 2kHz)", "3|Nozzle|* (5Hz - 2kHz)"}, TableRows(objDocument))
            Assert.Equal(3, objDocument.MainDocumentPart.ImageParts.Count())
        End Using
    End Sub

End Class
