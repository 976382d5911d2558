' Runs a TCO measurement by joining turntable control with EFM serial readings. A USB I/O timer
' tick reads the home and measurement-position sensors and the green and red buttons, debounces
' the buttons, runs the turntable motor and sets the lamps. EFMCommTimer polls the serial reader,
' sends an ELF count request with unit letter "A", and waits for a reply. While it waits, the
' current position's EFMELFTotalValue holds -1. Once the value is zero or more, it fills the grid
' and writes the CSV files. The two sides share fields and globals: the buttons call
' Sub8_MeasurementPosition, which moves gintCurrentMeasPositionNo, and EFMCommTimer watches that
' number. Mode flags such as mflagEFMStart, mflagMoveCompleted, mflagEFMCountStart and
' mflagMovingForwards decide which branch each routine takes.
#Region " Imports "

Imports System.Math
Imports System.IO.Ports

#End Region

Partial Friend Class frmMeasurementTCOTest
    Inherits System.Windows.Forms.Form

#Region " Constants "

    '-------------------------------------------------------------------------
    'Variables used for measurement
    '-------------------------------------------------------------------------

    Private mflagActiveTCOTest As Boolean
    ''' <summary>
    ''' While set, Sub8_MeasurementPosition takes the position from the grid click and the green
    ''' lamp stays off.
    ''' </summary>
    Private mflagMovingForwards As Boolean
    ''' <summary>
    ''' Selects the step-by-step branch of EFMCommTimer, which clears it after the last position is
    ''' stored.
    ''' </summary>
    Private mflagEFMStart As Boolean
    ''' <summary>
    ''' Makes EPCommTimer switch the reply mode to 0 and makes Sub8_MeasurementPosition step
    ''' positions one at a time.
    ''' </summary>
    Private mflagEFMCountStart As Boolean
    ''' <summary>
    ''' Selects the re-measure branch of EFMCommTimer, which clears it once a reply is stored.
    ''' </summary>
    Private mflagMoveCompleted As Boolean
    ''' <summary>
    ''' Reply mode handed to the serial reader by Sub2_CheckEFMTimer: 1 after an ELF count request,
    ''' 0 when EPCommTimer sets it.
    ''' </summary>
    Private mbyteCodeElfFlag As Byte
    ''' <summary>
    ''' Cleared by every edit of a report field, so any change reads as unsaved.
    ''' </summary>
    Private mflagReportSaved As Boolean
    ''' <summary>
    ''' Index into mintArBeepStatus used by Sub8_MeasurementPosition; the array must be allocated up
    ''' to this index before a forward move.
    ''' </summary>
    Private mintCurrentPosNo As Integer
    Private mintArBeepStatus() As Integer
    ''' <summary>
    ''' While True, each tick runs the motor until both the home and measurement sensors are on,
    ''' then clears itself. It is set by the red button outside a test, or by
    ''' Sub8_MeasurementPosition for positions up to 3.
    ''' </summary>
    Private mflagTCORegulation As Boolean
    ''' <summary>
    ''' Set by the green button outside a test; the tick then runs the motor to the next measurement
    ''' position and clears it.
    ''' </summary>
    Private mflagMoveToNextPosition As Boolean
    ''' <summary>
    ''' Sensor state from the previous tick: True when the turntable was off the measurement
    ''' position.
    ''' </summary>
    Private mflagOutOfMeasPosition As Boolean
    ''' <summary>
    ''' Counts the stops made on the way to the next position, and is reset to 1 whenever both
    ''' sensors are on.
    ''' </summary>
    Private mintTurntablePosNo As Integer
    ''' <summary>
    ''' Latch set after five pressed ticks of the green button; it is cleared again as soon as its
    ''' action has run.
    ''' </summary>
    Private mflagTrjectoryStop As Boolean
    Private mflagRedButtonStop As Boolean
    ''' <summary>
    ''' Green lamp state written by the previous tick; green presses count only while it is True.
    ''' </summary>
    Private mflagGreenLightOn As Boolean

#End Region

