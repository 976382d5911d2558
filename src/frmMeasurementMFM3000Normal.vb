' ----------------------------------------------------
' File:       frmMeasurementMFM3000Normal.vb
'
' Functions: Sub btnClose_Click(...
'            Sub btnSave_Click(...
'            Sub frmMeasurementMFM3000Normal_Activated(...
'            Sub frmMeasurementMFM3000Normal_Load(...
'            Sub btnSpectrum_Click(...
'            Sub dgridPositions_CellClick(...
'            Sub UpdateScreen...
'            Sub btnMeasure_Click(...
'            Sub tmrUSBComm_Tick(...
'            Sub frmMeasurementMFM3000Normal_Resize(...
'            Sub btnPrintout_Click(...
'            Sub PrintDocument(...
'            Sub tbxDescription_TextChanged(...
'            Sub tbxComment_1_TextChanged(...
'            Sub tbxComment_2_TextChanged(...
'            Sub tbxComment_3_TextChanged(...
'            Sub tbxMeasObjectComment_1_TextChanged(...
'            Sub tbxMeasObjectComment_2_TextChanged(...
'            Sub tbxMeasObjectComment_3_TextChanged(...
'            Sub tbxMeasObjectDescription_1_TextChanged(...
'            Sub tbxMeasObjectDescription_2_TextChanged(...
'            Sub tbxMeasObjectDescription_3_TextChanged(...
'            Sub tbxOperator_TextChanged(...
'            Sub btnReport_Click(...
'            Sub btnFetch_Click(...
'            Sub btnGraph_Click(...
'            Sub dgridPositions_CellEndEdit(...
'            Sub btnAddPos_Click(...
'            Sub btnDeletePos_Click(...
'            Sub btnMovePosDown_Click(...
'            Sub btnMovePosUp_Click(...
'
' Description: This formular is called in the frmMain-MdiWindow ..
'              to measure with the secondary-mode "normal" of the
'              Microflooxmeter 3000.
'
'----------------------------------------------------

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing


' <summary>
' This formular is called in the frmMain-MdiWindow ..
' to measure with the secondary-mode "normal" of the
' Microflooxmeter 3000.
' </summary>
Friend Class frmMeasurementMFM3000Normal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Routine names for the error log are built from this constant, e.g.
    ''' "frmMeasurementMFM3000Normal_Load".
    ''' </summary>
    Private Const mstrThisForm As String = "frmMeasurementMFM3000Normal"

    'The MeasurementStateFlag is False, if the displayed
    'Measurement values are not saved in the database.
    'If there is no pending change of the measurement values,
    'the Flag is set to True

    Private mblnMeasurementStateFlag As Boolean

    Private mintX1(3) As Integer
    Private mintY1(3) As Integer
    Private mintX2(3) As Integer
    Private mintY2(3) As Integer
    Private mintX3(3) As Integer
    Private mintY3(3) As Integer
    Private mintX4(3) As Integer
    Private mdatdatTimes(3 , 8500) As DateTime      'declare the array with many elements needed and cause the datatype is not an object
    Private mintPrevPositionsCount As Integer               'number of positions when last displayed
    Private mintPageNo As Integer                           'current page number of the printout
    Private mintPosPrintoutNo As Integer                    'index of the next position to print

