' Edits one measurement record held in the global gclsCurrentMeasurement: it loads the record by
' its ID, shows the header fields and a positions grid, starts device readings over USB, and
' saves, prints or hands the record to related forms. On load a fresh clsMeasurement keeps only
' the old IDNo, MeasurementRead fills it, and FieldsWrite copies it into the controls and the
' grid; btnSave_Click runs the same path in reverse. blnSaved tracks unsaved edits: it is set True
' after load and save, and set False by text edits, grid edits, adding or deleting positions,
' starting a measurement, or a change in the position count seen by the timer. Printing is spread
' over several PrintPage events, which share the page and row counters that btnPrintout_Click
' resets before each print job.
Option Strict On
Option Explicit On 

Friend Class frmMeasurementMFM3000ICNIRP

    'Modul name
    Const cstrModulname As String = "frmMeasurementMFM3000ICNIRP"
    ''' <summary>
    ''' The device command frame starts with the character whose code is genumCC.STX and ends with
    ''' the one for genumCC.ETX; btnMeasure_Click builds the frame as start, command, three-digit
    ''' checksum, end.
    ''' </summary>
    Const cMFMSTX As String = ChrW(genumCC.STX)
    Const cMFMETX As String = ChrW(genumCC.ETX)
    'Private variables
    Private blnSaved As Boolean
    Private lngMeasIDNo(3), lngStorageIDNo(3), lngSelStorageIDNo(3), lngStorageIDNoHigh(3), lngStorageIDNoLow(3), _
        lngMeasIDNoHigh(3), lngMeasIDNoLow(3) As Integer
    Private dtMeasDate(3, 8500) As Date
    ''' <summary>
    ''' intRefreshCount holds the last PositionsCount seen by the timer, so a change made during
    ''' measuring can be detected. intGlobalPageCount and intPositionCount keep their values from
    ''' one PrintPage event to the next: the page number, and the index of the next grid row to
    ''' print.
    ''' </summary>
    Private intRefreshCount, intGlobalPageCount, intPositionCount As Integer

    Friend Sub New()
        InitializeComponent()
    End Sub


    '#######################################################################################################
    Private Sub btnClose_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) _
            Handles btnClose.Click
        'Close form
        If Not blnSaved Then
            'Ask user if he wants to close even if there are unsaved changes
            If MessageBox.Show("Are you sure about closing without saving first?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                      = Windows.Forms.DialogResult.No Then
                ' The user chose No, so the form stays open with its edits kept.
                Exit Sub
            Else
                ' The global reference is cleared after Close so that other code using
                ' gfrmMeasurementMFM3000ICNIRP does not reach a closed form.
                Me.Close()
                gfrmMeasurementMFM3000ICNIRP = Nothing
            End If
        Else
            Me.Close()
            gfrmMeasurementMFM3000ICNIRP = Nothing
        End If
    End Sub

    '#######################################################################################################

    Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles btnSave.Click

        ' The cursor is set back to the default only at the end of the method, after the
        ' confirmation box has been closed.
        Me.Cursor = Cursors.WaitCursor

        'write form input to classes
        gclsCurrentMeasurement.Description = tbxDescription.Text
        ' All header fields are copied from the controls into gclsCurrentMeasurement first,
        ' because the write calls below store from that object and not from the form.
        gclsCurrentMeasurement.MeasDate = MeasDateTimePicker.Value
        gclsCurrentMeasurement.MeasObjectDescription(1) = tbxMeasObjectLocation_1.Text
        gclsCurrentMeasurement.MeasObjectDescription(2) = tbxMeasObjectLocation_2.Text
        gclsCurrentMeasurement.MeasObjectDescription(3) = tbxMeasObjectLocation_3.Text
        gclsCurrentMeasurement.MeasObjectComment(1) = (tbxMeasObjectComment_1.Text)
        gclsCurrentMeasurement.MeasObjectComment(2) = (tbxMeasObjectComment_2.Text)
        gclsCurrentMeasurement.MeasObjectComment(3) = (tbxMeasObjectComment_3.Text)
        gclsCurrentMeasurement.TestOperator = (tbxOperator.Text)
        gclsCurrentMeasurement.TestInstruments(1) = (tbxTestInstrument.Text)
        gclsCurrentMeasurement.MeasPosition(1) = (tbxMeasPositions_1.Text)
        gclsCurrentMeasurement.MeasPosition(2) = (tbxMeasPositions_2.Text)
        gclsCurrentMeasurement.MeasPosition(3) = (tbxMeasPositions_3.Text)
        gclsCurrentMeasurement.MeasPosition(4) = (tbxMeasPositions_4.Text)
        gclsCurrentMeasurement.OpConditions(1) = (tbxEquipmentInUse_1.Text)
        gclsCurrentMeasurement.OpConditions(2) = (tbxEquipmentInUse_2.Text)
        gclsCurrentMeasurement.OpConditions(3) = (tbxEquipmentInUse_3.Text)
        gclsCurrentMeasurement.OpConditions(4) = (tbxEquipmentInUse_4.Text)
        gclsCurrentMeasurement.Comments(1) = (tbxComment_1.Text)
        gclsCurrentMeasurement.Comments(2) = (tbxComment_2.Text)
        gclsCurrentMeasurement.Comments(3) = (tbxComment_3.Text)

        'write classes to database
        MeasurementWrite()
        ' Only index 1 is written here for bands and measured values, matching btnSpectrum_Click,
        ' which also opens view number 1.
        BandWrite(1)
        MeasValueWrite(1)
        ' Grid rows are 0-based and PosDescription is 1-based, so row r goes to entry r+1. Column
        ' 1 holds the description, and a cell with Value Nothing converts to Nothing through CStr.
        ' This copy must come before PositionWrite so that edits made in the grid are stored.
        For intCounter As Integer = 1 To dgridPositions.RowCount
            gclsCurrentMeasurement.PosDescription(intCounter) = CStr(dgridPositions.Rows(intCounter - 1).Cells(1).Value)
        Next
        PositionWrite()

        ' Set only after every write call has returned, so a save that fails partway leaves the
        ' form marked as unsaved.
        blnSaved = True

        MessageBox.Show("Saved!", "MFM 3000 Software", _
            MessageBoxButtons.OK, MessageBoxIcon.Information)

        Me.Cursor = Cursors.Default
    End Sub

    '#######################################################################################################

    Private Sub frmMeasurementMFM3000ICNIRP_Activated(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) _
            Handles Me.Activated
        'Maximize window
        Me.WindowState = FormWindowState.Maximized
    End Sub

    '#######################################################################################################

    Private Sub frmMeasurementMFM3000ICNIRP_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles Me.Load

        'Init variables
        Const cstrProcname As String = cstrModulname & "_Load"
        ' Any exception from reading or filling the form is logged and shown; the form stays open
        ' with whatever was filled before the failure.
        Try
            ' Keeps the ID of the record to open across the replacement of gclsCurrentMeasurement
            ' below; the ID is the only value carried over from the old object.
            Dim lngMeasurementIDNo As Long
            Me.Cursor = Cursors.WaitCursor

            ' Drops the global reference to the search form, so gfrmMeasMFM3000Search no longer
            ' points to it.
            gfrmMeasMFM3000Search = Nothing

            'Fenster maximieren
            Me.WindowState = FormWindowState.Maximized
            ' The button caption comes from the global language string gstrLge_Close, not from the
            ' designer.
            btnClose.Text = gstrLge_Close

            ' Whatever code opened this form must have set gclsCurrentMeasurement.IDNo first; the
            ' new object is filled from that ID alone.
            lngMeasurementIDNo = gclsCurrentMeasurement.IDNo
            'create new measure class
            gclsCurrentMeasurement = New clsMeasurement
            ' Both the viewed and the measured position start at 1, the first grid row, so a
            ' measurement started before any grid click goes to position 1.
            gclsCurrentMeasurement.IDNo = lngMeasurementIDNo
            ' The grid is configured before FieldsWrite, because FieldsWrite ends by filling it
            ' through UpdateDataGrid.
            gintCurrentViewPositionNo = 1
            ' FieldsWrite assigns the Text of every text box, which fires tbx_TextChanged and sets
            ' blnSaved to False. This is why blnSaved is set to True only after FieldsWrite, and
            ' the timer starts counting from the loaded PositionsCount.
            gintCurrentMeasPositionNo = 1

            'Read Measurement data
            MeasurementRead()

            'Setup df gdrid
            ConfigureDataGrid(dgridPositions)

            'Write gclsCurrentMeasurement values to forms fields
            FieldsWrite()

            'Positionszählwert
            intRefreshCount = gclsCurrentMeasurement.PositionsCount

            'Unveränderte Messdaten
            blnSaved = True

            'Fenstertitel
            Me.Text = "Measurement according to " & gstrMeasStandard(gclsCurrentMeasurement.MeasStandardNo)
        Catch Exp As Exception
            ' The message is built as source, type and message. The same pattern is used in every
            ' Catch block of this form, so log entries can be compared.
            ErrorLogWrite(cstrProcname, Exp.Source & ": " & Exp.GetType().ToString & "/" & Exp.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & Exp.GetType().ToString & "/" & Exp.Message & "/" & cstrProcname, _
                 "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on both success and failure, so the wait cursor never stays after the load.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    '#######################################################################################################

    Private Sub btnSpectrum_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) _
            Handles btnSpectrum.Click

        ' The spectrum form opens on view number 1; the index is passed through the global
        ' gintCurrentViewBandNo, not as an argument.
        gintCurrentViewBandNo = 1
        gfrmSpectrumGraph = New frmSpectrumGraph
        gfrmSpectrumGraph.Show()
        gfrmSpectrumGraph.Activate()
    End Sub

    '#######################################################################################################

    Private Sub dgridPositions_CellClick(ByVal EventSender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                Handles dgridPositions.CellClick

        ' The procedure name is used only in the error log and in the message box.
        Const cstrProcname As String = cstrModulname & "_dgridPositions_CellClick"

        Try
            ' Grid row indices are 0-based and position numbers are 1-based. A click on a column
            ' header gives RowIndex -1, which is ignored.
            If e.RowIndex >= 0 Then gintCurrentViewPositionNo = e.RowIndex + 1
        Catch Exp As Exception
            ErrorLogWrite(cstrProcname, Exp.Source & ": " & Exp.GetType().ToString & "/" & Exp.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & Exp.GetType().ToString & "/" & Exp.Message & "/" & cstrProcname, _
                 "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '#######################################################################################################

    Private Sub FieldsWrite()
        'get all values of gclsCurrentMeasurement and write values to input fields

        MeasurementRead()
        ' FieldsWrite calls MeasurementRead itself, so the object is re-read from storage before
        ' the controls are filled, even when it has just been read.
        tbxDescription.Text = gclsCurrentMeasurement.Description
        'write applicant name
        For intCounter As Integer = 1 To gclsApplicant.ItemCount
            ' Linear search over the global applicant list, which is 1-based. The first matching
            ' IDNo wins. If no applicant matches, tbxApplicant keeps its previous text.
            If gclsApplicant.IDNo(intCounter) = gclsCurrentMeasurement.ApplicantNo Then
                tbxApplicant.Text = gclsApplicant.CompanyName(intCounter) & " " & gclsApplicant.Department(intCounter)
                Exit For
            End If
        Next intCounter
        ' Each text box assignment below fires tbx_TextChanged; the caller decides afterwards
        ' whether the form counts as saved.
        MeasDateTimePicker.Value = gclsCurrentMeasurement.MeasDate
        tbxMeasObjectLocation_1.Text = gclsCurrentMeasurement.MeasObjectDescription(1)
        tbxMeasObjectLocation_2.Text = gclsCurrentMeasurement.MeasObjectDescription(2)
        tbxMeasObjectLocation_3.Text = gclsCurrentMeasurement.MeasObjectDescription(3)
        tbxMeasObjectComment_1.Text = gclsCurrentMeasurement.MeasObjectComment(1)
        tbxMeasObjectComment_2.Text = gclsCurrentMeasurement.MeasObjectComment(2)
        tbxMeasObjectComment_3.Text = gclsCurrentMeasurement.MeasObjectComment(3)
        tbxOperator.Text = gclsCurrentMeasurement.TestOperator
        tbxTestInstrument.Text = gclsCurrentMeasurement.TestInstruments(1)
        tbxMeasPositions_1.Text = gclsCurrentMeasurement.MeasPosition(1)
        tbxMeasPositions_2.Text = gclsCurrentMeasurement.MeasPosition(2)
        tbxMeasPositions_3.Text = gclsCurrentMeasurement.MeasPosition(3)
        tbxMeasPositions_4.Text = gclsCurrentMeasurement.MeasPosition(4)
        tbxEquipmentInUse_1.Text = gclsCurrentMeasurement.OpConditions(1)
        tbxEquipmentInUse_2.Text = gclsCurrentMeasurement.OpConditions(2)
        tbxEquipmentInUse_3.Text = gclsCurrentMeasurement.OpConditions(3)
        tbxEquipmentInUse_4.Text = gclsCurrentMeasurement.OpConditions(4)
        tbxComment_1.Text = gclsCurrentMeasurement.Comments(1)
        tbxComment_2.Text = gclsCurrentMeasurement.Comments(2)
        tbxComment_3.Text = gclsCurrentMeasurement.Comments(3)

        'fill grid
        PositionsRead()
        ' The order is positions, then bands, then measured values, and only then UpdateDataGrid,
        ' so the grid is built from fully loaded data.
        BandRead()
        MeasValueRead()
        UpdateDataGrid(dgridPositions)
    End Sub

    '#######################################################################################################

    Private Sub btnMeasure_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) _
            Handles btnMeasure.Click

        ' The SCPI-style start command sent to the device; its checksum is computed from this text
        ' alone, without the frame characters.
        Const scpiStart As String = ":SYST:START"

        ' Without a device licence only a message is shown, and nothing in the measurement is
        ' changed.
        If gflagDeviceLicence = False Then
            LicenceMessage()
            Exit Sub
        End If

        ' Marked as unsaved before the device is opened, because the readings that follow change
        ' the measurement in memory.
        blnSaved = False

        'Positionsnummern in gclsCurrentMeasurement
        For x As Integer = 1 To dgridPositions.RowCount()
            ' Grid descriptions are copied into PosDescription before measuring, so the timer code
            ' works with the current names. The index mapping is the same as in btnSave_Click.
            gclsCurrentMeasurement.PosDescription(x) = CStr(dgridPositions.Rows(x - 1).Cells(1).Value)
        Next

        'Spectrum zwischenspeichern
        'Higher actual value from position selected in chosen band

        gintCurrentMeasPositionNo = gintCurrentViewPositionNo
        ' The position clicked last in the grid becomes the one measured. Its value at second
        ' index 1 is set to -1 before the device is started.
        gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 1) = -1

        ' The device name is picked from gstrUSBDeviceName by gintCurrentDeviceNo. If the open
        ' fails, nothing is sent and gintMeasureStatus is not changed.
        If OpenUSBDevice3000(gstrUSBDeviceName(gintCurrentDeviceNo), 115000) Then
            gintMeasureStatus = 1
            ' Format with "000" pads the checksum to three digits. For example, a checksum of 7 is
            ' sent as "007", so the frame is start character, ":SYST:START", "007", end character.
            MFMSendString(cMFMSTX & scpiStart _
                            & Format(USBCommGlobal.Checksum(scpiStart), "000") _
                            & cMFMETX)
        End If

    End Sub

    '#######################################################################################################

    Private Sub tmrUSBComm_Tick(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) _
            Handles tmrUSBComm.Tick
        ' The timer is stopped while MFMMeasTimer works and started again at the end, so the
        ' interval is counted from the end of each pass.
        tmrUSBComm.Enabled = False
        ' MFMMeasTimer is given the grid and may add positions. That is detected by comparing
        ' PositionsCount with the count stored at the previous check.
        MFMMeasTimer(dgridPositions)
        'Alles wieder aktualisieren, falls Zählwert Positionen geändert
        If gclsCurrentMeasurement.PositionsCount <> intRefreshCount Then
            intRefreshCount = gclsCurrentMeasurement.PositionsCount
            ' A change in the position count marks the data as unsaved and redraws the grid once.
            ' The new count is stored so the next tick compares against it.
            blnSaved = False
            'Grids etc. aktualisieren
            UpdateDataGrid(dgridPositions)
        End If
        tmrUSBComm.Enabled = True

    End Sub

    '#######################################################################################################

    Private Sub frmMeasurementMFM3000ICNIRP_Resize(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) _
            Handles Me.Resize
        ' The grid fills the form minus fixed margins. For example, a form 1600 by 900 pixels
        ' gives a grid 1025 by 800.
        dgridPositions.Width = Me.Width - 575
        dgridPositions.Height = Me.Height - 100
    End Sub

    '#######################################################################################################

    Private Sub btnPrintout_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) _
        Handles btnPrintout.Click
        Const cstrProcname As String = cstrModulname & "_btnPrintout_Click"

        Try
            ' PositionsCount is taken from the grid row count so that Printout sees the rows as
            ' they are on screen, including unsaved ones.
            gclsCurrentMeasurement.PositionsCount = dgridPositions.RowCount
            For x As Integer = 1 To dgridPositions.RowCount()
                gclsCurrentMeasurement.PosDescription(x) = CStr(dgridPositions.Rows(x - 1).Cells(1).Value)
            Next

            ' Both counters must be zero before each print job: PDocMeas_PrintPage uses
            ' intGlobalPageCount = 1 to choose the first-page layout and increments it on every
            ' page.
            intGlobalPageCount = 0
            intPositionCount = 0
            ' Printout receives the document and the dialog; the pages are drawn by
            ' PDocMeas_PrintPage, which is called once per page until HasMorePages is False.
            Printout(PDocMeas, PDialogMeas)

        Catch Exp As Exception
            ErrorLogWrite(cstrProcname, Exp.Source & ": " & Exp.GetType().ToString & "/" & Exp.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & Exp.GetType().ToString & "/" & Exp.Message & "/" & cstrProcname, _
                 "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '#######################################################################################################

    Private Sub PDocMeas_PrintPage(ByVal EventSender As Object, ByVal EventArgs As System.Drawing.Printing.PrintPageEventArgs) _
        Handles PDocMeas.PrintPage
        ' Draws one page of the printout. Page 1 shows the header fields and up to 23 position
        ' rows. Each later page shows up to 44 more rows, continuing from intPositionCount.
        ' Coordinates are page units laid out for A4 portrait.
        Const cstrProcname As String = cstrModulname & "_PDocMeas_PrintPage"

        'printout format A4 210mm*297mm -> 840*1188 pixel
        Dim gr As Graphics = EventArgs.Graphics
        Dim SpaceForDescriptionSize As New SizeF
        Dim HeaderFont As New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim HeaderFont_2 As New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim NormalFont As New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim SpaceForDescription As String = ""
        Dim SolidBrush As New SolidBrush(Color.Black)
        Dim BorderPen As New Pen(Color.Blue, 2)

        Try
            ' Incremented before drawing, so the first call gives page 1. The value is also passed
            ' to PrintPageHeader.
            intGlobalPageCount += 1

            gr.Clear(Color.White)
            PrintPageHeader(gr, intGlobalPageCount, Me.Text, tbxDescription.Text)
            ' The first-page layout is chosen from the page counter alone, which is why
            ' btnPrintout_Click must reset it.
            If intGlobalPageCount = 1 Then
                PrinterString(gr, lblApplicant.Text, NormalFont, SolidBrush, 50, 170, 100, StringAlignment.Far)
                PrinterString(gr, tbxApplicant.Text, NormalFont, SolidBrush, 150, 170, 150, StringAlignment.Near)
                PrinterString(gr, gbxMeasObject.Text, HeaderFont_2, SolidBrush, 50, 190, 300)
                gr.DrawRectangle(System.Drawing.Pens.Black, 50, 220, 300, 110)
                PrinterString(gr, lblMeasObjectLocation.Text, NormalFont, SolidBrush, 50, 230, 100, StringAlignment.Far)
                PrinterString(gr, tbxMeasObjectLocation_1.Text, NormalFont, SolidBrush, 150, 230, 150, StringAlignment.Near)
                PrinterString(gr, tbxMeasObjectLocation_2.Text, NormalFont, SolidBrush, 150, 245, 150, StringAlignment.Near)
                PrinterString(gr, tbxMeasObjectLocation_3.Text, NormalFont, SolidBrush, 150, 260, 150, StringAlignment.Near)
                PrinterString(gr, lblMeasObjectComments.Text, NormalFont, SolidBrush, 50, 280, 100, StringAlignment.Far)
                PrinterString(gr, tbxMeasObjectComment_1.Text, NormalFont, SolidBrush, 150, 280, 150)
                PrinterString(gr, tbxMeasObjectComment_2.Text, NormalFont, SolidBrush, 150, 295, 150)
                PrinterString(gr, tbxMeasObjectComment_3.Text, NormalFont, SolidBrush, 150, 310, 150)

                PrinterString(gr, lblOperator.Text, NormalFont, SolidBrush, 50, 340, 100, StringAlignment.Far)
                PrinterString(gr, tbxOperator.Text, NormalFont, SolidBrush, 150, 340, 150)

                PrinterString(gr, lblDate.Text, NormalFont, SolidBrush, 200, 340, 100, StringAlignment.Far)
                PrinterString(gr, MeasDateTimePicker.Text, NormalFont, SolidBrush, 300, 340, 150)

                PrinterString(gr, lblTestInstrument.Text, NormalFont, SolidBrush, 20, 360, 130, StringAlignment.Far)
                PrinterString(gr, tbxTestInstrument.Text, NormalFont, SolidBrush, 150, 360, 150)

                PrinterString(gr, lblEquipmentInUse.Text, NormalFont, SolidBrush, 20, 380, 130, StringAlignment.Far)
                PrinterString(gr, tbxEquipmentInUse_1.Text, NormalFont, SolidBrush, 150, 380, 150)
                PrinterString(gr, tbxEquipmentInUse_2.Text, NormalFont, SolidBrush, 150, 395, 150)
                PrinterString(gr, tbxEquipmentInUse_3.Text, NormalFont, SolidBrush, 150, 410, 150)
                PrinterString(gr, tbxEquipmentInUse_4.Text, NormalFont, SolidBrush, 150, 425, 150)

                PrinterString(gr, lblMeasPositions.Text, NormalFont, SolidBrush, 20, 445, 130, StringAlignment.Far)
                PrinterString(gr, tbxMeasPositions_1.Text, NormalFont, SolidBrush, 150, 445, 150, StringAlignment.Near)
                PrinterString(gr, tbxMeasPositions_2.Text, NormalFont, SolidBrush, 150, 460, 150, StringAlignment.Near)
                PrinterString(gr, tbxMeasPositions_3.Text, NormalFont, SolidBrush, 150, 475, 150, StringAlignment.Near)
                PrinterString(gr, tbxMeasPositions_4.Text, NormalFont, SolidBrush, 150, 490, 150, StringAlignment.Near)

                PrinterString(gr, lblComment.Text, NormalFont, SolidBrush, 20, 510, 130, StringAlignment.Far)
                PrinterString(gr, tbxComment_1.Text, NormalFont, SolidBrush, 160, 510, 280)
                PrinterString(gr, tbxComment_2.Text, NormalFont, SolidBrush, 160, 525, 280)
                PrinterString(gr, tbxComment_3.Text, NormalFont, SolidBrush, 160, 540, 280)

                'print positions
                PrinterString(gr, "Positions", HeaderFont_2, SolidBrush, 50, 600, 300)
                ' The box starts at y 625 and is 490 high, so it ends at 1115. Row i is printed at
                ' y 655 + 20·i, so the 23rd row (i = 22) is at 1095, inside the box.
                Dim xCorner As Single = 50
                Dim yCorner As Single = 625

                'Rahmen links oben rechts unten Hochformat
                gr.DrawRectangle(System.Drawing.Pens.Black, xCorner, yCorner, 650, 490)

                'print header line
                PrinterString(gr, dgridPositions.Columns(0).HeaderText, NormalFont, SolidBrush, xCorner + 10, yCorner + 5, 100, StringAlignment.Near, 2)
                ' Header columns: number at x 60, description at x 100 with width 400, third
                ' column at x 550 with width 150. The data rows below use the same x positions.
                PrinterString(gr, dgridPositions.Columns(1).HeaderText, NormalFont, SolidBrush, 100, yCorner + 5, 400, StringAlignment.Near, 2)
                PrinterString(gr, dgridPositions.Columns(2).HeaderText, NormalFont, SolidBrush, 550, yCorner + 5, 150, StringAlignment.Near, 2)

                'print up to 23 positions on first sheet
                intPositionCount = 0
                Do
                    ' Reached when all rows are printed, including the case of an empty grid,
                    ' where the loop stops at once and only the header fields and the empty box
                    ' are printed.
                    If intPositionCount > dgridPositions.RowCount - 1 Then
                        EventArgs.HasMorePages = False
                        Exit Do
                    End If
                    ' An empty cell has Value Nothing, which Convert.ToString prints as an empty
                    ' string.
                    PrinterString(gr, Convert.ToString(dgridPositions.Rows(intPositionCount).Cells(0).Value), NormalFont, SolidBrush, xCorner + 10, yCorner + 30 + intPositionCount * 20, 100, StringAlignment.Near, 1)
                    PrinterString(gr, Convert.ToString(dgridPositions.Rows(intPositionCount).Cells(1).Value), NormalFont, SolidBrush, 100, yCorner + 30 + intPositionCount * 20, 400, StringAlignment.Near, 1)
                    PrinterString(gr, Convert.ToString(dgridPositions.Rows(intPositionCount).Cells(2).Value), NormalFont, SolidBrush, 550, yCorner + 30 + intPositionCount * 20, 150, StringAlignment.Near, 1)
                    intPositionCount += 1
                    ' Stops after index 22, that is 23 rows. More pages follow only if rows
                    ' remain. For example, 30 rows: page 1 prints 0 to 22, intPositionCount is 23
                    ' < 30, so HasMorePages is True. With exactly 23 rows, 23 < 23 is False and
                    ' the job ends.
                    If intPositionCount > 22 Then
                        EventArgs.HasMorePages = (intPositionCount < dgridPositions.RowCount)
                        Exit Do
                    End If
                Loop

                'print only one page for selction printing print page
                If EventArgs.PageSettings.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.CurrentPage Then
                    ' When the user prints only the current page, HasMorePages is forced to False,
                    ' so the job ends after page 1 however many rows remain. This check appears
                    ' only in the first-page branch.
                    EventArgs.HasMorePages = False
                End If

            Else
                'next pages
                PrinterString(gr, "Positions", HeaderFont_2, SolidBrush, 50, 170, 300, StringAlignment.Near)
                ' Later pages use a taller box: from y 200 with height 920, ending at 1120. Row k
                ' on the page is printed at y 230 + 20·k, so k = 43 is at 1090.
                Dim xCorner As Single = 50
                Dim yCorner As Single = 200

                'Rahmen links oben rechts unten Hochformat
                gr.DrawRectangle(System.Drawing.Pens.Black, xCorner, yCorner, 650, 920)

                'print header line
                PrinterString(gr, dgridPositions.Columns(0).HeaderText, NormalFont, SolidBrush, xCorner + 10, yCorner + 5, 100, StringAlignment.Near, 2)
                PrinterString(gr, dgridPositions.Columns(1).HeaderText, NormalFont, SolidBrush, 100, yCorner + 5, 400, StringAlignment.Near, 2)
                PrinterString(gr, dgridPositions.Columns(2).HeaderText, NormalFont, SolidBrush, 550, yCorner + 5, 150, StringAlignment.Near, 2)

                'print up to 44 positions on later sheets
                Dim intPositionOffset As Integer = intPositionCount
                Do
                    If intPositionCount > dgridPositions.RowCount - 1 Then
                        EventArgs.HasMorePages = False
                        Exit Do
                    End If
                    PrinterString(gr, Convert.ToString(dgridPositions.Rows(intPositionCount).Cells(0).Value), NormalFont, SolidBrush, xCorner + 10, yCorner + 30 + (intPositionCount - intPositionOffset) * 20, 100, StringAlignment.Near, 1)
                    PrinterString(gr, Convert.ToString(dgridPositions.Rows(intPositionCount).Cells(1).Value), NormalFont, SolidBrush, 100, yCorner + 30 + (intPositionCount - intPositionOffset) * 20, 400, StringAlignment.Near, 1)
                    PrinterString(gr, Convert.ToString(dgridPositions.Rows(intPositionCount).Cells(2).Value), NormalFont, SolidBrush, 550, yCorner + 30 + (intPositionCount - intPositionOffset) * 20, 150, StringAlignment.Near, 1)
                    intPositionCount += 1
                    ' Stops after 44 rows on this page. In the 30-row example, page 2 starts with
                    ' offset 23, prints rows 23 to 29, and then the check at the top of the loop
                    ' ends the job with HasMorePages False.
                    If (intPositionCount - intPositionOffset) > 43 Then
                        EventArgs.HasMorePages = (intPositionCount < dgridPositions.RowCount)
                        Exit Do
                    End If
                Loop
            End If

        Catch Exp As Exception
            ErrorLogWrite(cstrProcname, Exp.Source & ": " & Exp.GetType().ToString & "/" & Exp.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & Exp.GetType().ToString & "/" & Exp.Message & "/" & cstrProcname, _
                 "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Fonts, brush and pen are created on every call, so they are disposed in Finally
            ' whether or not drawing failed.
            HeaderFont.Dispose()
            HeaderFont_2.Dispose()
            NormalFont.Dispose()
            SolidBrush.Dispose()
            BorderPen.Dispose()
        End Try

    End Sub

    'this subroutine printed the positions in columns
    Private Sub PDocMeas_PrintPage_Portrait_2(ByVal EventSender As Object, ByVal EventArgs As System.Drawing.Printing.PrintPageEventArgs)
        ' Prints everything on a single page: the title, the header fields and all position rows,
        ' with no paging. This handler has no Handles clause, so it runs only when attached to a
        ' document.
        Const cstrProcname As String = cstrModulname & "_PDocMeas_PrintPage"

        'printout format A4 210mm*297mm -> 840*1188 pixel
        Dim gr As Graphics = EventArgs.Graphics
        Dim SpaceForDescriptionSize As New SizeF
        Dim HeaderFont As New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim HeaderFont_2 As New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim NormalFont As New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim SpaceForDescription As String = ""
        Dim SolidBrush As New SolidBrush(Color.Black)
        Dim BorderPen As New Pen(Color.Blue, 2)

        Try
            gr.Clear(Color.White)

            ' Unlike the paged handler, this draws the title itself from Me.Text, centred in a
            ' 600-wide field at x 100, and does not call PrintPageHeader.
            PrinterString(gr, Me.Text, HeaderFont, SolidBrush, 100, 100, 600, StringAlignment.Center)
            PrinterString(gr, lblDescription.Text, NormalFont, SolidBrush, 50, 150, 100, StringAlignment.Far)
            PrinterString(gr, tbxDescription.Text, NormalFont, SolidBrush, 150, 150, 150)
            PrinterString(gr, lblApplicant.Text, NormalFont, SolidBrush, 50, 170, 100, StringAlignment.Far)
            PrinterString(gr, tbxApplicant.Text, NormalFont, SolidBrush, 150, 170, 150, StringAlignment.Near)
            PrinterString(gr, gbxMeasObject.Text, HeaderFont_2, SolidBrush, 50, 190, 300)
            gr.DrawRectangle(System.Drawing.Pens.Black, 50, 220, 300, 110)
            PrinterString(gr, lblMeasObjectLocation.Text, NormalFont, SolidBrush, 50, 230, 100, StringAlignment.Far)
            PrinterString(gr, tbxMeasObjectLocation_1.Text, NormalFont, SolidBrush, 150, 230, 150)
            PrinterString(gr, tbxMeasObjectLocation_2.Text, NormalFont, SolidBrush, 150, 245, 150)
            PrinterString(gr, tbxMeasObjectLocation_3.Text, NormalFont, SolidBrush, 150, 260, 150)
            PrinterString(gr, lblMeasObjectComments.Text, NormalFont, SolidBrush, 50, 280, 100, StringAlignment.Far)
            PrinterString(gr, tbxMeasObjectComment_1.Text, NormalFont, SolidBrush, 150, 280, 150)
            PrinterString(gr, tbxMeasObjectComment_2.Text, NormalFont, SolidBrush, 150, 295, 150)
            PrinterString(gr, tbxMeasObjectComment_3.Text, NormalFont, SolidBrush, 150, 310, 150)

            PrinterString(gr, lblOperator.Text, NormalFont, SolidBrush, 50, 340, 100, StringAlignment.Far)
            PrinterString(gr, tbxOperator.Text, NormalFont, SolidBrush, 150, 340, 150)

            PrinterString(gr, lblDate.Text, NormalFont, SolidBrush, 200, 340, 100, StringAlignment.Far)
            PrinterString(gr, MeasDateTimePicker.Text, NormalFont, SolidBrush, 300, 340, 150)

            PrinterString(gr, lblTestInstrument.Text, NormalFont, SolidBrush, 20, 360, 130, StringAlignment.Far)
            PrinterString(gr, tbxTestInstrument.Text, NormalFont, SolidBrush, 150, 360, 150)

            PrinterString(gr, lblEquipmentInUse.Text, NormalFont, SolidBrush, 20, 380, 130, StringAlignment.Far)
            PrinterString(gr, tbxEquipmentInUse_1.Text, NormalFont, SolidBrush, 150, 380, 150)
            PrinterString(gr, tbxEquipmentInUse_2.Text, NormalFont, SolidBrush, 150, 395, 150)
            PrinterString(gr, tbxEquipmentInUse_3.Text, NormalFont, SolidBrush, 150, 410, 150)
            PrinterString(gr, tbxEquipmentInUse_4.Text, NormalFont, SolidBrush, 150, 425, 150)

            PrinterString(gr, lblMeasPositions.Text, NormalFont, SolidBrush, 20, 445, 130, StringAlignment.Far)
            PrinterString(gr, tbxMeasPositions_1.Text, NormalFont, SolidBrush, 150, 445, 150)
            PrinterString(gr, tbxMeasPositions_2.Text, NormalFont, SolidBrush, 150, 460, 150)
            PrinterString(gr, tbxMeasPositions_3.Text, NormalFont, SolidBrush, 150, 475, 150)
            PrinterString(gr, tbxMeasPositions_4.Text, NormalFont, SolidBrush, 150, 490, 150)

            PrinterString(gr, lblComment.Text, NormalFont, SolidBrush, 20, 510, 130, StringAlignment.Far)
            PrinterString(gr, tbxComment_1.Text, NormalFont, SolidBrush, 160, 510, 280)
            PrinterString(gr, tbxComment_2.Text, NormalFont, SolidBrush, 160, 525, 280)
            PrinterString(gr, tbxComment_3.Text, NormalFont, SolidBrush, 160, 540, 280)

            'print positions
            PrinterString(gr, "Positions", HeaderFont_2, SolidBrush, 50, 580, 300)
            Dim xCorner As Single = 50
            ' The positions box starts at y 610 with height 500, ending at 1110. The third column
            ' here is at x 600 with width 100, not at 550 as in the paged handler.
            Dim yCorner As Single = 610

            'Rahmen links oben rechts unten Hochformat
            gr.DrawRectangle(System.Drawing.Pens.Black, xCorner, yCorner, 650, 500)

            'print header line
            PrinterString(gr, dgridPositions.Columns(0).HeaderText, NormalFont, SolidBrush, xCorner + 10, yCorner + 5, 100, StringAlignment.Near, 2)
            PrinterString(gr, dgridPositions.Columns(1).HeaderText, NormalFont, SolidBrush, 100, yCorner + 5, 300, StringAlignment.Near, 2)
            PrinterString(gr, dgridPositions.Columns(2).HeaderText, NormalFont, SolidBrush, 600, yCorner + 5, 100, StringAlignment.Near, 2)

            ' Row i is printed at y 650 + 20·i. For example, row 20 is at 1050. There is no limit
            ' on rows and HasMorePages is never set, so the job is a single page.
            For intCounter As Integer = 0 To dgridPositions.RowCount - 1
                PrinterString(gr, Convert.ToString(dgridPositions.Rows(intCounter).Cells(0).Value), NormalFont, SolidBrush, xCorner + 10, yCorner + 40 + intCounter * 20, 100, StringAlignment.Near, 1)
                PrinterString(gr, Convert.ToString(dgridPositions.Rows(intCounter).Cells(1).Value), NormalFont, SolidBrush, 100, yCorner + 40 + intCounter * 20, 400, StringAlignment.Near, 1)
                PrinterString(gr, Convert.ToString(dgridPositions.Rows(intCounter).Cells(2).Value), NormalFont, SolidBrush, 600, yCorner + 40 + intCounter * 20, 100, StringAlignment.Near, 1)
            Next intCounter

            gr.Dispose()
        Catch Exp As Exception
            ErrorLogWrite(cstrProcname, Exp.Source & ": " & Exp.GetType().ToString & "/" & Exp.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & Exp.GetType().ToString & "/" & Exp.Message & "/" & cstrProcname, _
                 "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub


    '#######################################################################################################

    Private Sub tbx_TextChanged(ByVal EventSender As Object, ByVal EventArgs As System.EventArgs) _
          Handles tbxComment_1.TextChanged, tbxComment_2.TextChanged, tbxComment_3.TextChanged, _
          tbxDescription.TextChanged, tbxEquipmentInUse_1.TextChanged, tbxEquipmentInUse_2.TextChanged, _
          tbxEquipmentInUse_3.TextChanged, tbxEquipmentInUse_4.TextChanged, tbxMeasObjectComment_1.TextChanged, _
          tbxMeasObjectComment_2.TextChanged, tbxMeasObjectComment_3.TextChanged, tbxMeasObjectLocation_1.TextChanged, _
          tbxMeasObjectLocation_2.TextChanged, tbxMeasObjectLocation_3.TextChanged, tbxMeasPositions_1.TextChanged, _
          tbxMeasPositions_2.TextChanged, tbxMeasPositions_3.TextChanged, tbxMeasPositions_4.TextChanged, tbxOperator.TextChanged


        ' One handler for the header text boxes: any change, including changes made by FieldsWrite
        ' while loading, marks the form as unsaved.
        blnSaved = False
    End Sub

    '#######################################################################################################

    Private Sub btnReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles btnReport.Click
        'Report ICNIRP

        gfrmMeasMFM3000ICNIRPReport = New frmMeasMFM3000ICNIRPReport
        ' The report form gets this form's MDI parent, so it opens inside the same main window.
        ' The spectrum and graph forms are opened without this.
        gfrmMeasMFM3000ICNIRPReport.MdiParent = MyBase.MdiParent
        gfrmMeasMFM3000ICNIRPReport.Show()
        gfrmMeasMFM3000ICNIRPReport.Activate()

    End Sub

    '#######################################################################################################

    Private Sub btnFetch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles btnFetch.Click
        'get meas from storage 
        Const cstrProcname As String = cstrModulname & "_btnFetch_Click"

        Try
            ' ShowDialog is modal, so this handler returns only after the storage dialog closes.
            ' What is fetched is handled inside frmMFMStorageHandler.
            gfrmMFMStorageHandler = New frmMFMStorageHandler()
            'just open frmMFMStorageHandler dialog box, rest is done in frmMFMStorageHandler
            gfrmMFMStorageHandler.ShowDialog()
        Catch Exp As Exception
            ' Unlike the other handlers, the message box here shows only the source and the
            ' message, and it appears before the log entry is written.
            MessageBox.Show(Exp.Source & ": " & Exp.Message)
            ErrorLogWrite(cstrProcname, Exp.Source & ": " & Exp.GetType.ToString & "/" & Exp.Message)
        End Try

    End Sub

    '#######################################################################################################

    Private Sub btnGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles btnGraph.Click
        ' A new position graph form is created on every click and stored in the global
        ' gfrmPositionGraph.
        gfrmPositionGraph = New frmPositionGraph()
        gfrmPositionGraph.Show()
        gfrmPositionGraph.Activate()
    End Sub

    '#######################################################################################################

    Private Sub dgridPositions_CellEndEdit(ByVal eventSender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridPositions.CellEndEdit
        ' Marks the form as unsaved only when a cell edit is committed, not while the user is
        ' still typing.
        blnSaved = False
    End Sub

    '#######################################################################################################

    Private Sub btnAddPos_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles btnAddPos.Click
        ' The position is added by AddPosition, which works directly on the grid; blnSaved is
        ' cleared before the call.
        Const cstrProcname As String = cstrModulname & "_btnAdd_Click"
        'Position einfügen

        blnSaved = False

        AddPosition(dgridPositions)

    End Sub

    '#######################################################################################################

    Private Sub btnDeletePos_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles btnDeletePos.Click
        'Position löschen
        If MessageBox.Show("Are you sure about deleting the current position?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
           = Windows.Forms.DialogResult.No Then
            ' Answering No leaves the grid and blnSaved unchanged.
            Exit Sub
        End If

        blnSaved = False
        ' DeletePosition works on the grid and decides which row counts as the current position.
        DeletePosition(dgridPositions)

    End Sub

    '#######################################################################################################

    Private Sub btnMovePosDown_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) _
            Handles btnMovePosDown.Click
        'Position nach unten

        MovePositionDown(dgridPositions)

    End Sub

    '#######################################################################################################

    Private Sub btnMovePosUp_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) _
            Handles btnMovePosUp.Click
        'Position nach oben

        MovePositionUp(dgridPositions)

    End Sub

    '#######################################################################################################

End Class
