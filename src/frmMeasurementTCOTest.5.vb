' Runs a timed measurement sequence over up to three USB meters and a turntable, and saves each
' new reading to two CSV files. TurnTableControlTimer walks the position number and waits for the
' turntable step (intPosition) to match it. It then calls MFMMultiCommTimer, whose per-meter state
' machine sends the start command, sends the fetch command once the meter answers, and waits until
' both RMSValue cells of that meter's row stop being -1. MFMCommTimer and MFMMultiSingleCommTimer
' run the same exchange for a single meter. All of them share the form's per-meter flag arrays,
' intCommStep (an index into the two command strings) and the -1 "no value" marker in
' gclsCurrentMeasurement.RMSValue.
Option Strict Off
Option Explicit On

Partial Friend Class frmMeasurementTCOTest
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"
    ''' <summary>
    ''' Per meter (1 to 3): True after a command has been sent and its reply or reading is awaited.
    ''' It is cleared when the reading is saved or when a wait runs past the timeout.
    ''' </summary>
    Dim blnNoReplyCheck() As Boolean
    Dim blnContinue As Boolean
    Dim blnMeasurementTimer As Boolean
    ''' <summary>
    ''' Per position: True once every meter has its reading. It is rebuilt on each pass of
    ''' TurnTableControlTimer from blnSystemClsCheck.
    ''' </summary>
    Dim blnPositionFinished() As Boolean
    ''' <summary>
    ''' The one meter that MFMCommTimer talks to. It is also the meter whose count it shows and
    ''' whose flags it uses.
    ''' </summary>
    Dim gintDevice_Completed As Integer
    ''' <summary>
    ''' Per meter: 0 means the exchange has not started. Otherwise it is the index into
    ''' strMeasurementCommand: 1 is ":SYST:START" and 2 is ":FETC:SPECT:COMP?". A value of 0 is
    ''' replaced by 1 before anything is sent in most paths.
    ''' </summary>
    Dim intCommStep() As Integer
    ''' <summary>
    ''' Per meter: read as "the meter answered the last command". When it is True and no reading has
    ''' arrived yet, the fetch command (step 2) is sent next.
    ''' </summary>
    Dim blnGetReply() As Boolean
    ''' <summary>
    ''' Per meter: together with blnNg, a True value makes the timers resend the command of the
    ''' current step.
    ''' </summary>
    Dim blnNoReply() As Boolean
    Dim blnNg() As Boolean
    ''' <summary>
    ''' Per meter: True once that meter's reading for the current position has been saved.
    ''' TurnTableControlTimer advances only when this is True for all meters.
    ''' </summary>
    Dim blnSystemClsCheck() As Boolean
    Dim blnTurnTableChangePosition As Boolean
    Dim blnTurnTableChangePosition2 As Boolean
    ''' <summary>
    ''' The turntable step compared against the position number. Positions 1 to 4 need step 1, and a
    ''' position n above 4 needs step n - 3.
    ''' </summary>
    Dim intPosition As Integer
    ''' <summary>
    ''' Exchanges with each meter (index = meter number 1 to 3), counted by USBCountISL.
    ''' </summary>
    Private mintUSBCount(3) As Integer

#End Region