#Region " Events "

    '===========================================================================================================
    'Timer_EFM_Comm timer event
    '
    'Purpose:
    '   Communicates with the MFM 3000
    '
    'Date:
    '   24-October-2008
    '===========================================================================================================
    Private Sub EFMCommTimer()
        ' Each call first polls the serial reader and then runs at most one of two flows. In the
        ' step-by-step flow, a new position triggers one request. The re-measure flow repeats a
        ' request for the same position until it gets an answer.
        Const calledfrm As String = "frmMeasurementTCOTest_EFMCommTimer"
        Dim strUnits(3) As String
        ' These statics keep their values between calls. intCurrentPosNo is the position last
        ' requested, so comparing it with the global shows that Sub8_MeasurementPosition has moved
        ' on. gstrtimehere stamps the last resend for the timeout.
        Static intCurrentPosNo As Integer
        Static gstrtimehere As Date

        Try

            '----------------------------------------------------------------------------------------------------
            ' Check the status of the timer and activate the counter function
            '----------------------------------------------------------------------------------------------------
            strUnits(1) = "A"
            strUnits(2) = "B"
            strUnits(3) = "C"

            ' The reader runs with the reply mode left by the previous call, before the pending
            ' checks below.
            Sub2_CheckEFMTimer()

            'send out the command to count
            If mflagEFMStart And PelsalixGlobal.gintCurrentMeasPositionNo > 0 Then
                ' A position not yet requested gets marked -1 and sent once. Example:
                ' Sub8_MeasurementPosition moves from 2 to 3, so 3 differs from the stored 2, the
                ' stored value becomes 3, and the request for 3 goes out.
                If gintCurrentMeasPositionNo <> intCurrentPosNo Then
                    intCurrentPosNo = gintCurrentMeasPositionNo
                    gclsCurrentMeasurement.EFMELFTotalValue(gintCurrentMeasPositionNo) = -1
                    mbyteCodeElfFlag = 1
                    Sub3_SendCodeElfCount(strUnits(1)) ' all command should be sent to ang1
                Else
                    ' A value of zero or more means the reply arrived. It is saved, then the user
                    ' is prompted for the next position, or, after the last one (position 5 of 5
                    ' gives 5 < 5 False), the flow stops with "Done!".
                    If gclsCurrentMeasurement.EFMELFTotalValue(gintCurrentMeasPositionNo) >= 0 Then
                        Sub7_SaveMeasurement()
                        If gintCurrentMeasPositionNo < gclsCurrentMeasurement.EFMPositionsCount Then
                            ' The position texts are read at index position + 1, so these arrays
                            ' need an entry up to EFMPositionsCount.
                            lblStatus_1.Text = "Angle " & gstrTCOEFMPosDegrees(gintCurrentMeasPositionNo + 1)
                            lblStatus_2.Text = "Distance " & gstrTCOEFMPosDistance(gintCurrentMeasPositionNo + 1) & " " & _
                                gstrTCOEFMPosBackground(gintCurrentMeasPositionNo + 1)
                            lblStatus_3.Text = "Click Continue"
                            btnContinue.Enabled = True
                        Else
                            mflagEFMStart = False
                            lblStatus_1.Text = vbNullString
                            lblStatus_2.Text = "Done!"
                            lblStatus_3.Text = vbNullString
                        End If
                    Else
                        ' -1 means there is no reply from unit
                        If gflagNAck Then
                            gclsCurrentMeasurement.EFMELFTotalValue(gintCurrentMeasPositionNo) = -1
                            gflagNAck = False
                            mbyteCodeElfFlag = 1
                            Sub3_SendCodeElfCount(strUnits(1))
                            gflagSerialSend = True ' allowing resending
                            gstrtimehere = Now
                        Else
                            ' Timeout of this flow: with a stamp of 10:00:00, a call at 10:00:06
                            ' gives 6 > 5 and resends; a call at 10:00:05 gives 5 and keeps
                            ' waiting.
                            If DateDiff(DateInterval.Second, gstrtimehere, Now) > 5 Then
                                gclsCurrentMeasurement.EFMELFTotalValue(gintCurrentMeasPositionNo) = -1
                                gflagNAck = False
                                Sub3_SendCodeElfCount(strUnits(1))
                                gflagSerialSend = True ' allowing resending
                                gstrtimehere = Now
                            End If
                        End If
                    End If
                End If
            ElseIf mflagMoveCompleted And PelsalixGlobal.gintCurrentMeasPositionNo > 0 Then
                ' gflagSerialSend means a request is outstanding. Without one, the request is sent
                ' and stamped at once. With one, the flow waits for a value of zero or more and
                ' then saves it once, clearing both the flag and mflagMoveCompleted so the branch
                ' ends.
                mbyteCodeElfFlag = 1
                If gflagSerialSend Then
                    If gclsCurrentMeasurement.EFMELFTotalValue(gintCurrentMeasPositionNo) >= 0 Then
                        mflagMoveCompleted = False
                        Sub7_SaveMeasurement()
                        gflagSerialSend = False
                        lblStatus_1.Text = vbNullString
                        lblStatus_2.Text = "Done!"
                        lblStatus_3.Text = vbNullString
                    Else
                        ' -1 means there is no reply from unit
                        If gflagNAck Then
                            gclsCurrentMeasurement.EFMELFTotalValue(gintCurrentMeasPositionNo) = -1
                            gflagNAck = False
                            Sub3_SendCodeElfCount(strUnits(1)) ' Angle 1
                            gflagSerialSend = True ' allowing resending
                            gstrtimehere = Now
                        Else
                            ' This flow resends after more than 3 seconds, sooner than the
                            ' step-by-step flow.
                            If DateDiff(DateInterval.Second, gstrtimehere, Now) > 3 Then
                                gclsCurrentMeasurement.EFMELFTotalValue(gintCurrentMeasPositionNo) = -1
                                gflagNAck = False
                                Sub3_SendCodeElfCount(strUnits(1)) ' Angle 1
                                gflagSerialSend = True ' allowing resending
                                gstrtimehere = Now
                            End If
                        End If
                    End If
                Else
                    ' First pass after a re-measure request: mark the position pending, send, and
                    ' start the timer.
                    gclsCurrentMeasurement.EFMELFTotalValue(gintCurrentMeasPositionNo) = -1
                    gflagNAck = False
                    Sub3_SendCodeElfCount(strUnits(1)) ' Angle 1
                    gflagSerialSend = True ' allowing resending
                    gstrtimehere = Now
                End If
            End If

        Catch ex As Exception
            ErrorLogWrite(calledfrm, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & calledfrm, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '*****EPCommTimer Modified  05-05-2010*******
    Private Sub EPCommTimer()
        Const calledfrm As String = "frmMeasurementTCOTest_EPCommTimer"
        Dim strUnits(3) As String

        Try
            strUnits(1) = "A"
            strUnits(2) = "B"
            strUnits(3) = "C"

            '----------------------------------------------------------------------------------------------------
            ' Check the status of the timer and activate the counter function
            '----------------------------------------------------------------------------------------------------
            Sub2_CheckEFMTimer()

            ' The reader above already ran with the old mode, so mode 0 takes effect on the next
            ' call; the beep sounds on each call while the position is 1.
            If mflagEFMCountStart And PelsalixGlobal.gintCurrentMeasPositionNo > 0 Then
                mbyteCodeElfFlag = 0
                If gintCurrentMeasPositionNo = 1 Then
                    Beep()
                End If
            End If

        Catch ex As Exception
            ErrorLogWrite(calledfrm, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & calledfrm, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnReport.Click
        ' Open TCO test report form
        gfrmMeasTCOTestReport = New frmMeasTCOTestReport
        gfrmMeasTCOTestReport.MdiParent = Me.MdiParent
        gfrmMeasTCOTestReport.Show()
        gfrmMeasTCOTestReport.Activate()
    End Sub

    Private Sub tbxComment_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_1.TextChanged
        ' This handler and the ones below only mark the report unsaved when their field changes.
        mflagReportSaved = False
    End Sub

    Private Sub tbxComment_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_2.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxComment_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_3.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxDescription_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxDescription.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxMeasObjectBrand_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectBrand.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxMeasObjectComment_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectComment.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxMeasObjectElData_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectElData.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxMeasObjectModel_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectModel.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxMeasObjectSerialNo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectSerialNo.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxMeasObjectType_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectType.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxOpConditions_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOpConditions_1.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxOpConditions_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOpConditions_2.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxOpConditions_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOpConditions_3.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxOperator_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOperator.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub MeasDateTimePicker_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MeasDateTimePicker.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxTestInstrument_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxTestInstrument_1.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub tbxTestInstrument_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxTestInstrument_2.TextChanged
        mflagReportSaved = False
    End Sub

    Private Sub dgridEFMResults_CellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridEFMResults.CellClick
        Const cstrCalledFrm As String = "frmMeasurementTCOTest_dgridEFMResults_CellClick"

        Try
            ' RowIndex is zero-based and positions are one-based. A header click gives RowIndex -1
            ' and so position 0, which later fails the "> 0" tests in EFMCommTimer.
            gintCurrentViewPositionNo = eventArgs.RowIndex + 1

        Catch ex As Exception
            ErrorLogWrite(cstrCalledFrm, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & cstrCalledFrm, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region " Methods"

    '------------------------------------------------------------------------------------------------------------
    'Purpose:
    '   To convert back into the logical position (1 - 90) into a grid position (1 - 90)
    'Date:
    '   25-September-2008
    Private Function Fun_ConvertPositionToGridPosition(ByVal Row As Integer, ByVal Column As Integer) As Integer
        'used to return the value
        Dim Remt As Integer
        ' Rows hold 19 positions. On screen position 1 the mapping is row-major, so row 2, column
        ' 3 gives 3 + 19 = 22.
        Dim PositionNo As Integer = 0

        'only for screen position 1 the program logic can be used

        If gUSB4761Config.ScreenPosition = 1 Then
            PositionNo = (Column) + 19 * (Row - 1)
        Else 'for the other screen positions
            ' On other screens columns 1 to 4 keep row-major order and columns 5 to 19 run
            ' mirrored.
            Remt = Row - 1
            If Column <= 4 Then
                PositionNo = (Column) + 19 * (Remt)
            Else
                ' Each case adds 24 - 2 * Column, so a cell lands on 24 - Column within its row:
                ' row 1, column 5 gives 19 and column 19 gives 5, and row 2, column 6 gives 6 + 19
                ' + 12 = 37. A column above 19 matches no case and returns 0.
                Select Case Column
                    Case 5
                        PositionNo = (Column) + 19 * (Remt) + 14
                    Case 6
                        PositionNo = (Column) + 19 * (Remt) + 12
                    Case 7
                        PositionNo = (Column) + 19 * (Remt) + 10
                    Case 8
                        PositionNo = (Column) + 19 * (Remt) + 8
                    Case 9
                        PositionNo = (Column) + 19 * (Remt) + 6
                    Case 10
                        PositionNo = (Column) + 19 * (Remt) + 4
                    Case 11
                        PositionNo = (Column) + 19 * (Remt) + 2
                    Case 12
                        PositionNo = (Column) + 19 * (Remt)
                    Case 13
                        PositionNo = (Column) + 19 * (Remt) - 2
                    Case 14
                        PositionNo = (Column) + 19 * (Remt) - 4
                    Case 15
                        PositionNo = (Column) + 19 * (Remt) - 6
                    Case 16
                        PositionNo = (Column) + 19 * (Remt) - 8
                    Case 17
                        PositionNo = (Column) + 19 * (Remt) - 10
                    Case 18
                        PositionNo = (Column) + 19 * (Remt) - 12
                    Case 19
                        PositionNo = (Column) + 19 * (Remt) - 14

                End Select
            End If
        End If
        Return PositionNo
    End Function

    '------------------------------------------------------------------------------------------------------------
    'Purpose:
    '   To convert back into the physical position (1 - 90) into a grid position (1 - 90)
    'Date:
    '   25-September-2008

    Private Function Fun_ConvertGridPosToSerialSendPos(ByVal GridPos As Integer) As Integer
        'the SendPos is a variable which returnes the converted value from the gridposition (counts from 1 - 90)
        Dim SendPos As Integer = 0

        ' The same mirror is applied to the first three rows of 19. Positions 1-4, 20-23 and 39-42
        ' pass through, as do zero and negatives.
        If GridPos <= 4 Or (GridPos > 19 And GridPos <= 23) Or (GridPos > 38 And GridPos <= 42) Then
            SendPos = GridPos
        Else
            ' Positions 5-19, 24-38 and 43-57 run mirrored within their row, for example 5 gives
            ' 19, 24 gives 38 and 57 gives 43. Any position above 57 matches no case and returns
            ' 0.
            Select Case GridPos
                Case 5, 24, 43
                    SendPos = GridPos + 14
                Case 6, 25, 44
                    SendPos = GridPos + 12
                Case 7, 26, 45
                    SendPos = GridPos + 10
                Case 8, 27, 46
                    SendPos = GridPos + 8
                Case 9, 28, 47
                    SendPos = GridPos + 6
                Case 10, 29, 48
                    SendPos = GridPos + 4
                Case 11, 30, 49
                    SendPos = GridPos + 2
                Case 12, 31, 50
                    SendPos = GridPos
                Case 13, 32, 51
                    SendPos = GridPos - 2
                Case 14, 33, 52
                    SendPos = GridPos - 4
                Case 15, 34, 53
                    SendPos = GridPos - 6
                Case 16, 35, 54
                    SendPos = GridPos - 8
                Case 17, 36, 55
                    SendPos = GridPos - 10
                Case 18, 37, 56
                    SendPos = GridPos - 12
                Case 19, 38, 57
                    SendPos = GridPos - 14
            End Select
        End If
        Return SendPos
    End Function

    Private Sub Sub7_Green_Button_Evaluation()
        Const cstrCalledFrm As String = "frmMeasurementTCOTest_Sub7_Green_Button_Evaluation"
        ' The statics carry counts across ticks.
        Static intNumberofMoves As Integer
        Static intTimerTicks As Integer
        Static flagBitDone As Boolean

        ' mflagGreenLightOn is True only while the tick has the green light on, so presses are
        ' ignored while the light is off.
        If gclsUSB4761Module.GreenButtonState And mflagGreenLightOn Then
            intNumberofMoves = intNumberofMoves + 1
            If intNumberofMoves >= 5 Then
                intNumberofMoves = 0
                mflagTrjectoryStop = True
            End If
        Else
            intTimerTicks = intTimerTicks + 1
            If intTimerTicks >= 5 Then
                intTimerTicks = 0
                mflagTrjectoryStop = False
                flagBitDone = False
            End If
        End If

        ' flagBitDone lets the action run once per latch. Example: with the button held for 8
        ' ticks, the action runs on tick 5. Later pressed ticks may set the latch again but do
        ' nothing until five unpressed ticks reset flagBitDone.
        If mflagTrjectoryStop And Not flagBitDone Then
            ' During a test the press advances the measurement position; outside a test it hands
            ' the move to the tick through mflagMoveToNextPosition.
            If mflagActiveTCOTest Then
                Sub8_MeasurementPosition() 'determine the end position
            Else
                mflagMoveToNextPosition = True
            End If
            flagBitDone = True
            mflagTrjectoryStop = False
        End If


    End Sub

    Private Sub Sub7_Red_Button_Evaluation()
        'counts for 5 consecutive events
        Const cstrCalledFrm As String = "frmMeasurementTCOTest_Sub7_Red_Button_Evaluation"
        ' Counting and re-arming work as for the green button, but presses are not gated by a
        ' lamp.
        Static intNumberofMoves As Integer
        Static intTimerTicks As Integer
        Static flagBitDone As Boolean

        If gclsUSB4761Module.RedButtonState Then
            intNumberofMoves = intNumberofMoves + 1
            If intNumberofMoves >= 5 Then
                intNumberofMoves = 0
                mflagRedButtonStop = True
            End If
        Else
            intTimerTicks = intTimerTicks + 1
            If intTimerTicks >= 5 Then
                intTimerTicks = 0
                mflagRedButtonStop = False
                flagBitDone = False
            End If
        End If

        If mflagRedButtonStop And Not flagBitDone Then
            ' During a test the press stops the motor and ends the test; outside a test it starts
            ' the homing run in the tick.
            If mflagActiveTCOTest Then  'stop the movement and set the status to "Idle"
                Dim result As Boolean
                result = gclsUSB4761Module.TurnTableMotor(False) 'stop the movement
                mflagActiveTCOTest = False
                lblStatus_1.Text = vbNullString
                lblStatus_2.Text = "Idle..."
                lblStatus_3.Text = vbNullString
            Else
                mflagTCORegulation = True
            End If
            flagBitDone = True
            mflagRedButtonStop = False
        End If
    End Sub

    Private Sub Sub8_MeasurementPosition()

        ' The mode flags are tested in order and the first True one decides. Continue stays
        ' disabled until EFMCommTimer re-enables it after a reply.
        btnContinue.Enabled = False

        If mflagEFMCountStart Then 'continue positions
            lblStatus_1.Text = vbNullString
            lblStatus_2.Text = "Waiting for logged data..."
            lblStatus_3.Text = vbNullString
            PelsalixGlobal.gintCurrentMeasPositionNo = PelsalixGlobal.gintCurrentMeasPositionNo + 1 'moving to corresponding positions

        ElseIf mflagMovingForwards Then
            PelsalixGlobal.gintCurrentMeasPositionNo = PelsalixGlobal.gintCurrentViewPositionNo
            ' The beep status entry at mintCurrentPosNo is zeroed here, and this method has no Try
            ' of its own, so the array must already hold that index.
            mintArBeepStatus(mintCurrentPosNo) = 0 'only at the machine possition begin of measurement are counters launched
            lblStatus_1.Text = vbNullString
            lblStatus_2.Text = "Measuring..."
            lblStatus_3.Text = vbNullString

        ElseIf mflagMoveCompleted Then
            'restarting the same point again
            PelsalixGlobal.gintCurrentMeasPositionNo = PelsalixGlobal.gintCurrentViewPositionNo
            ' Marking the position -1 makes EFMCommTimer's re-measure flow treat it as unanswered
            ' and request it again.
            gclsCurrentMeasurement.EFMELFTotalValue(gintCurrentMeasPositionNo) = -1
            lblStatus_1.Text = vbNullString
            lblStatus_2.Text = "Measuring..."
            lblStatus_3.Text = vbNullString

        ElseIf mflagEFMStart Then
            'EFM measurement positions follows only the measurement positions
            PelsalixGlobal.gintCurrentMeasPositionNo = PelsalixGlobal.gintCurrentMeasPositionNo + 1
        Else
            ' The test comes before the increment, so leaving positions 0 to 3 also starts a
            ' homing run.
            If PelsalixGlobal.gintCurrentMeasPositionNo <= 3 Then
                mflagTCORegulation = True
            End If
            PelsalixGlobal.gintCurrentMeasPositionNo = PelsalixGlobal.gintCurrentMeasPositionNo + 1
        End If
        ' Restores the status colour after the position changes.
        lblStatus_2.ForeColor = Color.Black
    End Sub

    '==================================================================
    'Purpose:
    '   Evaluates that the green button is pressed and then the turntable starts to move until the measurement position is reached.
    'Date:
    '   11-04-2011
    '==================================================================
    Private Sub tmrUSB_4761_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrUSB_4761.Tick
        Const cstrCalledFrm As String = "frmMeasurementTCOTest_tmrUSB_4761_Tick"
        Dim bResult As Boolean
        ' Each phase of flagFlashOn lasts this many ticks.
        Dim bflashtime As Integer = 25 '(adapt between 1-4 sec) (creates 0.5 - 2 sec of light)
        Static intFlashCount As Integer
        Static flagFlashOn As Boolean

        ' Nothing is read or driven until the I/O device reports it is initiated.
        If gclsUSB4761Module.DeviceInitiated Then
            ' Inputs are read first so the button and sensor states used below belong to this
            ' tick.
            gclsUSB4761Module.ReadInputs(0)
            'get the status of the buttons
            Sub7_Green_Button_Evaluation()
            Sub7_Red_Button_Evaluation()

            If mflagTCORegulation Then
                ' Homing ends only when both sensors are on; with either one off, the motor keeps
                ' running.
                If (gclsUSB4761Module.HomePositionState And gclsUSB4761Module.MeasPositionState) Then
                    'stop when the home position is reached
                    bResult = gclsUSB4761Module.TurnTableMotor(False)
                    mflagTCORegulation = False
                Else
                    'Home position is not reached
                    'until the home position is not reached the turntable still moves towards home
                    bResult = gclsUSB4761Module.TurnTableMotor(True)
                End If
            End If

            '----------------------------------------------------------------------------------------------------
            ' If measurement position has been reached, stop the motor (with debounce on the measurement position)
            ' The following havily integrated into a specific program flow, should be seperate if it should be used by other functions.
            '----------------------------------------------------------------------------------------------------

            'move to the next measurement position
            If mflagMoveToNextPosition Then
                ' The flag used here is last tick's, since it is updated below. The table must
                ' therefore be seen off the measurement sensor on one tick and on it on a later
                ' tick. A move that starts on a position does not stop at once: the first tick
                ' sees the flag False, so the motor keeps running until the table leaves and
                ' re-enters.
                If mflagOutOfMeasPosition And gclsUSB4761Module.MeasPositionState Then
                    'Stop the movement here
                    bResult = gclsUSB4761Module.TurnTableMotor(False)
                    mflagMoveToNextPosition = False
                    mintTurntablePosNo = mintTurntablePosNo + 1
                Else
                    'Continue the movement until reaching the position
                    bResult = gclsUSB4761Module.TurnTableMotor(True)
                End If
            End If

            ' This update must come after the move check so that the check sees the previous
            ' tick's state.
            If Not gclsUSB4761Module.MeasPositionState Then
                mflagOutOfMeasPosition = True
            Else
                mflagOutOfMeasPosition = False
            End If

            '----------------------------------------------------------------------------------------------------
            ' increment flash counter and delay max bflashtime counts.
            ' This flashes the lights with time determined by the input parameter bflashtime
            '----------------------------------------------------------------------------------------------------
            intFlashCount = intFlashCount + 1
            ' The flag toggles every 25 ticks, so with 25 it is on for 25 ticks and off for 25.
            If intFlashCount >= bflashtime Then
                intFlashCount = 0
                If flagFlashOn Then
                    flagFlashOn = False
                Else
                    flagFlashOn = True
                End If
            End If

            ' This runs after the increment above, so reaching home always leaves the counter at
            ' 1.
            If gclsUSB4761Module.HomePositionState And gclsUSB4761Module.MeasPositionState Then
                'reset the counter to 1 for new measurement
                mintTurntablePosNo = 1
            End If

            'Turning on lights on conditiones
            'if turntable active and continue button visible
            'if turntable not active and pos reached
            If Not mflagMovingForwards And (mflagActiveTCOTest And btnContinue.Enabled Or Not mflagActiveTCOTest And Not mflagOutOfMeasPosition) Then
                ' In VB And binds before Or. The lamp is on when the table is not moving forwards
                ' and either a test is active with Continue enabled, or no test is active and the
                ' table is on a measurement position. The next tick's green evaluation reads
                ' mflagGreenLightOn.
                bResult = gclsUSB4761Module.GreenLight(True)
                mflagGreenLightOn = True
            Else
                bResult = gclsUSB4761Module.GreenLight(False)
                mflagGreenLightOn = False
            End If

            'Turning on red light when the turntable is not in home and measurement position
            If Not gclsUSB4761Module.HomePositionState Or Not gclsUSB4761Module.MeasPositionState Then
                ' The red lamp stays on unless the home and measurement sensors are both on.
                bResult = gclsUSB4761Module.RedLight(True)
            Else
                bResult = gclsUSB4761Module.RedLight(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads what the EFM unit has sent (SerialCommunicationTimer). After an ELF count code
    ''' (mbyteCodeElfFlag 1) the reply holds position values; otherwise the unit prints EP values.
    ''' </summary>
    Private Sub Sub2_CheckEFMTimer()
        ' The mode has to be copied before the reader runs, because the reader uses
        ' bytSerialCommState to interpret what it receives.
        bytSerialCommState = mbyteCodeElfFlag
        SerialCommunicationTimer()
    End Sub

    ''' <summary>
    ''' Sends the ELF count code to EFM unit strUnit, framed SOH ... EOT as the unit frames its
    ''' replies; the unit measures and answers with the values of the position.
    ''' </summary>
    Private Sub Sub3_SendCodeElfCount(ByVal strUnit As String)
        ' For unit "A" this sends Chr(1) & "AELF" & Chr(4).
        SendSerial(Chr(1) & strUnit & "ELF" & Chr(4))
    End Sub

    ''' <summary>
    ''' Keeps the EFM reading of the current position: shows it and writes the CSV files.
    ''' </summary>
    Private Sub Sub7_SaveMeasurement()
        ' The grid is filled before the CSV files are written.
        FillEFMDataGrid()
        CSVWriteFiles()
    End Sub

#End Region


End Class
