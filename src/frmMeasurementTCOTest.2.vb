' Shows one stored TCO measurement for editing and saves it back, while a timer keeps the EFM and
' EP communication going. On load, a fresh clsMeasurement replaces gclsCurrentMeasurement but
' keeps its IDNo. The three result grids then get their columns and fixed rows, and
' LoadExistingMeasurement reads the record into the text boxes and grids. Save copies the text
' boxes back into gclsCurrentMeasurement and gUSB4761Config, then calls the write helpers in a
' fixed order. mflagReportSaved is shared between load, save and close: close asks for
' confirmation only while it is False.
Option Strict Off
Option Explicit On

Partial Friend Class frmMeasurementTCOTest
    Inherits System.Windows.Forms.Form

    'START TEST variables:
    Private opening(3) As Boolean
    ''' <summary>
    ''' Per-unit state for SendUSB, indexed by USBNo from 0 to 3: openOK holds the handle passed to
    ''' FT_Write_String, and opening is set True on every send to that unit.
    ''' </summary>
    Private openOK(3) As Integer         'handle value

    'define variables
    Private Start_Test_flag         As Boolean
    ''' <summary>
    ''' Together with Start_Test_flag these flags are read by the timer tick. The start buttons are
    ''' re-enabled only when all five are False.
    ''' </summary>
    Private Start_Test_Flag_continu As Boolean
    Private Report_Flag             As Boolean
    Private just_triggered          As Boolean
    Private TestTriggerFlag         As Boolean
    ''' <summary>
    ''' Cleared by SendSerial before each write, so text collected afterwards belongs to the reply
    ''' to that command.
    ''' </summary>
    Private SerialReceivedText      As String

    ' is used to find out what is the present position
    Private PositionNo As Integer


    ''' <summary>
    ''' Closes the form and clears the global reference, so the next open builds a new instance. The
    ''' user is asked first only if the report is unsaved, and answering No leaves everything as it
    ''' was.
    ''' </summary>
    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        ' Nothing in this method sets noErrors to True. Because of that, the left side of each
        ' AndAlso below is False and DeviceClose is not reached from here, although
        ' DeviceInitiated is still read, since And does not short-circuit.
        Dim noErrors As Boolean = False

        ' Load and Save both set this flag to True, so an unchanged or just-saved form closes
        ' without a question.
        If Not mflagReportSaved Then
            'ask for confirmation
            If MessageBox.Show("Are you sure about closing without saving first?", _
                               "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

            'stop measuring by port:
            If noErrors And gclsUSB4761Module.DeviceInitiated AndAlso gclsUSB4761Module.DeviceClose() Then
                Beep()
            End If

            'unload (close) form
            Me.Close()          'close present form 
            ' Clearing the global after Close lets other code test it for Nothing to see whether
            ' the form is open.
            gfrmMeasurementTCOTest = Nothing    'destroy object 

        Else
            'stop measuring by port:
            If noErrors And gclsUSB4761Module.DeviceInitiated AndAlso gclsUSB4761Module.DeviceClose() Then
                Beep()
            End If

            'unload (close) form
            Me.Close()          'close present form 
            gfrmMeasurementTCOTest = Nothing    'destroy object 
        End If

    End Sub

    ''' <summary>
    ''' Copies every edit field into gclsCurrentMeasurement, maps the radio buttons into
    ''' gUSB4761Config, then writes the measurement, band settings, band values, EP values and the
    ''' USB config, in that order. The wait cursor covers the whole write.
    ''' </summary>
    Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click

        Me.Cursor = Cursors.WaitCursor

        'get local properties and write to global (current) measurement class
        '---------------------------------------------------------------------
        gclsCurrentMeasurement.Description = tbxDescription.Text
        gclsCurrentMeasurement.MeasDate = MeasDateTimePicker.Value
        gclsCurrentMeasurement.MeasObjectBrand = tbxMeasObjectBrand.Text
        gclsCurrentMeasurement.MeasObjectType = tbxMeasObjectType.Text
        gclsCurrentMeasurement.MeasObjectModel = tbxMeasObjectModel.Text
        gclsCurrentMeasurement.MeasObjectSerialNo = tbxMeasObjectSerialNo.Text
        gclsCurrentMeasurement.MeasObjectElData = tbxMeasObjectElData.Text
        ' Val reads only the leading number, so "24 inch" gives 24 and text with no leading digits
        ' gives 0. CInt then rounds half to even, so "23.5" gives 24 and "24.5" gives 24.
        gclsCurrentMeasurement.MeasObjectScreenSize = CInt(Val(tbxMeasObjectScreenSize.Text))
        ' Array properties are used 1-based here; LoadExistingMeasurement fills the text boxes
        ' from the same indexes.
        gclsCurrentMeasurement.MeasObjectComment(1) = tbxMeasObjectComment.Text
        gclsCurrentMeasurement.TestOperator = tbxOperator.Text
        gclsCurrentMeasurement.TestInstruments(1) = tbxTestInstrument_1.Text
        gclsCurrentMeasurement.TestInstruments(2) = tbxTestInstrument_2.Text
        gclsCurrentMeasurement.OpConditions(1) = tbxOpConditions_1.Text
        gclsCurrentMeasurement.OpConditions(2) = tbxOpConditions_2.Text
        gclsCurrentMeasurement.OpConditions(3) = tbxOpConditions_3.Text
        gclsCurrentMeasurement.Comments(1) = tbxComment_1.Text
        gclsCurrentMeasurement.Comments(2) = tbxComment_2.Text
        gclsCurrentMeasurement.Comments(3) = tbxComment_3.Text

        'get USB config parameters and write to config parameters
        '---------------------------------------------------------
        If rbtnNormal.Checked Then
            ' ScreenPosition uses 1 for the normal screen position and 2 for any other choice.
            gUSB4761Config.ScreenPosition = 1
        Else
            gUSB4761Config.ScreenPosition = 2
        End If

        If rbtnAutomatic.Checked Then
            ' The mapping runs the other way from ScreenPosition: the automatic turntable stores 2
            ' and manual stores 1.
            gUSB4761Config.TurnTableMethod = 2
        Else
            gUSB4761Config.TurnTableMethod = 1
        End If


        ' The literal False on the left makes the whole condition False whatever the screen size,
        ' so the Else branch runs on every save and this message box is not shown.
        If False And gclsCurrentMeasurement.MeasObjectScreenSize > 26 Then
            MessageBox.Show("Screensize must not exceed 26 inches!", _
                            "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            'save all measuremente values and settings in DM database:
            '----------------------------------------------------------
            '1) database file (*.mfm)
            '2) Measurement resultss

            'write measurement to database
            MeasurementWrite()

            'save band settings:
            BandWrite(1)                     'Band 1
            ' Bands are always saved as the pair 1 and 2, matching the two value writes below.
            BandWrite(2)                     'band 2

            'save measurement values per band:
            MeasValueWrite(1)                'saves band1 measurement values
            ' Band values are written after the band settings, keeping the same order the read
            ' side uses in LoadExistingMeasurement.
            MeasValueWrite(2)                'saves band2 measurement values

            'save EP Measurement values
            EPValueWrite()

            'save USB4761 config in registry:
            WriteUSB4761DeviceToRegistry()

            ' Set only after every write call has returned, so btnClose then closes without
            ' asking.
            mflagReportSaved = True

            MessageBox.Show("Saved!", _
                "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs each time the form becomes active, so a restored or resized window is maximized again
    ''' on return.
    ''' </summary>
    Private Sub frmMeasurementTCOTest_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub frmMeasurementTCOTest_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Const ProcName As String = "frmMeasurementTCOTest_Load"
        Dim tmpMeasurementiD As Long

        Try
            Me.Cursor = Cursors.WaitCursor

            Me.WindowState = FormWindowState.Maximized                          'maximizes the form (fills entire screen)
            ' Drops the reference to the search form that opened this one.
            gfrmMeasTCOTestSearch = Nothing                                    'object 

            btnClose.Text = gstrLge_Close
            ' Stays disabled until the serial port is started.
            btnContinue.Enabled = False                                       'disabled till serial port is started

            'initialise new measurement:
            tmpMeasurementiD = gclsCurrentMeasurement.IDNo                      'save iD of present measurement class
            gclsCurrentMeasurement = New clsMeasurement                         'create new measurement clase
            gclsCurrentMeasurement.IDNo = tmpMeasurementiD                      'and write iD to it

            ' Fill TCO position texts
            SetTCOPositionTexts()
            ' Both the local and the global position counters start at the first position.
            PositionNo = 0
            gintCurrentMeasPositionNo = 0

            ' Fixed position count for this test type, set before the grids and values are loaded.
            gclsCurrentMeasurement.PositionsCount = 57

            ' Each Configure call adds columns and, for MFM and EFM, fixed rows with Columns.Add
            ' and Rows.Add. They must run once per form instance, before LoadExistingMeasurement
            ' fills the grids; a second call would add another full set.
            ConfigureMFMDataGrid()
            ConfigureEFMDataGrid()
            ConfigureEPDataGrid()

            LoadExistingMeasurement()

            ' Both group boxes stay hidden, although the timer tick still toggles their Enabled
            ' state.
            gbxTurnTableRotation.Visible = False
            gbxScreenPosition.Visible = False   'this data result is not required for AMF3000 software

            ' The title is built from the loaded record, so it must come after
            ' LoadExistingMeasurement; MeasStandardNo indexes gstrTCOStandard directly.
            Me.Text = "Measurement #" & gclsCurrentMeasurement.IDNo.ToString & " " & _
                        gclsCurrentMeasurement.Description & " according to " & _
                        gstrTCOStandard(gclsCurrentMeasurement.MeasStandardNo)


            ' The form counts as saved right after loading, because the boxes match the stored
            ' record.
            mflagReportSaved = True

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' Any failure during load is logged and shown, and the form stays open with whatever
            ' was filled so far.
            PelsalixGlobal.ErrorLogWrite(ProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & _
                                ProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Resets the cursor on both paths, including when an exception skipped the reset
            ' inside the Try.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Reads the record for gclsCurrentMeasurement.IDNo, copies its fields into the text boxes, and
    ''' looks up the applicant. It then reads band settings, band values and EP values, and
    ''' refreshes all three grids; the reads must come before the fills.
    ''' </summary>
    Private Sub LoadExistingMeasurement()
        Dim ApplicantIndex As Integer

        'the browse button must set the measurementclass and id... 
        MeasurementRead()       'reads measurement

        tbxDescription.Text = gclsCurrentMeasurement.Description
        'find applicants index and load data
        For ApplicantIndex = 1 To gclsApplicant.ItemCount
            If gclsApplicant.IDNo(ApplicantIndex) = gclsCurrentMeasurement.ApplicantNo Then
                tbxApplicant.Text = gclsApplicant.CompanyName(ApplicantIndex) & " " & gclsApplicant.Department(ApplicantIndex)
                Exit For
            End If
        Next ApplicantIndex
        tbxMeasObjectBrand.Text = gclsCurrentMeasurement.MeasObjectBrand
        tbxMeasObjectType.Text = gclsCurrentMeasurement.MeasObjectType
        tbxMeasObjectModel.Text = gclsCurrentMeasurement.MeasObjectModel
        tbxMeasObjectSerialNo.Text = gclsCurrentMeasurement.MeasObjectSerialNo
        tbxMeasObjectElData.Text = gclsCurrentMeasurement.MeasObjectElData
        tbxMeasObjectScreenSize.Text = gclsCurrentMeasurement.MeasObjectScreenSize.ToString
        tbxMeasObjectComment.Text = gclsCurrentMeasurement.MeasObjectComment(1)
        ' DateTimePicker.Value throws ArgumentOutOfRangeException for a date outside MinDate and
        ' MaxDate, such as an unset Date. That would reach the Catch in the Load handler and stop
        ' filling the remaining boxes.
        MeasDateTimePicker.Value = gclsCurrentMeasurement.MeasDate
        tbxOperator.Text = gclsCurrentMeasurement.TestOperator
        tbxTestInstrument_1.Text = gclsCurrentMeasurement.TestInstruments(1)
        tbxTestInstrument_2.Text = gclsCurrentMeasurement.TestInstruments(2)
        tbxOpConditions_1.Text = gclsCurrentMeasurement.OpConditions(1)
        tbxOpConditions_2.Text = gclsCurrentMeasurement.OpConditions(2)
        tbxOpConditions_3.Text = gclsCurrentMeasurement.OpConditions(3)
        tbxComment_1.Text = gclsCurrentMeasurement.Comments(1)
        tbxComment_2.Text = gclsCurrentMeasurement.Comments(2)
        tbxComment_3.Text = gclsCurrentMeasurement.Comments(3)

        'read band settings:
        BandRead()

        'read measurement values per band:
        MeasValueRead()

        'read EP values per band
        EPValueRead()

        'put results into grid
        FillMFMDataGrid()
        ' The EFM and EP grids are filled in the same way as the MFM grid, from the values read
        ' just above.
        FillEFMDataGrid()
        FillEPDataGrid()

    End Sub

    ''' <summary>
    ''' Each Fill method only delegates to its Update counterpart.
    ''' </summary>
    Private Sub FillMFMDataGrid()
        UpdateMFMDataGrid()
    End Sub

    Private Sub FillEFMDataGrid()
        UpdateEFMDataGrid()
    End Sub

    Private Sub FillEPDataGrid()
        UpdateEPDataGrid()
    End Sub

    ''' <summary>
    ''' One step of the EFM exchange: EFMCommTimer reads what the unit sent and sends or repeats
    ''' the ELF count of the current position.
    ''' </summary>
    Private Sub ReceivingEFM()
        EFMCommTimer()
    End Sub

    ''' <summary>
    ''' One step of the EP exchange while an EP measurement waits for the unit's printout.
    ''' ReadEFM200Message clears flagStartEP once the EP values are read.
    ''' </summary>
    Private Sub ReceivingEP()
        If flagStartEP Then EPCommTimer()
    End Sub

    ''' <summary>
    ''' The timer is switched off while the handler runs, so a slow exchange or an open error
    ''' message box cannot start an overlapping tick. It is switched back on at the end, also after
    ''' a caught exception.
    ''' </summary>
    Private Sub tmrCommunication_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrCommunication.Tick
        Const ProcName As String = "frmMeasurementTCOTest_tmrCommunication_Tick"

        tmrCommunication.Enabled = False
        Try

            'enable buttons only if no measurement is running
            If Not Start_Test_flag And Not Report_Flag And Not just_triggered And Not Start_Test_Flag_continu And Not TestTriggerFlag Then

                btnStartSeq.Enabled = True

                btnSingleMeas.Enabled = True
                gbxScreenPosition.Enabled = True
                gbxTurnTableRotation.Enabled = True

            End If

            'Keep receiving data from second band
            ReceivingEFM()
            ' EFM is serviced before EP on every tick, and EP only while flagStartEP is set.
            ReceivingEP()

        Catch ex As Exception
            PelsalixGlobal.ErrorLogWrite(ProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & _
                                ProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        tmrCommunication.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes SendText to USB unit USBNo through the D2XX write call, using the handle stored in
    ''' openOK(USBNo). It records the send time in gdateUSBSend and optionally logs the text. USBNo
    ''' must lie between 0 and 3, or the array access throws.
    ''' </summary>
    Private Sub SendUSB(ByVal USBNo As Integer, ByVal SendText As String)
        Dim BytesWritten As Integer

        MFM3000SWGlobal.gdateUSBSend = Now
        opening(USBNo) = True
        ' Len(SendText) is the character count, passed as the length to write; BytesWritten
        ' receives the count actually written and is not checked here.
        D2XX_Unit_NET.FT_Status = D2XX_Unit_NET.FT_Write_String(openOK(USBNo), SendText, Len(SendText), BytesWritten)
        If gflagCommLogging Then
            USBCommGlobal.CommLogWrite("Send USB " & USBNo.ToString & ": " & SendText)
        End If
        ' A non-zero FT_Status means the write failed; that is only reported in a message box, not
        ' raised, so the caller carries on.
        If D2XX_Unit_NET.FT_Status <> 0 Then
            MessageBox.Show("FT_Write_String error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Sends a command to the EFM unit over the serial port, first clearing the received text so
    ''' the reply is read fresh.
    ''' </summary>
    Private Sub SendSerial(ByVal SendText As String)
        SerialReceivedText = Nothing
        SerialPortEFM.Write(SendText)
        If gflagCommLogging Then
            USBCommGlobal.CommLogWrite("Send Serial: " & SendText)
        End If
    End Sub

    ''' <summary>
    ''' Builds the 7-row EFM grid with a hidden row-number column. Rows 1 to 3 are fixed 0° readings
    ''' at 300 mm and 500 mm with the EUT off or on. Rows 4 to 7 are the 500 mm, EUT-on positions.
    ''' </summary>
    Private Sub ConfigureEFMDataGrid()
        Dim RowIndex, RowNoLength As Integer
        Dim ProcName As String = "frmMeasurementTCOTest_ConfigureEFMDataGrid"
        Dim RowNoText As String

        Try
            dgridEFMResults.Refresh()
            dgridEFMResults.ReadOnly = True
            dgridEFMResults.ScrollBars = ScrollBars.Both
            dgridEFMResults.Columns.Add("RowNo", "Row")
            dgridEFMResults.Columns("RowNo").Visible = False
            dgridEFMResults.Columns.Add("Position", "Degrees")
            dgridEFMResults.Columns("Position").Width = 60
            dgridEFMResults.Columns("Position").ValueType = Type.GetType("System.String")
            dgridEFMResults.Columns.Add("Band1", "Band 1" & vbCrLf & "(V/m)")
            dgridEFMResults.Columns("Band1").Width = 70
            dgridEFMResults.Columns("Band1").ValueType = Type.GetType("System.Single")
            dgridEFMResults.Columns.Add("Band1F", "Band 1" & vbCrLf & "(Hz)")
            dgridEFMResults.Columns("Band1F").Width = 70
            dgridEFMResults.Columns("Band1F").ValueType = Type.GetType("System.Single")
            dgridEFMResults.Columns.Add("Band2", "Band 2" & vbCrLf & "(V/m)")
            dgridEFMResults.Columns("Band2").Width = 70
            dgridEFMResults.Columns("Band2").ValueType = Type.GetType("System.Single")
            dgridEFMResults.Columns.Add("Distance", "Distance to EUT")
            dgridEFMResults.Columns("Distance").Width = 100
            dgridEFMResults.Columns("Distance").ValueType = Type.GetType("System.String")

            For RowIndex = 1 To 7
                ' The row-number text is five characters wide, with the number ending at position
                ' 4. For 1, Mid starts at 4 and gives "   1 "; for 12 it starts at 3 and gives "
                ' 12 ". The Mid statement replaces characters without changing the length.
                RowNoText = Space(5)
                RowNoLength = Len(RowIndex.ToString)
                Mid(RowNoText, 5 - RowNoLength) = RowIndex.ToString
                If RowIndex = 1 Then
                    dgridEFMResults.Rows.Add(New String() {RowNoText, "0°", "0", "0", "0", "300mm, EUT Off"})
                ElseIf RowIndex = 2 Then
                    dgridEFMResults.Rows.Add(New String() {RowNoText, "0°", "0", "0", "0", "300mm, EUT On"})
                ElseIf RowIndex = 3 Then
                    dgridEFMResults.Rows.Add(New String() {RowNoText, "0°", "0", "0", "0", "500mm, EUT Off"})
                ElseIf RowIndex > 3 Then
                    ' Angle is (RowIndex - 4) * 90, so rows 4 to 7 show 0°, 90°, 180° and 270°.
                    dgridEFMResults.Rows.Add(New String() {RowNoText, ((RowIndex - 4) * 90).ToString & "°", "0", "0", "0", "500mm, EUT On"})
                End If
            Next RowIndex

        Catch ex As Exception
            PelsalixGlobal.ErrorLogWrite(ProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & _
                                ProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Alternative EFM layout with five columns and no Distance column: four 90° positions, then
    ''' Background, At 30 cm and Background rows. Band 1 cells hold "-" on the 90° to 270° rows, and
    ''' "*" everywhere else.
    ''' </summary>
    Private Sub ConfigureEFMDataGrid2()
        Dim RowIndex, RowNoLength As Integer
        Dim ProcName As String = "frmMeasurementTCOTest_ConfigureEFMDataGrid"
        Dim RowNoText As String

        Try
            dgridEFMResults.Refresh()
            dgridEFMResults.ReadOnly = True
            dgridEFMResults.ScrollBars = ScrollBars.Both
            dgridEFMResults.Columns.Add("RowNo", "Row")
            dgridEFMResults.Columns("RowNo").Visible = False
            dgridEFMResults.Columns.Add("Position", "Degrees")
            dgridEFMResults.Columns("Position").Width = 80
            dgridEFMResults.Columns("Position").ValueType = Type.GetType("System.String")
            dgridEFMResults.Columns.Add("Band1", "Band 1" & vbCrLf & "(V/m)")
            dgridEFMResults.Columns("Band1").Width = 70
            dgridEFMResults.Columns("Band1").ValueType = Type.GetType("System.Single")
            dgridEFMResults.Columns.Add("Band1F", "Band 1" & vbCrLf & "(Hz)")
            dgridEFMResults.Columns("Band1F").Width = 85
            dgridEFMResults.Columns("Band1F").ValueType = Type.GetType("System.Single")
            dgridEFMResults.Columns.Add("Band2", "Band 2" & vbCrLf & "(V/m)")
            dgridEFMResults.Columns("Band2").Width = 70
            dgridEFMResults.Columns("Band2").ValueType = Type.GetType("System.Single")

            RowIndex = 1
            RowNoText = Space(5)
            RowNoLength = Len(RowIndex.ToString)
            Mid(RowNoText, 5 - RowNoLength) = RowIndex.ToString
            dgridEFMResults.Rows.Add(New String() {RowNoText, ((RowIndex - 1) * 90).ToString & "°", "*", "*", "*"})

            For RowIndex = 2 To 4
                RowNoText = Space(5)
                RowNoLength = Len(RowIndex.ToString)
                Mid(RowNoText, 5 - RowNoLength) = RowIndex.ToString
                ' (RowIndex - 1) * 90 gives 90°, 180° and 270° for rows 2 to 4.
                dgridEFMResults.Rows.Add(New String() {RowNoText, ((RowIndex - 1) * 90).ToString & "°", "-", "-", "*"})
            Next RowIndex

            ' After the For loop, RowIndex has the value 5, so this row is numbered "   5 ". The
            ' two rows that follow become 6 and 7 through the increments; the Len of a one-digit
            ' literal keeps the number at position 4.
            RowNoText = Space(5)
            RowNoLength = Len("5")
            Mid(RowNoText, 5 - RowNoLength) = RowIndex.ToString
            dgridEFMResults.Rows.Add(New String() {RowNoText, "Background", "*", "*", "*"})
            RowIndex = RowIndex + 1

            RowNoText = Space(5)
            RowNoLength = Len("6")
            Mid(RowNoText, 5 - RowNoLength) = RowIndex.ToString
            dgridEFMResults.Rows.Add(New String() {RowNoText, "At 30 cm", "*", "*", "*"})
            RowIndex = RowIndex + 1

            RowNoText = Space(5)
            RowNoLength = Len("6")
            Mid(RowNoText, 5 - RowNoLength) = RowIndex.ToString
            dgridEFMResults.Rows.Add(New String() {RowNoText, "Background", "*", "*", "*"})

        Catch ex As Exception
            PelsalixGlobal.ErrorLogWrite(ProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & _
                                ProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only the columns are set up here; unlike the other grids, the EP grid gets no fixed rows.
    ''' </summary>
    Private Sub ConfigureEPDataGrid()
        Dim ProcName As String = "frmMeasurementTCOTest_ConfigureEPDataGrid"

        Try
            dgridEPResults.Refresh()
            dgridEPResults.ReadOnly = True
            dgridEPResults.ScrollBars = ScrollBars.Both
            dgridEPResults.Columns.Add("RowNo", "Row")
            dgridEPResults.Columns("RowNo").Visible = False
            dgridEPResults.Columns.Add("Time", "Time (second)")
            dgridEPResults.Columns("Time").Width = 120
            dgridEPResults.Columns("Time").ValueType = Type.GetType("System.String")
            dgridEPResults.Columns.Add("Evalue", "E (kV)")
            dgridEPResults.Columns("Evalue").Width = 120
            dgridEPResults.Columns("Evalue").ValueType = Type.GetType("System.Single")

        Catch ex As Exception
            PelsalixGlobal.ErrorLogWrite(ProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & _
                                ProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the 19-row MFM grid with B1 and B2 columns at -300 mm, the center and +300 mm. Rows 1
    ''' and 2 are the 300 mm readings, with "---" in every B2 column. Row 3 is the 500 mm
    ''' background. Rows 4 to 19 are 16 angular positions.
    ''' </summary>
    Private Sub ConfigureMFMDataGrid()
        Dim RowIndex, RowNoLength As Integer
        Dim ProcName As String = "frmMeasurementTCOTest_ConfigureMFMDataGrid"
        Dim RowNoText As String

        Try
            dgridMFMResults.Refresh()
            dgridMFMResults.ReadOnly = True
            dgridMFMResults.ScrollBars = ScrollBars.Both
            dgridMFMResults.Columns.Add("RowNo", "Row")
            dgridMFMResults.Columns("RowNo").Visible = False
            dgridMFMResults.Columns.Add("Position", "Degrees")
            dgridMFMResults.Columns("Position").Width = 60
            dgridMFMResults.Columns("Position").ValueType = Type.GetType("System.String")
            dgridMFMResults.Columns.Add("Down1", "-300mm" & vbCrLf & "B1 (nT)")
            dgridMFMResults.Columns("Down1").Width = 60
            dgridMFMResults.Columns("Down1").ValueType = Type.GetType("System.Single")
            dgridMFMResults.Columns.Add("Down2", "-300mm" & vbCrLf & "B2 (nT)")
            dgridMFMResults.Columns("Down2").Width = 60
            dgridMFMResults.Columns("Down2").ValueType = Type.GetType("System.Single")
            dgridMFMResults.Columns.Add("Center1", "Center" & vbCrLf & "B1 (nT)")
            dgridMFMResults.Columns("Center1").Width = 60
            dgridMFMResults.Columns("Center1").ValueType = Type.GetType("System.Single")
            dgridMFMResults.Columns.Add("Center2", "Center" & vbCrLf & "B2 (nT)")
            dgridMFMResults.Columns("Center2").Width = 60
            dgridMFMResults.Columns("Center2").ValueType = Type.GetType("System.Single")
            dgridMFMResults.Columns.Add("Up1", "+300mm" & vbCrLf & "B1 (nT)")
            dgridMFMResults.Columns("Up1").Width = 60
            dgridMFMResults.Columns("Up1").ValueType = Type.GetType("System.Single")
            dgridMFMResults.Columns.Add("Up2", "+300mm" & vbCrLf & "B2 (nT)")
            dgridMFMResults.Columns("Up2").Width = 60
            dgridMFMResults.Columns("Up2").ValueType = Type.GetType("System.Single")
            dgridMFMResults.Columns.Add("Distance", "Distance to EUT")
            dgridMFMResults.Columns("Distance").Width = 100
            dgridMFMResults.Columns("Distance").ValueType = Type.GetType("System.String")

            For RowIndex = 1 To 19
                RowNoText = Space(5)
                RowNoLength = Len(RowIndex.ToString)
                Mid(RowNoText, 5 - RowNoLength) = RowIndex.ToString
                If RowIndex = 1 Then
                    dgridMFMResults.Rows.Add(New String() {RowNoText, "0°", "0", "---", "0", "---", "0", "---", "300mm, EUT Off"})
                ElseIf RowIndex = 2 Then
                    dgridMFMResults.Rows.Add(New String() {RowNoText, "0°", "0", "---", "0", "---", "0", "---", "300mm, EUT On"})
                ElseIf RowIndex = 3 Then
                    dgridMFMResults.Rows.Add(New String() {RowNoText, "0°", "0", "0", "0", "0", "0", "0", "500mm, EUT Off"})
                ElseIf RowIndex > 3 Then
                    ' Angle is (RowIndex - 4) * 22.5, so row 4 is 0°, row 5 is 22.5° and row 19 is
                    ' 337.5°. Double.ToString follows the current culture, so a comma decimal
                    ' separator gives "22,5°".
                    dgridMFMResults.Rows.Add(New String() {RowNoText, ((RowIndex - 4) * 22.5).ToString & "°", "0", "0", "0", "0", "0", "0", "500mm, EUT On"})
                End If
            Next RowIndex

        Catch ex As Exception
            PelsalixGlobal.ErrorLogWrite(ProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & _
                                ProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
