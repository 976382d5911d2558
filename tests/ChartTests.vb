Imports System.Linq
Imports System.Drawing
Imports System.Drawing.Imaging
Imports BelreRio.PelsalixGlobal

''' <summary>
''' Spectrum and position graphs: a stored measurement opened in the form of its standard, a position picked in the
''' grid, the Spectrum or Graph button; then what the chart holds, draws and saves.
''' </summary>
Public Class ChartTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it afterwards, so this runs after
    ''' every test. The graph forms are disposed and their globals cleared before StopProgram, so
    ''' the next test's lookups through gfrmSpectrumGraph and gfrmPositionGraph see only forms that
    ''' test opened; Behind turns off parallel runs, which these shared globals need.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If gfrmSpectrumGraph IsNot Nothing Then gfrmSpectrumGraph.Dispose()
        If gfrmPositionGraph IsNot Nothing Then gfrmPositionGraph.Dispose()
        gfrmSpectrumGraph = Nothing
        gfrmPositionGraph = Nothing
        StopProgram()
    End Sub

    ''' <summary>Raw value of data position k (1 to 295): 0 at k = 100, else 10 + k Mod 60.</summary>
    Private Function Raw(ByVal k As Integer) As Integer
        ' Raw values run from 10 to 69: k = 1 gives 11, k = 36 gives 46, k = 50 gives 60 and k =
        ' 60 gives 10. k = 100 is the one zero, which ZeroValuesStayAtFootOfLogarithmicAxis reads
        ' at index 99.
        Return If(k = 100, 0, 10 + k Mod 60)
    End Function

    ''' <summary>
    ''' Stores a measurement through the program's own writes: positions 1 to 5 in zoom modes 0 to 4
    ''' with the raw values of Raw, BandStandardNo 1 (nT) except position 2 (2, percent), RMS 100 times
    ''' the position; position 6 (zoom mode 0) measured all zero.
    ''' </summary>
    Private Sub StoreMeasurement(ByVal intStandardNo As Integer)
        ' The file name carries the standard number, and NewDatabase deletes a file left by an
        ' earlier run, so each test starts on an empty database of its own.
        StartProgram(NewDatabase("Chart" & intStandardNo))
        gclsCurrentMeasurement = New clsMeasurement
        With gclsCurrentMeasurement
            .MeasStandardNo = intStandardNo
            .MeasDate = New Date(2024, 3, 15, 10, 30, 0)
            .Description = "Desk lamp"
            .PositionsCount = 6
            For intPos = 1 To 6
                .PosDescription(intPos) = "Spot " & intPos
                .MeasPositionDate(intPos) = New Date(2024, 3, 15, 10, 30, 0).AddSeconds(40 * intPos)
                .BandStandardNo(intPos, 1) = If(intPos = 2, 2, 1)
                .LowFreqLimit(intPos, 1) = 5
                .HighFreqLimit(intPos, 1) = 2500
                ' This gives positions 1 to 5 zoom modes 0 to 4 and position 6 mode 0 again.
                ' BottomAxisIsLogarithmicExceptInHalfFrequencyMode relies on this mapping.
                .ZoomMode(intPos, 1) = (intPos - 1) Mod 5
                .RMSValue(intPos, 1) = If(intPos = 6, 0, 100 * intPos)
                .HighValue(intPos, 1) = 80
                .FreqHiValue(intPos, 1) = 50
                .SecondValue(intPos, 1) = 20
                .FreqSecondValue(intPos, 1) = 150
                For k = 1 To 295
                    ' Index k of the stored values is data position k. In the Points arrays the
                    ' same value sits at index k - 1, so index 35 holds Raw(36) = 46.
                    .MeasValue(intPos, 1, k) = If(intPos = 6, 0, Raw(k))
                Next
            Next
        End With
        MFMAccess.MeasurementWrite()
        ' Only band 1 is filled above, so band 1 is the only band written.
        MFMAccess.BandWrite(1)
        MFMAccess.MeasValueWrite(1)
        MFMAccess.PositionWrite()
    End Sub

    ''' <summary>Clicks the position's row in the positions grid as the mouse does.</summary>
    Private Sub ClickPosition(ByVal frmMeasurement As Form, ByVal intPos As Integer)
        Dim dgrid = Controls(frmMeasurement).OfType(Of DataGridView).First(Function(d) d.Name = "dgridPositions")
        ' Rows are zero based, so position p is row p - 1. If the cell is not on screen,
        ' GetCellDisplayRectangle gives an empty rectangle and the click lands at the grid's
        ' top-left corner, so the row must be visible.
        Dim rect = dgrid.GetCellDisplayRectangle(1, intPos - 1, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, rect.X + rect.Width \ 2, rect.Y + rect.Height \ 2, 0)
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' OnMouseDown and OnMouseUp are protected, so they are reached through reflection; the
        ' pair at one point makes the click the grid acts on.
        GetType(DataGridView).GetMethod("OnMouseDown", flags).Invoke(dgrid, {e})
        GetType(DataGridView).GetMethod("OnMouseUp", flags).Invoke(dgrid, {e})
        Application.DoEvents()
    End Sub

    Private Sub ClickButton(ByVal frm As Form, ByVal strName As String)
        Controls(frm).OfType(Of Button).First(Function(b) b.Name = strName).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Save as Image with the file name typed into the save dialog (and its creation confirmed).</summary>
    Private Function SaveImage(ByVal frm As Form, ByVal strName As String) As String
        Dim strFile = Path.Combine(Folder, strName)
        ' Deleting the file first means that AssertImage can pass only on a file this save wrote,
        ' not on one left by an earlier run.
        If File.Exists(strFile) Then File.Delete(strFile)
        ' The answers are queued before the click because the dialog is modal and blocks the click
        ' until Behind's timer answers it: first the file name for the save dialog, then OK for
        ' the following message box.
        Answer(strFile, "OK")
        ClickButton(frm, "btnImageSave")
        Return strFile
    End Function

    ''' <summary>An existing file chosen under a name with none of the three image extensions: nothing is exported and the file stays.</summary>
    Private Sub AssertKeptByImageSave(ByVal frm As Form)
        Dim strFile = Path.Combine(Folder, "Chart.png")
        ' The marker text shows afterwards whether anything wrote over the file.
        File.WriteAllText(strFile, "kept")
        Answer(strFile, "OK")
        ClickButton(frm, "btnImageSave")
        Assert.Equal("kept", File.ReadAllText(strFile))
    End Sub

    Private Function LabelTexts(ByVal objAxis As Steema.TeeChart.Axis) As String()
        Return objAxis.Labels.Items.Select(Function(i) i.Text).ToArray()
    End Function

    ''' <summary>The table bound to the chart's only series, as X and Y columns.</summary>
    Private Function Points(ByVal tchChart As Steema.TeeChart.TChart, ByVal strColumn As String) As Object()
        Dim dtbl = CType(tchChart.Series.Single().DataSource, DataTable)
        Return dtbl.Rows.Cast(Of DataRow).Select(Function(r) r(strColumn)).ToArray()
    End Function

    Private Sub AssertImage(ByVal strFile As String, ByVal objFormat As ImageFormat, ByVal tchChart As Control)
        Using imgSaved = Image.FromFile(strFile)
            ' The formats are compared by Guid, since RawFormat is a different ImageFormat
            ' instance from the shared one.
            Assert.Equal(objFormat.Guid, imgSaved.RawFormat.Guid)
            ' The saved picture must have exactly the on-screen control's size.
            Assert.Equal(tchChart.Size, imgSaved.Size)
        End Using
    End Sub

    ''' <summary>Pixels of the bars' blue in the middle band of the picture, below the header and above the footer.</summary>
    Private Function BluePixels(ByVal strFile As String) As Integer
        Dim intCount = 0
        ' Using disposes the bitmap, which releases the file that GDI+ keeps open while a bitmap
        ' read from it is alive.
        Using bmpSaved As New Bitmap(strFile)
            ' The scanned rows run from 35 % to 80 % of the height, both ends included; a
            ' 400-pixel picture is scanned on rows 140 to 320.
            For y = bmpSaved.Height * 35 \ 100 To bmpSaved.Height * 80 \ 100
                For x = 0 To bmpSaved.Width - 1
                    Dim c = bmpSaved.GetPixel(x, y)
                    If c.R < 50 AndAlso c.G < 50 AndAlso c.B > 200 Then intCount += 1
                Next
            Next
        End Using
        Return intCount
    End Function

    <Fact>
    Public Sub SpectrumOfPickedPositionShowsHistogramAndSavesImages()
        StoreMeasurement(1)
        Dim frmMeasurement = OpenMeasurement()
        ClickPosition(frmMeasurement, 3)
        ClickButton(frmMeasurement, "btnSpectrum")
        Dim tchSpectrum = gfrmSpectrumGraph.TChart1
        Assert.Equal("Spectrum for measurement Desk lamp according to Normal", gfrmSpectrumGraph.Text)
        ' The RMS value of 300 nT is 100 × 3, and the band width comes from the limits of 5 and
        ' 2500 Hz set in StoreMeasurement.
        Assert.Equal("Measurement Position # 3     Spot 3     RMS-Value: 300nT     Band width: 5Hz - 2.5kHz", tchSpectrum.Header.Text)
        Assert.Equal("Largest signal: 80nT / 50.00Hz     2nd largest signal: 20nT / 150.00Hz", tchSpectrum.Footer.Text)
        Assert.True(tchSpectrum.Axes.Bottom.Logarithmic)
        Assert.Equal({"100Hz", "200Hz", "400Hz", "1kHz", "2kHz", "4kHz"}, LabelTexts(tchSpectrum.Axes.Bottom))
        Assert.True(tchSpectrum.Axes.Left.Logarithmic)
        ' The axis runs from 10 nT to 10 mT, the same span as the labels on the next line.
        Assert.Equal({10.0, 10000000.0}, {tchSpectrum.Axes.Left.Minimum, tchSpectrum.Axes.Left.Maximum})
        Assert.Equal({"10nT", "100nT", "1uT", "10uT", "100uT", "1mT", "10mT"}, LabelTexts(tchSpectrum.Axes.Left))
        Dim adblY = Points(tchSpectrum, "YData")
        Assert.Equal(295, adblY.Length)
        ' Index 0 is k = 1 with raw 11, so the expected value is 10 · 10^(11/23) nT. At index 35
        ' the raw value is 46, giving 10 · 10^(46/23) = 10 · 100 = 1000 nT.
        Assert.Equal(10 * 10 ^ (11 / 23), CDbl(adblY(0)), 6)
        Assert.Equal(1000.0, CDbl(adblY(35)), 6)

        AssertImage(SaveImage(gfrmSpectrumGraph, "ChartSpectrum.bmp"), ImageFormat.Bmp, tchSpectrum)
        AssertImage(SaveImage(gfrmSpectrumGraph, "ChartSpectrum.gif"), ImageFormat.Gif, tchSpectrum)
        AssertImage(SaveImage(gfrmSpectrumGraph, "ChartSpectrum.jpg"), ImageFormat.Jpeg, tchSpectrum)
        AssertKeptByImageSave(gfrmSpectrumGraph)

        ' Another row picked, then Reset: the chart shows that position alone.
        ClickPosition(frmMeasurement, 1)
        ClickButton(gfrmSpectrumGraph, "btnReset")
        Assert.StartsWith("Measurement Position # 1     Spot 1", tchSpectrum.Header.Text)
        ' Position 1 is in zoom mode 0, whose first X is 5 Hz, as in the first row of
        ' BottomAxisIsLogarithmicExceptInHalfFrequencyMode.
        Assert.Equal(5.0, CDbl(Points(tchSpectrum, "XData")(0)), 6)
        Assert.Equal({"10Hz", "400kHz"}, {LabelTexts(tchSpectrum.Axes.Bottom).First(), LabelTexts(tchSpectrum.Axes.Bottom).Last()})
    End Sub

    <Fact>
    Public Sub PositionGraphShowsEventAndTimeViewsAndSavesImage()
        StoreMeasurement(1)
        Dim frmMeasurement = OpenMeasurement()
        ClickButton(frmMeasurement, "btnGraph")
        Dim frmGraph = gfrmPositionGraph
        Assert.Equal("RMS values for positions in measurement Desk lamp according to Normal", frmGraph.Text)
        Assert.True(frmGraph.TChart1.Visible)
        Assert.False(frmGraph.TChart2.Visible)
        ' The event view plots one point per position, with the position number as X and the RMS
        ' value as Y. Position 6 was measured as zero, so its Y is 0.
        Assert.Equal({1.0, 2.0, 3.0, 4.0, 5.0, 6.0}, Points(frmGraph.TChart1, "XData").Cast(Of Double))
        Assert.Equal({100.0, 200.0, 300.0, 400.0, 500.0, 0.0}, Points(frmGraph.TChart1, "YData").Cast(Of Double))
        Assert.True(frmGraph.TChart1.Axes.Left.Logarithmic)
        Assert.Equal({10.0, 10000000.0}, {frmGraph.TChart1.Axes.Left.Minimum, frmGraph.TChart1.Axes.Left.Maximum})
        Assert.Equal({"10nT", "100nT", "1uT", "10uT", "100uT", "1mT", "10mT"}, LabelTexts(frmGraph.TChart1.Axes.Left))

        Controls(frmGraph).OfType(Of RadioButton).First(Function(r) r.Name = "rbtnTime").PerformClick()
        Application.DoEvents()
        Assert.False(frmGraph.TChart1.Visible)
        Assert.True(frmGraph.TChart2.Visible)
        ' Position p was stamped 40·p seconds after 10:30:00, so position 1 falls at 10:30:40 and
        ' position 6 at 10:34:00.
        Assert.Equal(New Date(2024, 3, 15, 10, 30, 40), CDate(Points(frmGraph.TChart2, "XData")(0)))
        Assert.Equal(New Date(2024, 3, 15, 10, 34, 0), CDate(Points(frmGraph.TChart2, "XData")(5)))
        Assert.Equal("HH:mm:ss", frmGraph.TChart2.Axes.Bottom.Labels.DateTimeFormat)

        ClickButton(frmGraph, "btnReset")
        ' Reset keeps the time view that was chosen rather than going back to the event view.
        Assert.True(frmGraph.TChart2.Visible)
        Assert.Equal(500.0, CDbl(Points(frmGraph.TChart2, "YData")(4)))
        AssertImage(SaveImage(frmGraph, "ChartTime.jpg"), ImageFormat.Jpeg, frmGraph.TChart2)
        AssertKeptByImageSave(frmGraph)
    End Sub

    <Fact>
    Public Sub BottomAxisIsLogarithmicExceptInHalfFrequencyMode()
        StoreMeasurement(1)
        Dim frmMeasurement = OpenMeasurement()
        Dim astrSeen As New List(Of String)
        For intPos = 1 To 5
            ClickPosition(frmMeasurement, intPos)
            ClickButton(frmMeasurement, "btnSpectrum")
            Dim tchSpectrum = gfrmSpectrumGraph.TChart1
            Dim adblX = Points(tchSpectrum, "XData").Cast(Of Double).ToArray()
            astrSeen.Add(String.Join(" ", tchSpectrum.Axes.Bottom.Logarithmic, LabelTexts(tchSpectrum.Axes.Bottom).First(),
                                     LabelTexts(tchSpectrum.Axes.Bottom).Last(), Math.Round(adblX.First()), Math.Round(adblX.Last())))
            ' The form is closed so that each pass reads a chart made for its own position.
            gfrmSpectrumGraph.Close()
        Next
        ' One entry per zoom mode from 0 to 4. Each entry gives whether the axis is logarithmic,
        ' its first and last label, and the rounded first and last X. Only mode 1, at position 2,
        ' is linear: 10 Hz to 400 Hz with X from 5 to 399.
        Assert.Equal({"True 10Hz 400kHz 5 400165",
                      "False 10Hz 400Hz 5 399",
                      "True 100Hz 4kHz 100 4001",
                      "True 1kHz 40kHz 1000 40011",
                      "True 10kHz 400kHz 10000 400110"}, astrSeen)
    End Sub

    <Fact>
    Public Sub WeightedResultsUsePercentScale()
        StoreMeasurement(2)
        Dim frmMeasurement = OpenMeasurement()
        ClickPosition(frmMeasurement, 2)
        ClickButton(frmMeasurement, "btnSpectrum")
        Dim tchSpectrum = gfrmSpectrumGraph.TChart1
        ' Standard 2 shows position 2's RMS of 200 as a weighted percentage instead of an nT
        ' value.
        Assert.Equal("Measurement Position # 2     Spot 2     Weighted result: 200%", tchSpectrum.Header.Text)
        Assert.Equal("Largest signal: 80% / 50.00Hz     2nd largest signal: 20% / 150.00Hz", tchSpectrum.Footer.Text)
        Assert.Equal({0.01, 10000.0}, {tchSpectrum.Axes.Left.Minimum, tchSpectrum.Axes.Left.Maximum})
        Assert.Equal({"0.01%", "0.1%", "1%", "10%", "100%", "1000%", "10000%"}, LabelTexts(tchSpectrum.Axes.Left))
        ' Raw 46 at index 35 gives 0.01 · 10^(46/23) = 0.01 · 100 = 1 %. The percent scale is the
        ' nT scale divided by 1000, with its foot at 0.01 %.
        Assert.Equal(1.0, CDbl(Points(tchSpectrum, "YData")(35)), 6)

        ClickButton(frmMeasurement, "btnGraph")
        Dim tchEvent = gfrmPositionGraph.TChart1
        Assert.Equal({0.01, 10000.0}, {tchEvent.Axes.Left.Minimum, tchEvent.Axes.Left.Maximum})
        Assert.Equal({"0.01%", "0.1%", "1%", "10%", "100%", "1000%", "10000%"}, LabelTexts(tchEvent.Axes.Left))
    End Sub

    <Fact>
    Public Sub ZeroValuesStayAtFootOfLogarithmicAxis()
        StoreMeasurement(1)
        Dim frmMeasurement = OpenMeasurement()
        ClickPosition(frmMeasurement, 6)
        ClickButton(frmMeasurement, "btnSpectrum")
        Dim strZero = SaveImage(gfrmSpectrumGraph, "ChartZero.bmp")
        ' Every value of the all-zero position stays 0, rather than being raised to the foot of
        ' the axis.
        Assert.All(Points(gfrmSpectrumGraph.TChart1, "YData"), Sub(y) Assert.Equal(0.0, CDbl(y)))
        gfrmSpectrumGraph.Close()

        ClickPosition(frmMeasurement, 1)
        ClickButton(frmMeasurement, "btnSpectrum")
        Dim strOne = SaveImage(gfrmSpectrumGraph, "ChartOne.bmp")
        ' Index 99 is k = 100, the one zero among position 1's raw values.
        Assert.Equal(0.0, CDbl(Points(gfrmSpectrumGraph.TChart1, "YData")(99)))
        ' An all-zero series draws no bar blue in the scanned band, while position 1 draws over
        ' ten thousand such pixels.
        Assert.Equal(0, BluePixels(strZero))
        Assert.True(BluePixels(strOne) > 10000)
    End Sub

End Class
