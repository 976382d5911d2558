Option Strict OFF
Option Explicit ON

Imports System.Drawing.Drawing2D

''' <summary>
''' The form edits the measurement held in gclsCurrentMeasurement. It loads that measurement on
''' Load, writes it back on Save, and copies the grid descriptions into it before every action that
''' hands it on. mflagProcessed tracks unsaved edits and decides whether Close asks for
''' confirmation.
''' </summary>
Friend Class frmMeasurementMFM3000EN50366
	Inherits System.Windows.Forms.Form
	'---------------------------------------------------------------------------
	'PURPOSE: Form 'Measurement'
	'---------------------------------------------------------------------------
	'System
	Private Const cstrModuleName As String = "frmMeasurementMFM3000EN50366"
	Private Const cSTX As String = ChrW(genumCC.STX)
	Private Const cETX As String = ChrW(genumCC.ETX)
	
	'To avoid automatic save reminder at closing
	Private mflagProcessed As Boolean

	Private mintMeasCount(3) As Integer
	Private mintMeasTime(3) As Integer
	Private mintMeasStart(3) As Integer
	Private mintMeasStop(3) As Integer
	Private mintMeasMin(3) As Integer
	Private mintMeasMax(3) As Integer
	Private mintMeasAverage(3) As Integer
	Private mdtmMeasTimeStamp(3, 8500) As Date

	'Number of positions last shown in the grid
	Private mintPositionsCount As Integer

	'Printing counters
	Private mintPageCounter As Integer
	''' <summary>
	''' This is the index of the next grid row to print. It carries over between PrintPage calls, so
	''' it and mintPageCounter must be reset before each print job.
	''' </summary>
	Private mintPositionCounter As Integer


	Friend Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	
	'---------------------------------------------------------------------------
	'Name     : btnClose_Click
	'Purpose  : Handles the clicking of btnClose
	'---------------------------------------------------------------------------
	'ChangeLog: 08.01.2003
	'---------------------------------------------------------------------------
	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
		
		' mflagProcessed False means there are unsaved edits. Answering No leaves the form open
		' and the edits intact.
		If Not mflagProcessed Then
			If MessageBox.Show("Are you sure about closing without saving first?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
				Exit Sub
			Else
				' After Close, the global reference is cleared so no other code keeps using this
				' instance through it.
				Me.Close()
				gfrmMeasurementMFM3000EN50366 = Nothing
			End If
		Else
			Me.Close()
			gfrmMeasurementMFM3000EN50366 = Nothing
		End If
		
	End Sub
	
	
	'---------------------------------------------------------------------------
	'Name     : btnSave_Click
	'Purpose  : Handles the clicking of btnSave
	'---------------------------------------------------------------------------
	'Calls    : MeasurementWrite(), BandWrite(), MeasValueWrite(), PositionWrite()
	'---------------------------------------------------------------------------
	'ChangeLog: 08.01.2003
	'---------------------------------------------------------------------------
	Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
		
        'Temporary enable hourglas mouse cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		'Save User Input
		gclsCurrentMeasurement.Description = tbxDescription.Text
		gclsCurrentMeasurement.MeasDate = MeasDateTimePicker.Value
        gclsCurrentMeasurement.MeasObjectBrand = tbxMeasObjectBrand.Text
        gclsCurrentMeasurement.MeasObjectType = tbxMeasObjectType.Text
        gclsCurrentMeasurement.MeasObjectModel = tbxMeasObjectModel.Text
        gclsCurrentMeasurement.MeasObjectSerialNo = tbxMeasObjectSerialNo.Text
        gclsCurrentMeasurement.MeasObjectElData = tbxMeasObjectElData.Text
        ' Only entry 1 of MeasObjectComment is edited on this form. The same holds for
        ' TestInstruments and MeasPosition below.
        gclsCurrentMeasurement.MeasObjectComment(1) = tbxMeasObjectComment.Text
		gclsCurrentMeasurement.TestOperator = tbxOperator.Text
		gclsCurrentMeasurement.TestInstruments(1) = tbxTestInstrument.Text
		gclsCurrentMeasurement.AmbientTemperature = tbxAmbTemperature.Text
		gclsCurrentMeasurement.AmbientHumidity = tbxAmbHumidity.Text
		gclsCurrentMeasurement.MeasPosition(1) = tbxMeasPositions.Text
		gclsCurrentMeasurement.MeasDistance = tbxMeasDistance.Text
		gclsCurrentMeasurement.CouplingFactor = tbxCouplingFactor.Text
		gclsCurrentMeasurement.OpConditions(1) = tbxOpConditions_1.Text
		gclsCurrentMeasurement.OpConditions(2) = tbxOpConditions_2.Text
		gclsCurrentMeasurement.OpConditions(3) = tbxOpConditions_3.Text
		gclsCurrentMeasurement.Comments(1) = tbxComment_1.Text
		gclsCurrentMeasurement.Comments(2) = tbxComment_2.Text
		gclsCurrentMeasurement.Comments(3) = tbxComment_3.Text
		
		'Save data to Access database
		MeasurementWrite()
        ' The measurement record is written before its bands, values and positions.
        BandWrite(1)
        MeasValueWrite(1)
		
		'Save description
		Dim Pos As Integer
		' Grid row Pos - 1 maps to position Pos, counted from 1, and column 1 holds the
		' description. The descriptions must be copied before PositionWrite, which saves them.
		For Pos = 1 To dgridPositions.RowCount
            gclsCurrentMeasurement.PosDescription(Pos) = CStr(dgridPositions.Rows(Pos - 1).Cells(1).Value)
		Next 
		
		'Save positions to Access database
		PositionWrite()
		
		'Remember change in form module
		mflagProcessed = True
		
		'Inform user
		MessageBox.Show("Saved!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Information)
		
		'Reset cursor
		Me.Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	
	' Maximize form if it is activated
    Private Sub frmMeasurementMFM3000EN50366_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' This runs on every activation, so the form is maximized again each time it gets focus.
        WindowState = FormWindowState.Maximized
	End Sub
	
	
	'---------------------------------------------------------------------------
	'Name:   frmMeasurementMFM3000EN50366_Load
	'Purpose:Initalization
	'---------------------------------------------------------------------------
	'Calls   : MeasurementRead(), ConfigureDataGrid(), ShowMeasData()
	'---------------------------------------------------------------------------
	'ChangeLog:
	'20.02.2004   Added Handling of mflagProcessed (To avoid automatic save reminder at closing)
	'---------------------------------------------------------------------------
	Private Sub frmMeasurementMFM3000EN50366_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim MeasID As Long
		Const ProcName As String = "frmMeasurementMFM3000EN50366_Load"
		
		
        ' If any step fails, the form still opens with whatever was filled in. mflagProcessed then
        ' keeps its default of False, so closing asks for confirmation.
        Try

            'Indicate incipient work to user
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'Remember that no search form is used
            gfrmMeasMFM3000Search = Nothing

            'Show form with maximum zoom
            WindowState = FormWindowState.Maximized

            'Translate caption texts.
            btnClose.Text = gstrLge_Close

            'Save temporary and then reset measurement no., otherwise measurement number will be set to 0 by MeasurementCreate()
            MeasID = gclsCurrentMeasurement.IDNo
            ' Every field except IDNo is discarded here and reloaded by MeasurementRead. The ID
            ' has to be copied out first because the new object replaces the global reference.
            gclsCurrentMeasurement = New clsMeasurement
            gclsCurrentMeasurement.IDNo = MeasID


            'Reset current numbers
            gintCurrentViewPositionNo = 1
            gintCurrentMeasPositionNo = 1
            
            ' ConfigureDataGrid runs before ShowMeasData, which ends by filling the grid through
            ' UpdateDataGrid.
            MeasurementRead()

            'Show all measurement data including measured values
            ConfigureDataGrid(dgridPositions)
            ' Filling the text boxes raises their TextChanged handlers, and each one clears
            ' mflagProcessed. The flag is set back to True at the end of Load, so a freshly loaded
            ' measurement does not ask for confirmation on close. The position count is taken
            ' after this call as well, so the first timer tick sees no change.
            ShowMeasData()
            
            'Fill startup data
            mintPositionsCount = gclsCurrentMeasurement.PositionsCount

            'Display Measurement according to measurement standard in caption
            Me.Text = "Measurement according to " & gstrMeasStandard(gclsCurrentMeasurement.MeasStandardNo)

            'No spectrum active
            gintCurrentSpectrumNo = 0

            'Remember that change was processed
            mflagProcessed = True
		
        Catch ex As Exception

            'Log error
            ErrorLogWrite(ProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & ProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            'End indicating incipient work to user
            Me.Cursor = System.Windows.Forms.Cursors.Default

        End Try
		
	End Sub
	
	
	'---------------------------------------------------------------------------
	'Name:         : btnSpectrum_Click
	'Purpose       : Handles the clicking of btnSpectrum
	'---------------------------------------------------------------------------
	'Calls         : frmSpectrumGraph
    'Called by     : btnSpectrum
	'---------------------------------------------------------------------------
	'Changelog     : 31.12.2002
	'---------------------------------------------------------------------------
	Private Sub btnSpectrum_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSpectrum.Click
		'-----------------------------------------------------------
		'   Display Graphic of current measuring
		'-----------------------------------------------------------
		
        gintCurrentViewBandNo = 1

        ' Each click creates a new spectrum form and replaces the global reference. The band
        ' number is set before the form is created.
        gfrmSpectrumGraph = New frmSpectrumGraph
		gfrmSpectrumGraph.Show()
		gfrmSpectrumGraph.Activate()
	End Sub
	
	
	'---------------------------------------------------------------------------
	'Name          : dgridPositions_CellClick
	'Purpose       : Handles click of dgridPositions
	'---------------------------------------------------------------------------
    'Called by     : dgridPositions
	'---------------------------------------------------------------------------
	'Changelog     : 31.12.2002
	'---------------------------------------------------------------------------
	Private Sub dgridPositions_CellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridPositions.CellClick
        
        Const ProcName As String = "frmMeasurementMFM3000EN50366_dgridPositions_CellClick"
		
        Try

            'Save current position number (grid row number + 1)
            If eventArgs.RowIndex >= 0 Then gintCurrentViewPositionNo = eventArgs.RowIndex + 1

        Catch ex As Exception

            'Log error
            ErrorLogWrite(ProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & ProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

	End Sub
	
	
	'---------------------------------------------------------------------------
	'Name:         : ShowMeasData
	'Purpose       : Show all measurement data including measured values
	'---------------------------------------------------------------------------
	'Calls         : MeasurementRead(), PositionsRead(), BandRead(), MeasValueRead(), UpdateDataGrid()
    'Called by     : frmMeasurementMFM3000EN50366_Load
	'---------------------------------------------------------------------------
	Private Sub ShowMeasData()
		
		'Show data
		MeasurementRead()

        tbxDescription.Text = gclsCurrentMeasurement.Description

        ' Applicants are indexed from 1 and the first match wins. If no entry matches ApplicantNo,
        ' tbxApplicant keeps its previous text.
        For i As Integer = 1 To gclsApplicant.ItemCount
            If gclsApplicant(i) = gclsCurrentMeasurement.ApplicantNo Then
                tbxApplicant.Text = gclsApplicant.CompanyName(i) & " " & gclsApplicant.Department(i)
                Exit For
            End If
        Next i

		' A Value outside the picker's MinDate to MaxDate range throws
		' ArgumentOutOfRangeException, and an unset Date lies below MinDate. During Load that goes
		' to the Catch, and the fields after this line stay empty.
		MeasDateTimePicker.Value = gclsCurrentMeasurement.MeasDate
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
		
		' Positions, bands and measured values are read before UpdateDataGrid, which shows them.
		PositionsRead()
        BandRead()
        MeasValueRead()
		
		UpdateDataGrid(dgridPositions)
	End Sub
	
	
	'---------------------------------------------------------------------------
    'Name          : btnAddPos_Click()
	'Purpose       : Handles the pressing of button [Add]
	'---------------------------------------------------------------------------
    'Calls         : AddPosition()
	'---------------------------------------------------------------------------
	'Changelog     : 30.03.2003
	'---------------------------------------------------------------------------
    Private Sub btnAddPos_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAddPos.Click
        
		Const ProcName As String = "frmMeasurementMFM3000EN50366_btnAdd_Click"
		
		'Remember that changes were made
        mflagProcessed = False

        ' mflagProcessed is cleared before the row is added, so a new position always counts as an
        ' unsaved edit.
        AddPosition(dgridPositions)

    End Sub


	'---------------------------------------------------------------------------
	'Name:         btnMeasure_Click
	'Purpose:      Handels the clicking of Measure Button
	'---------------------------------------------------------------------------
	'Calls         : OpenUSBDevice3000(), MFMSendString()
    'Called by     : btnMeasure
	'---------------------------------------------------------------------------
	Private Sub btnMeasure_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMeasure.Click

        Dim i As Integer
        Dim strCommand As String = ":SYST:START"

        'Check Licence
        If Not gflagDeviceLicence Then
            ' Without a licence nothing else is changed: the flag, the descriptions and the
            ' RMSValue marker are left as they were.
            LicenceMessage()
            Exit Sub
        End If

		'In case of missing description
		mflagProcessed = False
		
		'Save Position Description
		For i = 1 To dgridPositions.RowCount
			' Descriptions typed into grid column 1 are copied into gclsCurrentMeasurement before
			' the run. Grid row i - 1 holds position i.
			gclsCurrentMeasurement.PosDescription(i) = CStr(dgridPositions.Rows(i - 1).Cells(1).Value)
		Next 
		
		' The position measured is the last row clicked, or 1 right after Load. RMSValue for that
		' position and index 1 is set to -1 before the device is opened, so the marker stays even
		' if opening fails.
		gintCurrentMeasPositionNo = gintCurrentViewPositionNo
		
		' Indicate that new measurement starts
		gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 1) = -1
		
		' The frame is STX, the command, the checksum as three digits, then ETX. Example: if
		' Checksum returns 7, the text between STX and ETX is ":SYST:START007". The status is set
		' and the command sent only when the device opens.
		If OpenUSBDevice3000(gstrUSBDeviceName(gintCurrentDeviceNo), 115000) Then
            'Set status to MEASURING
			gintMeasureStatus = 1
			
			'Send Command
			MFMSendString(cSTX & strCommand & Format(Checksum(strCommand), "000") & cETX)
        End If
		
	End Sub
	

    '---------------------------------------------------------------------------
    'Name        : tmrUSBComm_Tick
	'Purpose     : Receive and forwards incoming string and Updates Grid
	'---------------------------------------------------------------------------
    'Calls    : MFMMeasTimer(), UpdateDataGrid()
    'Called by: tmrUSBComm
	'---------------------------------------------------------------------------
    'ChangeLog: 25.11.2002, 03.04.2003
	'---------------------------------------------------------------------------
    Private Sub tmrUSBComm_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrUSBComm.Tick

        'Interrupt timer to let events be processed
        tmrUSBComm.Enabled = False

        ' The timer is enabled in the designer with a 1000 ms interval, so this runs every second
        ' from construction onward, not only after Measure. It is switched off while MFMMeasTimer
        ' runs so that ticks cannot overlap.
        MFMMeasTimer(dgridPositions)

        'Refresh display
        If gclsCurrentMeasurement.PositionsCount <> mintPositionsCount Then

            'Show start value
            mintPositionsCount = gclsCurrentMeasurement.PositionsCount

            'In case of missing description
            mflagProcessed = False

            ' The grid is rebuilt only when the number of positions changes. Ticks that leave the
            ' count unchanged are left to MFMMeasTimer, which is passed the grid.
            UpdateDataGrid(dgridPositions)

        End If

        'Release timer
        tmrUSBComm.Enabled = True

    End Sub


    '---------------------------------------------------------------------------
    'Name          : frmMeasurementMFM3000EN50366_Resize
    'Purpose       : Resizes controls if form is resized
    '---------------------------------------------------------------------------
    'Changelog     : 30.09.2003
    '---------------------------------------------------------------------------
    Private Sub frmMeasurementMFM3000EN50366_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        ' The grid's left edge is fixed at 502, so only its size follows the form. Example: a form
        ' 1280 wide and 1024 high gives a grid 705 wide and 934 high.
        dgridPositions.Width = Me.Width - 575
        dgridPositions.Height = Me.Height - 90


    End Sub


    '---------------------------------------------------------------------------
    'Name          : btnPrintout_Click
    'Purpose       : Handels the clicking of btnPrintout
    '---------------------------------------------------------------------------
    'Calls         : Printout(), ErrorLogWrite
    '---------------------------------------------------------------------------
    'Changelog     : 08.03.2003
    '---------------------------------------------------------------------------
    Private Sub btnPrintout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPrintout.Click

        Dim Pos As Integer
        Const ProcName As String = "frmMeasurementMFM3000EN50366_btnPrintout_Click"

        ' Both counters are zeroed before Printout, so every job starts at page one and grid row
        ' 0. Without the reset, a second printout would continue where the last one stopped.
        Try

            'Save description
            For Pos = 1 To dgridPositions.RowCount
                gclsCurrentMeasurement.PosDescription(Pos) = CStr(dgridPositions.Rows(Pos - 1).Cells(1).Value)
            Next Pos

            'Initialise page counter
            mintPageCounter = 0

            'Initialise position counter
            mintPositionCounter = 0

            'Printout results
            Printout(PDocMeas, PDialogMeas)

        Catch ex As Exception

            'Log error
            ErrorLogWrite(ProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & ProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    '---------------------------------------------------------------------------
    'Name:         PDocMeas_PrintPage
    'Purpose:      Prints the measurement data (form measurement)
    '---------------------------------------------------------------------------
    'Calls   :  PrintPageHeader(), PrinterString, ErrorLogWrite
    'Called by: btnPrintout_Click
    '---------------------------------------------------------------------------
    'ChangeLog:
    '         31.12.2002
    '---------------------------------------------------------------------------
    Private Sub PDocMeas_PrintPage(ByVal eventSender As System.Object, ByVal eventArgs As System.Drawing.Printing.PrintPageEventArgs) Handles PDocMeas.PrintPage


        Const ProcName As String = "frmMeasurementMFM3000EN50366_PDocMeas_PrintPage"

        Dim myGraphics As Graphics = eventArgs.Graphics
        Dim sizeStr As SizeF = New SizeF
        Dim myFont As Font = New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim myFontHead As Font = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim myFontLabel As Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim line As String = String.Empty
        Dim brush As SolidBrush = New SolidBrush(System.Drawing.Color.Black)
        Dim blackPen As Pen = New Pen(System.Drawing.Color.Blue, 2)
        Dim Pos As Integer
        Dim rectX As Single
        Dim rectYPos As Single

        Try

            'Increment mintPageCounter
            mintPageCounter = mintPageCounter + 1

            'Dispaly background default through page
            myGraphics.Clear(Color.White)


            'Display Header
            PrintPageHeader(myGraphics, mintPageCounter, Me.Text, tbxDescription.Text)

            ' Only page one carries the applicant, object and condition fields. Every other page
            ' uses the whole frame for positions.
            If mintPageCounter = 1 Then
                PrinterString(myGraphics, lblApplicant.Text, myFontLabel, brush, 50, 170, 100, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxApplicant.Text, myFontLabel, brush, 150, 170, 150, StringAlignment.Near, 1)

                'Display Measobject frame
                PrinterString(myGraphics, gbxMeasObject.Text, myFontHead, brush, 50, 190, 300, StringAlignment.Near, 1)
                ' This frame, from y 220 to 350, encloses the six object rows printed at y 230 to
                ' 330.
                myGraphics.DrawRectangle(Pens.Black, 50.0F, 220.0F, 300.0F, 130.0F)

                'Display Measobject entries
                PrinterString(myGraphics, lblMeasObjectBrand.Text, myFontLabel, brush, 50, 230, 100, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxMeasObjectBrand.Text, myFontLabel, brush, 150, 230, 150, StringAlignment.Near, 1)
                PrinterString(myGraphics, lblMeasObjectType.Text, myFontLabel, brush, 50, 250, 100, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxMeasObjectType.Text, myFontLabel, brush, 150, 250, 150, StringAlignment.Near, 1)
                PrinterString(myGraphics, lblMeasObjectModel.Text, myFontLabel, brush, 50, 270, 100, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxMeasObjectModel.Text, myFontLabel, brush, 150, 270, 150, StringAlignment.Near, 1)
                PrinterString(myGraphics, lblMeasObjectSerialNo.Text, myFontLabel, brush, 50, 290, 100, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxMeasObjectSerialNo.Text, myFontLabel, brush, 150, 290, 150, StringAlignment.Near, 1)
                PrinterString(myGraphics, lblMeasObjectElData.Text, myFontLabel, brush, 50, 310, 100, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxMeasObjectElData.Text, myFontLabel, brush, 150, 310, 150, StringAlignment.Near, 1)
                PrinterString(myGraphics, lblMeasObjectComment.Text, myFontLabel, brush, 50, 330, 100, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxMeasObjectComment.Text, myFontLabel, brush, 150, 330, 150, StringAlignment.Near, 1)
                'Display operator
                PrinterString(myGraphics, lblOperator.Text, myFontLabel, brush, 50, 360, 100, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxOperator.Text, myFontLabel, brush, 150, 360, 150, StringAlignment.Near, 1)
                'Display Measurement date
                PrinterString(myGraphics, lblDate.Text, myFontLabel, brush, 200, 360, 100, StringAlignment.Far, 1)
                ' The date is printed as the picker shows it, in the Short format of the current
                ' culture.
                PrinterString(myGraphics, MeasDateTimePicker.Text, myFontLabel, brush, 300, 360, 150, StringAlignment.Near, 1)

                'Display Test instrument frame entry
                PrinterString(myGraphics, lblTestInstrument.Text, myFontLabel, brush, 20, 380, 130, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxTestInstrument.Text, myFontLabel, brush, 150, 380, 150, StringAlignment.Near, 1)

                'Display Operating conditions frame entry
                PrinterString(myGraphics, lblOpConditions.Text, myFontLabel, brush, 20, 400, 130, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxOpConditions_1.Text, myFontLabel, brush, 150, 400, 150, StringAlignment.Near, 1)
                PrinterString(myGraphics, tbxOpConditions_2.Text, myFontLabel, brush, 150, 415, 150, StringAlignment.Near, 1)
                PrinterString(myGraphics, tbxOpConditions_3.Text, myFontLabel, brush, 150, 430, 150, StringAlignment.Near, 1)

                'Display Measpositions frame entry
                PrinterString(myGraphics, lblMeasPositions.Text, myFontLabel, brush, 20, 450, 130, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxMeasPositions.Text, myFontLabel, brush, 150, 450, 150, StringAlignment.Near, 1)
                PrinterString(myGraphics, lblMeasDistance.Text, myFontLabel, brush, 20, 470, 130, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxMeasDistance.Text, myFontLabel, brush, 150, 470, 150, StringAlignment.Near, 1)
                PrinterString(myGraphics, lblCouplingFactor.Text, myFontLabel, brush, 20, 490, 130, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxCouplingFactor.Text, myFontLabel, brush, 150, 490, 150, StringAlignment.Near, 1)
                'Display ambient temperature Text
                PrinterString(myGraphics, lblAmbTemperature.Text, myFontLabel, brush, 20, 510, 130, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxAmbTemperature.Text, myFontLabel, brush, 150, 510, 150, StringAlignment.Near, 1)
                'Display ambient humidity Text
                PrinterString(myGraphics, lblAmbHumidity.Text, myFontLabel, brush, 20, 530, 130, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxAmbHumidity.Text, myFontLabel, brush, 150, 530, 150, StringAlignment.Near, 1)
                PrinterString(myGraphics, lblComment.Text, myFontLabel, brush, 20, 550, 130, StringAlignment.Far, 1)
                PrinterString(myGraphics, tbxComment_1.Text, myFontLabel, brush, 160, 550, 280, StringAlignment.Near, 1)
                PrinterString(myGraphics, tbxComment_2.Text, myFontLabel, brush, 160, 565, 280, StringAlignment.Near, 1)
                PrinterString(myGraphics, tbxComment_3.Text, myFontLabel, brush, 160, 580, 280, StringAlignment.Near, 1)

                'Add positions
                PrinterString(myGraphics, "Positions", myFontHead, brush, 50, 600, 300, StringAlignment.Near, 1)
                rectX = 50
                rectYPos = 625

                myGraphics.DrawRectangle(Pens.Black, rectX, rectYPos, 650, 490)

                PrinterString(myGraphics, dgridPositions.Columns(0).HeaderText, myFontLabel, brush, 60, rectYPos + 5, 100, StringAlignment.Near, 2)
                PrinterString(myGraphics, dgridPositions.Columns(1).HeaderText, myFontLabel, brush, 100, rectYPos + 5, 400, StringAlignment.Near, 2)
                PrinterString(myGraphics, dgridPositions.Columns(2).HeaderText, myFontLabel, brush, 550, rectYPos + 5, 150, StringAlignment.Near, 2)

                mintPositionCounter = 0
                Do
                    ' Page one prints rows 0 to 22, which is 23 rows. Once mintPositionCounter
                    ' passes 22 another page is requested. The last row sits at 625 + 30 + 22 * 20
                    ' = 1095, inside the frame that ends at 1115.
                    If mintPositionCounter <= dgridPositions.RowCount - 1 Then
                        ' An empty cell has Value Nothing, which Convert.ToString prints as an
                        ' empty string.
                        PrinterString(myGraphics, Convert.ToString(dgridPositions.Rows(mintPositionCounter).Cells(0).Value), myFontLabel, brush, 60, rectYPos + 30 + mintPositionCounter * 20, 100, StringAlignment.Near, 1)
                        PrinterString(myGraphics, Convert.ToString(dgridPositions.Rows(mintPositionCounter).Cells(1).Value), myFontLabel, brush, 100, rectYPos + 30 + mintPositionCounter * 20, 400, StringAlignment.Near, 1)
                        PrinterString(myGraphics, Convert.ToString(dgridPositions.Rows(mintPositionCounter).Cells(2).Value), myFontLabel, brush, 550, rectYPos + 30 + mintPositionCounter * 20, 150, StringAlignment.Near, 1)

                        mintPositionCounter = mintPositionCounter + 1

                        If mintPositionCounter <= 22 Then
                            Continue Do
                        Else
                            eventArgs.HasMorePages = (mintPositionCounter < dgridPositions.RowCount)
                            Exit Do
                        End If
                    Else
                        eventArgs.HasMorePages = False
                        Exit Do
                    End If

                Loop

                'No more pages if printing not all pages
                If eventArgs.PageSettings.PrinterSettings.PrintRange = Printing.PrintRange.CurrentPage Then
                    ' With the current-page range chosen, only page one is printed, whatever rows
                    ' are left.
                    eventArgs.HasMorePages = False
                End If

            Else

                'Add positions
                PrinterString(myGraphics, "Positions", myFontHead, brush, 50, 170, 300, StringAlignment.Near, 1)
                rectX = 50
                rectYPos = 200

                myGraphics.DrawRectangle(Pens.Black, rectX, rectYPos, 650, 920)

                PrinterString(myGraphics, dgridPositions.Columns(0).HeaderText, myFontLabel, brush, 60, rectYPos + 5, 100, StringAlignment.Near, 2)
                PrinterString(myGraphics, dgridPositions.Columns(1).HeaderText, myFontLabel, brush, 100, rectYPos + 5, 400, StringAlignment.Near, 2)
                PrinterString(myGraphics, dgridPositions.Columns(2).HeaderText, myFontLabel, brush, 550, rectYPos + 5, 150, StringAlignment.Near, 2)

                ' Pos holds the first row of this page, so rows on this page are placed relative
                ' to it rather than to the whole grid.
                Pos = mintPositionCounter
                Do
                    If mintPositionCounter <= dgridPositions.RowCount - 1 Then
                        PrinterString(myGraphics, Convert.ToString(dgridPositions.Rows(mintPositionCounter).Cells(0).Value), myFontLabel, brush, 60, rectYPos + 30 + (mintPositionCounter - Pos) * 20, 100, StringAlignment.Near, 1)
                        PrinterString(myGraphics, Convert.ToString(dgridPositions.Rows(mintPositionCounter).Cells(1).Value), myFontLabel, brush, 100, rectYPos + 30 + (mintPositionCounter - Pos) * 20, 400, StringAlignment.Near, 1)
                        PrinterString(myGraphics, Convert.ToString(dgridPositions.Rows(mintPositionCounter).Cells(2).Value), myFontLabel, brush, 550, rectYPos + 30 + (mintPositionCounter - Pos) * 20, 150, StringAlignment.Near, 1)

                        mintPositionCounter = mintPositionCounter + 1

                        ' Later pages print 44 rows, counted from Pos. The last row sits at 200 +
                        ' 30 + 43 * 20 = 1090, inside the frame that ends at 1120. Example: with
                        ' 30 rows, page one takes rows 0 to 22 and page two takes rows 23 to 29.
                        If mintPositionCounter - Pos <= 43 Then
                            Continue Do
                        Else
                            eventArgs.HasMorePages = (mintPositionCounter < dgridPositions.RowCount)
                            Exit Do
                        End If
                    Else
                        eventArgs.HasMorePages = False
                        Exit Do
                    End If

                Loop
            End If

        Catch ex As Exception

            'Log error
            ErrorLogWrite(ProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & ProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            myFont.Dispose()
            myFontHead.Dispose()
            myFontLabel.Dispose()
            brush.Dispose()
            blackPen.Dispose()
        End Try

    End Sub


    'Remember that user input was made
    Private Sub tbxOpConditions_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOpConditions_1.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxAmbTemperature_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxAmbTemperature.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub


    'Remember that user input was made
    Private Sub tbxAmbHumidity_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxAmbHumidity.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxComment_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_3.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxComment_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_2.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxComment_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_1.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxCouplingFactor_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxCouplingFactor.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxDescription_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxDescription.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxMeasDistance_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasDistance.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxMeasObjectBrand_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectBrand.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxMeasObjectComment_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectComment.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxMeasObjectElData_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectElData.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxMeasObjectModel_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectModel.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxMeasObjectSerialNo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectSerialNo.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub


    'Remember that user input was made
    Private Sub tbxMeasObjectType_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectType.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxMeasPositions_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasPositions.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub


    'Remember that user input was made
    Private Sub tbxOpConditions_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOpConditions_2.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxOpConditions_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOpConditions_3.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub

    'Remember that user input was made
    Private Sub tbxOperator_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOperator.TextChanged

        'In case of missing description
        mflagProcessed = False

    End Sub


    '---------------------------------------------------------------------------
    'Name        : btnReport_Click
	'Purpose     : Handles the clicking of btnReport
	'---------------------------------------------------------------------------
    'Called by: btnReport
	'---------------------------------------------------------------------------
    'ChangeLog: 29.12.2002
	'---------------------------------------------------------------------------
    Private Sub btnReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnReport.Click

        'Save position description
        Dim Pos As Integer
        For Pos = 1 To dgridPositions.RowCount
            gclsCurrentMeasurement.PosDescription(Pos) = CStr(dgridPositions.Rows(Pos - 1).Cells(1).Value)
        Next Pos

        ' The report becomes a child of this form's MDI parent. If this form has none, the report
        ' opens as a normal top-level form.
        gfrmMeasMFM3000EN50366Report = New frmMeasMFM3000EN50366Report
        gfrmMeasMFM3000EN50366Report.MdiParent = Me.MdiParent
        gfrmMeasMFM3000EN50366Report.Show()
        gfrmMeasMFM3000EN50366Report.Activate()

    End Sub


    '---------------------------------------------------------------------------
    'Name        : btnFetch_Click
	'Purpose     : Handles the clicking of btnFetch
	'---------------------------------------------------------------------------
    'Called by: btnFetch
	'---------------------------------------------------------------------------
    'ChangeLog: 30.04.2004
	'---------------------------------------------------------------------------
    Private Sub btnFetch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnFetch.Click

        Const ProcName As String = "frmMeasurementMFM3000EN50366_btnFetch_Click"
        Dim Pos As Integer

        Try

            'Save position description
            For Pos = 1 To dgridPositions.RowCount
                ' Descriptions are copied before the storage dialog opens, so the dialog works
                ' with the grid's current text.
                gclsCurrentMeasurement.PosDescription(Pos) = CStr(dgridPositions.Rows(Pos - 1).Cells(1).Value)
            Next Pos

            ' Create storage handling form
            gfrmMFMStorageHandler = New frmMFMStorageHandler

            ' Show storage handling form
            gfrmMFMStorageHandler.ShowDialog()

        Catch ex As Exception

            MessageBox.Show(ex.Source + ": " + ex.Message)

            'Log error
            ErrorLogWrite(ProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)

        End Try

    End Sub

    '---------------------------------------------------------------------------
    'Name        : btnGraph_Click
    'Purpose     : Handles the clicking of btnGraph
    '---------------------------------------------------------------------------
    'Called by: btnGraph
    '---------------------------------------------------------------------------
    'ChangeLog: 30.04.2004
    '---------------------------------------------------------------------------
    Private Sub btnGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnGraph.Click

        ' Each click creates a new graph form and replaces the global reference.
        gfrmPositionGraph = New frmPositionGraph
        gfrmPositionGraph.Show()
        gfrmPositionGraph.Activate()

    End Sub


    '---------------------------------------------------------------------------
    'Name        : dgridPositions_CellEndEdit
    'Purpose     : Handles the end of editing
    '---------------------------------------------------------------------------
    'Called by: dgridPositions
    '---------------------------------------------------------------------------
    'ChangeLog: 02.05.2004
    '---------------------------------------------------------------------------
    Private Sub dgridPositions_CellEndEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridPositions.CellEndEdit

        'In case of missing description
        mflagProcessed = False

    End Sub


    '---------------------------------------------------------------------------
    'Name        : btnDeletePos_Click
    'Purpose     : Handles the clicking of btnDeletePos
    '---------------------------------------------------------------------------
    'Calls    : DeletePosition()
    'Called by: btnDeletePos
    '---------------------------------------------------------------------------
    'ChangeLog: 02.05.2004
    '---------------------------------------------------------------------------
    Private Sub btnDeletePos_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDeletePos.Click

        ' mflagProcessed is cleared and the position deleted only on Yes. No leaves everything as
        ' it was.
        If MessageBox.Show("Are you sure about deleting the current position?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            'In case of missing description
            mflagProcessed = False

            DeletePosition(dgridPositions)
        End If


    End Sub


    '---------------------------------------------------------------------------
    'Name        : btnMovePosDown_Click
    'Purpose     : Handles the clicking of btnMovePosDown
    '---------------------------------------------------------------------------
    'Calls    : MovePositionDown()
    'Called by: btnMovePosDown
    '---------------------------------------------------------------------------
    'ChangeLog: 02.05.2004
    '---------------------------------------------------------------------------
    Private Sub btnMovePosDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMovePosDown.Click

        ' Moving a position does not clear mflagProcessed, so closing after only a reorder does
        ' not ask for confirmation.
        MovePositionDown(dgridPositions)

    End Sub


    '---------------------------------------------------------------------------
    'Name        : btnMovePosUp_Click
    'Purpose     : Handles the clicking of btnMovePosUp
    '---------------------------------------------------------------------------
    'Calls    : MovePositionUp()
    'Called by: btnMovePosUp
    '---------------------------------------------------------------------------
    'ChangeLog: 02.05.2004
    '---------------------------------------------------------------------------
    Private Sub btnMovePosUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMovePosUp.Click

        ' As with moving down, the saved flag is left unchanged.
        MovePositionUp(dgridPositions)

    End Sub
End Class