#Region "Timers"

    Private Sub TurnTableControlTimer()
        Dim mlngGeneralCounter As Integer
        Dim intUSBCount As Integer
        ' Static: the last position that all meters finished. It survives between ticks and is set
        ' back to 0 when the run ends.
        Static intRealPosition As Integer
        ' Static: keeps the manual branch from requesting the screen move again on every tick
        ' while it waits at a finished position.
        Static blnNeedScreenBack As Boolean
        Dim strSubName As String = "frmMeasurementTCOTest_TurnTableControlTimer"

        intUSBCount = 3
        Dim strMeasurementCommand(2) As String

        Try
            ' The loops below run from 1 to gintDeviceCount, because all meter arrays are used
            ' 1-based.
            intUSBCount = gintDeviceCount
            strMeasurementCommand(1) = ":SYST:START"
            strMeasurementCommand(2) = ":FETC:SPECT:COMP?"

            ' Position 0 means idle. Nothing happens until Continue has set blnContinue and a
            ' position from 1 upward is current.
            If blnContinue And gintCurrentMeasPositionNo > 0 Then
                For mlngGeneralCounter = 1 To intUSBCount
                    USBCountDisplay(mlngGeneralCounter, gintCurrentMeasPositionNo)
                Next mlngGeneralCounter

                ' The current position differs from intRealPosition, so it still needs readings.
                ' Otherwise it is finished and the code below decides what comes next.
                If gintCurrentMeasPositionNo <> intRealPosition Then
                    blnNeedScreenBack = False

                    ' Positions 1 to 4 are all measured with the turntable at step 1. Anything
                    ' else first requests the move via blnTurnTableChangePosition.
                    If gintCurrentMeasPositionNo <= 4 Then  'Home Position
                        If intPosition = 1 Then
                            MFMMultiCommTimer()

                            ' Starts as True and is cleared by any meter without its reading, so
                            ' it is True only when all meters are done. Here the index is
                            ' intRealPosition + 1: for example, while position 1 is measured after
                            ' position 0, the flag is stored at index 1.
                            blnPositionFinished(intRealPosition + 1) = True
                            For mlngGeneralCounter = 1 To intUSBCount
                                If blnSystemClsCheck(mlngGeneralCounter) = False Then
                                    blnPositionFinished(intRealPosition + 1) = False
                                End If
                            Next mlngGeneralCounter
                            ' Once all meters are done, the position counts as finished. Every
                            ' step is zeroed so that MFMMultiCommTimer starts the next position
                            ' with a fresh start command.
                            If blnPositionFinished(intRealPosition + 1) Then
                                intRealPosition = gintCurrentMeasPositionNo
                                For mlngGeneralCounter = 1 To intUSBCount
                                    intCommStep(mlngGeneralCounter) = 0
                                Next mlngGeneralCounter
                            End If
                        Else
                            lblStatus_3.Text = "Setting turntable to Home Position"
                            blnTurnTableChangePosition = True
                        End If
                    Else    'Screen positions
                        ' With turntable method 2, a move is requested whenever the step does not
                        ' match. For example, position 7 needs intPosition = 4.
                        If gUSB4761Config.TurnTableMethod = 2 And intPosition <> gintCurrentMeasPositionNo - 3 Then
                            lblStatus_3.Text = "Setting turntable to Position"
                            blnTurnTableChangePosition2 = True
                        End If

                        ' Measuring happens only while the turntable step matches the position.
                        ' Until then, each tick just redisplays counts.
                        If intPosition = gintCurrentMeasPositionNo - 3 Then
                            MFMMultiCommTimer()

                            ' Unlike the home branch, this flag is indexed by intRealPosition
                            ' itself, which is the position finished before this one.
                            blnPositionFinished(intRealPosition) = True
                            For mlngGeneralCounter = 1 To intUSBCount
                                If blnSystemClsCheck(mlngGeneralCounter) = False Then
                                    blnPositionFinished(intRealPosition) = False
                                End If
                            Next mlngGeneralCounter
                            If blnPositionFinished(intRealPosition) Then
                                intRealPosition = gintCurrentMeasPositionNo
                                For mlngGeneralCounter = 1 To intUSBCount
                                    intCommStep(mlngGeneralCounter) = 0
                                Next mlngGeneralCounter
                            End If
                        End If
                    End If
                Else
                    ' Method 2 at or past position 4: after a finished position, the code moves on
                    ' by itself without waiting for Continue.
                    If gUSB4761Config.TurnTableMethod = 2 And gintCurrentMeasPositionNo >= 4 Then
                        If gUSB4761Config.ScreenPosition = 1 Then
                            ' The labels describe the next position (index + 1). When
                            ' ScreenPosition is not 1, the angle text comes from the reversed
                            ' index.
                            lblStatus_1.Text = "Angle " & gstrTCOPosDegrees(gintCurrentMeasPositionNo + 1)
                        Else
                            lblStatus_1.Text = "Angle " & gstrTCOPosDegrees(ReversePositionIndex(gintCurrentMeasPositionNo + 1))
                        End If
                        lblStatus_2.ForeColor = Color.Black
                        lblStatus_2.Text = "Distance " & gstrTCOPosDistance(gintCurrentMeasPositionNo + 1) & " " & gstrTCOPosBackground(gintCurrentMeasPositionNo + 1)
                        lblStatus_3.Text = vbNullString

                        ' For example, a finished position 4 becomes 5 and raises the move
                        ' request. A finished 19 becomes 20, which the end block below catches.
                        gintCurrentMeasPositionNo += 1
                        If gintCurrentMeasPositionNo >= 5 And gintCurrentMeasPositionNo <= 19 Then
                            blnTurnTableChangePosition2 = True
                        End If
                    Else
                        ' Manual mode: the move request is raised once for each finished position
                        ' from 4 to 18. blnNeedScreenBack is cleared again when a new position
                        ' starts.
                        If gintCurrentMeasPositionNo >= 4 And gintCurrentMeasPositionNo <= 18 And blnNeedScreenBack = False Then
                            blnTurnTableChangePosition2 = True
                            blnNeedScreenBack = True
                        End If

                        If gintCurrentMeasPositionNo < 19 Then
                            If gUSB4761Config.ScreenPosition = 1 Then
                                lblStatus_1.Text = "Angle " & gstrTCOPosDegrees(gintCurrentMeasPositionNo + 1)
                            Else
                                lblStatus_1.Text = "Angle " & gstrTCOPosDegrees(ReversePositionIndex(gintCurrentMeasPositionNo + 1))
                            End If
                            ' Red distance text marks a next position that is still one of the
                            ' home positions (the current one is below 4).
                            If gintCurrentMeasPositionNo < 4 Then   'rotate turntable to screen position
                                lblStatus_2.ForeColor = Color.Red
                            Else
                                lblStatus_2.ForeColor = Color.Black
                            End If
                            lblStatus_2.Text = "Distance " & gstrTCOPosDistance(gintCurrentMeasPositionNo + 1) & " " & gstrTCOPosBackground(gintCurrentMeasPositionNo + 1)
                            lblStatus_3.Text = "Click Continue"
                            ' The run waits here until Continue is clicked. The position number is
                            ' not changed in this branch.
                            btnContinue.Enabled = True
                        Else
                            ' A finished position 19 has no next position to show, so it is pushed
                            ' to 20 and the end block runs on this same tick.
                            gintCurrentMeasPositionNo += 1
                        End If
                    End If

                    ' End of the run: the position and intRealPosition go back to 0, Continue mode
                    ' is left, and a move request (blnTurnTableChangePosition) is raised.
                    If gintCurrentMeasPositionNo > 19 Then
                        lblStatus_1.Text = vbNullString

                        lblStatus_2.ForeColor = Color.Black
                        lblStatus_2.Text = "Done!"

                        lblStatus_3.Text = vbNullString

                        gintCurrentMeasPositionNo = 0
                        intRealPosition = gintCurrentMeasPositionNo

                        blnContinue = False

                        blnTurnTableChangePosition = True

                        ' Counts one exchange per meter at the end of the run. This changes only
                        ' the numbers shown in the status tooltip.
                        For mlngGeneralCounter = 1 To intUSBCount
                            USBCountISL(mlngGeneralCounter)
                        Next mlngGeneralCounter
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and shown, and the tick ends. The next tick continues from
            ' whatever state the flags were left in.
            ErrorLogWrite(strSubName, ex.Source & ": " & ex.GetType().ToString() & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType().ToString() & "/" & ex.Message & "/" & strSubName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub MFMMultiCommTimer()
        Dim mlngGeneralCounter As Integer
        Dim intUSBCount As Integer
        Dim mlngcounter2 As Integer
        Dim strSubName As String = "frmMeasurementTCOTest_MFMMultiCommTimer"

        intUSBCount = 3
        Dim strMeasurementCommand(2) As String
        ' Static, per meter: the time of the last command sent. A reading that has not arrived
        ' more than 3 seconds later triggers a resend.
        Static GotLastPosLimit(3) As DateTime
        ' Static: the position at which the steps were last reset. It is updated on the first
        ' meter whose reset condition holds, so later meters in the same pass reset only if their
        ' step is 0. TurnTableControlTimer zeroes every step when a position completes.
        Static CurrentMeasPosition As Integer

        Try
            intUSBCount = gintDeviceCount
            strMeasurementCommand(1) = ":SYST:START"
            strMeasurementCommand(2) = ":FETC:SPECT:COMP?"

            ' The status text is set on every call, including calls where all meters are already
            ' done.
            lblStatus_3.Text = "Measuring..."
            For mlngGeneralCounter = 1 To intUSBCount
                If intCommStep(mlngGeneralCounter) = 0 Or CurrentMeasPosition <> gintCurrentMeasPositionNo Then
                    CurrentMeasPosition = gintCurrentMeasPositionNo
                    intCommStep(mlngGeneralCounter) = 1
                    blnSystemClsCheck(mlngGeneralCounter) = False
                End If
                ' Each meter writes to its own RMSValue row, found from the meter number and the
                ' position, and the row depends on ScreenPosition.
                mlngcounter2 = USBDevisionSelection(mlngGeneralCounter, gintCurrentMeasPositionNo)
                USBCountDisplay(mlngGeneralCounter, mlngcounter2)     'counter display
                If blnNoReplyCheck(mlngGeneralCounter) Then
                    ' RMSValue cells are set to -1 before each request, so two non-negative values
                    ' mean a reading has arrived for this row.
                    If gclsCurrentMeasurement.RMSValue(mlngcounter2, 1) >= 0 And gclsCurrentMeasurement.RMSValue(mlngcounter2, 2) >= 0 Then   'measure time control
                        'save data
                        CSVWriteFiles()
                        blnNoReplyCheck(mlngGeneralCounter) = False
                        USBCountISL(mlngGeneralCounter)
                        blnSystemClsCheck(mlngGeneralCounter) = True
                    Else
                        ' The meter answered the start command, so the code switches to step 2 and
                        ' asks for the reading.
                        If blnGetReply(mlngGeneralCounter) Then
                            intCommStep(mlngGeneralCounter) = 2
                            ' Clears the row first, so a value left over from an earlier reading
                            ' cannot pass the check above.
                            gclsCurrentMeasurement.RMSValue(mlngcounter2, 1) = -1
                            gclsCurrentMeasurement.RMSValue(mlngcounter2, 2) = -1
                            USBCountISL(mlngGeneralCounter)
                            blnSystemClsCheck(mlngGeneralCounter) = False
                            ' The meter is opened before each send. If opening fails, the wait
                            ' flags stay as they are and a later tick takes the same path again.
                            If USBDeviceSendRead(mlngGeneralCounter, gstrUSBDeviceName(mlngGeneralCounter), 115000) Then
                                ' Frame: the STX character, the command, its checksum padded to
                                ' three digits by Format "000" (for example 7 becomes "007"), then
                                ' the ETX character.
                                USBSendData(mlngGeneralCounter, Chr(STX) & strMeasurementCommand(intCommStep(mlngGeneralCounter)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(mlngGeneralCounter))), "000") & Chr(ETX))
                                blnGetReply(mlngGeneralCounter) = False
                                blnNoReply(mlngGeneralCounter) = False
                                blnNoReplyCheck(mlngGeneralCounter) = True
                                GotLastPosLimit(mlngGeneralCounter) = Now
                            End If
                        Else
                            ' The meter gave no answer or a bad one, so the command of the current
                            ' step is resent without changing the step.
                            If blnNoReply(mlngGeneralCounter) Or blnNg(mlngGeneralCounter) Then
                                USBCountISL(mlngGeneralCounter)
                                If USBDeviceSendRead(mlngGeneralCounter, gstrUSBDeviceName(mlngGeneralCounter), 115000) Then
                                    USBSendData(mlngGeneralCounter, Chr(STX) & strMeasurementCommand(intCommStep(mlngGeneralCounter)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(mlngGeneralCounter))), "000") & Chr(ETX))
                                    blnGetReply(mlngGeneralCounter) = False
                                    blnNoReply(mlngGeneralCounter) = False
                                    blnNoReplyCheck(mlngGeneralCounter) = True
                                    GotLastPosLimit(mlngGeneralCounter) = Now
                                End If
                            ElseIf (DateDiff(DateInterval.Second, GotLastPosLimit(mlngGeneralCounter), Now) > 3) Then
                                ' Cleared before resending. If opening the meter fails, the next
                                ' tick treats the meter as not waiting and sends again from the
                                ' branch below.
                                blnNoReplyCheck(mlngGeneralCounter) = False
                                USBCountISL(mlngGeneralCounter)
                                If USBDeviceSendRead(mlngGeneralCounter, gstrUSBDeviceName(mlngGeneralCounter), 115000) Then
                                    USBSendData(mlngGeneralCounter, Chr(STX) & strMeasurementCommand(intCommStep(mlngGeneralCounter)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(mlngGeneralCounter))), "000") & Chr(ETX))
                                    blnGetReply(mlngGeneralCounter) = False
                                    blnNoReply(mlngGeneralCounter) = False
                                    blnNoReplyCheck(mlngGeneralCounter) = True
                                    GotLastPosLimit(mlngGeneralCounter) = Now
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Not waiting and no reading yet: this is the first send for this step. With
                    ' step 1 that is the start command.
                    If Not blnSystemClsCheck(mlngGeneralCounter) Then
                        gclsCurrentMeasurement.RMSValue(mlngcounter2, 1) = -1
                        gclsCurrentMeasurement.RMSValue(mlngcounter2, 2) = -1
                        USBCountISL(mlngGeneralCounter)
                        blnSystemClsCheck(mlngGeneralCounter) = False
                        If USBDeviceSendRead(mlngGeneralCounter, gstrUSBDeviceName(mlngGeneralCounter), 115000) Then
                            USBSendData(mlngGeneralCounter, Chr(STX) & strMeasurementCommand(intCommStep(mlngGeneralCounter)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(mlngGeneralCounter))), "000") & Chr(ETX))
                            blnGetReply(mlngGeneralCounter) = False
                            blnNoReply(mlngGeneralCounter) = False
                            blnNoReplyCheck(mlngGeneralCounter) = True
                            GotLastPosLimit(mlngGeneralCounter) = Now
                        End If
                    End If
                End If
            Next mlngGeneralCounter

        Catch ex As Exception
            ErrorLogWrite(strSubName, ex.Source & ": " & ex.GetType().ToString() & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType().ToString() & "/" & ex.Message & "/" & strSubName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub MFMMultiSingleCommTimer()
        ' A single timestamp is enough here, because this method talks to only one meter per call.
        Static GotLastPosLimit As DateTime

        Dim bytUSB_Counter_Reply_Not As Integer
        Dim mlngcounter2 As Integer
        Dim strSubName As String = "frmMeasurementTCOTest_MFMMultiSingleCommTimer"

        Dim strMeasurementCommand(2) As String

        Try
            strMeasurementCommand(1) = ":SYST:START"
            strMeasurementCommand(2) = ":FETC:SPECT:COMP?"

            If blnMeasurementTimer And gintCurrentMeasPositionNo > 0 Then
                ' The position measured is the one being viewed, and it replaces the current
                ' measurement position.
                gintCurrentMeasPositionNo = gintCurrentViewPositionNo
                ' Picks the meter by block of 19 positions. For example, position 25 uses meter 2.
                ' Position 45 uses meter 3 when ScreenPosition is 1 and meter 1 otherwise.
                If gintCurrentMeasPositionNo > 0 And gintCurrentMeasPositionNo <= 19 Then
                    If gUSB4761Config.ScreenPosition = 1 Then
                        bytUSB_Counter_Reply_Not = 1
                    Else
                        bytUSB_Counter_Reply_Not = 3
                    End If
                ElseIf gintCurrentMeasPositionNo > 19 And gintCurrentMeasPositionNo <= 38 Then
                    bytUSB_Counter_Reply_Not = 2
                ElseIf gintCurrentMeasPositionNo > 38 And gintCurrentMeasPositionNo <= 57 Then
                    If gUSB4761Config.ScreenPosition = 1 Then
                        bytUSB_Counter_Reply_Not = 3
                    Else
                        bytUSB_Counter_Reply_Not = 1
                    End If
                End If
                If intCommStep(bytUSB_Counter_Reply_Not) = 0 Then
                    intCommStep(bytUSB_Counter_Reply_Not) = 1
                End If
                ' Here the RMSValue row is the position number itself, without converting through
                ' USBDevisionSelection.
                mlngcounter2 = gintCurrentMeasPositionNo
                USBCountDisplay(bytUSB_Counter_Reply_Not, mlngcounter2)     'counter display
                If blnNoReplyCheck(bytUSB_Counter_Reply_Not) Then
                    If gclsCurrentMeasurement.RMSValue(mlngcounter2, 1) >= 0 And gclsCurrentMeasurement.RMSValue(mlngcounter2, 2) >= 0 Then   'measure time control
                        'save data
                        blnMeasurementTimer = False
                        CSVWriteFiles()
                        blnNoReplyCheck(bytUSB_Counter_Reply_Not) = False
                        ' Step 0 makes the next single measurement begin again at the start
                        ' command (it is raised to 1 above).
                        intCommStep(bytUSB_Counter_Reply_Not) = 0
                        USBCountISL(bytUSB_Counter_Reply_Not)
                        'end of save data

                        lblStatus_1.Text = vbNullString

                        lblStatus_2.Text = "Done!"

                        lblStatus_3.Text = vbNullString
                    Else
                        ' Same reply handling as the multi-meter timer: switch to the fetch
                        ' command and clear the row before asking.
                        If blnGetReply(bytUSB_Counter_Reply_Not) Then
                            intCommStep(bytUSB_Counter_Reply_Not) = 2
                            gclsCurrentMeasurement.RMSValue(mlngcounter2, 1) = -1
                            gclsCurrentMeasurement.RMSValue(mlngcounter2, 2) = -1
                            blnGetReply(bytUSB_Counter_Reply_Not) = False
                            blnNoReply(bytUSB_Counter_Reply_Not) = False
                            USBCountISL(bytUSB_Counter_Reply_Not)
                            If USBDeviceSendRead(bytUSB_Counter_Reply_Not, gstrUSBDeviceName(bytUSB_Counter_Reply_Not), 115000) Then
                                USBSendData(bytUSB_Counter_Reply_Not, Chr(STX) & strMeasurementCommand(intCommStep(bytUSB_Counter_Reply_Not)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(bytUSB_Counter_Reply_Not))), "000") & Chr(ETX))
                                blnNoReplyCheck(bytUSB_Counter_Reply_Not) = True
                                GotLastPosLimit = Now
                            End If
                        Else
                            If blnNoReply(bytUSB_Counter_Reply_Not) Or blnNg(bytUSB_Counter_Reply_Not) Then
                                blnGetReply(bytUSB_Counter_Reply_Not) = False
                                blnNoReply(bytUSB_Counter_Reply_Not) = False
                                USBCountISL(bytUSB_Counter_Reply_Not)
                                If USBDeviceSendRead(bytUSB_Counter_Reply_Not, gstrUSBDeviceName(bytUSB_Counter_Reply_Not), 115000) Then
                                    USBSendData(bytUSB_Counter_Reply_Not, Chr(STX) & strMeasurementCommand(intCommStep(bytUSB_Counter_Reply_Not)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(bytUSB_Counter_Reply_Not))), "000") & Chr(ETX))
                                    blnNoReplyCheck(bytUSB_Counter_Reply_Not) = True
                                    GotLastPosLimit = Now
                                End If
                            ElseIf (DateDiff(DateInterval.Second, GotLastPosLimit, Now) > 3) Then
                                blnNoReplyCheck(bytUSB_Counter_Reply_Not) = False
                                USBCountISL(bytUSB_Counter_Reply_Not)
                                If USBDeviceSendRead(bytUSB_Counter_Reply_Not, gstrUSBDeviceName(bytUSB_Counter_Reply_Not), 115000) Then
                                    USBSendData(bytUSB_Counter_Reply_Not, Chr(STX) & strMeasurementCommand(intCommStep(bytUSB_Counter_Reply_Not)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(bytUSB_Counter_Reply_Not))), "000") & Chr(ETX))
                                    blnGetReply(bytUSB_Counter_Reply_Not) = False
                                    blnNoReply(bytUSB_Counter_Reply_Not) = False
                                    blnNoReplyCheck(bytUSB_Counter_Reply_Not) = True
                                    GotLastPosLimit = Now
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Not waiting yet: the row is cleared and the command for the current step is
                    ' sent, which arms the wait and the timer.
                    gclsCurrentMeasurement.RMSValue(mlngcounter2, 1) = -1
                    gclsCurrentMeasurement.RMSValue(mlngcounter2, 2) = -1
                    blnGetReply(bytUSB_Counter_Reply_Not) = False
                    blnNoReply(bytUSB_Counter_Reply_Not) = False
                    USBCountISL(bytUSB_Counter_Reply_Not)
                    If USBDeviceSendRead(bytUSB_Counter_Reply_Not, gstrUSBDeviceName(bytUSB_Counter_Reply_Not), 115000) Then
                        USBSendData(bytUSB_Counter_Reply_Not, Chr(STX) & strMeasurementCommand(intCommStep(bytUSB_Counter_Reply_Not)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(bytUSB_Counter_Reply_Not))), "000") & Chr(ETX))
                        blnNoReplyCheck(bytUSB_Counter_Reply_Not) = True
                        GotLastPosLimit = Now
                    End If
                End If
            End If

        Catch ex As Exception
            ErrorLogWrite(strSubName, ex.Source & ": " & ex.GetType().ToString() & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType().ToString() & "/" & ex.Message & "/" & strSubName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sends ":SYST:START" to meters 1 to intnumber and clears each meter's row for the current
    ''' position to -1. It does not set blnNoReplyCheck, intCommStep or a send time, so the timers'
    ''' wait state is left as it was.
    ''' </summary>
    Private Sub USBDeviceSendStartComm(ByVal intnumber As Integer)
        Dim mlngGeneralCounter As Integer
        Dim intusb2number As Integer
        Dim strMeasurementCommand As String = ":SYST:START"

        For mlngGeneralCounter = 1 To intnumber
            blnGetReply(mlngGeneralCounter) = False
            blnNoReply(mlngGeneralCounter) = False
            intusb2number = USBDevisionSelection(mlngGeneralCounter, gintCurrentMeasPositionNo)

            gclsCurrentMeasurement.RMSValue(intusb2number, 1) = -1
            gclsCurrentMeasurement.RMSValue(intusb2number, 2) = -1
            USBCountISL(mlngGeneralCounter)
            If USBDeviceSendRead(mlngGeneralCounter, gstrUSBDeviceName(mlngGeneralCounter), 115000) Then
                USBSendData(mlngGeneralCounter, Chr(STX) & strMeasurementCommand & Format(USBCommGlobal.Checksum(strMeasurementCommand), "000") & Chr(ETX))
            End If
        Next mlngGeneralCounter
    End Sub

    ''' <summary>
    ''' One pass over meters 1 to intnumber that acts only on what has already happened. A meter
    ''' with a reading is marked done, an answer leads to the fetch command, and no answer or a bad
    ''' one leads to a resend. No wait flag or timeout is armed here.
    ''' </summary>
    Private Sub MFMMultiSingleCommStartTimer(ByVal intnumber As Integer)
        Dim mlngGeneralCounter As Integer
        Dim intusb2number As Integer
        Dim strMeasurementCommand(2) As String
        Static GotLastPosLimit(3) As DateTime

        strMeasurementCommand(1) = ":SYST:START"
        strMeasurementCommand(2) = ":FETC:SPECT:COMP?"

        For mlngGeneralCounter = 1 To intnumber
            blnSystemClsCheck(mlngGeneralCounter) = False
            intusb2number = USBDevisionSelection(mlngGeneralCounter, gintCurrentMeasPositionNo)

            ' A row that already holds both values counts as done, and no command is sent for that
            ' meter.
            If gclsCurrentMeasurement.RMSValue(intusb2number, 1) >= 0 And gclsCurrentMeasurement.RMSValue(intusb2number, 2) >= 0 Then   'measure time control
                blnSystemClsCheck(mlngGeneralCounter) = True
                USBCountISL(mlngGeneralCounter)
            ElseIf blnGetReply(mlngGeneralCounter) Then
                blnGetReply(mlngGeneralCounter) = False
                intCommStep(mlngGeneralCounter) = 2
                gclsCurrentMeasurement.RMSValue(intusb2number, 1) = -1
                gclsCurrentMeasurement.RMSValue(intusb2number, 2) = -1
                USBCountISL(mlngGeneralCounter)
                If USBDeviceSendRead(mlngGeneralCounter, gstrUSBDeviceName(mlngGeneralCounter), 115000) Then
                    USBSendData(mlngGeneralCounter, Chr(STX) & strMeasurementCommand(intCommStep(mlngGeneralCounter)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(mlngGeneralCounter))), "000") & Chr(ETX))
                End If
            ElseIf blnNoReply(mlngGeneralCounter) Or blnNg(mlngGeneralCounter) Then
                blnNoReply(mlngGeneralCounter) = False
                blnNg(mlngGeneralCounter) = False
                USBCountISL(mlngGeneralCounter)
                If USBDeviceSendRead(mlngGeneralCounter, gstrUSBDeviceName(mlngGeneralCounter), 115000) Then
                    USBSendData(mlngGeneralCounter, Chr(STX) & strMeasurementCommand(intCommStep(mlngGeneralCounter)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(mlngGeneralCounter))), "000") & Chr(ETX))
                End If
            End If
        Next mlngGeneralCounter

    End Sub

    ''' <summary>
    ''' Single-meter version for gintDevice_Completed. In Continue mode it measures one position per
    ''' click, with the row equal to the position number. Otherwise, in single-measurement mode, it
    ''' measures the current position once. The Continue branch has no timeout resend.
    ''' </summary>
    Private Sub MFMCommTimer()
        Static CurrentMeasPosition As Integer
        Static ltestSingle As DateTime

        Dim strSubName As String = "frmMeasurementTCOTest_MFMCommTimer"

        Dim strMeasurementCommand(2) As String

        Try
            strMeasurementCommand(1) = ":SYST:START"
            strMeasurementCommand(2) = ":FETC:SPECT:COMP?"

            USBCountDisplay(gintDevice_Completed, gintCurrentMeasPositionNo)
            If blnContinue And gintCurrentMeasPositionNo > 0 Then
                ' The first tick at a new position clears the row and always sends the start
                ' command (index 1). Later ticks at the same position go through the reply checks.
                If gintCurrentMeasPositionNo <> CurrentMeasPosition Then
                    CurrentMeasPosition = gintCurrentMeasPositionNo
                    intCommStep(gintDevice_Completed) = 1
                    gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 1) = -1
                    gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 2) = -1
                    USBCountISL(gintDevice_Completed)

                    lblStatus_3.Text = "Measuring..."

                    If USBDeviceSendRead(gintDevice_Completed, gstrUSBDeviceName(gintDevice_Completed), 115000) Then
                        USBSendData(gintDevice_Completed, Chr(STX) & strMeasurementCommand(1) & Format(USBCommGlobal.Checksum(strMeasurementCommand(1)), "000") & Chr(ETX))
                    End If
                Else
                    If gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 1) >= 0 And gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 2) >= 0 Then   'measure time control
                        'save data
                        USBCountISL(gintDevice_Completed)
                        CSVWriteFiles()
                        ' The step goes back to 1, ready for the next position's start command.
                        intCommStep(gintDevice_Completed) = 1
                        'end of save data

                        If gintCurrentMeasPositionNo < gclsCurrentMeasurement.PositionsCount Then
                            ' More positions remain: the labels describe the next one, including
                            ' its position text, and the code waits for Continue.
                            lblStatus_1.Text = "Angle " & gstrTCOPosDegrees(gintCurrentMeasPositionNo + 1) & "  " & gstrTCOPosition(gintCurrentMeasPositionNo + 1)
                            lblStatus_2.Text = "Distance " & gstrTCOPosDistance(gintCurrentMeasPositionNo + 1) & " " & gstrTCOPosBackground(gintCurrentMeasPositionNo + 1)
                            lblStatus_3.Text = "Click Continue"
                            btnContinue.Enabled = True
                        Else
                            ' The last position (PositionsCount) is saved, so Continue mode ends.
                            blnContinue = False
                            lblStatus_1.Text = vbNullString
                            lblStatus_2.Text = "Done!"
                            lblStatus_3.Text = vbNullString
                        End If
                    Else
                        If blnGetReply(gintDevice_Completed) Then
                            blnGetReply(gintDevice_Completed) = False
                            intCommStep(gintDevice_Completed) = 2
                            gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 1) = -1
                            gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 2) = -1
                            USBCountISL(gintDevice_Completed)
                            If USBDeviceSendRead(gintDevice_Completed, gstrUSBDeviceName(gintDevice_Completed), 115000) Then
                                USBSendData(gintDevice_Completed, Chr(STX) & strMeasurementCommand(intCommStep(gintDevice_Completed)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(gintDevice_Completed))), "000") & Chr(ETX))
                            End If
                        Else
                            If blnNoReply(gintDevice_Completed) Or blnNg(gintDevice_Completed) Then
                                blnNoReply(gintDevice_Completed) = False
                                blnNg(gintDevice_Completed) = False
                                USBCountISL(gintDevice_Completed)
                                If USBDeviceSendRead(gintDevice_Completed, gstrUSBDeviceName(gintDevice_Completed), 115000) Then
                                    USBSendData(gintDevice_Completed, Chr(STX) & strMeasurementCommand(intCommStep(gintDevice_Completed)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(gintDevice_Completed))), "000") & Chr(ETX))
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                ' Single measurement on the same meter, driven by blnNoReplyCheck like
                ' MFMMultiSingleCommTimer, but with no timeout resend.
                If blnMeasurementTimer And gintCurrentMeasPositionNo > 0 Then
                    If intCommStep(gintDevice_Completed) = 0 Then
                        intCommStep(gintDevice_Completed) = 1
                    End If

                    If blnNoReplyCheck(gintDevice_Completed) Then
                        If gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 1) >= 0 And gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 2) >= 0 Then   'measure time control
                            ' Stops single-measurement mode as soon as the reading is there,
                            ' before the files are written.
                            blnMeasurementTimer = False
                            'save data
                            CSVWriteFiles()
                            'end of save data
                            blnNoReplyCheck(gintDevice_Completed) = False
                            USBCountISL(gintDevice_Completed)

                            lblStatus_1.Text = vbNullString

                            lblStatus_2.Text = "Done!"

                            lblStatus_3.Text = vbNullString
                        Else
                            If blnGetReply(gintDevice_Completed) Then
                                blnGetReply(gintDevice_Completed) = False
                                intCommStep(gintDevice_Completed) = 2
                                gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 1) = -1
                                gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 2) = -1
                                USBCountISL(gintDevice_Completed)
                                If USBDeviceSendRead(gintDevice_Completed, gstrUSBDeviceName(gintDevice_Completed), 115000) Then
                                    USBSendData(gintDevice_Completed, Chr(STX) & strMeasurementCommand(intCommStep(gintDevice_Completed)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(gintDevice_Completed))), "000") & Chr(ETX))
                                End If
                            Else
                                ' Only the no-answer flag is cleared here. The command of the
                                ' current step is resent and the wait is armed again.
                                If blnNoReply(gintDevice_Completed) Or blnNg(gintDevice_Completed) Then
                                    blnNoReply(gintDevice_Completed) = False
                                    USBCountISL(gintDevice_Completed)
                                    If USBDeviceSendRead(gintDevice_Completed, gstrUSBDeviceName(gintDevice_Completed), 115000) Then
                                        USBSendData(gintDevice_Completed, Chr(STX) & strMeasurementCommand(intCommStep(gintDevice_Completed)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(gintDevice_Completed))), "000") & Chr(ETX))
                                        blnNoReplyCheck(gintDevice_Completed) = True
                                        ltestSingle = Now
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Not waiting yet: the row is cleared and the command for the current step
                        ' is sent, which sets the wait flag.
                        gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 1) = -1
                        gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 2) = -1
                        blnNoReply(gintDevice_Completed) = False
                        USBCountISL(gintDevice_Completed)
                        If USBDeviceSendRead(gintDevice_Completed, gstrUSBDeviceName(gintDevice_Completed), 115000) Then
                            USBSendData(gintDevice_Completed, Chr(STX) & strMeasurementCommand(intCommStep(gintDevice_Completed)) & Format(USBCommGlobal.Checksum(strMeasurementCommand(intCommStep(gintDevice_Completed))), "000") & Chr(ETX))
                            blnNoReplyCheck(gintDevice_Completed) = True
                            ltestSingle = Now
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLogWrite(strSubName, ex.Source & ": " & ex.GetType().ToString() & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType().ToString() & "/" & ex.Message & "/" & strSubName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens meter intUSBNo for a command and its reply (OpenUSBDevice) and gives SendUSB its handle.
    ''' </summary>
    Private Function USBDeviceSendRead(ByVal intUSBNo As Integer, ByVal strSerialNumber As String, ByVal intBaudRate As Integer) As Boolean
        ' The result reports whether OpenUSBDevice succeeded. Every send in this form is sent only
        ' when this is True.
        USBDeviceSendRead = OpenUSBDevice(intUSBNo, strSerialNumber, intBaudRate)
        ' The handle is copied whether or not the open succeeded.
        openOK(intUSBNo) = gintUSBHandle(intUSBNo)
    End Function

    Private Sub USBSendData(ByVal intUSBNo As Integer, ByVal strData As String)
        SendUSB(intUSBNo, strData)
    End Sub

    ''' <summary>
    ''' Counts one exchange with meter intUSBNo (a command sent or a reading saved).
    ''' </summary>
    Private Sub USBCountISL(ByVal intUSBNo As Integer)
        ' mintUSBCount has indices 0 to 3. The meter loops use 1 to 3, but MFMMultiSingleCommTimer
        ' keeps its meter number 0 when the view position is outside 1 to 57.
        mintUSBCount(intUSBNo) = mintUSBCount(intUSBNo) + 1
    End Sub

    ''' <summary>
    ''' Shows the count of meter intUSBNo at position intPositionNo as the tip of the status line.
    ''' </summary>
    Private Sub USBCountDisplay(ByVal intUSBNo As Integer, ByVal intPositionNo As Integer)
        ' The count is shown as the tooltip of lblStatus_3, so it is updated without changing the
        ' visible status text.
        ToolTip1.SetToolTip(lblStatus_3, "USB " & intUSBNo.ToString & ", position " & intPositionNo.ToString & ": " & mintUSBCount(intUSBNo).ToString)
    End Sub

    ''' <summary>
    ''' The RMSValue row that meter intUSBNo measures at turntable position intPositionNo (1 to 19):
    ''' meters 1, 2 and 3 measure the -300mm, Center and +300mm rows. Upside down, meters 1 and 3
    ''' change rows and Fun_ConvertPositionToGridPosition reverses the angles.
    ''' </summary>
    Private Function USBDevisionSelection(ByVal intUSBNo As Integer, ByVal intPositionNo As Integer) As Integer
        If gUSB4761Config.ScreenPosition = 1 Then
            Return Fun_ConvertPositionToGridPosition(intUSBNo, intPositionNo)
        Else
            ' 4 - intUSBNo swaps meters 1 and 3 and keeps meter 2. For example, meter 1 on an
            ' upside-down screen is looked up as meter 3.
            Return Fun_ConvertPositionToGridPosition(4 - intUSBNo, intPositionNo)
        End If
    End Function

    ''' <summary>
    ''' The position whose angle an upside down screen shows at position intPositionNo: in each row
    ''' of 19 the first four stay and the rest run backwards, so 22,5° and 337,5° change places.
    ''' </summary>
    Private Function ReversePositionIndex(ByVal intPositionNo As Integer) As Integer
        ' Only delegates. The reversal itself is done by Fun_ConvertGridPosToSerialSendPos.
        Return Fun_ConvertGridPosToSerialSendPos(intPositionNo)
    End Function

    ''' <summary>
    ''' Writes the readings so far to TCO&lt;IDNo&gt;_MFM.csv and TCO&lt;IDNo&gt;_EFM.csv in the stored
    ''' measurements path, one line per position: number, position texts, then B1 and B2 (nT) or
    ''' ELF, its frequency and VLF (V/m, Hz); -1.0 marks no value.
    ''' </summary>
    Private Sub CSVWriteFiles()
        Dim objStreamWriter As IO.StreamWriter = Nothing
        Dim intPosNo As Integer
        Dim strFileName As String

        Const PROC_NAME As String = "frmMeasurementTCOTest_CSVWriteFiles"

        Try
            ' Both files share the base name built from the storage path and the measurement ID.
            ' Only the _MFM and _EFM suffix differs.
            strFileName = gstructConfig.MeasStoragePath & "\TCO" & gclsCurrentMeasurement.IDNo.ToString
            ' False means overwrite, so every call replaces the file with the full table instead
            ' of appending.
            objStreamWriter = New IO.StreamWriter(strFileName & "_MFM.csv", False)
            For intPosNo = 1 To gclsCurrentMeasurement.PositionsCount
                ' Fields are separated by semicolons. RMS values are formatted "0.0", so an
                ' unmeasured -1 becomes "-1.0" and 12.34 becomes "12.3".
                objStreamWriter.WriteLine(intPosNo.ToString & ";" & gstrTCOPosition(intPosNo) & ";" & gstrTCOPosDegrees(intPosNo) & ";" & _
                    gstrTCOPosDistance(intPosNo) & ";" & gstrTCOPosBackground(intPosNo) & ";" & _
                    Format(gclsCurrentMeasurement.RMSValue(intPosNo, 1), "0.0") & ";" & Format(gclsCurrentMeasurement.RMSValue(intPosNo, 2), "0.0"))
            Next intPosNo
            objStreamWriter.Close()

            objStreamWriter = New IO.StreamWriter(strFileName & "_EFM.csv", False)
            ' The second file uses its own position count and its own position texts.
            For intPosNo = 1 To gclsCurrentMeasurement.EFMPositionsCount
                objStreamWriter.WriteLine(intPosNo.ToString & ";" & gstrTCOEFMPosDegrees(intPosNo) & ";" & gstrTCOEFMPosDistance(intPosNo) & ";" & _
                    gstrTCOEFMPosBackground(intPosNo) & ";" & Format(gclsCurrentMeasurement.EFMELFTotalValue(intPosNo), "0.0") & ";" & _
                    Format(gclsCurrentMeasurement.FreqEFMELFValue(intPosNo), "0.0") & ";" & Format(gclsCurrentMeasurement.EFMVLFTotalValue(intPosNo), "0.0"))
            Next intPosNo
            objStreamWriter.Close()

        Catch ex As Exception
            ' Errors here are only logged. No message box is shown, so a timer that saves a
            ' reading keeps running.
            ErrorLogWrite(PROC_NAME, ex.Source & ": " & ex.GetType().ToString() & "/" & ex.Message)
        Finally
            ' Close on an already closed writer does nothing. This line matters only when an
            ' exception left a writer open.
            If Not objStreamWriter Is Nothing Then objStreamWriter.Close()
        End Try
    End Sub

#End Region

End Class
