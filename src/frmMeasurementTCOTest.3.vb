' Handles the measurement form's result grids, its USB link to the meters, its start and continue
' buttons and its printout. USBCommunicationTimer polls one FTDI D2XX handle per module number and
' appends the bytes it reads to gstrReceiveBuffer. A complete STX…ETX frame with a matching
' checksum goes to ReadMFM2000Message, which stores two bands into gclsCurrentMeasurement. The
' Update*DataGrid methods copy gclsCurrentMeasurement values into the MFM, EFM and EP grids.
' GetConfigStatus starts a sequence for the selected tab, and Continue then steps it through
' Sub8_MeasurementPosition. OpenUSBDevice must succeed for a module before the timer reads from
' it, because a zero handle is skipped.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.threading
Imports TeeChart
Imports System.io.StreamReader

Partial Friend Class frmMeasurementTCOTest
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds received bytes across timer ticks until a full frame or a control byte is found. There
    ''' is one string for all module numbers, and it is set to Nothing after each frame is handled,
    ''' after a control byte, after a timeout or after an exception.
    ''' </summary>
    Private gstrReceiveBuffer As String
    ''' <summary>
    ''' Holds D2XX handles for module numbers 0 to 3. A value of 0 means no device is open, and
    ''' every USB routine here tests or sets that value.
    ''' </summary>
    Private gintUSBHandle(3) As Integer
    ''' <summary>
    ''' Each flag is indexed by module number. USBCommunicationTimer clears all three of these flags
    ''' whenever bytes arrive, then sets one if ACK, NAK or CAN is found outside a complete frame.
    ''' </summary>
    Private gflagUSBConfirmMsg() As Boolean
    Private gflagUSBERRMsg() As Boolean
    Private gflagUSBCANMsg() As Boolean

    ''' <summary>
    ''' USBCommunicationTimer sets this to False when no reply bytes have arrived 5 seconds after
    ''' gdateUSBSend.
    ''' </summary>
    Private gflagUSBDeviceOpen() As Boolean
    ''' <summary>
    ''' GetConfigStatus sets this to False each time Start is pressed.
    ''' </summary>
    Private gflagWaitForPrinterResponse As Boolean
    ''' <summary>
    ''' GetConfigStatus sets one of these three flags according to the tab that is selected when
    ''' Start is pressed: tab 0 for auto, tab 1 for single, tab 2 for EP.
    ''' </summary>
    Private gflagStartAuto As Boolean
    Private gflagStartSingleMeas As Boolean
    Private gflagStartEPMeas As Boolean

    ''' <summary>
    ''' Fills columns 2 to 4 of the EFM grid for positions 1 to 7, one grid row per position. Rows 0
    ''' to 3 get ELF total and frequency. Every row gets the VLF total.
    ''' </summary>
    Private Sub UpdateEFMDataGrid()
        Dim intPos_idx As Integer
        Dim intParam_idx As Integer

        Const PROC_NAME As String = "frmMeasurementTCOTest_UpdateEFMDataGrid"

        Try
            ' The parameter index maps to column index + 1. For example, parameter 2 (ELF
            ' frequency) at position 3 goes to Rows(2).Cells(3).
            For intParam_idx = 1 To 3
                For intPos_idx = 1 To 7
                    If intParam_idx = 1 Then
                        If intPos_idx < 5 Then
                            ' A negative stored value is shown as "*", so a reading below zero
                            ' never appears as a number.
                            If gclsCurrentMeasurement.EFMELFTotalValue(intPos_idx) < 0 Then
                                dgridEFMResults.Rows(intPos_idx - 1).Cells(intParam_idx + 1).Value = "*"
                            Else
                                ' Format "0.0" rounds to one decimal, for example 12.34 becomes
                                ' "12.3".
                                dgridEFMResults.Rows(intPos_idx - 1).Cells(intParam_idx + 1).Value = Format(gclsCurrentMeasurement.EFMELFTotalValue(intPos_idx), "0.0")
                            End If
                        Else
                            ' Positions 5 to 7 have no ELF reading in this layout and show "-".
                            dgridEFMResults.Rows(intPos_idx - 1).Cells(intParam_idx + 1).Value = "-"
                        End If
                    ElseIf intParam_idx = 2 Then
                        If intPos_idx < 5 Then
                            If gclsCurrentMeasurement.FreqEFMELFValue(intPos_idx) < 0 Then
                                dgridEFMResults.Rows(intPos_idx - 1).Cells(intParam_idx + 1).Value = "*"
                            Else
                                dgridEFMResults.Rows(intPos_idx - 1).Cells(intParam_idx + 1).Value = Format(gclsCurrentMeasurement.FreqEFMELFValue(intPos_idx), "0.0")
                            End If
                        Else
                            dgridEFMResults.Rows(intPos_idx - 1).Cells(intParam_idx + 1).Value = "-"
                        End If
                    ElseIf intParam_idx = 3 Then
                        ' The VLF column has no position limit, so all seven rows get a value or
                        ' "*".
                        If gclsCurrentMeasurement.EFMVLFTotalValue(intPos_idx) < 0 Then
                            dgridEFMResults.Rows(intPos_idx - 1).Cells(intParam_idx + 1).Value = "*"
                        Else
                            dgridEFMResults.Rows(intPos_idx - 1).Cells(intParam_idx + 1).Value = Format(gclsCurrentMeasurement.EFMVLFTotalValue(intPos_idx), "0.0")
                        End If
                    End If
                Next
            Next intParam_idx
            ' The grid is re-sorted on column 0 after the values are written; this reorders rows
            ' whose cells were written by row index.
            dgridEFMResults.Sort(dgridEFMResults.Columns.Item(0), ListSortDirection.Ascending)
            dgridEFMResults.Refresh()
        Catch Excep As Exception
            ErrorLogWrite(PROC_NAME, Excep.Source & ": " & Excep.GetType.ToString & "/" & Excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & Excep.GetType.ToString & "/" & Excep.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Has the same layout as UpdateEFMDataGrid, except ELF values are placed at positions 1 and 5
    ''' to 7 while positions 2 to 4 show "-". Values are written with ToString, without rounding.
    ''' Errors are logged under the same PROC_NAME as UpdateEFMDataGrid.
    ''' </summary>
    Private Sub UpdateEFMDataGridEx()
        Dim i As Integer
        Dim j As Integer

        Const PROC_NAME As String = "frmMeasurementTCOTest_UpdateEFMDataGrid"

        Try
            For i = 1 To 3
                For j = 1 To 7
                    If i = 1 Then
                        ' Or does not short-circuit, but both tests are plain comparisons, so the
                        ' result is unchanged. For j = 3 the cell becomes "-", and for j = 6 it
                        ' gets the value.
                        If j = 1 Or j >= 5 Then
                            If gclsCurrentMeasurement.EFMELFTotalValue(j) < 0 Then
                                dgridEFMResults.Rows(j - 1).Cells(i + 1).Value = "*"
                            Else
                                ' ToString keeps full precision, for example 12.345 stays "12.345"
                                ' rather than becoming "12.3".
                                dgridEFMResults.Rows(j - 1).Cells(i + 1).Value = gclsCurrentMeasurement.EFMELFTotalValue(j).ToString
                            End If
                        Else
                            dgridEFMResults.Rows(j - 1).Cells(i + 1).Value = "-"
                        End If
                    ElseIf i = 2 Then
                        If j = 1 Or j >= 5 Then
                            If gclsCurrentMeasurement.FreqEFMELFValue(j) < 0 Then
                                dgridEFMResults.Rows(j - 1).Cells(i + 1).Value = "*"
                            Else
                                dgridEFMResults.Rows(j - 1).Cells(i + 1).Value = gclsCurrentMeasurement.FreqEFMELFValue(j).ToString
                            End If
                        Else
                            dgridEFMResults.Rows(j - 1).Cells(i + 1).Value = "-"
                        End If
                    ElseIf i = 3 Then
                        If gclsCurrentMeasurement.EFMVLFTotalValue(j) < 0 Then
                            dgridEFMResults.Rows(j - 1).Cells(i + 1).Value = "*"
                        Else
                            dgridEFMResults.Rows(j - 1).Cells(i + 1).Value = gclsCurrentMeasurement.EFMVLFTotalValue(j).ToString
                        End If
                    End If
                Next
            Next i
            dgridEFMResults.Sort(dgridEFMResults.Columns.Item(0), ListSortDirection.Ascending)
            dgridEFMResults.Refresh()
        Catch Excep As Exception
            ErrorLogWrite(PROC_NAME, Excep.Source & ": " & Excep.GetType.ToString & "/" & Excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & Excep.GetType.ToString & "/" & Excep.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the EP grid from scratch with one row per EP value: a padded position number, a
    ''' value i*3 formatted "000", and the EP value with two decimals.
    ''' </summary>
    Private Sub UpdateEPDataGrid()
        Dim i As Integer
        Dim j As Integer
        Dim strPos_no As String
        Dim intLen As Integer

        Const PROC_NAME As String = "frmMeasurementTCOTest_UpdateEPDataGrid"


        Try
            ' Removes rows one at a time from the front until the grid is empty, so old rows never
            ' remain alongside new ones.
            Do While (dgridEPResults.Rows.Count > 0)
                dgridEPResults.Rows.RemoveAt(0)
            Loop
            ' When EPValueCount is 0 the loop does not run, and the grid stays empty.
            For i = 1 To gclsCurrentMeasurement.EPValueCount
                ' The position text is right-aligned in the first four of five spaces, so a text
                ' sort keeps numeric order. For i = 7, intLen = 1 and Mid$ writes at 4, giving "
                ' 7 ". For i = 12 it writes at 3, giving "  12 ".
                strPos_no = Space$(5)
                intLen = Len(i.ToString)
                ' From i = 10000 upward, intLen = 5 and the start becomes 0. Mid$ throws for that
                ' start, and the Catch below handles it.
                Mid$(strPos_no, 5 - intLen) = i.ToString
                ' The second column is i*3 padded to three digits, for example i = 4 gives "012".
                ' The EP value uses "0.00", for example 1.5 gives "1.50".
                dgridEPResults.Rows.Add(strPos_no, Format(i * 3, "000"), Format(gclsCurrentMeasurement.EPValue(i), "0.00"))
            Next i
            dgridEPResults.Sort(dgridEPResults.Columns.Item(0), ListSortDirection.Ascending)
            dgridEPResults.Refresh()
        Catch Excep As Exception
            ErrorLogWrite(PROC_NAME, Excep.Source & ": " & Excep.GetType.ToString & "/" & Excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & Excep.GetType.ToString & "/" & Excep.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Fills MFM grid columns 2 to 7 from RMSValue(row, band) for grid positions 1 to 19. Column
    ''' pairs 2/3, 4/5 and 6/7 read rows offset by 0, 19 and 38 respectively, with band 1 in the
    ''' even column and band 2 in the odd column.
    ''' </summary>
    Private Sub UpdateMFMDataGrid()
        Dim intPos_idx As Integer
        Dim intParam_idx As Integer

        Const PROC_NAME As String = "frmMeasurementTCOTest_UpdateMFMDataGrid"

        Try
            ' Parameter 1 matches no branch in either inner loop, so column 1 is never written
            ' here.
            For intParam_idx = 1 To 7
                ' Positions 1 and 2 fill only the band 1 columns (2, 4, 6). Their band 2 cells in
                ' columns 3, 5 and 7 keep whatever they held before.
                For intPos_idx = 1 To 2
                    If intParam_idx = 2 Then
                        If gclsCurrentMeasurement.RMSValue(intPos_idx, 1) < 0 Then
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = "*"
                        Else
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = Format(gclsCurrentMeasurement.RMSValue(intPos_idx, 1), "0.0")
                        End If
                    ElseIf intParam_idx = 4 Then
                        ' The offset of 19 selects the second block of RMSValue rows. For example,
                        ' position 2 in column 4 reads RMSValue(21, 1).
                        If gclsCurrentMeasurement.RMSValue(intPos_idx + 19, 1) < 0 Then
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = "*"
                        Else
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = Format(gclsCurrentMeasurement.RMSValue(intPos_idx + 19, 1), "0.0")
                        End If
                    ElseIf intParam_idx = 6 Then
                        If gclsCurrentMeasurement.RMSValue(intPos_idx + 38, 1) < 0 Then
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = "*"
                        Else
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = Format(gclsCurrentMeasurement.RMSValue(intPos_idx + 38, 1), "0.0")
                        End If
                    End If
                Next intPos_idx
                ' Positions 3 to 19 fill all six columns. For example, grid row 4 (position 5) in
                ' column 7 shows RMSValue(43, 2).
                For intPos_idx = 3 To 19
                    If intParam_idx = 2 Then
                        If gclsCurrentMeasurement.RMSValue(intPos_idx, 1) < 0 Then
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = "*"
                        Else
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = Format(gclsCurrentMeasurement.RMSValue(intPos_idx, 1), "0.0")
                        End If
                    ElseIf intParam_idx = 3 Then
                        If gclsCurrentMeasurement.RMSValue(intPos_idx, 2) < 0 Then
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = "*"
                        Else
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = Format(gclsCurrentMeasurement.RMSValue(intPos_idx, 2), "0.0")
                        End If
                    ElseIf intParam_idx = 4 Then
                        If gclsCurrentMeasurement.RMSValue(intPos_idx + 19, 1) < 0 Then
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = "*"
                        Else
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = Format(gclsCurrentMeasurement.RMSValue(intPos_idx + 19, 1), "0.0")
                        End If
                    ElseIf intParam_idx = 5 Then
                        If gclsCurrentMeasurement.RMSValue(intPos_idx + 19, 2) < 0 Then
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = "*"
                        Else
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = Format(gclsCurrentMeasurement.RMSValue(intPos_idx + 19, 2), "0.0")
                        End If
                    ElseIf intParam_idx = 6 Then
                        If gclsCurrentMeasurement.RMSValue(intPos_idx + 38, 1) < 0 Then
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = "*"
                        Else
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = Format(gclsCurrentMeasurement.RMSValue(intPos_idx + 38, 1), "0.0")
                        End If
                    ElseIf intParam_idx = 7 Then
                        If gclsCurrentMeasurement.RMSValue(intPos_idx + 38, 2) < 0 Then
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = "*"
                        Else
                            dgridMFMResults.Rows(intPos_idx - 1).Cells(intParam_idx).Value = Format(gclsCurrentMeasurement.RMSValue(intPos_idx + 38, 2), "0.0")
                        End If
                    End If
                Next intPos_idx
            Next intParam_idx
            ' Sorting on column 0 happens after every cell has been written by row index.
            dgridMFMResults.Sort(dgridMFMResults.Columns.Item(0), ListSortDirection.Ascending)
            dgridMFMResults.Refresh()
        Catch Excep As Exception
            ErrorLogWrite(PROC_NAME, Excep.Source & ": " & Excep.GetType.ToString & "/" & Excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & Excep.GetType.ToString & "/" & Excep.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Call Me.btnContinueClick()
    End Sub
    ''' <summary>
    ''' Continue does during a sequence what the green turntable button does: Sub8_MeasurementPosition
    ''' moves on to the next position. After Single Meas on the EFM tab it measures the selected
    ''' position once instead; on the MFM tab it lets the MFM timers measure.
    ''' </summary>
    Private Sub btnContinueClick()
        ' If the flagStartEFM flag is set when Continue is pressed, it and the EFM start and count
        ' flags are cleared, and the move is marked completed, before Sub8_MeasurementPosition
        ' runs.
        If flagStartEFM Then
            flagStartEFM = False
            mflagEFMStart = False
            mflagEFMCountStart = False
            mflagMoveCompleted = True
        End If
        ' blnContinue is set only while tab 0 is shown. On the other tabs,
        ' Sub8_MeasurementPosition runs without it.
        If tabGrids.SelectedIndex = 0 Then blnContinue = True
        Sub8_MeasurementPosition()
    End Sub
    Private Sub btnSpectrum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpectrum.Click
        ' A new spectrum window is created and shown on each click, but only while tab 0 is
        ' selected. On other tabs the click does nothing.
        If tabGrids.SelectedIndex = 0 Then
            gfrmSpectrumGraph = New frmSpectrumGraph
            gfrmSpectrumGraph.Show()
            gfrmSpectrumGraph.Activate()
        End If
    End Sub
    Private Sub frmMeasurementTCOTest_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps fixed margins as the form resizes. The tab control is 510 px narrower and 110 px
        ' shorter than the form, and each grid is a further 20 px narrower and 40 px shorter than
        ' the tab control.
        tabGrids.Width = Me.Width - 510
        tabGrids.Height = Me.Height - 110
        dgridMFMResults.Width = Me.Width - 530
        dgridMFMResults.Height = Me.Height - 150
        dgridEFMResults.Width = Me.Width - 530
        dgridEFMResults.Height = Me.Height - 150
        dgridEPResults.Width = Me.Width - 530
        dgridEPResults.Height = Me.Height - 150

    End Sub
    Private Sub CloseUSBDevice(ByVal intUSBNo As Integer)
        '***************************************************************************************
        'Description: Closes the selected USB device.                                           *
        'Parameters:  intUSBNo - index of USB device to close.                                  *
        'Returns:     None.                                                                     *
        '***************************************************************************************
        Const PROC_NAME As String = "frmMeasurementTCOTest_CloseUSBDevice"

        Try

            FT_Status = FT_Close(gintUSBHandle(intUSBNo))
            ' When FT_Close fails, the routine returns with the handle unchanged.
            ' USBCommunicationTimer still sets the handle to 0 itself after calling this.
            If FT_Status <> 0 Then
                Exit Sub
            End If

            gintUSBHandle(intUSBNo) = 0 'Invalid handle

        Catch Excep As Exception
            MessageBox.Show(Excep.Source & ": " & Excep.Message)
            ErrorLogWrite(PROC_NAME, Excep.Source & ": " & Excep.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Runs one poll for module intModuleNo. It reads whatever is queued, appends it to
    ''' gstrReceiveBuffer, and then either hands off a checked frame or records ACK, NAK or CAN in
    ''' the per-module flags. intCurrentMeas is passed through to ReadMFM2000Message as the position
    ''' row to fill.
    ''' </summary>
    Private Sub USBCommunicationTimer(ByVal intModuleNo As Integer, ByVal intCurrentMeas As Integer)

        Dim btVal As Byte
        Dim lngBytesReturned As Integer
        Dim dataReceived As String = Nothing
        Dim ETX_pos As Integer
        Dim STX_pos As Integer
        Dim intCount As Integer

        Const PROC_NAME As String = "frmMeasurementTCOTest_USBCommunicationTimer"
        ' intCount marks how far the poll got, from 0 to 5, and the Catch adds it to the log line
        ' as " #n".
        intCount = 0
        Try

            ' A handle of 0 means the module is not open, so the poll does nothing.
            If gintUSBHandle(intModuleNo) <> 0 Then
                intCount = 1
                '-- now getting number of characters in RxBuffer
                FT_Status = FT_GetQueueStatus(gintUSBHandle(intModuleNo), FT_RxQ_Bytes)
                intCount = 2
                If FT_Status = 0 Then
                    intCount = 3
                    If FT_RxQ_Bytes > 0 Then
                        Dim strText As String
                        ' The string is sized one character beyond the queued byte count. Left
                        ' below keeps only the bytes returned.
                        strText = Space(FT_RxQ_Bytes + 1)

                        ' FT_Read_String is asked for exactly the queued count, and
                        ' lngBytesReturned tells how many bytes it actually delivered.
                        FT_Status = FT_Read_String(gintUSBHandle(intModuleNo), strText, FT_RxQ_Bytes, lngBytesReturned)
                        intCount = 4
                        If FT_Status = 0 Then
                            intCount = 5

                            'Format and store the received string.
                            gstrReceiveBuffer = gstrReceiveBuffer & Microsoft.VisualBasic.Left(strText, lngBytesReturned)

                            ' The log records all of strText, including its padding beyond the
                            ' bytes returned.
                            If gflagCommLogging = True Then
                                USBCommGlobal.CommLogWrite("Receive USB " & intModuleNo.ToString & ": " & strText)
                            End If

                            ' With no STX present, STX_pos is 0 and the ETX search starts at 1.
                            ' The test below then fails because STX_pos is not greater than 0.
                            STX_pos = InStr(gstrReceiveBuffer, Chr(STX), CompareMethod.Binary)
                            ETX_pos = InStr(STX_pos + 1, gstrReceiveBuffer, Chr(ETX), CompareMethod.Binary)

                            ' The three flags are cleared on every read that returns data, so a
                            ' flag is only true for the poll in which its byte arrived.
                            gflagUSBConfirmMsg(intModuleNo) = False
                            gflagUSBERRMsg(intModuleNo) = False
                            gflagUSBCANMsg(intModuleNo) = False

                            ' A frame is complete only when an ETX follows an STX. Otherwise the
                            ' bytes stay in the buffer for the next tick, unless a control byte
                            ' clears it.
                            If STX_pos > 0 And ETX_pos > STX_pos Then

                                ' The three characters just before ETX are the decimal checksum.
                                ' With STX at 1 and ETX at 10 they are characters 7 to 9. Text
                                ' that is not a number from 0 to 255 throws, and the Catch clears
                                ' the buffer.
                                btVal = CType(Mid(gstrReceiveBuffer, ETX_pos - 3, 3), Byte)

                                ' Keeps only the payload between STX and the checksum. In the same
                                ' example that is start 2, length 10-1-4 = 5, which is characters
                                ' 2 to 6.
                                gstrReceiveBuffer = Mid(gstrReceiveBuffer, STX_pos + 1, ETX_pos - STX_pos - 4)

                                ' Checksum is computed over the payload alone and compared with
                                ' the byte parsed from the frame.
                                If Checksum(gstrReceiveBuffer) = btVal Then

                                    ReadMFM2000Message(intModuleNo, intCurrentMeas, gstrReceiveBuffer)

                                Else
                                    MessageBox.Show("Checksum Error!  " & Checksum(gstrReceiveBuffer).ToString & " >< " & btVal.ToString)
                                End If
                                ' Anything received after ETX is discarded along with the frame.
                                gstrReceiveBuffer = Nothing
                            Else
                                ' The checks run in the order ACK, then NAK, then CAN. If a buffer
                                ' contains more than one of these bytes, only the first match sets
                                ' a flag.
                                If (InStr(gstrReceiveBuffer, Chr(ACK), CompareMethod.Binary) > 0) Then
                                    gflagUSBConfirmMsg(intModuleNo) = True
                                    gstrReceiveBuffer = Nothing
                                ElseIf InStr(gstrReceiveBuffer, Chr(NAK), CompareMethod.Binary) > 0 Then
                                    gflagUSBERRMsg(intModuleNo) = True
                                    gstrReceiveBuffer = Nothing
                                ElseIf InStr(gstrReceiveBuffer, Chr(CAN), CompareMethod.Binary) > 0 Then
                                    gflagUSBCANMsg(intModuleNo) = True
                                    gstrReceiveBuffer = Nothing
                                End If
                            End If


                        Else
                            ' On a read or queue failure the module is closed and its handle set
                            ' to 0, so later polls skip it until it is reopened.
                            ErrorLogWrite(PROC_NAME, "FT_Read_String error " & FT_Status.ToString)
                            CloseUSBDevice(intModuleNo)
                            gintUSBHandle(intModuleNo) = 0 'Invalid handle
                        End If
                    Else
                        ' When the queue is empty and at least 5 second boundaries have passed
                        ' since gdateUSBSend, the partial buffer is dropped and the module is
                        ' flagged as not open.
                        If DateDiff(DateInterval.Second, gdateUSBSend, Now()) >= 5 Then
                            gstrReceiveBuffer = Nothing
                            gflagUSBDeviceOpen(intModuleNo) = False
                        End If
                    End If
                Else
                    ErrorLogWrite(PROC_NAME, "FT_GetQueueStatus error " & FT_Status.ToString)
                    CloseUSBDevice(intModuleNo)
                    gintUSBHandle(intModuleNo) = 0 'Invalid handle
                End If
            End If
        Catch Excep As Exception
            ' Clearing the buffer here keeps a malformed frame from failing again on every tick.
            gstrReceiveBuffer = Nothing
            ErrorLogWrite(PROC_NAME, Excep.Source & ": " & Excep.GetType.ToString & "/" & Excep.Message & " #" & intCount.ToString)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & Excep.GetType.ToString & "/" & Excep.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Reads a checked frame payload from meter intModuleNo. A :FETC:SPECT:COMP= reply holds its
    ''' date and zero spectrum distance, then a block per band: standard; low; high; zoom; RMS; high
    ''' value; its frequency; second value; its frequency; 295 bins of two hex digits. The first two
    ''' blocks become bands 1 and 2 of position intCurrentMeas (the RMSValue row of that meter).
    ''' </summary>
    Private Sub ReadMFM2000Message(ByVal intModuleNo As Integer, ByVal intCurrentMeas As Integer, ByVal strMessage As String)
        Dim strField() As String
        Dim intBandNo As Integer
        Dim intFirst As Integer
        Dim intLoopFreq As Integer

        Const PROC_NAME As String = "frmMeasurementTCOTest_ReadMFM2000Message"

        Try
            If InStr(strMessage, ":FETC:SPECT:COMP=") > 0 Then
                ' Fields are the text after the first gcstrEqual, split on gcstrSemikolon. Fields
                ' 0 and 1 come before the band blocks.
                strField = Split(Mid(strMessage, InStr(strMessage, gcstrEqual) + 1), gcstrSemikolon)
                For intBandNo = 1 To 2
                    ' Each band block is 10 fields long. Band 1 uses fields 2 to 11 and band 2
                    ' uses fields 12 to 21.
                    intFirst = 2 + 10 * (intBandNo - 1)
                    ' A band is stored only if its last field exists. For example, band 2 needs
                    ' UBound ≥ 21, that is 22 fields. A shorter reply stores band 1 alone, or
                    ' nothing.
                    If UBound(strField) >= intFirst + 9 Then
                        gclsCurrentMeasurement.BandStandardNo(intCurrentMeas, intBandNo) = CInt(strField(intFirst))
                        gclsCurrentMeasurement.LowFreqLimit(intCurrentMeas, intBandNo) = CInt(strField(intFirst + 1))
                        gclsCurrentMeasurement.HighFreqLimit(intCurrentMeas, intBandNo) = CInt(strField(intFirst + 2))
                        gclsCurrentMeasurement.ZoomMode(intCurrentMeas, intBandNo) = CInt(strField(intFirst + 3))
                        ' The decimal point is replaced with the current culture's separator, so
                        ' CSng parses "1.5" the same way under any locale.
                        gclsCurrentMeasurement.RMSValue(intCurrentMeas, intBandNo) = CSng(strField(intFirst + 4).Replace(".", DecimalSeparator()))
                        gclsCurrentMeasurement.HighValue(intCurrentMeas, intBandNo) = CSng(strField(intFirst + 5).Replace(".", DecimalSeparator()))
                        gclsCurrentMeasurement.FreqHiValue(intCurrentMeas, intBandNo) = CSng(strField(intFirst + 6).Replace(".", DecimalSeparator()))
                        gclsCurrentMeasurement.SecondValue(intCurrentMeas, intBandNo) = CSng(strField(intFirst + 7).Replace(".", DecimalSeparator()))
                        gclsCurrentMeasurement.FreqSecondValue(intCurrentMeas, intBandNo) = CSng(strField(intFirst + 8).Replace(".", DecimalSeparator()))
                        For intLoopFreq = 1 To 295
                            ' Bin k is read from characters 2k-1 and 2k as hex, for example bin 1
                            ' from characters 1 to 2 and bin 295 from characters 589 to 590. If
                            ' the string is too short, CInt("&H") throws. Values stored before
                            ' that point remain, but the grid is not refreshed.
                            gclsCurrentMeasurement.MeasValue(intCurrentMeas, intBandNo, intLoopFreq) = CInt("&H" & Mid(strField(intFirst + 9), 2 * intLoopFreq - 1, 2))
                        Next intLoopFreq
                    End If
                Next intBandNo
                ' The grid is refreshed only after a :FETC:SPECT:COMP= reply is parsed without an
                ' exception.
                FillMFMDataGrid()
            End If
        Catch Excep As Exception
            ErrorLogWrite(PROC_NAME, Excep.Source & ": " & Excep.GetType.ToString & "/" & Excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & Excep.GetType.ToString & "/" & Excep.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Function OpenUSBDevice(ByVal intUSBNo As Integer, ByVal strSerialNumber As String, ByVal intBaudRate As Integer) As Boolean
        '***************************************************************************************
        'Description: Opens the selected USB device and sets parameters.                        *
        'Parameters:  intUSBNo - index of USB device to open.                                   *
        '             intBaudRate - baud rate as integer.                                       *
        'Returns:     True - if USB device was successfully open.                               *
        '             False - if USB device was unsuccessfully open.                            *
        '***************************************************************************************
        Const PROC_NAME As String = "frmMeasurementTCOTest_OpenUSBDevice"

        ' The function returns False unless every step below succeeds.
        OpenUSBDevice = False

        Try

            'Check existing handle and close if necessary.
            If gintUSBHandle(intUSBNo) <> 0 Then
                ' A nonzero handle is closed before reopening. This also cleans up a handle left
                ' open when an earlier call exited after a failed setup step.
                CloseUSBDevice(intUSBNo)
            End If

            FT_Status = FT_OpenBySerialNumber(strSerialNumber, 1, gintUSBHandle(intUSBNo))

            ' Each step runs only if the previous one returned status 0. The order is open, reset,
            ' purge, baud rate, 8 data bits with 1 stop bit and no parity, RTS/CTS flow control,
            ' RTS on, then DTR on.
            If FT_Status <> 0 Then
                MessageBox.Show("USB device error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' An exit after a successful open leaves gintUSBHandle set, so
                ' USBCommunicationTimer may still poll this handle.
                Exit Function
            End If

            'Reset the device.
            FT_Status = FT_ResetDevice(gintUSBHandle(intUSBNo))

            If FT_Status <> 0 Then
                MessageBox.Show("USB device reset error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            'Purge both the Rx and Tx buffers on the USB device.
            FT_Status = FT_Purge(gintUSBHandle(intUSBNo), FT_PURGE_RX Or FT_PURGE_TX)

            If FT_Status <> 0 Then
                MessageBox.Show("USB device purge error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            'Set baudrate
            FT_Status = FT_SetBaudRate(gintUSBHandle(intUSBNo), intBaudRate)

            If FT_Status <> 0 Then
                MessageBox.Show("USB device baudrate error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            FT_Status = FT_SetDataCharacteristics(gintUSBHandle(intUSBNo), FT_DATA_BITS_8, FT_STOP_BITS_1, FT_PARITY_NONE)

            If FT_Status <> 0 Then
                MessageBox.Show("USB device parameter error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            FT_Status = FT_SetFlowControl(gintUSBHandle(intUSBNo), FT_FLOW_RTS_CTS, 17, 19) 'FTDI doesn't care about XON (17) & XOFF (19) characters. But positions need to be there.
            If FT_Status <> 0 Then
                MessageBox.Show("USB device flow error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            FT_Status = FT_SetRts(gintUSBHandle(intUSBNo))

            If FT_Status <> 0 Then
                MessageBox.Show("USB device RTS error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            'Turn on the DTR line to turn on our cheesy power supply
            FT_Status = FT_SetDtr(gintUSBHandle(intUSBNo))

            If FT_Status <> 0 Then
                MessageBox.Show("USB device DTR error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If


            ' True is returned only when all eight steps reported status 0.
            OpenUSBDevice = True

        Catch Excep As Exception
            MessageBox.Show(Excep.Source & ": " & Excep.Message)
            ErrorLogWrite(PROC_NAME, Excep.Source & ": " & Excep.Message)
        End Try

    End Function
    ''' <summary>
    ''' Runs when Start is clicked. It saves the screen-position and turntable choices, then starts
    ''' the sequence for the selected tab.
    ''' </summary>
    Private Sub GetConfigStatus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStartSeq.Click
        ' Normal maps to ScreenPosition 1 and anything else to 2. Automatic maps to
        ' TurnTableMethod 2 and anything else to 1.
        If Me.rbtnNormal.Checked = True Then
            gUSB4761Config.ScreenPosition = 1
        Else
            gUSB4761Config.ScreenPosition = 2
        End If

        If Me.rbtnAutomatic.Checked = True Then
            gUSB4761Config.TurnTableMethod = 2
        Else
            gUSB4761Config.TurnTableMethod = 1
        End If

        If Me.tabGrids.SelectedIndex = 0 Then
            ' Without a device licence, tab 0 exits before the controls below are disabled, so
            ' Start stays available.
            If gflagDeviceLicence = False Then
                LicenceMessage()
                Exit Sub
            Else

                gflagStartAuto = True

                Me.lblStatus_1.Text = "Angle 0° -300mm"
                Me.lblStatus_2.Text = "Distance 300mm EUT Off"
                Me.lblStatus_3.Text = "Click Continue"
                Me.btnContinue.Enabled = True

                ' Each sequence starts at position 0, and Continue advances it from there.
                gintCurrentMeasPositionNo = 0
            End If
        ElseIf Me.tabGrids.SelectedIndex = 1 Then

            gflagStartSingleMeas = True

            Me.lblStatus_1.Text = "Angle 0°"
            Me.lblStatus_2.Text = "Distance 300mm EUT Off"
            Me.lblStatus_3.Text = "Click Continue"
            ' Tabs 1 and 2 open the serial link and set the EFM/EP flags. Tab 0 does not call
            ' UnitSequenceInitialised.
            Call UnitSequenceInitialised()
            Me.btnContinue.Enabled = True

            gintCurrentMeasPositionNo = 0
        ElseIf Me.tabGrids.SelectedIndex = 2 Then

            gflagStartEPMeas = True

            Me.lblStatus_1.Text = "Complete an EP measurement"
            Me.lblStatus_2.Text = "Click Continue"
            Me.lblStatus_3.Text = "Print from instrument"
            Call UnitSequenceInitialised()
            Me.btnContinue.Enabled = True

            gintCurrentMeasPositionNo = 0

        End If

        ' While a sequence runs, Start, Single Meas and both option groups are disabled so the
        ' configuration cannot change mid-sequence.
        Me.btnStartSeq.Enabled = False
        Me.btnSingleMeas.Enabled = False
        Me.gbxScreenPosition.Enabled = False
        Me.gbxTurnTableRotation.Enabled = False

        gflagWaitForPrinterResponse = False

    End Sub
    ''' <summary>
    ''' Readies the EFM unit for the sequence Start begins on the EFM tab (an ELF count per
    ''' position) or the EP tab (one printout of EP values): opens its serial port and sets the
    ''' flags that Continue (Sub8_MeasurementPosition), EFMCommTimer and EPCommTimer follow.
    ''' </summary>
    Private Sub UnitSequenceInitialised()
        ' SerialCommOpen runs first so the port is open before the flags that the communication
        ' timers act on are set.
        SerialCommOpen()
        mbyteCodeElfFlag = 0
        mflagMoveCompleted = False
        ' Only one start flag is true: mflagEFMStart for tab 1, mflagEFMCountStart for tab 2. On
        ' tab 0 both are False.
        mflagEFMStart = (tabGrids.SelectedIndex = 1)
        mflagEFMCountStart = (tabGrids.SelectedIndex = 2)
        ' flagStartEP always equals mflagEFMCountStart, so it is set only for tab 2.
        flagStartEP = mflagEFMCountStart
    End Sub
    Private Sub btnPrintout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintout.Click

        Dim resultMeas As DialogResult

        Const PROC_NAME As String = "frmMeasurementTCOTest_btnPrintout_Click"

        Try

            PDocMeas.DocumentName = "Measurement"
            PDialogMeas.ShowHelp = False

            'Disable "Print to file" option that may be dody in Windows print dialog box.
            PDialogMeas.AllowPrintToFile = False

            PDialogMeas.ShowNetwork = False

            'Disable the selections in print dialog box.
            PDialogMeas.AllowSelection = False

            'Disable the "Pages" options in Windows print dialog box.
            PDialogMeas.AllowSomePages = False
            ' Print-to-file is also cleared explicitly, because the default printer's settings may
            ' have it enabled.
            PDialogMeas.PrintToFile = False 'Pages and print to file fields may be enabled in default printer.

            PDialogMeas.Document = PDocMeas
            'Set the page to be printed in Landscape format.
            PDocMeas.DefaultPageSettings.Landscape = True
            resultMeas = PDialogMeas.ShowDialog()

            If resultMeas = DialogResult.OK Then
                ' The dialog's printer choice is copied to the document. Print runs only on OK, so
                ' Cancel prints nothing.
                PDocMeas.PrinterSettings = PDialogMeas.PrinterSettings
                PDocMeas.Print()
            End If

        Catch Excep As Exception

            ErrorLogWrite(PROC_NAME, Excep.Source & ": " & Excep.GetType.ToString & "/" & Excep.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & Excep.GetType.ToString & "/" & Excep.Message & "/" & PROC_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ' GC.Collect runs on every path out of this handler: printed, cancelled or failed.
            GC.Collect()

        End Try

    End Sub
End Class
