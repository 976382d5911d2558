Imports System.Linq
Imports BelreRio.PelsalixGlobal

''' <summary>
''' Printout on a measurement form, the spectrum graph and the position graph. The print dialog
''' is accepted with the default printer, the cups-pdf printer of stubs/printer.sh, and the PDF it
''' writes into ~/PDF is read with pdftotext and pdfinfo.
''' </summary>
Public Class PrintTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The graph forms exist only in tests that pressed Spectrum or Graph, so each is disposed
        ' only if it is set.
        If gfrmSpectrumGraph IsNot Nothing Then gfrmSpectrumGraph.Dispose()
        If gfrmPositionGraph IsNot Nothing Then gfrmPositionGraph.Dispose()
        StopProgram()
    End Sub

    ''' <summary>
    ''' Stores a measurement of the standard with the given number of positions through the program's
    ''' own writes (position 2 without description) and opens it as the search form does.
    ''' </summary>
    Private Function StoreAndOpen(ByVal intStandardNo As Integer, ByVal intPositions As Integer) As Form
        ' The database is named after the standard number, so each printout test writes into its
        ' own database.
        StartProgram(NewDatabase("Print" & intStandardNo))
        gclsApplicant.CompanyName(0) = "Acme AB"
        MFMAccess.ApplicantWrite(0)
        ' The applicant is written and all applicants are read back, so gclsApplicant.IDNo(1)
        ' holds a stored ID for ApplicantNo below.
        MFMAccess.ApplicantAllRead()
        gclsCurrentMeasurement = New clsMeasurement
        With gclsCurrentMeasurement
            .MeasStandardNo = intStandardNo
            .MeasDate = New Date(2024, 3, 15, 10, 30, 0)
            .ApplicantNo = gclsApplicant.IDNo(1)
            .Description = "Hair dryer HD-1"
            .TestOperator = "Eva"
            .MeasObjectDescription(1) = "Object A"
            .MeasObjectBrand = "Brandy"
            .Comments(1) = "First comment"
            .TestInstruments(1) = "MFM 3000 #1234"
            .PositionsCount = intPositions
            For intPos = 1 To intPositions
                .PosDescription(intPos) = If(intPos = 2, "", "Spot " & intPos)
                ' Position times step one second each from 10:30:00, so position 2 is 10:30:02 and
                ' position 80 is 10:31:20 (80 \ 60 = 1 minute, 80 Mod 60 = 20 seconds).
                .MeasPositionDate(intPos) = New Date(2024, 3, 15, 10, 30 + intPos \ 60, intPos Mod 60)
                .BandStandardNo(intPos, 1) = 1
                .LowFreqLimit(intPos, 1) = 5
                .HighFreqLimit(intPos, 1) = 2000
                .ZoomMode(intPos, 1) = gintZoomMinFreq
                For intX = 1 To 295
                    ' Bin values cycle from 10 to 49, so the spectrum graph is not flat.
                    .MeasValue(intPos, 1, intX) = 10 + (intX Mod 40)
                Next
                ' RMS is 100 plus the position number, so position 3 prints as "103.0 (5Hz -
                ' 2kHz)" with the 5 to 2000 Hz band.
                .RMSValue(intPos, 1) = 100 + intPos
            Next
        End With
        MFMAccess.MeasurementWrite()
        ' The first write inserts; the second stores what only an update writes (test instruments).
        MFMAccess.MeasurementWrite()
        MFMAccess.BandWrite(1)
        MFMAccess.MeasValueWrite(1)
        MFMAccess.PositionWrite()

        Return Behind.OpenMeasurement()
    End Function

    Private Sub Press(ByVal frmForm As Form, ByVal strButton As String)
        ' First throws if no button has that name; DoEvents then lets the click's messages run.
        Controls(frmForm).OfType(Of Button).First(Function(b) b.Name = strButton).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Presses Printout, accepts the print dialog and waits (30 s at most) for the PDF of the finished job.</summary>
    Private Function Printout(ByVal frmForm As Form) As String
        Dim strFolder = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        ' PDFs already in the folder are recorded, so the new printout is told apart by Except.
        Dim astrBefore = If(Directory.Exists(strFolder), Directory.GetFiles(strFolder, "*.pdf"), {})
        Messages.Clear()
        Answer("")
        Press(frmForm, "btnPrintout")
        Dim dtmLimit = Date.Now.AddSeconds(30)
        Do While Date.Now < dtmLimit
            Threading.Thread.Sleep(200)
            ' Every 200 ms for 30 s, the folder is checked once lpstat -o lists no jobs left. A
            ' new PDF there counts as the finished job, and no message box may have come up.
            ' Otherwise a TimeoutException ends the test.
            If Directory.Exists(strFolder) AndAlso Run("lpstat", "-o") = "" Then
                Dim strPdf = Directory.GetFiles(strFolder, "*.pdf").Except(astrBefore).FirstOrDefault()
                If strPdf IsNot Nothing Then Assert.Empty(Messages) : Return strPdf
            End If
        Loop
        Throw New TimeoutException("no PDF in " & strFolder)
    End Function

    Private Function Run(ByVal strProgram As String, ByVal strArguments As String) As String
        Dim objStart As New ProcessStartInfo(strProgram, strArguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using objProcess = Process.Start(objStart)
            ' Standard output is read to the end before WaitForExit, so a child process filling
            ' the pipe cannot block both sides.
            Dim strOut = objProcess.StandardOutput.ReadToEnd()
            objProcess.WaitForExit()
            Return strOut
        End Using
    End Function

    ''' <summary>The PDF's text, one entry per page.</summary>
    Private Function Pages(ByVal strPdf As String) As String()
        ' pdftotext ends every page with a form feed, so splitting on it leaves one empty last
        ' element, which is dropped.
        Dim astrPages = Run("pdftotext", """" & strPdf & """ -").Split(ChrW(12))
        Return astrPages.Take(astrPages.Length - 1).ToArray()
    End Function

    Private Function PageSize(ByVal strPdf As String) As String
        ' The "Page size:" line from pdfinfo is returned whole. Callers check the width-by-height
        ' order: "595 x 841" for portrait, "841 x 595" for landscape.
        Return Run("pdfinfo", """" & strPdf & """").Split({vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("Page size:"))
    End Function

    ''' <summary>The one page of a measurement printout whose 23 positions fill it: the fields of the form and the positions.</summary>
    Private Function FirstPage(ByVal intStandardNo As Integer) As String
        ' 23 positions are just enough to fill one page; LongPositionListGoesOnFurtherPages shows
        ' Spot 23 as the last on page 1.
        Dim strPdf = Printout(StoreAndOpen(intStandardNo, 23))
        Dim astrPages = Pages(strPdf)
        Assert.Single(astrPages)
        Assert.Contains("595 x 841", PageSize(strPdf))
        Dim strPage = astrPages(0)
        For Each strText In {"Hair dryer HD-1", "Page 1", "Acme AB", "Eva", "MFM 3000 #1234", "First comment", "Spot 1", "103.0 (5Hz - 2kHz)"}
            Assert.Contains(strText, strPage)
        Next
        Return strPage
    End Function

    <Fact>
    Public Sub NormalPrintoutHasMeasurementAndPositions()
        Dim strPage = FirstPage(1)
        Assert.Contains("Measurement according to Normal", strPage)
        Assert.Contains("Object A", strPage)
    End Sub

    <Fact>
    Public Sub EN50366PrintoutHasMeasurementAndPositions()
        Dim strPage = FirstPage(2)
        Assert.Contains("Measurement according to EN50366", strPage)
        Assert.Contains("Brandy", strPage)
    End Sub

    <Fact>
    Public Sub ICNIRPPrintoutHasMeasurementAndPositions()
        Dim strPage = FirstPage(3)
        Assert.Contains("Measurement according to ICNIRP Public", strPage)
        Assert.Contains("Object A", strPage)
    End Sub

    <Fact>
    Public Sub IEC62233PrintoutHasMeasurementAndPositions()
        Dim strPage = FirstPage(5)
        Assert.Contains("Measurement according to IEC62233", strPage)
        Assert.Contains("Brandy", strPage)
    End Sub

    <Fact>
    Public Sub LongPositionListGoesOnFurtherPages()
        ' With 80 positions, page 1 holds positions 1 to 23 and page 2 holds 24 to 67. Page 3
        ' holds 68 to 80, and the applicant shows only on page 1.
        Dim astrPages = Pages(Printout(StoreAndOpen(1, 80)))
        Assert.Equal(3, astrPages.Length)
        Assert.Contains("Spot 23", astrPages(0))
        Assert.DoesNotContain("Spot 24", astrPages(0))
        Assert.Contains("Page 2", astrPages(1))
        Assert.Contains("Spot 24", astrPages(1))
        Assert.Contains("Spot 67", astrPages(1))
        Assert.DoesNotContain("Spot 68", astrPages(1))
        Assert.Contains("Spot 80", astrPages(2))
        Assert.DoesNotContain("Acme AB", astrPages(1))
    End Sub

    <Fact>
    Public Sub SpectrumPrintoutIsChartOnLandscapePage()
        Press(StoreAndOpen(1, 3), "btnSpectrum")
        Dim strPdf = Printout(gfrmSpectrumGraph)
        ' The only text on the page is the title, so the chart itself must be in the PDF as an
        ' image, which pdfimages confirms below.
        Assert.Equal({"Spectrum for measurement Hair dryer HD-1 according to Normal"}, Pages(strPdf).Select(Function(p) p.Trim()))
        Assert.Contains("841 x 595", PageSize(strPdf))
        Assert.Contains("image", Run("pdfimages", "-list """ & strPdf & """"))
    End Sub

    <Fact>
    Public Sub PositionGraphPrintoutIsChartOnLandscapePage()
        Press(StoreAndOpen(1, 3), "btnGraph")
        Dim strPdf = Printout(gfrmPositionGraph)
        ' As with the spectrum, the title is the only text and the landscape chart is an image.
        Assert.Equal({"RMS values for positions in measurement Hair dryer HD-1 according to Normal"}, Pages(strPdf).Select(Function(p) p.Trim()))
        Assert.Contains("841 x 595", PageSize(strPdf))
        Assert.Contains("image", Run("pdfimages", "-list """ & strPdf & """"))
    End Sub

End Class
