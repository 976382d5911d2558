''' <summary>
''' Shows the spectrum of the current view position and band, read throughout from
''' gclsCurrentMeasurement, gintCurrentViewPositionNo and gintCurrentViewBandNo.
''' </summary>
Friend Class frmSpectrumGraph
	Inherits System.Windows.Forms.Form
	'*******************************************************************************************************
	'Form description: This form displays the Spectrum to the user

	Private Const mstrTAG As String = "frmSpectrumGraph"
	Private Const mintBarSize As Integer = 4

	''' <summary>
	''' Builds the form through the designer's InitializeComponent, which creates TChart1,
	''' Histogram1, the print objects and the buttons that the handlers below use.
	''' </summary>
	Friend Sub New()

		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	''' <summary>
	''' Sets the caption, sizes TChart1 and then builds the whole chart through SetGraphSpectrum, so
	''' the form shows a finished graph as soon as it loads.
	''' </summary>
	Private Sub frmSpectrumGraph_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Const mconstrProcName As String = "frmSpectrumGraph_frmSpectrumGraph_Load"

		Try
            ' The title names the standard by using the band's BandStandardNo as an index into
            ' gstrMeasStandard. The printed page later reuses this same Text as its header.
            Text = "Spectrum for measurement " & PelsalixGlobal.gclsCurrentMeasurement.Description & " according to " & PelsalixGlobal.gstrMeasStandard(PelsalixGlobal.gclsCurrentMeasurement.BandStandardNo(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo))

            TChart1.Cursor = Cursors.Cross
            ' The chart is kept 35 pixels narrower and 85 pixels shorter than the form.
            ' frmSpectrumGraph_Resize repeats the same offsets, so the two pairs must be changed
            ' together.
            TChart1.Width = Width - 35
            TChart1.Height = Height - 85

            TChart1.Header.Visible = True
            ' Only horizontal zooming is allowed. btnReset_Click undoes a zoom by rebuilding the
            ' chart.
            TChart1.Zoom.Direction = Steema.TeeChart.ZoomDirections.Horizontal

            ' setting the line graph from spectrum window value
            SetGraphSpectrum()
        Catch exp As Exception
            ' A load failure is only shown to the user and is not passed to ErrorLogWrite, unlike
            ' the other handlers.
            MessageBox.Show("Form load problem: " & exp.Message)
        End Try

	End Sub

	''' <summary>
	''' Keeps the chart at the same margins as frmSpectrumGraph_Load each time the form changes
	''' size.
	''' </summary>
	Private Sub frmSpectrumGraph_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        TChart1.Width = Width - 35
        TChart1.Height = Height - 85

	End Sub

	''' <summary>
	''' The form is disposed right after closing, so this instance cannot be shown again. The
	''' collection and finalizer wait then run the cleanup at once.
	''' </summary>
	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click

		Close()
		Dispose()
		GC.Collect()
		GC.WaitForPendingFinalizers()

	End Sub

    ''' <summary>
    ''' Rebuilds the graph from scratch: header and footer, a 295-row X/Y table, both axes with
    ''' fixed labels, and a new Histogram1 bound to the table. It is called on load and by
    ''' btnReset_Click, and every call reads the current measurement, position and band again.
    ''' </summary>
    Friend Sub SetGraphSpectrum()
        Const mconstrProcName As String = "frmSpectrumGraph_SetGraphSpectrum"
        Dim mcolXData As DataColumn
        Dim mcolYData As DataColumn
        ' A new table is made on every call, so points from an earlier build never carry over into
        ' the new series.
        Dim mdtblHistSpectrum As DataTable = New DataTable("dtblHistSpectrum")
        Dim mdrowLineGraph As DataRow
        Dim mintRowCounter As Integer
        Dim mintMeasValue As Integer ' raw measurement value of the current data position

        Try
            ' here is user-defined procedures: SetHeaderFooter()
            SetHeaderFooter()
            ' creating two columns for the datatable for X & Y axis data

            ' first Column for X axis data
            mcolXData = New DataColumn("XData", Type.GetType("System.Double"))

            ' second column is for Y axis data
            mcolYData = New DataColumn("YData", Type.GetType("System.Double"))

            ' adding the columns to the datatable
            mdtblHistSpectrum.Columns.Add(mcolXData)
            ' Both columns hold Double, because the X and Y values below come from fractional
            ' powers of ten.
            mdtblHistSpectrum.Columns.Add(mcolYData)

            ' Positions 1 to 295 are passed as the third index to MeasValue. The X formulas use
            ' position minus one, so the first point always sits at the mode's starting value.
            For mintRowCounter = 1 To 295
                mdrowLineGraph = mdtblHistSpectrum.NewRow

                ' The raw value is an Integer. It is mapped to a Y value on a log scale further
                ' down.
                mintMeasValue = PelsalixGlobal.gclsCurrentMeasurement.MeasValue(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo, mintRowCounter)

                ' computing the Row value for X axis depending on current zoom mode
                ' the mintRowCounter variable is not pixel value but the raw data position
                If PelsalixGlobal.gclsCurrentMeasurement.ZoomMode(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo) = gintZoomMinFreq Then
                    '  computing the Row Value for X axis
                    mdrowLineGraph("XData") = 5 * 10 ^ ((mintRowCounter - 1) / 59.96)
                ElseIf PelsalixGlobal.gclsCurrentMeasurement.ZoomMode(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo) = gintZoomHalfFreq Then
                    ' for current Half Frequency mode : there are 295 data points for array
                    mdrowLineGraph("XData") = 5 + (mintRowCounter - 1) / 295 * 395
                ElseIf PelsalixGlobal.gclsCurrentMeasurement.ZoomMode(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo) = gintZoomSet10kHz Then
                    ' computing for current 10 Hz Box mode : there are 295 data points for array
                    mdrowLineGraph("XData") = 100 * 10 ^ ((mintRowCounter - 1) / 183.5)
                ElseIf PelsalixGlobal.gclsCurrentMeasurement.ZoomMode(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo) = gintZoomSet100kHz Then
                    ' computing for current 100 Hz Box mode : there are 295 data points for array
                    mdrowLineGraph("XData") = 1000 * 10 ^ ((mintRowCounter - 1) / 183.5)
                ElseIf PelsalixGlobal.gclsCurrentMeasurement.ZoomMode(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo) = gintZoomSet1MHz Then
                    ' These three formulas differ only in their start value (100, 1000 or 10000),
                    ' so each spans the same ratio. Position 295 gives 10^(294/183.5) ≈ 40.02
                    ' times the start, for example about 4002 in the first of them. The
                    ' min-frequency mode instead runs from 5 to 5*10^(294/59.96) ≈ 400,280. The
                    ' half-frequency mode is linear, from 5 up to 5 + 294/295*395 ≈ 398.7. A zoom
                    ' mode outside these five leaves XData unset in the row.
                    mdrowLineGraph("XData") = 10000 * 10 ^ ((mintRowCounter - 1) / 183.5)
                End If

                ' computing Y axis values
                If mintMeasValue = 0 Then
                    ' A raw value of 0 is stored as 0 rather than going through the formula, which
                    ' would give 10 or 0.01.
                    mdrowLineGraph("YData") = 0
                ElseIf (PelsalixGlobal.gclsCurrentMeasurement.BandStandardNo(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo) = PelsalixGlobal.cintHFFieldLimits) Then
                    ' Every 23 raw steps multiply the value by ten. For example, 23 gives 10*10 =
                    ' 100 and 46 gives 1000 on the field-limit scale.
                    mdrowLineGraph("YData") = 10 * 10 ^ (mintMeasValue / 23)
                Else
                    ' The same exponent is used with a factor of 0.01, so a raw 23 gives 0.1 and a
                    ' raw 69 gives 10 on the percent scale.
                    mdrowLineGraph("YData") = 0.01 * 10 ^ (mintMeasValue / 23)
                End If

                ' The row is added only after both columns are filled, so the table never holds a
                ' half-built point.
                mdtblHistSpectrum.Rows.Add(mdrowLineGraph)
            Next

            '**********************************************************************
            '**** Bottom Axis is logarithmic with base 10 ****
            '**********************************************************************
            TChart1.Axes.Bottom.Automatic = True

            ' Only the half-frequency mode has linear X values, so it alone gets a linear bottom
            ' axis. The other modes are spaced by powers of ten.
            If PelsalixGlobal.gclsCurrentMeasurement.ZoomMode(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo) = gintZoomHalfFreq Then
                TChart1.Axes.Bottom.Logarithmic = False
            Else
                TChart1.Axes.Bottom.Logarithmic = True
            End If

            ' This base matters only when Logarithmic is True. In the half-frequency mode it has
            ' no effect.
            TChart1.Axes.Bottom.LogarithmicBase = 10

            ' removing the caption of X axis
            TChart1.Axes.Bottom.Title.Caption = PelsalixGlobal.cstrEmpty
            TChart1.Axes.Bottom.Title.Font.Size = cintAxisFontSize
            TChart1.Axes.Bottom.Title.Font.Bold = True

            ' making the indexing number without any exponent
            TChart1.Axes.Bottom.Labels.Exponent = False
            ' Labels use cstrFloatFormat0 without an exponent, although the custom items added
            ' below provide their own text.
            TChart1.Axes.Bottom.Labels.ValueFormat = cstrFloatFormat0

            ' setting the X axis label unit depending on current zooming mode
            TChart1.Axes.Bottom.Labels.Items.Clear()
            ' The tick list is rebuilt for each zoom mode. Each item places a fixed text at a
            ' multiple of one base constant, in 1-2-4 steps per decade for the log modes and in
            ' steps of five for the linear half-frequency mode.
            If PelsalixGlobal.gclsCurrentMeasurement.ZoomMode(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo) = gintZoomMinFreq Then
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq, "10Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 2, "20Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 4, "40Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 10, "100Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 20, "200Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 40, "400Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 100, "1kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 200, "2kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 400, "4kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 1000, "10kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 2000, "20kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 4000, "40kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 10000, "100kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 20000, "200kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 40000, "400kHz")
            ElseIf PelsalixGlobal.gclsCurrentMeasurement.ZoomMode(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo) = gintZoomHalfFreq Then
                ' These are evenly spaced ticks at 1 to 40 times cdblMinFreq, matching the linear
                ' axis set above.
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq, "10Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 5, "50Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 10, "100Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 15, "150Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 20, "200Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 25, "250Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 30, "300Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 35, "350Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblMinFreq * 40, "400Hz")
            ElseIf PelsalixGlobal.gclsCurrentMeasurement.ZoomMode(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo) = gintZoomSet10kHz Then
                ' This mode's ticks cover a single 1 to 40 range of cdblSet100Hz in 1-2-4 steps.
                TChart1.Axes.Bottom.Labels.Items.Add(cdblSet100Hz, "100Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblSet100Hz * 2, "200Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblSet100Hz * 4, "400Hz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblSet100Hz * 10, "1kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblSet100Hz * 20, "2kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblSet100Hz * 40, "4kHz")
            ElseIf PelsalixGlobal.gclsCurrentMeasurement.ZoomMode(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo) = gintZoomSet100kHz Then
                ' setting the measuring unit on bottom Axis
                TChart1.Axes.Bottom.Labels.Items.Add(cdblSet1kHz, "1kHz")
                ' Same 1-2-4 pattern as the previous mode, scaled from cdblSet1kHz.
                TChart1.Axes.Bottom.Labels.Items.Add(cdblSet1kHz * 2, "2kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblSet1kHz * 4, "4kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblSet1kHz * 10, "10kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblSet1kHz * 20, "20kHz")
                TChart1.Axes.Bottom.Labels.Items.Add(cdblSet1kHz * 40, "40kHz")
            ElseIf PelsalixGlobal.gclsCurrentMeasurement.ZoomMode(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo) = gintZoomSet1MHz Then
                 ' setting the measuring unit on bottom Axis
                 TChart1.Axes.Bottom.Labels.Items.Add(cdblSet10kHz, "10kHz")
                 ' Same 1-2-4 pattern again, scaled from cdblSet10kHz.
                 TChart1.Axes.Bottom.Labels.Items.Add(cdblSet10kHz * 2, "20kHz")
                 TChart1.Axes.Bottom.Labels.Items.Add(cdblSet10kHz * 4, "40kHz")
                 TChart1.Axes.Bottom.Labels.Items.Add(cdblSet10kHz * 10, "100kHz")
                 TChart1.Axes.Bottom.Labels.Items.Add(cdblSet10kHz * 20, "200kHz")
                 TChart1.Axes.Bottom.Labels.Items.Add(cdblSet10kHz * 40, "400kHz")
            End If

            ' end setting the unit

            '**********************************************************************
            '**** Left Axis is logarithmic with base 10 ****
            '**********************************************************************
            TChart1.Axes.Left.Automatic = False
            ' The left axis has a fixed range chosen by standard below, instead of automatic
            ' scaling, so its decade labels always fall inside the visible range.
            TChart1.Axes.Left.Logarithmic = True
            TChart1.Axes.Left.LogarithmicBase = 10

            ' removing the caption of Y axis
            TChart1.Axes.Left.Title.Caption = cstrEmpty
            TChart1.Axes.Left.Title.Font.Size = cintAxisFontSize
            TChart1.Axes.Left.Title.Font.Bold = True

            ' making the indexing number without any exponent
            TChart1.Axes.Left.Labels.Exponent = False
            TChart1.Axes.Left.Labels.ValueFormat = cstrFloatFormat0

            ' The old labels are cleared so that repeated rebuilds from btnReset_Click do not pile
            ' up tick texts.
            TChart1.Axes.Left.Labels.Items.Clear()

            ' setting the min and max value for Y axis restriction
            If PelsalixGlobal.gclsCurrentMeasurement.BandStandardNo(PelsalixGlobal.gintCurrentViewPositionNo, PelsalixGlobal.gintCurrentViewBandNo) = PelsalixGlobal.cintHFFieldLimits Then
                ' For the field-limit standard the range is cdblMinHighField to cdblMaxHighField.
                ' This is the same branch condition as the Y formula above, which used factor 10.
                TChart1.Axes.Left.Minimum = PelsalixGlobal.cdblMinHighField
                TChart1.Axes.Left.Maximum = PelsalixGlobal.cdblMaxHighField

                ' setting the measuring unit on left Axis
                TChart1.Axes.Left.Labels.Items.Add(cdblMinHighField, "10nT")
                ' The labels are placed every decade above cdblMinHighField, up to one million
                ' times it, across seven ticks.
                TChart1.Axes.Left.Labels.Items.Add(cdblMinHighField * 10, "100nT")
                TChart1.Axes.Left.Labels.Items.Add(cdblMinHighField * 100, "1uT")
                TChart1.Axes.Left.Labels.Items.Add(cdblMinHighField * 1000, "10uT")
                TChart1.Axes.Left.Labels.Items.Add(cdblMinHighField * 10000, "100uT")
                TChart1.Axes.Left.Labels.Items.Add(cdblMinHighField * 100000, "1mT")
                TChart1.Axes.Left.Labels.Items.Add(cdblMinHighField * 1000000, "10mT")
            Else
                ' Every other standard uses the percent range, which matches the 0.01 factor of
                ' the Y formula.
                TChart1.Axes.Left.Minimum = PelsalixGlobal.cdblMinPercent
                TChart1.Axes.Left.Maximum = PelsalixGlobal.cdblMaxPercent

                ' setting the measuring unit on left Axis
                TChart1.Axes.Left.Labels.Items.Add(cdblMinPercent, "0.01%")
                ' These are seven decade ticks, from cdblMinPercent up to a million times it.
                TChart1.Axes.Left.Labels.Items.Add(cdblMinPercent * 10, "0.1%")
                TChart1.Axes.Left.Labels.Items.Add(cdblMinPercent * 100, "1%")
                TChart1.Axes.Left.Labels.Items.Add(cdblMinPercent * 1000, "10%")
                TChart1.Axes.Left.Labels.Items.Add(cdblMinPercent * 10000, "100%")
                TChart1.Axes.Left.Labels.Items.Add(cdblMinPercent * 100000, "1000%")
                TChart1.Axes.Left.Labels.Items.Add(cdblMinPercent * 1000000, "10000%")
            End If

            ' adding the new series for plotting data in the chart, in place of the last one
            TChart1.Series.Remove(Histogram1)
            ' The old series is removed from the chart before its replacement is attached to
            ' TChart1.Chart, so each rebuild leaves exactly one histogram on the chart.
            Histogram1 = New Steema.TeeChart.Styles.Histogram(TChart1.Chart)

            ' setting the series color and visibility
            Histogram1.Color = System.Drawing.Color.Blue
            Histogram1.Visible = True

            ' setting the Datasource of Values from added datatable
            Histogram1.YValues.DataMember = mdtblHistSpectrum.Columns("YData").ToString
            ' The DataMember values name the table's column, so each axis takes its values from
            ' the matching column when DataSource is assigned below.
            Histogram1.XValues.DataMember = mdtblHistSpectrum.Columns("XData").ToString

            ' setting datatable value to the series
            Histogram1.DataSource = mdtblHistSpectrum

        Catch exp As Exception
            Dim mstrMsgBoxText As String

            ' Every handler that uses this pattern logs the procedure name, source, exception type
            ' and message, then shows the same details with the localized error text.
            PelsalixGlobal.ErrorLogWrite(mconstrProcName, exp.Source & ": " & exp.GetType.ToString & "/" & exp.Message)

            mstrMsgBoxText = LanguageGlobal.gstrLge_UnexpectedError & ":" & exp.GetType.ToString & "/" & exp.Message & "/" & mconstrProcName
            MessageBox.Show(mstrMsgBoxText, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub TChart1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseMove
        Const mconstrProcName As String = "frmSpectrumGraph_TChart1_MouseMove"
        Dim marrMultiLinesPosition(3) As Integer ' it is always considering the maximum size of the array for all condition

        Try

        Catch exp As Exception
            Dim mstrMsgBoxText As String

            PelsalixGlobal.ErrorLogWrite(mconstrProcName, exp.Source & ": " & exp.GetType.ToString & "/" & exp.Message)

            mstrMsgBoxText = LanguageGlobal.gstrLge_UnexpectedError & ":" & exp.GetType.ToString & "/" & exp.Message & "/" & mconstrProcName
            MessageBox.Show(mstrMsgBoxText, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

	''' <summary>
	''' Rebuilds the chart. This resets the bottom axis to automatic scaling and the left axis to
	''' its fixed range, which undoes any horizontal zoom.
	''' </summary>
	Private Sub btnReset_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnReset.Click
        SetGraphSpectrum()
	End Sub

	''' <summary>
	''' Printing relies on a temporary file and a fixed order: the dialog settings, then a GIF
	''' export of the chart, then Print, which raises PDocSpectrum_PrintPage to read that file, and
	''' finally deletion of the file.
	''' </summary>
	Private Sub btnPrintout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPrintout.Click
        Const mconstrProcName As String = "frmSpectrumGraph_btnPrintout_Click"
        Dim mdialogSpectrum As DialogResult

        Try

            PDocSpectrum.DocumentName = "Spectrum"
            PDialogSpectrum.ShowHelp = False
            PDialogSpectrum.AllowPrintToFile = False
            PDialogSpectrum.ShowNetwork = False
            PDialogSpectrum.AllowSelection = False
            PDialogSpectrum.AllowSomePages = False
            PDialogSpectrum.PrintToFile = False
            PDialogSpectrum.Document = PDocSpectrum
            ' Every printout is set to landscape before the dialog opens, so the dialog shows that
            ' orientation.
            PDocSpectrum.DefaultPageSettings.Landscape = True

            mdialogSpectrum = PDialogSpectrum.ShowDialog()

            If mdialogSpectrum = DialogResult.OK Then
                ' The chart is written to TempPicture.gif in the current directory, and
                ' PDocSpectrum_PrintPage loads the file under the same name. The file must exist
                ' before Print is called.
                TChart1.Export.Image.GIF.Save("TempPicture.gif")

                PDocSpectrum.PrinterSettings = PDialogSpectrum.PrinterSettings
                ' The printer chosen in the dialog is copied to the document first. Print then
                ' runs the PrintPage handler, and KillFile below removes the file only after that.
                PDocSpectrum.Print()

                ' Calling KillFile procedure from the VArious module
                PelsalixGlobal.KillFile("TempPicture.gif")

            End If
            
        Catch exp As Exception
            Dim mstrMsgBoxText As String

            PelsalixGlobal.ErrorLogWrite(mconstrProcName, exp.Source & ": " & exp.GetType.ToString & "/" & exp.Message)

            mstrMsgBoxText = LanguageGlobal.gstrLge_UnexpectedError & ":" & exp.GetType.ToString & "/" & exp.Message & "/" & mconstrProcName
            MessageBox.Show(mstrMsgBoxText, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' A collection runs whether printing succeeded, failed or was cancelled.
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Draws one page: the form's title as a header and, below it, the chart image that
    ''' btnPrintout_Click saved.
    ''' </summary>
    Private Sub PDocSpectrum_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PDocSpectrum.PrintPage
        Const mconstrProcName As String = "frmSpectrumGraph_PDocSpectrum_PrintPage"
        Dim mstrText As String

        Dim mgraphicsPrintPage As Graphics = e.Graphics

        ' Get the size of the text
        Dim mszText As New SizeF
        Dim mfontHeader As New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim mfontAndAxis As New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim mstrHeader As String = ""
        Dim mSolidBrushText As SolidBrush = New SolidBrush(Color.Black)
        Dim mPen As New Pen(Color.Blue, 2)
        ' Reads the GIF just written by btnPrintout_Click. The image is released in the Finally
        ' block below.
        Dim mimageForGraph As Image = Image.FromFile("TempPicture.gif")

        Try
            mgraphicsPrintPage.Clear(Color.White)
            ' As in PrintPageHeader: text and shapes both in 1/100 inch on Mono's printer Graphics.
            mgraphicsPrintPage.PageUnit = System.Drawing.GraphicsUnit.Point
            ' A scale of 0.72 on a point unit gives 0.72 points per unit. So 100 units are 72
            ' points, or one inch, and the header at (100,100) starts one inch right of and one
            ' inch below the Graphics origin.
            mgraphicsPrintPage.Transform = New System.Drawing.Drawing2D.Matrix(0.72, 0, 0, 0.72, 0, 0)
            mstrText = Text

            ' Create rectangle for printing
            mszText = mgraphicsPrintPage.MeasureString(mstrText, mfontHeader)
            ' The rectangle is exactly as wide as the measured header text and one font line high.
            Dim mrectForText As New RectangleF(100, 100, mszText.Width, mfontHeader.GetHeight())

            Dim mStringFormat As New StringFormat
            mStringFormat.Alignment = StringAlignment.Center

            mstrHeader = mstrText

            mgraphicsPrintPage.DrawString(mstrHeader, mfontHeader, mSolidBrushText, mrectForText, mStringFormat)
            ' The chart image starts at the same left edge, 100 units (one inch) below the top of
            ' the header.
            mgraphicsPrintPage.DrawImage(mimageForGraph, New Point(100, 200))

        Catch exp As Exception
            Dim mstrMsgBoxText As String

            PelsalixGlobal.ErrorLogWrite(mconstrProcName, exp.Source & ": " & exp.GetType.ToString & "/" & exp.Message)

            mstrMsgBoxText = LanguageGlobal.gstrLge_UnexpectedError & ":" & exp.GetType.ToString & "/" & exp.Message & "/" & mconstrProcName
            MessageBox.Show(mstrMsgBoxText, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Releases TempPicture.gif, so that btnPrintout_Click can delete it.
            mimageForGraph.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the chart's header and footer for the current position and band. It is called first by
    ''' SetGraphSpectrum, so the titles are updated on every rebuild.
    ''' </summary>
    Private Sub SetHeaderFooter()
        Const mconstrProcName As String = "frmSpectrumGraph_SetHeaderFooter"
        ' The strings start empty so that a field left unset in a branch adds no text.
        Dim mstrHeaderString As String = cstrEmpty
        Dim mstrFooter02 As String = cstrEmpty
        Dim mstrMeasUnit As String = cstrEmpty
        Dim mstrLowBandFreq As String = cstrEmpty
        Dim mstrHighBandFreq As String = cstrEmpty
        Dim mstrUnit As String = cstrEmpty
        Dim mintLowerFrq As Integer
        Dim mdblLowerFrq As Double

        Try
            ' setting the header value
            mstrHeaderString = "Measurement Position # " & gintCurrentViewPositionNo.ToString & "     " & gclsCurrentMeasurement.PosDescription(gintCurrentViewPositionNo)

            ' adding the result values to the header
            If gclsCurrentMeasurement.BandStandardNo(gintCurrentViewPositionNo, gintCurrentViewBandNo) = PelsalixGlobal.cintHFFieldLimits Then

                ' Limits above 1000 are divided by cdblkHzMeasUnit and shown with the kHz unit. A
                ' limit of exactly 1000 takes the Hz branch.
                If gclsCurrentMeasurement.LowFreqLimit(gintCurrentViewPositionNo, gintCurrentViewBandNo) > 1000 Then
                    mdblLowerFrq = gclsCurrentMeasurement.LowFreqLimit(gintCurrentViewPositionNo, gintCurrentViewBandNo) / cdblkHzMeasUnit
                    mstrLowBandFreq = mdblLowerFrq.ToString & cstrkHzUnit
                Else
                    ' In the Hz branch the limit is stored in an Integer, so it is shown as a
                    ' whole number.
                    mintLowerFrq = gclsCurrentMeasurement.LowFreqLimit(gintCurrentViewPositionNo, gintCurrentViewBandNo)
                    mstrLowBandFreq = mintLowerFrq.ToString & cstrHzUnit
                End If


                ' The upper band limit follows the same 1000 threshold and reuses the same two
                ' variables as the lower limit.
                If gclsCurrentMeasurement.HighFreqLimit(gintCurrentViewPositionNo, gintCurrentViewBandNo) > 1000 Then
                    mdblLowerFrq = gclsCurrentMeasurement.HighFreqLimit(gintCurrentViewPositionNo, gintCurrentViewBandNo) / cdblkHzMeasUnit
                    mstrHighBandFreq = mdblLowerFrq.ToString & cstrkHzUnit
                Else
                    mintLowerFrq = gclsCurrentMeasurement.HighFreqLimit(gintCurrentViewPositionNo, gintCurrentViewBandNo)
                    mstrHighBandFreq = mintLowerFrq.ToString & cstrHzUnit
                End If

                ' Only the field-limit standard adds the band width and labels the RMS value in
                ' nT. The other branch labels the same RMSValue as a weighted result in percent.
                mstrMeasUnit = "nT"
                mstrHeaderString = mstrHeaderString & "     RMS-Value: " & gclsCurrentMeasurement.RMSValue(gintCurrentViewPositionNo, gintCurrentViewBandNo).ToString & mstrMeasUnit
                mstrHeaderString = mstrHeaderString & "     Band width: " & mstrLowBandFreq & " - " & mstrHighBandFreq
            Else
                mstrMeasUnit = "%"
                mstrHeaderString = mstrHeaderString & "     Weighted result: " & gclsCurrentMeasurement.RMSValue(gintCurrentViewPositionNo, gintCurrentViewBandNo).ToString & mstrMeasUnit
            End If

            ' setting footer (02) value
            mstrFooter02 = "Largest signal: " & gclsCurrentMeasurement.HighValue(gintCurrentViewPositionNo, gintCurrentViewBandNo).ToString & mstrMeasUnit
            ' The peak frequency is formatted with cstrFloatFormatPos2, while the peak value uses
            ' plain ToString.
            mstrUnit = Format(gclsCurrentMeasurement.FreqHiValue(gintCurrentViewPositionNo, gintCurrentViewBandNo), cstrFloatFormatPos2) & cstrHzUnit
            mstrFooter02 = mstrFooter02 & " / " & mstrUnit

            mstrFooter02 = mstrFooter02 & "     2nd largest signal: " & gclsCurrentMeasurement.SecondValue(gintCurrentViewPositionNo, gintCurrentViewBandNo).ToString & mstrMeasUnit
            ' The second-largest signal is formatted the same way as the largest, and both use the
            ' unit chosen above.
            mstrUnit = Format(gclsCurrentMeasurement.FreqSecondValue(gintCurrentViewPositionNo, gintCurrentViewBandNo), cstrFloatFormatPos2) & cstrHzUnit
            mstrFooter02 = mstrFooter02 & " / " & mstrUnit

            ' arrangeing the header string
            TChart1.Header.Font.Size = TChart1.Axes.Bottom.Labels.Font.Size
            TChart1.Header.Font.Color = Color.Blue
            TChart1.Header.Visible = True
            TChart1.Header.Text = mstrHeaderString

            TChart1.Footer.Font.Size = TChart1.Axes.Bottom.Labels.Font.Size
            TChart1.Footer.Font.Color = Color.Blue
            TChart1.Footer.Visible = True
            TChart1.Footer.Text = mstrFooter02

        Catch exp As Exception
            Dim mstrMsgBoxText As String

            PelsalixGlobal.ErrorLogWrite(mconstrProcName, exp.Source & ": " & exp.GetType.ToString & "/" & exp.Message)

            mstrMsgBoxText = LanguageGlobal.gstrLge_UnexpectedError & ":" & exp.GetType.ToString & "/" & exp.Message & "/" & mconstrProcName
            MessageBox.Show(mstrMsgBoxText, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

	''' <summary>
	''' Writes the chart to the given path as a GIF that is as large as TChart1. It first removes an
	''' existing file, because Dir returns an empty string when no file matches.
	''' </summary>
	Friend Sub CreateImageFile(ByVal strFileName As String)
		If Len(Dir(strFileName)) > 0 Then Kill(strFileName)

        TChart1.Export.Image.GIF.Height = TChart1.Height
		TChart1.Export.Image.GIF.Width = TChart1.Width
		TChart1.Export.Image.GIF.Save(strFileName)

	End Sub

	''' <summary>
	''' Lets the user save the chart as BMP, JPEG or GIF. The format comes from the extension text
	''' in the chosen name, not from FilterIndex.
	''' </summary>
	Private Sub btnImageSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnImageSave.Click
		Const mconstrProcName As String = "frmSpectrumGraph_btnImageSave_Click"

		Try
			' A new dialog is created on every click, so earlier choices are not kept between
			' clicks.
			SaveFileDialog = New System.Windows.Forms.SaveFileDialog
			' CreatePrompt asks before a new file name is used, and OverwritePrompt asks before an
			' existing file is replaced.
			SaveFileDialog.CreatePrompt = True
			SaveFileDialog.OverwritePrompt = True
			SaveFileDialog.FileName = "Spectrum"

			SaveFileDialog.Filter = "Bitmap Image(*.BMP)|*.BMP|JPEG Image(*.JPG)|*.JPG|GIF Image(*.GIF)|*.GIF"
			' The first filter, BMP, is selected by default.
			SaveFileDialog.FilterIndex = 1
			SaveFileDialog.RestoreDirectory = True

			' Nothing is written unless the user confirms with OK and the name is not empty.
			If SaveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
				If Len(SaveFileDialog.FileName) > 0 Then
					' The existing file is removed only after OverwritePrompt has confirmed it, and only
					' when the name holds one of the extensions exported below.
					If Dir(SaveFileDialog.FileName) <> "" And (InStr(UCase(SaveFileDialog.FileName), ".BMP") > 0 Or InStr(UCase(SaveFileDialog.FileName), ".GIF") > 0 Or InStr(UCase(SaveFileDialog.FileName), ".JPG") > 0) Then Kill(SaveFileDialog.FileName)

					' The checks search the upper-cased name anywhere, so ".bmp" matches too. A
					' name holding none of the three extensions writes no file.
					If InStr(UCase(SaveFileDialog.FileName), ".BMP") > 0 Then
                        TChart1.Export.Image.Bitmap.Save(SaveFileDialog.FileName)
                    End If

					If InStr(UCase(SaveFileDialog.FileName), ".GIF") > 0 Then
                        TChart1.Export.Image.GIF.Save(SaveFileDialog.FileName)
                    End If

					If InStr(UCase(SaveFileDialog.FileName), ".JPG") > 0 Then
                        TChart1.Export.Image.JPEG.Save(SaveFileDialog.FileName)
                    End If
				End If
			End If
		Catch exp As Exception
			' Here the message is shown before ErrorLogWrite is called, and only with its source
			' and text.
			MessageBox.Show(exp.Source & ": " & exp.Message)
			ErrorLogWrite(mconstrProcName, exp.Source & ": " & exp.GetType.ToString & "/" & exp.Message)
		Finally
			' The collection and finalizer wait run whether or not the save succeeded.
			GC.Collect()
			GC.WaitForPendingFinalizers()
		End Try
	End Sub
End Class