' <summary>
' Function to close the form
' </summary>
Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click


        ' The flag is False whenever something on screen has not been saved, so Close asks first.
        ' A reply of No returns and leaves the form open.
        If Not mblnMeasurementStateFlag = True Then
            If MessageBox.Show("Are you sure about closing without saving first?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                Return
            Else
                Me.Close()
                ' Cleared after Close, so the global no longer points at this closed instance.
                gfrmMeasurementMFM3000Normal = Nothing
            End If
        Else
            Me.Close()
            gfrmMeasurementMFM3000Normal = Nothing
        End If

    End Sub

' <summary>
' Function to save measurement and reload formular with current
' master- child data but without new measured data (measurement
' values. 
' </summary>
    Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click

        Dim intPosCount As Integer

        ' The cursor goes back to the default only at the end of this routine.
        Me.Cursor = Cursors.WaitCursor

        With gclsCurrentMeasurement
            'Writing Measurement()
            gclsCurrentMeasurement.Description = tbxDescription.Text
            gclsCurrentMeasurement.MeasDate = MeasDateTimePicker.Value
            gclsCurrentMeasurement.MeasObjectDescription(1) = tbxMeasObjectDescription_1.Text
            gclsCurrentMeasurement.MeasObjectDescription(2) = tbxMeasObjectDescription_2.Text
            gclsCurrentMeasurement.MeasObjectDescription(3) = tbxMeasObjectDescription_3.Text
            gclsCurrentMeasurement.MeasObjectComment(1) = tbxMeasObjectComment_1.Text
            gclsCurrentMeasurement.MeasObjectComment(2) = tbxMeasObjectComment_2.Text
            gclsCurrentMeasurement.MeasObjectComment(3) = tbxMeasObjectComment_3.Text
            gclsCurrentMeasurement.TestOperator = tbxOperator.Text
            gclsCurrentMeasurement.TestInstruments(1) = tbxTestInstrument.Text
            gclsCurrentMeasurement.Comments(1) = tbxComment_1.Text
            gclsCurrentMeasurement.Comments(2) = tbxComment_2.Text
            gclsCurrentMeasurement.Comments(3) = tbxComment_3.Text
        End With

            ' Order matters: the measurement record is written first, then BandWrite and
            ' MeasValueWrite with 1, then the positions. Each write takes its values from
            ' gclsCurrentMeasurement, so the text boxes must be copied into it above before any
            ' write.
            MFMAccess.MeasurementWrite()

            MFMAccess.BandWrite(1)

            'Writing measurement values
            MFMAccess.MeasValueWrite(1)

            'Writing positions
            For intPosCount = 1 To dgridPositions.RowCount
                ' Grid rows are 0-based and positions are 1-based, so row 0 holds position 1.
                ' Column 1 holds the position description. An empty grid skips the loop.
                gclsCurrentMeasurement.PosDescription(intPosCount) = CType(dgridPositions.Rows(intPosCount - 1).Cells(1).Value, String)
            Next intPosCount
            MFMAccess.PositionWrite()

            ' Set only after every write has run, so Close no longer asks.
            mblnMeasurementStateFlag = True

            MessageBox.Show("Saved!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.Cursor = Cursors.Default

     End Sub

    Private Sub frmMeasurementMFM3000Normal_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        ' Runs on every activation, so the form is maximized again each time it gets focus.
        Me.WindowState = FormWindowState.Maximized

    End Sub

' <summary>
' Loads subform on mdiParent when it opens
' subform
' </summary>
    Private Sub frmMeasurementMFM3000Normal_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Const strRoutineName As String = mstrThisForm & "_Load"
        Dim intMeasurementIDNo As Long

        Try

            Me.Cursor = Cursors.WaitCursor

            gfrmMeasMFM3000Search = Nothing
            Me.WindowState = FormWindowState.Maximized

            Me.btnClose.Text = gstrLge_Close

            ' Only the ID is carried into the fresh object. Everything else shown comes from the
            ' reads in UpdateScreen, so no data from an earlier measurement stays behind.
            intMeasurementIDNo = gclsCurrentMeasurement.IDNo
            gclsCurrentMeasurement = New clsMeasurement()
            gclsCurrentMeasurement.IDNo = intMeasurementIDNo

            ' Position numbers are 1-based, so both the viewed and the measured position start at
            ' the first row.
            gintCurrentViewPositionNo = 1
            gintCurrentMeasPositionNo = 1

            'Reading Measurement data from DB
            MFMAccess.MeasurementRead()

            'configure dgrid-postions
            ConfigureDataGrid(dgridPositions)

            'update Data on screen
            UpdateScreen()

            ' This and the saved flag below must be set after UpdateScreen. Filling the text boxes
            ' raises TextChanged, and that clears the flag. The timer also compares against this
            ' count, and it must not see a change on its first tick.
            mintPrevPositionsCount = gclsCurrentMeasurement.PositionsCount()

            'Mark Flag as the actual data are stored in Database
            mblnMeasurementStateFlag = True

            'The title of the form consists of "Measurement according to ..."
            'e.g. "...according to DIN EN ISO 3740"
            Me.Text = "Measurement according to " & gstrMeasStandard(gclsCurrentMeasurement.MeasStandardNo)

    Catch ex As Exception
        ErrorLogWrite(strRoutineName, ex.Source & ": " & ex.GetType().ToString & "/" & ex.Message)
        MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType().ToString & "/" & ex.Message & "/" & strRoutineName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Sub
    Finally
        ' Finally also runs after the Exit Sub in Catch, so the cursor is reset on both paths.
        Me.Cursor = Cursors.Default
    End Try
    End Sub

    Private Sub btnSpectrum_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSpectrum.Click

        ' The spectrum form always opens on band 1.
        gintCurrentViewBandNo = 1
        gfrmSpectrumGraph = New frmSpectrumGraph()
        gfrmSpectrumGraph.Show()
        gfrmSpectrumGraph.Activate()

    End Sub

' <summary>
' Updates the buttons in the dgrid cell when selected to update data
' on form.
' </summary>
    Private Sub dgridPositions_CellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridPositions.CellClick

        Const strRoutineName As String = mstrThisForm & "_dgridPositions_CellClick"

        Try

            ' RowIndex is 0-based and positions are 1-based. A click on a column header gives
            ' RowIndex -1, which is ignored.
            If eventArgs.RowIndex >= 0 Then gintCurrentViewPositionNo = eventArgs.RowIndex + 1

        Catch ex As Exception
            ErrorLogWrite(strRoutineName, ex.Source & ": " & ex.GetType().ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType().ToString & "/" & ex.Message & "/" & strRoutineName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

' <summary>
' Updates the data on form when called.
' </summary>
    Private Sub UpdateScreen()

        Dim intIndex As Integer

        'Reading Measurement data from DB
        MFMAccess.MeasurementRead()

        'Measurement data
        tbxDescription.Text = gclsCurrentMeasurement.Description


        'Transfer ApplicantNo into Company + Department
        For intIndex = 1 To gclsApplicant.ItemCount
            ' Applicant entries are 1-based. The first match wins. With no match, tbxApplicant
            ' keeps its previous text.
            If gclsApplicant.IDNo(intIndex) = gclsCurrentMeasurement.ApplicantNo Then
                tbxApplicant.Text = gclsApplicant.CompanyName(intIndex) & " " & gclsApplicant.Department(intIndex)
                Exit For
            End If
        Next

        ' A date outside the picker's MinDate to MaxDate range raises an exception here.
        MeasDateTimePicker.Value = gclsCurrentMeasurement.MeasDate

        'MeasObject
        tbxMeasObjectDescription_1.Text = gclsCurrentMeasurement.MeasObjectDescription(1)
        tbxMeasObjectDescription_2.Text = gclsCurrentMeasurement.MeasObjectDescription(2)
        tbxMeasObjectDescription_3.Text = gclsCurrentMeasurement.MeasObjectDescription(3)
        tbxMeasObjectComment_1.Text = gclsCurrentMeasurement.MeasObjectComment(1)
        tbxMeasObjectComment_2.Text = gclsCurrentMeasurement.MeasObjectComment(2)
        tbxMeasObjectComment_3.Text = gclsCurrentMeasurement.MeasObjectComment(3)

        'Operator
        tbxOperator.Text = gclsCurrentMeasurement.TestOperator
        'TestInstrument
        tbxTestInstrument.Text = gclsCurrentMeasurement.TestInstruments(1)

        'Comments
        tbxComment_1.Text = gclsCurrentMeasurement.Comments(1)
        tbxComment_2.Text = gclsCurrentMeasurement.Comments(2)
        tbxComment_3.Text = gclsCurrentMeasurement.Comments(3)

        ' Positions, bands and values are read after the measurement record, and the grid is
        ' filled only after all three reads.
        MFMAccess.PositionsRead()
        'Reading Band data from DB
        MFMAccess.BandRead()

        'Reading Measurementvalues data from DB
        MFMAccess.MeasValueRead()

        UpdateDataGrid(dgridPositions)

    End Sub

' <summary>
' Starting a new measure for one position.
' </summary>
Private Sub btnMeasure_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMeasure.Click

        Dim intPosCount As Integer
        Dim strStartCommand As String

        ' The frame sent below is STX, this command, its checksum padded to three digits (7
        ' becomes "007"), then ETX.
        strStartCommand = ":SYST:START"

        ' Without a device licence nothing is sent and nothing changes.
        If gflagDeviceLicence = False Then
            LicenceMessage()
        Else

            ' Cleared before measuring, because the new values will not be in the database until
            ' Save.
            mblnMeasurementStateFlag = False

            'write positions into Currentmeasurement (gclsCurrentMeasurement)
            'because dgridPositions is now empty and the positions
            'from Currentmeasurement were overwritten
            For intPosCount = 1 To dgridPositions.RowCount
                ' Grid edits are copied into the measurement before a new value arrives for the
                ' position.
                gclsCurrentMeasurement.PosDescription(intPosCount) = CType(dgridPositions.Rows(intPosCount - 1).Cells(1).Value, String)
            Next intPosCount

            'data of the actual measured position
            gintCurrentMeasPositionNo = gintCurrentViewPositionNo

            gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 1) = -1

            gintMeasureStatus = 1                       'Start
            If (OpenUSBDevice3000(gstrUSBDeviceName(gintCurrentDeviceNo), 115000)) Then
                'Starting a new measure for one position
                MFMSendString(Chr(STX) & strStartCommand & Format(Checksum(strStartCommand), "000") & Chr(ETX))
            Else                                        'Quit because no USBCommDevice can be opened
                Exit Sub
            End If                                      '{USBCommDevice1 is open}
        End If

    End Sub


' <summary>
' Performs code when Measure Timer Starts ...
' 
' Actions        : refreshes measured values in DataGrid
' </summary>
    Private Sub tmrUSBComm_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrUSBComm.Tick

        ' The timer stays off while the tick runs and is restarted at the end. The 1000 ms
        ' interval therefore counts from the end of one tick, and ticks do not overlap.
        tmrUSBComm.Enabled = False
        'The MeasTimer refreshes the measured values in the Database
        'with the only possible command 
        MFMMeasTimer(dgridPositions)

        'Check if the positionscount has changed. If it's the case,
        'all measurement values displayed are wrong and the measurement
        'values has to be read from database
        If gclsCurrentMeasurement.PositionsCount() <> mintPrevPositionsCount Then
            ' The new count is stored before the grid refresh, so one change causes only one
            ' refresh.
            mintPrevPositionsCount = gclsCurrentMeasurement.PositionsCount
            ' Flag for the displayed MeasValues is reset because the positions are deleted or added 
            mblnMeasurementStateFlag = False
            'update Data on screen
            UpdateDataGrid(dgridPositions)
        End If

        tmrUSBComm.Enabled = True

    End Sub


' <summary>
' Function handles the forms resize event.  It is used to change
' the width and height of the datagrid.
'
' </summary>
    Private Sub frmMeasurementMFM3000Normal_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        ' The grid starts at x = 502. A form width of 1280 gives a grid width of 705 and a right
        ' edge at 1207, which leaves room for the 52 px Add/Delete/Up/Down buttons. A form height
        ' of 1024 gives a grid height of 924.
        dgridPositions.Width = Me.Width - 575
        dgridPositions.Height = Me.Height - 100

    End Sub

    Private Sub btnPrintout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPrintout.Click

        Const strRoutineName As String = mstrThisForm & "_btnPrintout_Click"
        Dim intRow As Integer


        Try

            For intRow = 1 To dgridPositions.RowCount
                ' Grid edits are copied into the measurement before printing, the same way as in
                ' Save and Measure.
                gclsCurrentMeasurement.PosDescription(intRow) = CType(dgridPositions.Rows(intRow - 1).Cells(1).Value, String)
            Next intRow

            ' Both counters live across PrintPage calls. They must be reset before each print job,
            ' or a second printout would continue the page numbers and skip positions.
            mintPageNo = 0
            mintPosPrintoutNo = 0

            Printout(PDocMeas, PDialogMeas)

        Catch ex As Exception
            ErrorLogWrite(strRoutineName, ex.Source & ": " & ex.GetType().ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType().ToString & "/" & ex.Message & "/" & strRoutineName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

Private Sub PrintDocument(ByVal eventSender As System.Object, ByVal eventArgs As System.Drawing.Printing.PrintPageEventArgs) Handles PDocMeas.PrintPage

        Const strRoutineName As String = mstrThisForm & "_PDocMeas_PrintPage"
        Dim x As Single
        Dim y As Single
        Dim intPosCountStart As Integer
        Dim grFX As System.Drawing.Graphics
        Dim stbrBrush As System.Drawing.SolidBrush
        Dim szfSizeF As System.Drawing.SizeF
        Dim fonHeading As Font
        Dim fonHeading1 As Font
        Dim fonText As Font
        Dim strMessage As String
        Dim penBoxPen As Pen

        grFX = eventArgs.Graphics
        szfSizeF = New Drawing.SizeF
        fonHeading = New System.Drawing.Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Pixel)
        fonHeading1 = New System.Drawing.Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Pixel)
        fonText = New System.Drawing.Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        strMessage = ""
        stbrBrush = New SolidBrush(Color.Black)
        penBoxPen = New Pen(Color.Blue, 2)


        Try

            ' Pages are counted from 1, and only page 1 carries the header data.
            mintPageNo += 1

            'clear all

            grFX.Clear(Color.White)

            PrintPageHeader(grFX, mintPageNo, Me.Text, tbxDescription.Text)


            If mintPageNo = 1 Then

                '/////////////////////////////////////////
                'Print applicant data
                '/////////////////////////////////////////

                'applicant
                PrinterString(grFX, lblApplicant.Text, fonText, stbrBrush, 50, 170, 100, StringAlignment.Far, 1)
                PrinterString(grFX, tbxApplicant.Text, fonText, stbrBrush, 150, 170, 150, StringAlignment.Near, 1)

                '/////////////////////////////////////////
                'Print Measurement Object
                '/////////////////////////////////////////

                PrinterString(grFX, gbxMeasObject.Text, fonheading1, stbrBrush, 50, 190, 300, StringAlignment.Near, 1)
                grFX.DrawRectangle(Pens.Black, 50, 220, 300, 110)
                PrinterString(grFX, lblMeasObjectDescription.Text, fonText, stbrBrush, 50, 230, 100, StringAlignment.Far, 1)
                PrinterString(grFX, tbxMeasObjectDescription_1.Text, fonText, stbrBrush, 150, 230, 150, StringAlignment.Near, 1)
                PrinterString(grFX, tbxMeasObjectDescription_2.Text, fonText, stbrBrush, 150, 245, 150, StringAlignment.Near, 1)
                PrinterString(grFX, tbxMeasObjectDescription_3.Text, fonText, stbrBrush, 150, 260, 150, StringAlignment.Near, 1)

                PrinterString(grFX, lblMeasObjectComments.Text, fonText, stbrBrush, 50, 280, 100, StringAlignment.Far, 1)
                PrinterString(grFX, tbxMeasObjectComment_1.Text, fonText, stbrBrush, 150, 280, 150, StringAlignment.Near, 1)
                PrinterString(grFX, tbxMeasObjectComment_2.Text, fonText, stbrBrush, 150, 295, 150, StringAlignment.Near, 1)
                PrinterString(grFX, tbxMeasObjectComment_3.Text, fonText, stbrBrush, 150, 310, 150, StringAlignment.Near, 1)

                'test operator and date
                PrinterString(grFX, lblOperator.Text, fonText, stbrBrush, 50, 350, 100, StringAlignment.Far, 1)
                PrinterString(grFX, tbxOperator.Text, fonText, stbrBrush, 150, 350, 150, StringAlignment.Near, 1)
                PrinterString(grFX, lblDate.Text, fonText, stbrBrush, 200, 350, 100, StringAlignment.Far, 1)
                PrinterString(grFX, MeasDateTimePicker.Text, fonText, stbrBrush, 300, 350, 150, StringAlignment.Near, 1)


                'instrument
                PrinterString(grFX, lblTestInstrument.Text, fonText, stbrBrush, 20, 370, 130, StringAlignment.Far, 1)
                PrinterString(grFX, tbxTestInstrument.Text, fonText, stbrBrush, 150, 370, 150, StringAlignment.Near, 1)

                'test comment
                PrinterString(grFX, lblComment.Text, fonText, stbrBrush, 20, 390, 130, StringAlignment.Far, 1)
                PrinterString(grFX, tbxComment_1.Text, fonText, stbrBrush, 160, 390, 280, StringAlignment.Near, 1)
                PrinterString(grFX, tbxComment_2.Text, fonText, stbrBrush, 160, 405, 280, StringAlignment.Near, 1)
                PrinterString(grFX, tbxComment_3.Text, fonText, stbrBrush, 160, 420, 280, StringAlignment.Near, 1)


                'print  positions
                PrinterString(grFX, "Positions", fonheading1, stbrBrush, 50, 600, 300, StringAlignment.Near, 1)

                x = 50
                ' Page 1 box: top at 625, height 490, bottom at 1115. Rows are 20 apart from y +
                ' 30, so row 0 is at 655 and row 22 at 1095.
                y = 625
                grFX.DrawRectangle(Pens.Black, x, y, 650, 490)
                PrinterString(grFX, dgridPositions.Columns(0).HeaderText, fonText, stbrBrush, 60, y + 5, 100, StringAlignment.Near, 2)
                PrinterString(grFX, dgridPositions.Columns(1).HeaderText, fonText, stbrBrush, 100, y + 5, 400, StringAlignment.Near, 2)
                PrinterString(grFX, dgridPositions.Columns(2).HeaderText, fonText, stbrBrush, 550, y + 5, 150, StringAlignment.Near, 2)

                'Draw boxes with positions
                mintPosPrintoutNo = 0
                ' Page 1 holds at most 23 positions (indexes 0 to 22). After the 23rd the loop
                ' stops and asks for another page if positions remain.
                Do While mintPosPrintoutNo <= dgridPositions.RowCount - 1
                    ' An empty cell has Value Nothing, which Convert.ToString prints as an
                    ' empty string.
                    PrinterString(grFX, Convert.ToString(dgridPositions.Rows(mintPosPrintoutNo).Cells(0).Value), fonText, stbrBrush, 60, y + 30 + (mintPosPrintoutNo * 20), 100, StringAlignment.Near, 1)

                    PrinterString(grFX, Convert.ToString(dgridPositions.Rows(mintPosPrintoutNo).Cells(1).Value), fonText, stbrBrush, 100, y + 30 + (mintPosPrintoutNo * 20), 400, StringAlignment.Near, 1)

                    PrinterString(grFX, Convert.ToString(dgridPositions.Rows(mintPosPrintoutNo).Cells(2).Value), fonText, stbrBrush, 550, y + 30 + (mintPosPrintoutNo * 20), 150, StringAlignment.Near, 1)

                    mintPosPrintoutNo = mintPosPrintoutNo + 1
                    If mintPosPrintoutNo > 22 Then
                        eventArgs.HasMorePages = (mintPosPrintoutNo < dgridPositions.RowCount)
                        Exit Do
                    End If
                Loop
                ' Fewer than 23 rows, or none at all, means this is the last page.
                If mintPosPrintoutNo <= 22 Then eventArgs.HasMorePages = False
                ' A print range of the current page prints page 1 only.
                If eventArgs.PageSettings.PrinterSettings.PrintRange = PrintRange.CurrentPage Then eventArgs.HasMorePages = False

            Else            'mintPageNo > 1

                'print Positions
                PrinterString(grFX, "Positions", fonheading1, stbrBrush, 50, 170, 300, StringAlignment.Near, 1)

                x = 50
                ' Later pages: the box runs from 200 to 1120. Row 0 of the page is at 230 and row
                ' 43 at 1090.
                y = 200
                grFX.DrawRectangle(Pens.Black, x, y, 650, 920)
                PrinterString(grFX, dgridPositions.Columns(0).HeaderText, fonText, stbrBrush, 60, y + 5, 100, StringAlignment.Near, 2)
                PrinterString(grFX, dgridPositions.Columns(1).HeaderText, fonText, stbrBrush, 100, y + 5, 400, StringAlignment.Near, 2)
                PrinterString(grFX, dgridPositions.Columns(2).HeaderText, fonText, stbrBrush, 550, y + 5, 150, StringAlignment.Near, 2)

                'Draw boxes with positions
                intPosCountStart = mintPosPrintoutNo
                ' Each later page holds at most 44 positions, counted from intPosCountStart. With
                ' 80 positions, page 1 prints 0 to 22, page 2 prints 23 to 66, and page 3 prints
                ' 67 to 79.
                Do While mintPosPrintoutNo <= dgridPositions.RowCount - 1
                    PrinterString(grFX, Convert.ToString(dgridPositions.Rows(mintPosPrintoutNo).Cells(0).Value), fonText, stbrBrush, 60, y + 30 + ((mintPosPrintoutNo - intPosCountStart) * 20), 100, StringAlignment.Near, 1)

                    PrinterString(grFX, Convert.ToString(dgridPositions.Rows(mintPosPrintoutNo).Cells(1).Value), fonText, stbrBrush, 100, y + 30 + ((mintPosPrintoutNo - intPosCountStart) * 20), 400, StringAlignment.Near, 1)

                    PrinterString(grFX, Convert.ToString(dgridPositions.Rows(mintPosPrintoutNo).Cells(2).Value), fonText, stbrBrush, 550, y + 30 + ((mintPosPrintoutNo - intPosCountStart) * 20), 150, StringAlignment.Near, 1)


                    mintPosPrintoutNo = mintPosPrintoutNo + 1
                    If mintPosPrintoutNo - intPosCountStart > 43 Then
                        eventArgs.HasMorePages = (mintPosPrintoutNo < dgridPositions.RowCount)
                        Exit Do
                    End If
                Loop
                ' A page that printed 44 positions or fewer ends the job.
                If mintPosPrintoutNo - intPosCountStart <= 43 Then eventArgs.HasMorePages = False
            End If

        Catch ex As Exception
            ErrorLogWrite(strRoutineName, ex.Source & ": " & ex.GetType().ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType().ToString & "/" & ex.Message & "/" & strRoutineName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            fonHeading.Dispose()
            fonHeading1.Dispose()
            fonText.Dispose()
            stbrBrush.Dispose()
            penBoxPen.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Each of these TextChanged handlers marks the screen as unsaved. They also fire when
    ''' UpdateScreen fills the boxes.
    ''' </summary>
    Private Sub tbxDescription_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxDescription.TextChanged

        mblnMeasurementStateFlag = False

    End Sub

    Private Sub tbxMeasObjectComment_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectComment_1.TextChanged

        mblnMeasurementStateFlag = False

    End Sub

    Private Sub tbxComment_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_1.TextChanged

        mblnMeasurementStateFlag = False

    End Sub

    Private Sub tbxComment_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_2.TextChanged

        mblnMeasurementStateFlag = False

    End Sub
    Private Sub tbxComment_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_3.TextChanged

        mblnMeasurementStateFlag = False

    End Sub

    Private Sub tbxMeasObjectComment_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectComment_3.TextChanged

        mblnMeasurementStateFlag = False

    End Sub

    Private Sub tbxMeasObjectComment_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectComment_2.TextChanged

        mblnMeasurementStateFlag = False

    End Sub

    Private Sub tbxMeasObjectDescription_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectDescription_1.TextChanged

        mblnMeasurementStateFlag = False

    End Sub

    Private Sub tbxMeasObjectDescription_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectDescription_2.TextChanged

        mblnMeasurementStateFlag = False

    End Sub

    Private Sub tbxMeasObjectDescription_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectDescription_3.TextChanged

        mblnMeasurementStateFlag = False

    End Sub

    Private Sub tbxOperator_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOperator.TextChanged

        mblnMeasurementStateFlag = False

    End Sub
    Private Sub btnReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnReport.Click

        gfrmMeasMFM3000NormalReport = New frmMeasMFM3000NormalReport()
        ' The report opens under the same MDI parent as this form.
        gfrmMeasMFM3000NormalReport.MdiParent = Me.MdiParent
        gfrmMeasMFM3000NormalReport.Show()
        gfrmMeasMFM3000NormalReport.Activate()

    End Sub

    Private Sub btnFetch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnFetch.Click

        Const strRoutineName As String = mstrThisForm & "_btnFetch_Click"

        Try

            gfrmMFMStorageHandler = New frmMFMStorageHandler
            ' Modal: this form waits until the storage dialog is closed.
            gfrmMFMStorageHandler.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Source & ": " & ex.Message)
            ' Unlike the other handlers, this one shows the message before writing the log.
            ErrorLogWrite(strRoutineName, ex.Source & ": " & ex.GetType().ToString & "/" & ex.Message)
            Exit Sub
        End Try

    End Sub

    Private Sub btnGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnGraph.Click

        gfrmPositionGraph = New frmPositionGraph()
        gfrmPositionGraph.Show()
        gfrmPositionGraph.Activate()

    End Sub

    Private Sub dgridPositions_CellEndEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridPositions.CellEndEdit

        ' A finished cell edit counts as an unsaved change, like the text boxes.
        mblnMeasurementStateFlag = False

    End Sub


    Private Sub btnAddPos_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAddPos.Click

        Const strRoutineName As String = mstrThisForm & "_btnAdd_Click"

        'the btnAdd performes the following task:
        '1. Add new empty kind of Row in the MFMDatabase  MFM3000_BandStatus
        '2. MFMScreen Reload

        mblnMeasurementStateFlag = False

        AddPosition(dgridPositions)

    End Sub

    Private Sub btnDeletePos_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDeletePos.Click

        ' The position is deleted and the flag cleared only on Yes.
        If MessageBox.Show("Are you sure about deleting the current position?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            mblnMeasurementStateFlag = False
            DeletePosition(dgridPositions)
        End If

    End Sub

    Private Sub btnMovePosDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMovePosDown.Click

        MovePositionDown(dgridPositions)

    End Sub

    Private Sub btnMovePosUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMovePosUp.Click

        MovePositionUp(dgridPositions)

    End Sub

End Class
