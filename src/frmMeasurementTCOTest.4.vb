' Prints a one-page report of this measurement form and runs the serial link to the field
' instrument. SerialCommOpen configures and opens SerialPortEFM. SerialPortEFM_DataReceived
' appends the raw ASCII text to strSerialInputBuffer under objSerialBufferLock.
' SerialCommunicationTimer then takes one delimited frame, Ack or NAck off the front of that
' buffer and hands each frame to ReadEFM200Message. ReadEFM200Message parses the frame according
' to bytSerialCommState into gclsCurrentMeasurement or gintBatteryStatus. Clicks on result-grid
' cells set gintCurrentViewPositionNo and gintCurrentViewBandNo, which btnSingleMeas_Click uses to
' label the position being measured.
Imports IO = System.IO
Imports System
Imports System.IO.Ports

Partial Class frmMeasurementTCOTest
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cleared by ReadEFM200Message once a state-0 frame of EP readings has been parsed.
    ''' </summary>
    Dim flagStartEP As Boolean
    ''' <summary>
    ''' Set by btnSingleMeas_Click when a measurement is started from the EFM tab.
    ''' </summary>
    Dim flagStartEFM As Boolean
    ''' <summary>
    ''' Filled by SerialPortEFM_DataReceived; SerialCommunicationTimer removes a frame, Ack or
    ''' NAck once found and keeps the text after it.
    ''' </summary>
    Dim strSerialInputBuffer As String
    ''' <summary>
    ''' Shared by SerialPortEFM_DataReceived, which appends on the serial port's event thread, and
    ''' SerialCommunicationTimer, which cuts consumed text off the front. Every write to
    ''' strSerialInputBuffer goes through this lock, so an append cannot be lost between a read and
    ''' the reassignment.
    ''' </summary>
    Dim objSerialBufferLock As New Object
    ''' <summary>
    ''' Chooses how ReadEFM200Message parses a frame: 0 is EP readings, 1 is field values for the
    ''' current position, 2 is a single text value and 3 is battery status. Any other value parses
    ''' nothing but is still reported as success.
    ''' </summary>
    Dim bytSerialCommState As Byte
    Dim flagContinueSaving As Boolean 'for info when the user wants to continue saving the results
    ''' <summary>
    ''' Index into gintBatteryStatus that a state-3 frame writes.
    ''' </summary>
    Dim intCurrentBatteryPositionNo As Integer 'current reading of the battery status

    ''' <summary>
    ''' Draws the whole report at fixed coordinates, and e.HasMorePages keeps its default, so it
    ''' always comes out as a single page. Labels on the left are right-aligned (Far) in boxes
    ''' ending at x 150, so they meet the values that start at 150.
    ''' </summary>
    Private Sub PDocMeas_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PDocMeas.PrintPage
        Const strWhere As String = "frmMeasurementTCOTest_PDocMeas_PrintPage"
        Dim grfxPrint As Graphics
        Dim szfxData As SizeF
        Dim fontHeading1 As Font
        Dim fontHeading2 As Font
        Dim fontSmall As Font
        Dim strData As String
        Dim brushColor As SolidBrush
        Dim penColor As Pen
        Dim i, j As Integer

        grfxPrint = e.Graphics
        szfxData = New SizeF
        fontHeading1 = New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Pixel)
        fontHeading2 = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Pixel)
        fontSmall = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim strTime As String = ""
        Dim intHours As Integer
        Dim intHoursPart As Integer
        Dim intMinutesPart As Integer
        Dim intSecondsPart As Integer

        'define color
        brushColor = New SolidBrush(Color.Black)
        penColor = New Pen(Color.Blue, 2)

        Try
            'clear printing area
            grfxPrint.Clear(Color.White)

            ' The form title is centred in a box 1000 units wide that starts at x 100.
            printText(grfxPrint, Me.Text, fontHeading1, brushColor, 100, 80, 1000, StringAlignment.Center, 1)

            printText(grfxPrint, lblDescription.Text, fontSmall, brushColor, 50, 150, 100, StringAlignment.Far, 1)
            printText(grfxPrint, tbxDescription.Text, fontSmall, brushColor, 150, 150, 150, StringAlignment.Near, 1)
            printText(grfxPrint, lblApplicant.Text, fontSmall, brushColor, 50, 170, 100, StringAlignment.Far, 1)
            printText(grfxPrint, tbxApplicant.Text, fontSmall, brushColor, 150, 170, 150, StringAlignment.Near, 1)

            printText(grfxPrint, gbxMeasObject.Text, fontHeading2, brushColor, 50, 190, 300, StringAlignment.Near, 1)
            ' Frames the measurement-object block; its seven rows follow at 20-unit steps from y
            ' 220 to y 340, inside this 150-high rectangle.
            grfxPrint.DrawRectangle(Pens.Black, 50, 210, 300, 150)

            printText(grfxPrint, lblMeasObjectBrand.Text, fontSmall, brushColor, 50, 220, 100, StringAlignment.Far, 1)
            printText(grfxPrint, tbxMeasObjectBrand.Text, fontSmall, brushColor, 150, 220, 150, StringAlignment.Near, 1)
            printText(grfxPrint, lblMeasObjectType.Text, fontSmall, brushColor, 50, 240, 100, StringAlignment.Far, 1)
            printText(grfxPrint, tbxMeasObjectType.Text, fontSmall, brushColor, 150, 240, 150, StringAlignment.Near, 1)
            printText(grfxPrint, lblMeasObjectModel.Text, fontSmall, brushColor, 50, 260, 100, StringAlignment.Far, 1)
            printText(grfxPrint, tbxMeasObjectModel.Text, fontSmall, brushColor, 150, 260, 150, StringAlignment.Near, 1)
            printText(grfxPrint, lblMeasObjectScreenSize.Text, fontSmall, brushColor, 50, 280, 100, StringAlignment.Far, 1)
            printText(grfxPrint, tbxMeasObjectScreenSize.Text, fontSmall, brushColor, 150, 280, 150, StringAlignment.Near, 1)
            printText(grfxPrint, lblMeasObjectSerialNo.Text, fontSmall, brushColor, 50, 300, 100, StringAlignment.Far, 1)
            printText(grfxPrint, tbxMeasObjectSerialNo.Text, fontSmall, brushColor, 150, 300, 150, StringAlignment.Near, 1)
            printText(grfxPrint, lblMeasObjectElData.Text, fontSmall, brushColor, 50, 320, 100, StringAlignment.Far, 1)
            printText(grfxPrint, tbxMeasObjectElData.Text, fontSmall, brushColor, 150, 320, 150, StringAlignment.Near, 1)
            printText(grfxPrint, lblMeasObjectComment.Text, fontSmall, brushColor, 50, 340, 100, StringAlignment.Far, 1)
            printText(grfxPrint, tbxMeasObjectComment.Text, fontSmall, brushColor, 150, 340, 150, StringAlignment.Near, 1)

            printText(grfxPrint, lblOperator.Text, fontSmall, brushColor, 50, 370, 100, StringAlignment.Far, 1)
            printText(grfxPrint, tbxOperator.Text, fontSmall, brushColor, 150, 370, 150, StringAlignment.Near, 1)
            printText(grfxPrint, lblDate.Text, fontSmall, brushColor, 200, 370, 100, StringAlignment.Far, 1)
            printText(grfxPrint, MeasDateTimePicker.Text, fontSmall, brushColor, 300, 370, 150, StringAlignment.Near, 1)

            'measurement settings
            printText(grfxPrint, lblTestInstrument.Text, fontSmall, brushColor, 20, 390, 130, StringAlignment.Far, 1)
            ' Settings spanning several text boxes are printed one box per line, 15 units apart,
            ' under a single label.
            printText(grfxPrint, tbxTestInstrument_1.Text, fontSmall, brushColor, 150, 390, 280, StringAlignment.Near, 1)
            printText(grfxPrint, tbxTestInstrument_2.Text, fontSmall, brushColor, 150, 405, 280, StringAlignment.Near, 1)
            printText(grfxPrint, lblOpConditions.Text, fontSmall, brushColor, 20, 430, 130, StringAlignment.Far, 1)
            printText(grfxPrint, tbxOpConditions_1.Text, fontSmall, brushColor, 150, 430, 280, StringAlignment.Near, 1)
            printText(grfxPrint, tbxOpConditions_2.Text, fontSmall, brushColor, 150, 445, 280, StringAlignment.Near, 1)
            printText(grfxPrint, tbxOpConditions_3.Text, fontSmall, brushColor, 150, 460, 280, StringAlignment.Near, 1)
            printText(grfxPrint, lblComment.Text, fontSmall, brushColor, 20, 485, 130, StringAlignment.Far, 1)
            printText(grfxPrint, tbxComment_1.Text, fontSmall, brushColor, 150, 485, 280, StringAlignment.Near, 1)
            printText(grfxPrint, tbxComment_2.Text, fontSmall, brushColor, 150, 500, 280, StringAlignment.Near, 1)
            printText(grfxPrint, tbxComment_3.Text, fontSmall, brushColor, 150, 515, 280, StringAlignment.Near, 1)

            'print EP and EFM results
            'print heading
            printText(grfxPrint, "EP results", fontHeading2, brushColor, 50, 580, 100, StringAlignment.Near, 2)
            Dim xpos As Single = 50
            Dim ypos As Single = 600
            grfxPrint.DrawRectangle(Pens.Black, xpos, ypos, 300, 60)
            printText(grfxPrint, "EP Period:", fontSmall, brushColor, 20, 610, 130, StringAlignment.Far, 1)
            printText(grfxPrint, "EP Value:", fontSmall, brushColor, 20, 630, 130, StringAlignment.Far, 1)
            ' EPValue(EPValueCount) is the newest reading ReadEFM200Message stored. If its
            ' magnitude is under 0.5, fixed text is printed. Otherwise the period is count × 3
            ' seconds. Under 20 readings the value is printed as a fixed 0.5kV, and from 20
            ' readings on the real value is printed with two decimals. Example: 25 readings ending
            ' in 1.234 print "75 seconds" and "1.23 kV".
            If Math.Abs(gclsCurrentMeasurement.EPValue(gclsCurrentMeasurement.EPValueCount)) < 0.5 Then
                printText(grfxPrint, "<60 seconds", fontSmall, brushColor, 150, 610, 130, StringAlignment.Near, 1)
                printText(grfxPrint, "<0.5kV", fontSmall, brushColor, 150, 630, 130, StringAlignment.Near, 1)
            ElseIf gclsCurrentMeasurement.EPValueCount < 20 Then
                printText(grfxPrint, (gclsCurrentMeasurement.EPValueCount * 3).ToString & " seconds", fontSmall, brushColor, 150, 610, 130, StringAlignment.Near, 1)
                printText(grfxPrint, "0.5kV", fontSmall, brushColor, 150, 630, 130, StringAlignment.Near, 1)
            Else
                printText(grfxPrint, (gclsCurrentMeasurement.EPValueCount * 3).ToString & " seconds", fontSmall, brushColor, 150, 610, 130, StringAlignment.Near, 1)
                printText(grfxPrint, Format(gclsCurrentMeasurement.EPValue(gclsCurrentMeasurement.EPValueCount), "0.00") & " kV", fontSmall, brushColor, 150, 630, 130, StringAlignment.Near, 1)
            End If

            'print electric field mill results
            'print heading
            printText(grfxPrint, "MFM results", fontHeading2, brushColor, 400, 110, 100, StringAlignment.Near, 2)
            xpos = 400
            ypos = 130
            grfxPrint.DrawRectangle(Pens.Black, xpos, ypos, 650, 430)
            ' Column 0 is not printed. Column j starts at xpos + 5 + (j − 1) × 75, so column 3
            ' lands at x 555. Header boxes are two lines high so longer captions can wrap.
            For j = 1 To dgridMFMResults.Columns.Count - 1
                printText(grfxPrint, dgridMFMResults.Columns(j).HeaderText, fontSmall, brushColor, xpos + 5 + (j - 1) * 75, ypos + 5, 100, StringAlignment.Near, 2)
            Next j
            ' Data rows begin 40 units below the box top and step 20 units, so row index 10 prints
            ' at y 330.
            For i = 0 To dgridMFMResults.RowCount - 1
                For j = 1 To dgridMFMResults.Columns.Count - 1
                    printText(grfxPrint, dgridMFMResults.Rows(i).Cells(j).Value.ToString, fontSmall, brushColor, xpos + 5 + (j - 1) * 75, ypos + 40 + i * 20, 100, StringAlignment.Near, 1)
                Next j
            Next i

            printText(grfxPrint, "EFM results", fontHeading2, brushColor, 400, 580, 100, StringAlignment.Near, 2)
            xpos = 400
            ypos = 600
            grfxPrint.DrawRectangle(Pens.Black, xpos, ypos, 425, 180)
            ' Same column layout as the MFM grid, placed in the lower box that starts at y 600.
            For j = 1 To dgridEFMResults.Columns.Count - 1
                printText(grfxPrint, dgridEFMResults.Columns(j).HeaderText, fontSmall, brushColor, xpos + 5 + (j - 1) * 75, ypos + 5, 100, StringAlignment.Near, 2)
            Next j
            For i = 0 To dgridEFMResults.RowCount - 1
                For j = 1 To dgridEFMResults.Columns.Count - 1
                    printText(grfxPrint, dgridEFMResults.Rows(i).Cells(j).Value.ToString, fontSmall, brushColor, xpos + 5 + (j - 1) * 75, ypos + 40 + i * 20, 100, StringAlignment.Near, 1)
                Next j
            Next i

            grfxPrint.Dispose()
        Catch excPr As Exception
            Dim strTemp As String = strWhere
            ErrorLogWrite(strWhere, excPr.Source & ": " & excPr.GetType.ToString & "/" & excPr.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excPr.GetType.ToString & "/" & excPr.Message & "/" & strWhere, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The fonts and brushes created above are released here even when drawing threw.
            fontHeading1.Dispose()
            fontHeading2.Dispose()
            fontSmall.Dispose()
            brushColor.Dispose()
            penColor.Dispose()

        End Try

    End Sub
    ''' <summary>
    ''' Draws strPrint into a rectangle at (xPos, yPos) that is rectWidth wide and rectLines font
    ''' lines high, with the given horizontal alignment. DrawString wraps text to the width and cuts
    ''' off what does not fit the height. For example, rectLines 2 with the 12-pixel font allows two
    ''' wrapped lines.
    ''' </summary>
    Private Sub printText(ByRef grfxPrint As Graphics, ByVal strPrint As String, ByVal fontPrint As Font, ByVal brushPrint As SolidBrush, ByVal xPos As Single, ByVal yPos As Single, ByVal rectWidth As Single, ByVal alignment As StringAlignment, ByVal rectLines As Integer)
        Dim szfxData As SizeF
        Dim fxRectangle As RectangleF
        Dim stfFormat As StringFormat
        Dim strText As String

        szfxData = grfxPrint.MeasureString(strPrint, fontPrint)
        fxRectangle = New RectangleF(xPos, yPos, rectWidth, fontPrint.GetHeight(grfxPrint) * rectLines)
        stfFormat = New StringFormat
        stfFormat.Alignment = alignment
        strText = strPrint
        grfxPrint.DrawString(strText, fontPrint, brushPrint, fxRectangle, stfFormat)
        stfFormat.Dispose()
    End Sub

    ''' <summary>
    ''' On the EFM tab (index 1) this opens the port and shows the angle, distance and background of
    ''' the position chosen by a grid click. It resets the measurement position to 0 and arms
    ''' flagStartEFM with gflagSerialSend cleared. It then enables only Continue, which the user
    ''' must press next. On every tab the screen-position and turntable groups are disabled; tab 0
    ''' does nothing else.
    ''' </summary>
    Private Sub btnSingleMeas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSingleMeas.Click
        If tabGrids.SelectedIndex = 0 Then 'EP measurement

        ElseIf tabGrids.SelectedIndex = 1 Then
            'selected tab EFM
            SerialCommOpen()
            lblStatus_1.Text = "Angle " & gstrTCOEFMPosDegrees(gintCurrentViewPositionNo)
            lblStatus_2.Text = "Distance " & gstrTCOEFMPosDistance(gintCurrentViewPositionNo) _
                & " " & gstrTCOEFMPosBackground(gintCurrentViewPositionNo)
            lblStatus_3.Text = "Click Continue"
            gintCurrentMeasPositionNo = 0
            flagStartEFM = True
            gflagSerialSend = False
            btnSingleMeas.Enabled = False
            btnContinue.Enabled = True
            flagContinueSaving = False
        End If
        gbxScreenPosition.Enabled = False
        gbxTurnTableRotation.Enabled = False
    End Sub
    ''' <summary>
    ''' Consumes at most one item per call, in priority order: a complete frame, else an Ack, else a
    ''' NAck. Any remaining text waits for the next call, so this has to be called repeatedly while
    ''' the port is open.
    ''' </summary>
    Private Sub SerialCommunicationTimer()
        Const strWhere As String = "frmMeasurementTCOTest_SerialCommunicationTimer"
        Dim i As Integer
        Dim intCntrlA As Integer
        Dim intCntrlD As Integer
        Dim intReadingsAverage As Integer
        Dim intAveragingCount As Integer
        Dim strFrame As String

        intAveragingCount = 5
        Try
            If SerialPortEFM.IsOpen = True Then
                ' In Visual Basic, comparing a string with Nothing treats an empty string as
                ' equal, so an empty buffer is skipped as well as an unset one.
                If strSerialInputBuffer <> Nothing Then
                    If gflagCommLogging = True Then USBCommGlobal.CommLogWrite("Receive Serial: " & strSerialInputBuffer)
                    intCntrlA = InStr(strSerialInputBuffer, Chr(1))
                    intCntrlD = InStr(strSerialInputBuffer, Chr(4))
                    'allow the receive of signals
                    gflagAck = False
                    ' Both flags are cleared on every pass that finds buffered text, so a True
                    ' value lasts only until the next call that sees data.
                    gflagNAck = False
                    ' Example: a buffer of "x" + Chr(1) + "ABC" + Chr(4) + "rest" gives intCntrlA
                    ' 2 and intCntrlD 6. The frame becomes Mid(buffer, 3, 3) = "ABC" and the
                    ' buffer keeps "rest".
                    If intCntrlA > 0 And intCntrlD > 0 Then
                        'this is a real message
                        SyncLock objSerialBufferLock
                            strFrame = Mid(strSerialInputBuffer, intCntrlA + 1, intCntrlD - intCntrlA - 1)
                            ' Positions found before taking the lock stay valid, because
                            ' DataReceived only ever adds text at the end.
                            strSerialInputBuffer = Mid(strSerialInputBuffer, intCntrlD + 1)
                        End SyncLock
                        Call ReadEFM200Message(strFrame)
                    ElseIf InStr(strSerialInputBuffer, Chr(ACK)) > 0 Then
                        'this could be an Ack
                        gflagAck = True
                        ' Reached only when no complete frame is buffered. Everything up to and
                        ' including the first ACK character is discarded.
                        SyncLock objSerialBufferLock
                            strSerialInputBuffer = Mid(strSerialInputBuffer, InStr(strSerialInputBuffer, Chr(ACK)) + 1)
                        End SyncLock
                    ElseIf InStr(strSerialInputBuffer, Chr(NAK)) > 0 Then
                        'this could be a NAck
                        gflagNAck = True
                        SyncLock objSerialBufferLock
                            strSerialInputBuffer = Mid(strSerialInputBuffer, InStr(strSerialInputBuffer, Chr(NAK)) + 1)
                        End SyncLock
                    End If
                End If
            End If
        Catch excTimer As Exception
            Dim strTemp As String = strWhere
            ErrorLogWrite(strWhere, excTimer.Source & ": " & excTimer.GetType.ToString & "/" & excTimer.Message & " #")
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excTimer.GetType.ToString & "/" & excTimer.Message & "/" & strWhere, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the serial port's event thread. ReadExisting returns whatever characters are
    ''' waiting, which are simply appended under the lock; all parsing happens in
    ''' SerialCommunicationTimer.
    ''' </summary>
    Private Sub SerialPortEFM_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPortEFM.DataReceived
        Dim i As Integer
        Dim strData As String

        If SerialPortEFM.IsOpen = True Then
            strData = SerialPortEFM.ReadExisting
            SyncLock objSerialBufferLock
                strSerialInputBuffer = strSerialInputBuffer & strData
            End SyncLock
        End If
    End Sub
    ''' <summary>
    ''' Closes any open session first, then applies the settings and reopens the port. If opening
    ''' throws, for example because the port is missing or busy, the error is logged and shown and
    ''' the port stays closed.
    ''' </summary>
    Private Sub SerialCommOpen()
        Const strWhere As String = "frmMeasurementTCOTest_SerialCommOpen"
        Try

            'open serial port
            If SerialPortEFM.IsOpen Then
                SerialPortEFM.Close()
                SerialPortEFM.Dispose()
            End If

            ' An unset or empty device name leaves the port closed, and SerialCommunicationTimer
            ' then does nothing because IsOpen is False.
            If gstrSerialDevice = Nothing Then
            Else
                SerialPortEFM.PortName = gstrSerialDevice
                SerialPortEFM.BaudRate = gintSerialBaudRate
                SerialPortEFM.Parity = Parity.None
                SerialPortEFM.DataBits = 8
                SerialPortEFM.StopBits = StopBits.One
                SerialPortEFM.Handshake = Handshake.None
                SerialPortEFM.DtrEnable = False
                SerialPortEFM.RtsEnable = False
                ' A threshold of 1 raises DataReceived as soon as a single byte arrives.
                SerialPortEFM.ReceivedBytesThreshold = 1
                SerialPortEFM.Encoding = System.Text.Encoding.ASCII
                SerialPortEFM.Open()
            End If
        Catch excF As Exception
            Dim strTemp As String = strWhere
            ErrorLogWrite(strWhere, excF.Source & ": " & excF.GetType.ToString & "/" & excF.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excF.GetType.ToString & "/" & excF.Message & "/" & strWhere, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False only when parsing threw. Every case sets flagCommandOk as its last step, and
    ''' the line after the Select sets it again for any state, including unmatched ones. Errors here
    ''' are only logged, with no message box.
    ''' </summary>
    Private Function ReadEFM200Message(ByVal strData As String) As Boolean
        Const strWhere As String = "frmMeasurementTCOTest_ReadEFM200Message"
        Dim intCommand As Integer
        Dim intQuality As Integer
        Dim intBattery As Integer

        Dim i As Integer
        Dim intPos As Integer
        Dim intPosV As Integer
        Dim intPosFreq As Integer
        Dim intPosMixed As Integer
        Dim intPosNoise As Integer
        Dim intPosDist As Integer
        Dim intPosRange As Integer
        Dim intPosHour As Integer
        Dim x, y As Integer

        Dim strQuality As Integer
        Dim strBatteryVoltage As String
        Dim strBatteryType As String
        Dim flagCommandOk As Boolean
        flagCommandOk = False

        Try
            'note: the input string has been checked for control characters STX and ETX earlier

            Select Case bytSerialCommState
                Case 1 'get the current positions data
                    'extract ELF EFM Total value
                    intPos = InStr(strData, "V/m", CompareMethod.Binary)
                    ' Example frame: "12.5V/m 50.0Hz 3.1V/m" yields total 12.5, frequency 50.0 and
                    ' VLF 3.1. The "." is replaced by DecimalSeparator before assignment, so the
                    ' text converts under the local number format.
                    gclsCurrentMeasurement.EFMELFTotalValue(gintCurrentMeasPositionNo) = Mid(strData, 1, intPos - 1).Replace(".", DecimalSeparator)
                    strData = Trim(Mid(strData, intPos + 3))

                    'extract ELF EFM value by frequency
                    intPosFreq = InStr(strData, "Hz", CompareMethod.Binary)
                    intPosMixed = InStr(strData, "Mixed", CompareMethod.Binary)
                    intPosNoise = InStr(strData, "Noise", CompareMethod.Binary)
                    ' "Hz" is tested before "Mixed" and "Noise"; both of those store -1. If none
                    ' of the three is found, the frequency value keeps its old content and the
                    ' text is not advanced.
                    If intPosFreq > 0 Then
                        'is a valid result in Hz
                        gclsCurrentMeasurement.FreqEFMELFValue(gintCurrentMeasPositionNo) = Mid(strData, 1, intPosFreq - 1).Replace(".", DecimalSeparator)
                        strData = Trim(Mid(strData, intPosFreq + 2))
                    ElseIf intPosMixed > 0 Then
                        gclsCurrentMeasurement.FreqEFMELFValue(gintCurrentMeasPositionNo) = -1 'mixed indicator
                        ' Adding 5 skips past the five-letter marker word.
                        strData = Trim(Mid(strData, intPosMixed + 5))
                    ElseIf intPosNoise > 0 Then
                        gclsCurrentMeasurement.FreqEFMELFValue(gintCurrentMeasPositionNo) = -1 'noise indicator
                        strData = Trim(Mid(strData, intPosNoise + 5))
                    End If

                    'extract VLF EFM value
                    intPos = InStr(strData, "V/m", CompareMethod.Binary)
                    gclsCurrentMeasurement.EFMVLFTotalValue(gintCurrentMeasPositionNo) = Mid(strData, 1, intPos - 1).Replace(".", DecimalSeparator)
                    strData = Trim(Mid(strData, intPos + 3))

                    'extract VLF EFM value by frequency
                    If Len(strData) > 0 Then

                    End If

                    flagCommandOk = True

                Case 2 'read the current meteo conditions
                    strBatteryVoltage = strData
                    flagCommandOk = True

                Case 3 'read the current battery status
                    ' Example: "3 NiMH 7.2" stores status 3 and reads type NiMH. Mid(strData,
                    ' intPos) keeps the leading space, which Trim then drops.
                    intPos = InStr(strData, " ", CompareMethod.Binary)
                    gintBatteryStatus(intCurrentBatteryPositionNo) = Mid(strData, 1, intPos - 1)
                    strData = Trim(Mid(strData, intPos))
                    intPos = InStr(strData, " ", CompareMethod.Binary)
                    strBatteryType = Mid(strData, 1, intPos - 1)
                    strData = Trim(Mid(strData, intPos))
                    flagCommandOk = True

                Case 0 'read EP values
                    ' Resets slots 1 to 500 to -1 and the count to 0, so readings from an earlier
                    ' run cannot mix with the new ones.
                    For i = 1 To 500
                        gclsCurrentMeasurement.EPValue(i) = -1
                    Next i
                    gclsCurrentMeasurement.EPValueCount = 0
                    i = 0
                    'extract status panel
                    x = InStr(strData, "U in", CompareMethod.Binary)
                    y = InStr(strData, "Measurement time", CompareMethod.Binary)
                    strData = Trim(Mid(strData, x, y - x))
                    'first line also not needed
                    x = InStr(strData, vbCrLf, CompareMethod.Binary)
                    strData = Trim(Mid(strData, x + 2))
                    'do loop till strData is empty to get rid of control sign at end
                    Do
                        strData = Trim(strData)

                        ' A leading CR marks a CRLF line end, and both characters are skipped.
                        If Asc(Trim(strData)) = 13 Then
                            'control sign abort loop
                            strData = Trim(Mid(strData, 3))
                        Else
                            'how long is the value?
                            intPos = InStr(strData, " ", CompareMethod.Binary)
                            i = i + 1
                            ' Val reads the number at the front of the text, and the text then
                            ' advances to the next space, which Trim removes at the top of the
                            ' loop. The loop therefore needs a space after each value. Example:
                            ' "0.62 0.58 " CRLF "0.41 " CRLF stores 0.62, 0.58 and 0.41 with a
                            ' count of 3.
                            gclsCurrentMeasurement.EPValue(i) = Val(Trim(strData))
                            gclsCurrentMeasurement.EPValueCount = i
                            strData = Mid(strData, intPos)
                        End If

                    Loop While Len(strData) <> 0

                    ' After display, EP polling stops and the port is closed, so any further
                    ' exchange needs SerialCommOpen again.
                    ShowMeasurements()

                    'set flags to stop the serial comm
                    'stop asking for the next EP results
                    flagStartEP = False
                    lblStatus_1.Text = Nothing
                    lblStatus_2.Text = "Done!"
                    lblStatus_3.Text = Nothing
                    'close serial communication
                    If SerialPortEFM.IsOpen Then SerialPortEFM.Close()
                    flagCommandOk = True

            End Select
            flagCommandOk = True
        Catch excA As Exception
            Dim strTemp As String = strWhere
            ErrorLogWrite(strWhere, excA.Source & ": " & excA.GetType.ToString & "/" & excA.Message)
        End Try
        Return flagCommandOk
    End Function

    ''' <summary>
    ''' Shows the EP values ReadEFM200Message has just read.
    ''' </summary>
    Private Sub ShowMeasurements()
        UpdateEPDataGrid()
    End Sub

    Private Sub dgridMFMResults_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgridMFMResults.ColumnHeaderMouseClick
        ' A click on any header sorts by column 0 ascending, regardless of which header was
        ' clicked.
        dgridMFMResults.Sort(dgridMFMResults.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        dgridMFMResults.Refresh()
    End Sub

    Private Sub dgridMFMResults_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridMFMResults.CellClick
        Const strWhere As String = "frmMeasurementTCOTest_dgridMFMResults_CellClick"
        Try
            ' Both values start at 0, so clicks in column 0 or beyond column 7 leave no position
            ' or band selected.
            gintCurrentViewPositionNo = 0
            gintCurrentViewBandNo = 0

            'select full row if angle (position) was clicked
            If e.ColumnIndex = 1 AndAlso e.RowIndex >= 0 Then
                dgridMFMResults.Rows(e.RowIndex).Cells(2).Selected = True
                gintCurrentViewPositionNo = e.RowIndex + 1
            ElseIf e.ColumnIndex = 2 Or e.ColumnIndex = 3 Then
                gintCurrentViewPositionNo = e.RowIndex + 1
            ElseIf e.ColumnIndex = 4 Or e.ColumnIndex = 5 Then
                ' Each pair of columns covers a block of 19 positions: columns 2–3 start at 1,
                ' columns 4–5 at 20 and columns 6–7 at 39. Example: row index 2 in column 5 gives
                ' position 22 and band 2.
                gintCurrentViewPositionNo = e.RowIndex + 20
            ElseIf e.ColumnIndex = 6 Or e.ColumnIndex = 7 Then
                gintCurrentViewPositionNo = e.RowIndex + 39
            End If

            'retrieve band select
            If e.ColumnIndex = 2 Or e.ColumnIndex = 4 Or e.ColumnIndex = 6 Then
                ' Columns 2, 4 and 6 are band 1, and columns 3, 5 and 7 are band 2; column 1
                ' leaves the band at 0.
                gintCurrentViewBandNo = 1
            ElseIf e.ColumnIndex = 3 Or e.ColumnIndex = 5 Or e.ColumnIndex = 7 Then
                gintCurrentViewBandNo = 2
            End If

        Catch excClick As Exception
            Dim strTemp As String = strWhere
            ErrorLogWrite(strWhere, excClick.Source & ": " & excClick.GetType.ToString & "/" & excClick.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excClick.GetType.ToString & "/" & excClick.Message & "/" & strWhere, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
