' Shows one stored measurement as an editable form, tracks whether its edits are saved, starts
' device measurements and prints a summary with its position table. Loading rebuilds the shared
' current-measurement object around its ID, reads it in and fills the controls from it; saving
' copies the controls back into that object and writes it out. Text edits, grid edits, adding or
' deleting a position, starting a measurement and a change in the position count clear the saved
' flag, and closing while it is clear asks for confirmation. A timer relays device traffic to the
' grid and notices when the position count changes. Printing spreads the position rows over as
' many pages as needed, keeping its place in two fields between page events.
Partial Friend Class frmMeasurementMFM3000IEC62233
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form name used as the prefix of the function names written to the error log and shown in
    ''' error messages.
    ''' </summary>
    Const mstrFormName = "frmMeasurementMFM3000IEC62233"

    ''' <summary>
    ''' True while the controls match what was last loaded or written. Loading and saving set it
    ''' True; edits, grid changes, a measurement start and a changed position count set it False.
    ''' </summary>
    Private mflagSaved As Boolean

    Private malngYValueMax(3) As Integer
    Private malngYValueMin(3) As Integer
    Private malngYValueAvr(3) As Integer
    Private malngYValueCur(3) As Integer
    Private malngYValueAxis(3) As Integer
    Private malngYValueLimit(3) As Integer
    Private malngYValuePercent(3) As Integer
    Private mdtdValues(3, 8500) As DateTime

    ''' <summary>
    ''' Position count the form last saw. Each timer tick compares it with the current measurement,
    ''' so a change made during device traffic refreshes the grid and marks the form unsaved.
    ''' </summary>
    Private mintCurrentPositionsCount As Integer
    ''' <summary>
    ''' Number of pages drawn so far in the current print job. Page 1 carries the measurement fields
    ''' and the start of the position table; later pages carry only the table.
    ''' </summary>
    Private mintPrintPageCount As Integer
    ''' <summary>
    ''' Index of the next grid row to print. It carries over from one page event to the next, so
    ''' each page resumes where the previous one stopped.
    ''' </summary>
    Private mintprintRowIndex As Integer

    ''' <summary>
    ''' InitializeComponent creates the controls, so it must run before any handler or helper
    ''' touches them.
    ''' </summary>
    Friend Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Asks first only when there are unsaved changes. Answering No leaves the form open; every
    ''' other path closes it and clears the shared reference to this form.
    ''' </summary>
    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click

        If Not mflagSaved Then
            Select Case MessageBox.Show("Are you sure about closing without saving first?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.No
                    Exit Sub
            End Select
            Me.Close()
            gfrmMeasurementMFM3000IEC62233 = Nothing
        Else
            Me.Close()
            gfrmMeasurementMFM3000IEC62233 = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Copies each editable field into the current measurement and writes the measurement record,
    ''' band 1 and its measured values. It then takes the grid's description column into the
    ''' position descriptions and writes the positions, so grid edits are stored as well. The
    ''' applicant box is display-only here and is not copied back.
    ''' </summary>
    Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click

        Dim l As Integer

        Me.Cursor = Cursors.WaitCursor

        With gclsCurrentMeasurement

            'Measurement
            .Description = tbxDescription.Text
            ' The date is taken from the picker's Value, a DateTime, not from its formatted Text,
            ' which is what the printout shows.
            .MeasDate = MeasDateTimePicker.Value
            'MeasObject
            .MeasObjectBrand = tbxMeasObjectBrand.Text
            .MeasObjectType = tbxMeasObjectType.Text
            .MeasObjectModel = tbxMeasObjectModel.Text
            .MeasObjectSerialNo = tbxMeasObjectSerialNo.Text
            .MeasObjectElData = tbxMeasObjectElData.Text
            ' Only the first slot is filled from the form for the indexed comment, instrument and
            ' position fields, while operating conditions and comments use slots 1 to 3.
            .MeasObjectComment(1) = tbxMeasObjectComment.Text
            'Measurement
            .TestOperator = tbxOperator.Text
            .TestInstruments(1) = tbxTestInstrument.Text
            .AmbientTemperature = tbxAmbTemperature.Text
            .AmbientHumidity = tbxAmbHumidity.Text
            .MeasPosition(1) = tbxMeasPositions.Text
            .MeasDistance = tbxMeasDistance.Text
            .CouplingFactor = tbxCouplingFactor.Text
            .OpConditions(1) = tbxOpConditions_1.Text
            .OpConditions(2) = tbxOpConditions_2.Text
            .OpConditions(3) = tbxOpConditions_3.Text
            .Comments(1) = tbxComment_1.Text
            .Comments(2) = tbxComment_2.Text
            .Comments(3) = tbxComment_3.Text
        End With

        Call MeasurementWrite()

        Call BandWrite(1)
        Call MeasValueWrite(1)

        ' Column 1 holds the description, and row l - 1 feeds position l, so a grid of 5 rows
        ' fills PosDescription(1) through (5). With an empty grid the loop body does not run.
        For l = 1 To dgridPositions.RowCount
            gclsCurrentMeasurement.PosDescription(l) = dgridPositions.Rows(l - 1).Cells(1).Value
        Next

        ' Runs after the loop so the position write sees the descriptions just taken from the
        ' grid.
        Call PositionWrite()

        ' Reached only after every write has returned. An exception in any write leaves the flag
        ' False, so closing will still ask for confirmation.
        mflagSaved = True

        MessageBox.Show("Saved!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Maximises the form again each time it gains focus, on top of the same step done at load.
    ''' </summary>
    Private Sub frmMeasurementMFM3000IEC62233_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

    ''' <summary>
    ''' Rebuilds the current measurement from its ID, reads it, sets up the grid and fills every
    ''' control. It then records the position count and the window title and marks the data as
    ''' saved.
    ''' </summary>
    Private Sub frmMeasurementMFM3000IEC62233_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim lngCurrentMeasID As Long
        Dim strFunctionName As String = mstrFormName & "_Load"

        Try

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Clears the shared reference to the search form once this form takes over the
            ' measurement.
            gfrmMeasMFM3000Search = Nothing

            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

            ' The close button caption comes from the shared language strings rather than the
            ' designer.
            btnClose.Text = gstrLge_Close

            'Save the ID.
            lngCurrentMeasID = gclsCurrentMeasurement.IDNo
            'Reset current measurement
            gclsCurrentMeasurement = New clsMeasurement()
            ' Only the ID survives the reset, so no field left over from a previously viewed
            ' measurement can end up in the new object that the reads below fill.
            gclsCurrentMeasurement.IDNo = lngCurrentMeasID

            ' Viewing and measuring both start at the first position, matching the first grid row.
            gintCurrentViewPositionNo = 1
            gintCurrentMeasPositionNo = 1

            'MFM Access
            Call MeasurementRead()

            'Datagrid settings
            Call ConfigureDataGrid(dgridPositions)

            'Read the measurement data and fill the form
            Call PrintToControls()

            ' The snapshot is taken after all reads, so the first timer tick reacts only to
            ' changes made later.
            mintCurrentPositionsCount = gclsCurrentMeasurement.PositionsCount
            ' The title is looked up in the standards list by the measurement's standard number;
            ' that title is also printed at the top of each page.
            Me.Text = "Measurement according to " & gstrMeasStandard(gclsCurrentMeasurement.MeasStandardNo)

            gintCurrentSpectrumNo = 0 'Reset all spectra to old ones

            ' Filling the text boxes fires their TextChanged handlers, which clear the flag, so it
            ' is set back here after filling. If loading fails before this point, the flag stays
            ' False.
            mflagSaved = True

        Catch ex As Exception

            ' Errors are logged and shown, and the form stays open with whatever the controls
            ' already hold.
            ErrorLogWrite(strFunctionName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Hand)

        Finally

            ' Restoring the cursor in Finally means a failed load does not leave the wait cursor
            ' showing.
            Me.Cursor = System.Windows.Forms.Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Opens a new non-modal spectrum window starting at band 1. Each click creates another
    ''' instance and replaces the shared reference to it.
    ''' </summary>
    Private Sub btnSpectrum_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSpectrum.Click

        gintCurrentViewBandNo = 1

        gfrmSpectrumGraph = New frmSpectrumGraph
        gfrmSpectrumGraph.Show()
        gfrmSpectrumGraph.Activate()

    End Sub

    ''' <summary>
    ''' Only records which position is being viewed. It reads nothing and leaves the saved flag
    ''' alone.
    ''' </summary>
    Private Sub dgridPositions_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridPositions.CellClick

        Dim strFunctionName As String = mstrFormName & "_dgridPositions_CellClick"

        Try

            ' Row indexes are 0-based and positions 1-based, so the third row gives position 3. A
            ' click on a column header has RowIndex -1, which is ignored.
            If e.RowIndex >= 0 Then gintCurrentViewPositionNo = e.RowIndex + 1

        Catch ex As Exception

            ErrorLogWrite(strFunctionName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

    ''' <summary>
    ''' Calls MeasurementRead again (Load has already called it once) and fills each control from
    ''' the result. It then reads positions, bands and measured values and refreshes the grid last.
    ''' A text assignment that changes a box fires that box's TextChanged handler and clears the
    ''' saved flag.
    ''' </summary>
    Private Sub PrintToControls()

        Dim l As Integer

        Call MeasurementRead()

        tbxDescription.Text = gclsCurrentMeasurement.Description

        'Applicant
        For l = 1 To gclsApplicant.ItemCount
            ' The first applicant whose number equals the measurement's applicant number is shown
            ' as company name plus department. If none matches, the box keeps its previous text.
            If gclsApplicant(l) = gclsCurrentMeasurement.ApplicantNo Then
                tbxApplicant.Text = gclsApplicant.CompanyName(l) & " " & gclsApplicant.Department(l)
                Exit For
            End If
        Next l
        ' Loaded through Value, so the picker's displayed Text, which the printout uses, follows
        ' this date.
        MeasDateTimePicker.Value = gclsCurrentMeasurement.MeasDate
        'MeasObject
        tbxMeasObjectBrand.Text = gclsCurrentMeasurement.MeasObjectBrand
        tbxMeasObjectType.Text = gclsCurrentMeasurement.MeasObjectType
        tbxMeasObjectModel.Text = gclsCurrentMeasurement.MeasObjectModel
        tbxMeasObjectSerialNo.Text = gclsCurrentMeasurement.MeasObjectSerialNo
        tbxMeasObjectElData.Text = gclsCurrentMeasurement.MeasObjectElData
        tbxMeasObjectComment.Text = gclsCurrentMeasurement.MeasObjectComment(1)
        tbxOperator.Text = gclsCurrentMeasurement.TestOperator
        tbxTestInstrument.Text = gclsCurrentMeasurement.TestInstruments(1)
        tbxAmbTemperature.Text = gclsCurrentMeasurement.AmbientTemperature
        tbxAmbHumidity.Text = gclsCurrentMeasurement.AmbientHumidity
        tbxMeasPositions.Text = gclsCurrentMeasurement.MeasPosition(1)
        tbxMeasDistance.Text = gclsCurrentMeasurement.MeasDistance
        tbxCouplingFactor.Text = gclsCurrentMeasurement.CouplingFactor
        tbxOpConditions_1.Text = gclsCurrentMeasurement.OpConditions(1)
        tbxOpConditions_2.Text = gclsCurrentMeasurement.OpConditions(2)
        tbxOpConditions_3.Text = gclsCurrentMeasurement.OpConditions(3)
        tbxComment_1.Text = gclsCurrentMeasurement.Comments(1)
        tbxComment_2.Text = gclsCurrentMeasurement.Comments(2)
        tbxComment_3.Text = gclsCurrentMeasurement.Comments(3)

        ' Positions, bands and values are read in this order, and the grid refresh comes after all
        ' three reads.
        Call PositionsRead()

        Call BandRead()

        Call MeasValueRead()

        Call UpdateDataGrid(dgridPositions)

    End Sub

    ''' <summary>
    ''' Starting a measurement requires the device licence. Without it only the licence message
    ''' appears and no state changes.
    ''' </summary>
    Private Sub btnMeasure_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMeasure.Click

        Dim i As Integer
        Const cstrCommand As String = ":SYST:START"

        If gflagDeviceLicence = False Then
            Call LicenceMessage()
            Exit Sub
        End If

        ' Marked unsaved as soon as a licensed start is requested, even if opening the device
        ' below fails.
        mflagSaved = False

        ' Grid descriptions are copied into the measurement the same way saving and printing do,
        ' so typed but unsaved text is in the object when the measurement starts.
        For i = 1 To dgridPositions.RowCount
            gclsCurrentMeasurement.PosDescription(i) = dgridPositions.Rows(i - 1).Cells(1).Value
        Next

        ' The position selected in the grid becomes the one being measured; after a click on the
        ' third row, position 3 is measured.
        gintCurrentMeasPositionNo = gintCurrentViewPositionNo  'Save current positions

        ' Only slot 1 of the measured position is reset; other positions keep their stored values.
        gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 1) = -1 'reset rms value

        ' The device name is picked by the current device number. The start frame is sent only if
        ' opening succeeds; otherwise nothing further happens here.
        If OpenUSBDevice3000(gstrUSBDeviceName(gintCurrentDeviceNo), 115000) Then

            ' The measure status is set to 1 just before the start command goes out.
            gintMeasureStatus = 1
            ' The frame is STX, the command text, its checksum as three zero-padded digits and
            ' then ETX; a checksum of 42 is sent as "042".
            Call MFMSendString(Chr(STX) & cstrCommand & Format(USBCommGlobal.Checksum(cstrCommand), "000") & Chr(ETX))

        End If

    End Sub

    ''' <summary>
    ''' The timer is switched off while the tick runs, so a long exchange is not overlapped by the
    ''' next tick, and switched back on at the end.
    ''' </summary>
    Private Sub tmrUSBComm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrUSBComm.Tick

        tmrUSBComm.Enabled = False

        Call MFMMeasTimer(dgridPositions)

        ' When the device traffic changes the position count, the grid is refreshed and the form
        ' marked unsaved. For example, a count going from 4 to 5 triggers one refresh and updates
        ' the snapshot to 5, so later ticks stay quiet until it changes again.
        If gclsCurrentMeasurement.PositionsCount <> mintCurrentPositionsCount Then
            mintCurrentPositionsCount = gclsCurrentMeasurement.PositionsCount
            mflagSaved = False
            Call UpdateDataGrid(dgridPositions)
        End If

        tmrUSBComm.Enabled = True

    End Sub

    ''' <summary>
    ''' The grid keeps fixed margins from the form size: a form of 1600 by 900 gives a grid of 1025
    ''' by 800.
    ''' </summary>
    Private Sub frmMeasurementMFM3000IEC62233_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        dgridPositions.Width = Me.Width - 575
        dgridPositions.Height = Me.Height - 100

    End Sub

    ''' <summary>
    ''' Copies the grid descriptions into the measurement and resets both print counters, then hands
    ''' the document and dialog to Printout. Resetting the counters makes the page handler start
    ''' again at page one and row zero.
    ''' </summary>
    Private Sub btnPrintout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPrintout.Click

        Dim R As Integer
        Dim strFunctionName As String = mstrFormName & "_btnPrintout_Click"

        Try
            'Position data back
            For R = 1 To dgridPositions.RowCount
                gclsCurrentMeasurement.PosDescription(R) = dgridPositions.Rows(R - 1).Cells(1).Value
            Next

            mintPrintPageCount = 0
            mintprintRowIndex = 0
            Call Printout(PDocMeas, PDialogMeas)

        Catch ex As Exception

            ErrorLogWrite(strFunctionName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Hand)

        End Try

    End Sub


    ''' <summary>
    ''' Runs once per printed page. Page 1 draws the header, the measurement fields and up to 23
    ''' position rows; each later page draws the header and up to 44 rows. HasMorePages is True only
    ''' while rows remain.
    ''' </summary>
    Private Sub PDocMeas_PrintPage2(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PDocMeas.PrintPage

        Dim Gr As Graphics
        Dim stBrush As SolidBrush
        Dim strText As String
        Dim prFont, prFontHeading, prFontSub As Font
        Dim mySize As SizeF
        Dim k As Integer
        Dim pen1 As Pen
        Dim shi As Single
        Dim svi As Single
        Dim strFunctionName As String = mstrFormName & "_PDocMeas_PrintPage"

        Gr = e.Graphics
        mySize = New SizeF

        prFont = New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Pixel)
        prFontHeading = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Pixel)
        prFontSub = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)

        strText = ""
        stBrush = New SolidBrush(Color.Black)

        pen1 = New Pen(Color.Blue, 2)

        Try

            ' The counter is raised before drawing, so the first event after the reset draws page
            ' 1.
            mintPrintPageCount = mintPrintPageCount + 1
            'Erase the graphic
            Gr.Clear(Color.White)

            ' The header on every page carries the page number, the window title and the
            ' description.
            PrintPageHeader(Gr, mintPrintPageCount, Me.Text, tbxDescription.Text)

            ' Only page 1 prints the measurement fields; the Else branch prints the continuation
            ' pages.
            If mintPrintPageCount = 1 Then
                'Applicant
                PrinterString(Gr, lblApplicant.Text, prFontSub, stBrush, 50, 170, 100, StringAlignment.Far, 1)
                ' Labels are right-aligned in the column from 50 to 150, and values start
                ' left-aligned at 150, so the two meet at the same edge.
                PrinterString(Gr, tbxApplicant.Text, prFontSub, stBrush, 150, 170, 150, StringAlignment.Near, 1)

                PrinterString(Gr, gbxMeasObject.Text, prFontHeading, stBrush, 50, 190, 300, StringAlignment.Near, 1)
                ' Frames the measurement object block, from 220 to 350 vertically, around the six
                ' field rows at 230 to 330.
                Gr.DrawRectangle(Pens.Black, 50, 220, 300, 130)
                PrinterString(Gr, lblMeasObjectBrand.Text, prFontSub, stBrush, 50, 230, 100, StringAlignment.Far, 1)
                PrinterString(Gr, tbxMeasObjectBrand.Text, prFontSub, stBrush, 150, 230, 150, StringAlignment.Near, 1)
                PrinterString(Gr, lblMeasObjectType.Text, prFontSub, stBrush, 50, 250, 100, StringAlignment.Far, 1)
                PrinterString(Gr, tbxMeasObjectType.Text, prFontSub, stBrush, 150, 250, 150, StringAlignment.Near, 1)
                PrinterString(Gr, lblMeasObjectModel.Text, prFontSub, stBrush, 50, 270, 100, StringAlignment.Far, 1)
                PrinterString(Gr, tbxMeasObjectModel.Text, prFontSub, stBrush, 150, 270, 150, StringAlignment.Near, 1)
                PrinterString(Gr, lblMeasObjectSerialNo.Text, prFontSub, stBrush, 50, 290, 100, StringAlignment.Far, 1)
                PrinterString(Gr, tbxMeasObjectSerialNo.Text, prFontSub, stBrush, 150, 290, 150, StringAlignment.Near, 1)
                PrinterString(Gr, lblMeasObjectElData.Text, prFontSub, stBrush, 50, 310, 100, StringAlignment.Far, 1)
                PrinterString(Gr, tbxMeasObjectElData.Text, prFontSub, stBrush, 150, 310, 150, StringAlignment.Near, 1)
                PrinterString(Gr, lblMeasObjectComment.Text, prFontSub, stBrush, 50, 330, 100, StringAlignment.Far, 1)
                PrinterString(Gr, tbxMeasObjectComment.Text, prFontSub, stBrush, 150, 330, 150, StringAlignment.Near, 1)

                'Measurement
                PrinterString(Gr, lblOperator.Text, prFontSub, stBrush, 50, 360, 100, StringAlignment.Far, 1)
                PrinterString(Gr, tbxOperator.Text, prFontSub, stBrush, 150, 360, 150, StringAlignment.Near, 1)
                PrinterString(Gr, lblDate.Text, prFontSub, stBrush, 200, 360, 100, StringAlignment.Far, 1)
                PrinterString(Gr, MeasDateTimePicker.Text, prFontSub, stBrush, 300, 360, 150, StringAlignment.Near, 1)
                ' Wider labels start at 20 with width 130, so they still end at 150 where their
                ' values begin.
                PrinterString(Gr, lblTestInstrument.Text, prFontSub, stBrush, 20, 380, 130, StringAlignment.Far, 1)
                PrinterString(Gr, tbxTestInstrument.Text, prFontSub, stBrush, 150, 380, 150, StringAlignment.Near, 1)
                PrinterString(Gr, lblOpConditions.Text, prFontSub, stBrush, 20, 400, 130, StringAlignment.Far, 1)
                PrinterString(Gr, tbxOpConditions_1.Text, prFontSub, stBrush, 150, 400, 150, StringAlignment.Near, 1)
                PrinterString(Gr, tbxOpConditions_2.Text, prFontSub, stBrush, 150, 415, 150, StringAlignment.Near, 1)
                PrinterString(Gr, tbxOpConditions_3.Text, prFontSub, stBrush, 150, 430, 150, StringAlignment.Near, 1)
                PrinterString(Gr, lblMeasPositions.Text, prFontSub, stBrush, 20, 450, 130, StringAlignment.Far, 1)
                PrinterString(Gr, tbxMeasPositions.Text, prFontSub, stBrush, 150, 450, 150, StringAlignment.Near, 1)
                PrinterString(Gr, lblMeasDistance.Text, prFontSub, stBrush, 20, 470, 130, StringAlignment.Far, 1)
                PrinterString(Gr, tbxMeasDistance.Text, prFontSub, stBrush, 150, 470, 150, StringAlignment.Near, 1)
                PrinterString(Gr, lblCouplingFactor.Text, prFontSub, stBrush, 20, 490, 130, StringAlignment.Far, 1)
                PrinterString(Gr, tbxCouplingFactor.Text, prFontSub, stBrush, 150, 490, 150, StringAlignment.Near, 1)
                PrinterString(Gr, lblAmbTemperature.Text, prFontSub, stBrush, 20, 510, 130, StringAlignment.Far, 1)
                PrinterString(Gr, tbxAmbTemperature.Text, prFontSub, stBrush, 150, 510, 150, StringAlignment.Near, 1)
                PrinterString(Gr, lblAmbHumidity.Text, prFontSub, stBrush, 20, 530, 130, StringAlignment.Far, 1)
                PrinterString(Gr, tbxAmbHumidity.Text, prFontSub, stBrush, 150, 530, 150, StringAlignment.Near, 1)
                PrinterString(Gr, lblComment.Text, prFontSub, stBrush, 20, 550, 130, StringAlignment.Far, 1)
                ' Comment lines start at 160 with width 280, so they are wider than the other
                ' value fields.
                PrinterString(Gr, tbxComment_1.Text, prFontSub, stBrush, 160, 550, 280, StringAlignment.Near, 1)
                PrinterString(Gr, tbxComment_2.Text, prFontSub, stBrush, 160, 565, 280, StringAlignment.Near, 1)
                PrinterString(Gr, tbxComment_3.Text, prFontSub, stBrush, 160, 580, 280, StringAlignment.Near, 1)

                'Positions
                PrinterString(Gr, "Positions", prFontHeading, stBrush, 50, 600, 300, StringAlignment.Near, 1)
                ' Rows sit 20 units apart, starting 30 below the box top. Row 0 is at 655 and row
                ' 22 at 1095, inside a box that runs from 625 to 1115.
                shi = 50
                svi = 625
                Gr.DrawRectangle(Pens.Black, shi, svi, 650, 490)
                PrinterString(Gr, dgridPositions.Columns(0).HeaderText, prFontSub, stBrush, 60, svi + 5, 100, StringAlignment.Near, 2)
                PrinterString(Gr, dgridPositions.Columns(1).HeaderText, prFontSub, stBrush, 100, svi + 5, 400, StringAlignment.Near, 2)
                ' The three table columns start at 60, 100 and 550, and the rows below use the
                ' same positions.
                PrinterString(Gr, dgridPositions.Columns(2).HeaderText, prFontSub, stBrush, 550, svi + 5, 150, StringAlignment.Near, 2)

                ' Page 1 always starts from the first grid row.
                mintprintRowIndex = 0
                While Not mintprintRowIndex > dgridPositions.RowCount - 1
                    ' An empty cell has Value Nothing, which Convert.ToString prints as an empty
                    ' string.
                    PrinterString(Gr, Convert.ToString(dgridPositions.Rows(mintprintRowIndex).Cells(0).Value), prFontSub, stBrush, 60, svi + 30 + mintprintRowIndex * 20, 100, StringAlignment.Near, 1)
                    PrinterString(Gr, Convert.ToString(dgridPositions.Rows(mintprintRowIndex).Cells(1).Value), prFontSub, stBrush, 100, svi + 30 + mintprintRowIndex * 20, 400, StringAlignment.Near, 1)
                    PrinterString(Gr, Convert.ToString(dgridPositions.Rows(mintprintRowIndex).Cells(2).Value), prFontSub, stBrush, 550, svi + 30 + mintprintRowIndex * 20, 150, StringAlignment.Near, 1)
                    mintprintRowIndex += 1
                    ' After the 23rd row the index is 23 and the page is full. More pages are
                    ' requested only if rows remain, so 23 rows end on page 1, while 24 rows put
                    ' the last one on page 2.
                    If mintprintRowIndex > 22 Then
                        e.HasMorePages = (mintprintRowIndex < dgridPositions.RowCount)
                        Exit While
                    End If

                    ' Cleared after each row that does not fill the page, so a loop that ends on
                    ' the last row requests no further page. An empty grid never enters the loop.
                    e.HasMorePages = False
                End While

                ' When only the current page is to be printed, page 1 ends the job however many
                ' rows remain.
                If e.PageSettings.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.CurrentPage Then
                    e.HasMorePages = False
                End If

            Else

                ' The table starts higher, at 200, because later pages carry no measurement
                ' fields.
                PrinterString(Gr, "Positions", prFontHeading, stBrush, 50, 170, 300, StringAlignment.Near, 1)
                shi = 50
                svi = 200
                Gr.DrawRectangle(Pens.Black, shi, svi, 650, 920)
                PrinterString(Gr, dgridPositions.Columns(0).HeaderText, prFontSub, stBrush, 60, svi + 5, 100, StringAlignment.Near, 2)
                PrinterString(Gr, dgridPositions.Columns(1).HeaderText, prFontSub, stBrush, 100, svi + 5, 400, StringAlignment.Near, 2)
                PrinterString(Gr, dgridPositions.Columns(2).HeaderText, prFontSub, stBrush, 550, svi + 5, 150, StringAlignment.Near, 2)
                ' k keeps the first row of this page, so row positions are measured from the top
                ' of this page's table.
                k = mintprintRowIndex

                While Not mintprintRowIndex > dgridPositions.RowCount - 1
                    PrinterString(Gr, Convert.ToString(dgridPositions.Rows(mintprintRowIndex).Cells(0).Value), prFontSub, stBrush, 60, svi + 30 + (mintprintRowIndex - k) * 20, 100, StringAlignment.Near, 1)
                    PrinterString(Gr, Convert.ToString(dgridPositions.Rows(mintprintRowIndex).Cells(1).Value), prFontSub, stBrush, 100, svi + 30 + (mintprintRowIndex - k) * 20, 400, StringAlignment.Near, 1)
                    PrinterString(Gr, Convert.ToString(dgridPositions.Rows(mintprintRowIndex).Cells(2).Value), prFontSub, stBrush, 550, svi + 30 + (mintprintRowIndex - k) * 20, 150, StringAlignment.Near, 1)
                    mintprintRowIndex += 1
                    ' Later pages take up to 44 rows. With k = 23, rows 23 to 66 print at 230
                    ' through 1090, and the page ends when the index reaches 67; more pages follow
                    ' only if the grid has more than 67 rows.
                    If (mintprintRowIndex - k) > 43 Then
                        e.HasMorePages = (mintprintRowIndex < dgridPositions.RowCount)
                        Exit While
                    End If

                    e.HasMorePages = False
                End While

            End If

        Catch ex As Exception

            ErrorLogWrite(strFunctionName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            ' The fonts, brush and pen made for this page are released here whether drawing
            ' succeeded or not.
            prFont.Dispose()
            prFontHeading.Dispose()
            prFontSub.Dispose()
            stBrush.Dispose()
            pen1.Dispose()
        End Try

    End Sub

    Private Sub PDocMeas_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Gr As Graphics
        Dim stBrush As SolidBrush
        Dim strText As String
        Dim prFont, prFontHeading, prFontSub As Font
        Dim mySize As SizeF
        Dim k As Integer
        Dim pen1 As Pen
        Dim strFunctionName As String = mstrFormName & "_PDocMeas_PrintPage"

        Gr = e.Graphics
        mySize = New SizeF

        prFont = New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Pixel)
        prFontHeading = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Pixel)
        prFontSub = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)

        strText = ""
        stBrush = New SolidBrush(Color.Black)

        pen1 = New Pen(Color.Blue, 2)

        Try

            'Clear the buffer
            Gr.Clear(Color.White)

            'First page
            PrinterString(Gr, Me.Text, prFont, stBrush, 100, 100, 600, StringAlignment.Center, 1)

            'Description
            PrinterString(Gr, lblDescription.Text, prFontSub, stBrush, 50, 150, 100, StringAlignment.Far, 1)
            PrinterString(Gr, tbxDescription.Text, prFontSub, stBrush, 150, 150, 150, StringAlignment.Near, 1)

            'Applicant
            PrinterString(Gr, lblApplicant.Text, prFontSub, stBrush, 50, 170, 100, StringAlignment.Far, 1)
            PrinterString(Gr, tbxApplicant.Text, prFontSub, stBrush, 150, 170, 150, StringAlignment.Near, 1)

            PrinterString(Gr, gbxMeasObject.Text, prFontHeading, stBrush, 50, 190, 300, StringAlignment.Near, 1)
            Gr.DrawRectangle(Pens.Black, 50, 220, 300, 130)
            PrinterString(Gr, lblMeasObjectBrand.Text, prFontSub, stBrush, 50, 230, 100, StringAlignment.Far, 1)
            PrinterString(Gr, tbxMeasObjectBrand.Text, prFontSub, stBrush, 150, 230, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblMeasObjectType.Text, prFontSub, stBrush, 50, 250, 100, StringAlignment.Far, 1)
            PrinterString(Gr, tbxMeasObjectType.Text, prFontSub, stBrush, 150, 250, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblMeasObjectModel.Text, prFontSub, stBrush, 50, 270, 100, StringAlignment.Far, 1)
            PrinterString(Gr, tbxMeasObjectModel.Text, prFontSub, stBrush, 150, 270, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblMeasObjectSerialNo.Text, prFontSub, stBrush, 50, 290, 100, StringAlignment.Far, 1)
            PrinterString(Gr, tbxMeasObjectSerialNo.Text, prFontSub, stBrush, 150, 290, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblMeasObjectElData.Text, prFontSub, stBrush, 50, 310, 100, StringAlignment.Far, 1)
            PrinterString(Gr, tbxMeasObjectElData.Text, prFontSub, stBrush, 150, 310, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblMeasObjectComment.Text, prFontSub, stBrush, 50, 330, 100, StringAlignment.Far, 1)
            PrinterString(Gr, tbxMeasObjectComment.Text, prFontSub, stBrush, 150, 330, 150, StringAlignment.Near, 1)

            'Measurement
            PrinterString(Gr, lblOperator.Text, prFontSub, stBrush, 50, 360, 100, StringAlignment.Far, 1)
            PrinterString(Gr, tbxOperator.Text, prFontSub, stBrush, 150, 360, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblDate.Text, prFontSub, stBrush, 200, 360, 100, StringAlignment.Far, 1)
            PrinterString(Gr, MeasDateTimePicker.Text, prFontSub, stBrush, 300, 360, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblTestInstrument.Text, prFontSub, stBrush, 20, 380, 130, StringAlignment.Far, 1)
            PrinterString(Gr, tbxTestInstrument.Text, prFontSub, stBrush, 150, 380, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblOpConditions.Text, prFontSub, stBrush, 20, 400, 130, StringAlignment.Far, 1)
            PrinterString(Gr, tbxOpConditions_1.Text, prFontSub, stBrush, 150, 400, 150, StringAlignment.Near, 1)
            PrinterString(Gr, tbxOpConditions_2.Text, prFontSub, stBrush, 150, 415, 150, StringAlignment.Near, 1)
            PrinterString(Gr, tbxOpConditions_3.Text, prFontSub, stBrush, 150, 430, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblMeasPositions.Text, prFontSub, stBrush, 20, 450, 130, StringAlignment.Far, 1)
            PrinterString(Gr, tbxMeasPositions.Text, prFontSub, stBrush, 150, 450, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblMeasDistance.Text, prFontSub, stBrush, 20, 470, 130, StringAlignment.Far, 1)
            PrinterString(Gr, tbxMeasDistance.Text, prFontSub, stBrush, 150, 470, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblCouplingFactor.Text, prFontSub, stBrush, 20, 490, 130, StringAlignment.Far, 1)
            PrinterString(Gr, tbxCouplingFactor.Text, prFontSub, stBrush, 150, 490, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblAmbTemperature.Text, prFontSub, stBrush, 20, 510, 130, StringAlignment.Far, 1)
            PrinterString(Gr, tbxAmbTemperature.Text, prFontSub, stBrush, 150, 510, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblAmbHumidity.Text, prFontSub, stBrush, 20, 530, 130, StringAlignment.Far, 1)
            PrinterString(Gr, tbxAmbHumidity.Text, prFontSub, stBrush, 150, 530, 150, StringAlignment.Near, 1)
            PrinterString(Gr, lblComment.Text, prFontSub, stBrush, 20, 550, 130, StringAlignment.Far, 1)
            PrinterString(Gr, tbxComment_1.Text, prFontSub, stBrush, 160, 550, 280, StringAlignment.Near, 1)
            PrinterString(Gr, tbxComment_2.Text, prFontSub, stBrush, 160, 565, 280, StringAlignment.Near, 1)
            PrinterString(Gr, tbxComment_3.Text, prFontSub, stBrush, 160, 580, 280, StringAlignment.Near, 1)

            'Positions
            PrinterString(Gr, "Positions", prFontHeading, stBrush, 50, 600, 300, StringAlignment.Near, 1)
            Dim shi As Single = 50
            Dim svi As Single = 630
            Gr.DrawRectangle(Pens.Black, shi, svi, 650, 500)
            PrinterString(Gr, dgridPositions.Columns(0).HeaderText, prFontSub, stBrush, 60, svi + 5, 100, StringAlignment.Near, 2)
            PrinterString(Gr, dgridPositions.Columns(1).HeaderText, prFontSub, stBrush, 100, svi + 5, 300, StringAlignment.Near, 2)
            PrinterString(Gr, dgridPositions.Columns(2).HeaderText, prFontSub, stBrush, 600, svi + 5, 100, StringAlignment.Near, 2)

            For k = 0 To dgridPositions.RowCount - 1
                PrinterString(Gr, Convert.ToString(dgridPositions.Rows(k).Cells(0).Value), prFontSub, stBrush, 60, svi + 40 + k * 20, 100, StringAlignment.Near, 1)
                PrinterString(Gr, Convert.ToString(dgridPositions.Rows(k).Cells(1).Value), prFontSub, stBrush, 100, svi + 40 + k * 20, 400, StringAlignment.Near, 1)
                PrinterString(Gr, Convert.ToString(dgridPositions.Rows(k).Cells(2).Value), prFontSub, stBrush, 600, svi + 40 + k * 20, 100, StringAlignment.Near, 1)
            Next

            Gr.Dispose()

        Catch ex As Exception

            ErrorLogWrite(strFunctionName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & strFunctionName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Any change to the box marks the measurement unsaved, including a change made while the form
    ''' is being filled; each TextChanged handler below does the same for its own box.
    ''' </summary>
    Private Sub tbxAmbHumidity_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxAmbHumidity.TextChanged

        mflagSaved = False

    End Sub

    Private Sub tbxAmbTemperature_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxAmbTemperature.TextChanged

        mflagSaved = False

    End Sub

    Private Sub tbxComment1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_1.TextChanged


        mflagSaved = False

    End Sub

    Private Sub tbxComment2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_2.TextChanged


        mflagSaved = False

    End Sub

    Private Sub tbxComment3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_3.TextChanged


        mflagSaved = False

    End Sub

    Private Sub tbxCouplingFactor_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxCouplingFactor.TextChanged


        mflagSaved = False

    End Sub

    Private Sub tbxDescription_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxDescription.TextChanged

        mflagSaved = False

    End Sub

    Private Sub tbxMeasDistance_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasDistance.TextChanged


        mflagSaved = False

    End Sub

    Private Sub tbxMeasObjectBrand_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectBrand.TextChanged

        mflagSaved = False

    End Sub

    Private Sub tbxMeasObjectComment_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectComment.TextChanged

        mflagSaved = False

    End Sub

    Private Sub tbxMeasObjectElData_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectElData.TextChanged

        mflagSaved = False

    End Sub

    Private Sub tbxMeasObjectModel_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectModel.TextChanged

        mflagSaved = False

    End Sub

    Private Sub tbxMeasObjectSerialNo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectSerialNo.TextChanged

        mflagSaved = False

    End Sub

    Private Sub tbxMeasObjectType_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectType.TextChanged


        mflagSaved = False

    End Sub

    Private Sub tbxMeasPositions_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasPositions.TextChanged

        mflagSaved = False

    End Sub

    Private Sub tbxOpConditions1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOpConditions_1.TextChanged

        mflagSaved = False

    End Sub

    Private Sub tbxOpConditions2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOpConditions_2.TextChanged

        mflagSaved = False

    End Sub

    Private Sub tbxOpConditions3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOpConditions_3.TextChanged

        mflagSaved = False

    End Sub

    Private Sub tbxOperator_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOperator.TextChanged

        mflagSaved = False

    End Sub

    ''' <summary>
    ''' The report window shares this form's MDI parent, so it opens inside the same main window.
    ''' </summary>
    Private Sub btnReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnReport.Click

        gfrmMeasMFM3000IEC62233Report = New frmMeasMFM3000IEC62233Report
        gfrmMeasMFM3000IEC62233Report.MdiParent = Me.MdiParent
        gfrmMeasMFM3000IEC62233Report.Show()
        gfrmMeasMFM3000IEC62233Report.Activate()

    End Sub

    ''' <summary>
    ''' The storage handler is shown modally, so this form waits until it closes. A failure is shown
    ''' as source and message first, then logged.
    ''' </summary>
    Private Sub btnFetch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnFetch.Click

        Dim strFunctionName As String = mstrFormName & "_btnFetch_Click"

        Try
            gfrmMFMStorageHandler = New frmMFMStorageHandler
            gfrmMFMStorageHandler.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(strFunctionName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Opens a new non-modal position graph window and replaces the shared reference, like the
    ''' spectrum button does.
    ''' </summary>
    Private Sub btnGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnGraph.Click

        gfrmPositionGraph = New frmPositionGraph
        gfrmPositionGraph.Show()
        gfrmPositionGraph.Activate()

    End Sub


    ''' <summary>
    ''' Ending a cell edit marks the form unsaved even when the value did not change.
    ''' </summary>
    Private Sub dgridPositions_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridPositions.CellEndEdit

        mflagSaved = False

    End Sub


    ''' <summary>
    ''' The form is marked unsaved before the shared grid helper adds the position.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAddPos.Click

        Dim strFunctionName As String = mstrFormName & "_btnAdd_Click"

        mflagSaved = False
        Call AddPosition(dgridPositions)

    End Sub

    ''' <summary>
    ''' Deletion happens only when the answer is Yes, and only then is the saved flag cleared.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDeletePos.Click

        Select Case MessageBox.Show("Are you sure about deleting the current position?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case Windows.Forms.DialogResult.Yes
                mflagSaved = False
                Call DeletePosition(dgridPositions)
        End Select

    End Sub

    ''' <summary>
    ''' Reordering is left entirely to the shared grid helper, which receives the grid itself.
    ''' </summary>
    Private Sub btnMovePosDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMovePosDown.Click

        Call MovePositionDown(dgridPositions)

    End Sub

    Private Sub btnMovePosUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMovePosUp.Click

        Call MovePositionUp(dgridPositions)

    End Sub
End Class
