' Talks to an MFM 3000 instrument through a USB serial adapter and keeps a positions table in a
' DataGridView in step with the measurement data held in gclsCurrentMeasurement. MFMSendString
' sends each command as a frame made of STX, the command text, a three-digit checksum and ETX. A
' repeating caller runs MFMMeasTimer, which first polls the receive queue through MFMCommTimer and
' then uses the ACK, NAK and busy flags and gintMeasureStatus to resend a command or follow up
' with a fetch. Each complete frame goes to ReadMFM3000Message, which splits the
' semicolon-separated fields into per-device arrays and into the current measurement position,
' then redraws the grid. The routines that add, delete and move positions first copy the edited
' descriptions back from the grid, the move routines swap every field through slot 0, and the
' printing helpers set up a print dialog and draw header text on a fixed 1/100-inch layout.
Option Strict Off
Option Explicit On

''' <summary>
''' All members of a Module are shared and keep their values for the whole run. There is one receive
''' buffer and one measure status for all devices, and gintCurrentDeviceNo picks which handle slot
''' and which per-device array slot every routine here uses.
''' </summary>
Module MFM3000SWGlobal


#Region "Constants"
    Private Const gcstrModuleName As String = "MFM3000SWGlobal"
    ''' <summary>
    ''' The framing and reply bytes are stored as one-character strings built from the genumCC
    ''' values, so they can be joined into frames and searched for with InStr.
    ''' </summary>
    Friend Const gcControlSTX As String = ChrW(genumCC.STX)
    Friend Const gcControlETX As String = ChrW(genumCC.ETX)
    Friend Const gcControlACK As String = ChrW(genumCC.ACK)
    Friend Const gcControlNACK As String = ChrW(genumCC.NAK)
    ''' <summary>
    ''' These are the separators ReadMFM3000Message uses: the first "=" ends the echoed command
    ''' name, and each ";" ends one field.
    ''' </summary>
    Friend Const gcstrEqual As String = "="
    Friend Const gcstrSemikolon As String = ";"

#End Region


#Region "Public Variables"


#Region "Communication"

    ''' <summary>
    ''' MFMSendString sets this to Now after every send. MFMMeasTimer waits 2 seconds from it before
    ''' it fetches after a start, and MFMCommTimer drops a partial reply after 5 seconds of silence
    ''' counted from it.
    ''' </summary>
    Public gdateUSBSend As Date
    ''' <summary>
    ''' MFMCommTimer clears this whenever it handles a frame or a control byte, and after 5 seconds
    ''' with nothing received. MFMMeasTimer only sends its follow-up fetch while the flag is False.
    ''' </summary>
    Public gflagUSBSend As Boolean
    Public gintMeasureStatus As Integer  '0 - idle; 1 - start sent; 2 - fetch sent; 3 - status sent

    ''' <summary>
    ''' These are the named values for gintMeasureStatus. MFMMeasTimer resends according to
    ''' StartSent or FetchSent and moves StartSent to FetchSent when it fetches. A parsed spectrum
    ''' reply sets the status back to Idle.
    ''' </summary>
    Public Const gcintMeasureStatusIdle As Integer = 0
    Public Const gcintMeasureStatusStartSent As Integer = 1
    Public Const gcintMeasureStatusFetchSent As Integer = 2
    Public Const gcintMeasureStatusStatusSent As Integer = 3

#End Region


#End Region


#Region "Private Variables"

    ''' <summary>
    ''' Raw received text builds up here across calls until a whole frame or a control byte is
    ''' found, and is then set to Nothing. In VB, joining Nothing with a string gives the string, so
    ''' the first chunk needs no special case.
    ''' </summary>
    Private gstrMessageReceived As String
    ''' <summary>
    ''' OpenUSBDevice3000 sets this at the first failing step so that only one USB warning box is
    ''' shown. The field is Private and this module never resets it, so later failed opens only
    ''' return False without a message.
    ''' </summary>
    Private gflagMFM3000UsbDeviceError As Boolean = False

    ''' <summary>
    ''' Each array has four slots, indexes 0 to 3, addressed by gintCurrentDeviceNo. The spectrum
    ''' reply stores its zero spectrum distance field in gintZeroSpecDist.
    ''' </summary>
    Private gintZeroSpecDist(3) As Integer
    Private gintPowerMode(3) As Integer
    Private gintBatteryStatus(3) As Integer
    Private gintBootError(3) As Integer
    Private gintSavedSpectrumCount(3) As Integer
    Private gintLoggStatus(3) As Integer


#End Region


#Region "Public Sub (Global)"

    ''' <summary>
    ''' Adds the three columns whose cells UpdateDataGrid and the position routines later address by
    ''' index 0, 1 and 2. The header of the value column depends on the measurement standard:
    ''' standard 1 gives "RMS Value nT" and any other number gives the weighted percentage. Existing
    ''' columns are not removed first.
    ''' </summary>
    Friend Sub ConfigureDataGrid(ByRef dgridPositions As Windows.Forms.DataGridView)
        ' Tasks:	This function configures the datagridview 
        '-------------------------------------------------------------------------------
        Const lcstrThisProc As String = gcstrModuleName & "_ConfigureDataGrid"

        Dim lstrValueHeader As String

        Try

            'Headers of the datagridview colums
            If gclsCurrentMeasurement.MeasStandardNo = 1 Then
                lstrValueHeader = "RMS Value nT"
            Else
                lstrValueHeader = "Weighted Value %"
            End If

            ' The grid is made editable so the user can type in the Description cell. AddPosition,
            ' DeletePosition and the move routines read that text back from cell 1.
            With dgridPositions
                .Refresh()
                .ReadOnly = False
            End With

            'Add three columns
            With dgridPositions
                .Columns.Add("PosNo", "No")
                .Columns("PosNo").Width = 45
                ' Sorting is switched off for every column so that row n-1 always shows position
                ' n. UpdateDataGrid and the move routines rely on that mapping when they address
                ' rows by position number.
                .Columns("PosNo").SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable

                .Columns.Add("Description", "Position Description")
                .Columns("Description").Width = 200
                .Columns("Description").SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable

                .Columns.Add("RMSValue", lstrValueHeader)
                .Columns("RMSValue").Width = 125
                .Columns("RMSValue").SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
            End With


        Catch ex As Exception
            ' The error is logged and shown but not raised again, so the grid may be left with
            ' only some of its columns.
            ErrorLogWrite(lcstrThisProc, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & lcstrThisProc, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when every setup step reports FT_OK. The steps run in a fixed order: close
    ''' any open handle for the current device, open by serial number, reset, purge both queues, set
    ''' the baud rate, set 8N1, set flow control, then raise RTS and DTR. The first step that fails
    ''' shows a warning (once per run) and leaves with False, while the handle from a successful
    ''' open stays stored in its slot; the next call closes it before opening again.
    ''' </summary>
    Friend Function OpenUSBDevice3000(ByVal strDeviceName As String, ByVal intBaudRate As Integer) As Boolean
        Const lcstrThisProc As String = gcstrModuleName & "_OpenUSBDevice3000"

        OpenUSBDevice3000 = False

        Try

            ' MFMMeasTimer calls this function before every send, so each command starts on a
            ' freshly opened, reset and purged device. This close-first step stops a second open
            ' on the same serial number while the old handle is still held.
            If FT_CurrentHandle(gintCurrentDeviceNo) <> 0 Then
                CloseUSBDevice3000()
            End If

            ' The handle slot for gintCurrentDeviceNo is passed to the open call. MFMSendString,
            ' MFMCommTimer and CloseUSBDevice3000 all read that same slot afterwards.
            FT_Status = FT_OpenBySerialNumber(strDeviceName, 1, FT_CurrentHandle(gintCurrentDeviceNo))
            If FT_Status <> FT_OK Then
                ' Every step below repeats this pattern with its own message text. Because of the
                ' once-only flag, the text tells which step failed first in the session.
                If gflagMFM3000UsbDeviceError = False Then
                    gflagMFM3000UsbDeviceError = True
                    MessageBox.Show("USB device error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Exit Function
            End If

            FT_Status = FT_ResetDevice(FT_CurrentHandle(gintCurrentDeviceNo))
            If FT_Status <> FT_OK Then
                If gflagMFM3000UsbDeviceError = False Then
                    gflagMFM3000UsbDeviceError = True
                    MessageBox.Show("USB device reset error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Exit Function
            End If

            ' The two purge flags are added together so that the receive queue and the transmit
            ' queue are both cleared in one call, and any unread reply bytes are thrown away.
            FT_Status = FT_Purge(FT_CurrentHandle(gintCurrentDeviceNo), FT_PURGE_RX + FT_PURGE_TX)
            If FT_Status <> FT_OK Then
                If gflagMFM3000UsbDeviceError = False Then
                    gflagMFM3000UsbDeviceError = True
                    MessageBox.Show("USB device purge error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Exit Function
            End If

            ' intBaudRate is passed on unchanged. The callers in this module pass 115000.
            FT_Status = FT_SetBaudRate(FT_CurrentHandle(gintCurrentDeviceNo), intBaudRate)
            If FT_Status <> FT_OK Then
                If gflagMFM3000UsbDeviceError = False Then
                    gflagMFM3000UsbDeviceError = True
                    MessageBox.Show("USB device baudrate error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Exit Function
            End If

            ' Sets 8 data bits, 1 stop bit and no parity.
            FT_Status = FT_SetDataCharacteristics(FT_CurrentHandle(gintCurrentDeviceNo), FT_DATA_BITS_8, FT_STOP_BITS_1, FT_PARITY_NONE)
            If FT_Status <> FT_OK Then
                If gflagMFM3000UsbDeviceError = False Then
                    gflagMFM3000UsbDeviceError = True
                    MessageBox.Show("USB device parameter error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Exit Function
            End If

            FT_Status = FT_SetFlowControl(FT_CurrentHandle(gintCurrentDeviceNo), &H100, FT_XON, FT_XOFF)
            If FT_Status <> FT_OK Then
                If gflagMFM3000UsbDeviceError = False Then
                    gflagMFM3000UsbDeviceError = True
                    MessageBox.Show("USB device flow error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Exit Function
            End If

            ' RTS and then DTR are raised only after the line settings have succeeded.
            FT_Status = FT_SetRts(FT_CurrentHandle(gintCurrentDeviceNo))
            If FT_Status <> FT_OK Then
                If gflagMFM3000UsbDeviceError = False Then
                    gflagMFM3000UsbDeviceError = True
                    MessageBox.Show("USB device RTS error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Exit Function
            End If


            FT_Status = FT_SetDtr(FT_CurrentHandle(gintCurrentDeviceNo))
            If FT_Status <> FT_OK Then
                If gflagMFM3000UsbDeviceError = False Then
                    gflagMFM3000UsbDeviceError = True
                    MessageBox.Show("USB device DTR error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Exit Function
            End If


            ' Reached only when every step above returned FT_OK.
            OpenUSBDevice3000 = True

        Catch ex As Exception
            ' An exception shows its raw source and message, is logged, and the function returns
            ' the False it set at the start.
            System.Windows.Forms.MessageBox.Show(ex.Source & ": " & ex.Message)
            PelsalixGlobal.ErrorLogWrite(lcstrThisProc, ex.Source & ": " & ex.Message)
        End Try

     End Function

    ''' <summary>
    ''' Sets the stored handle to 0 only when the close succeeds. If the close fails, the slot keeps
    ''' its old value and any code that tests for a nonzero handle still treats the device as open.
    ''' MFMCommTimer sets the slot to 0 itself after calling this routine.
    ''' </summary>
    Friend Sub CloseUSBDevice3000()
        Const lcstrThisProc As String = gcstrModuleName & "_CloseUSBDevice3000"


        Try

            FT_Status = FT_Close(FT_CurrentHandle(gintCurrentDeviceNo))
            If FT_Status <> FT_OK Then
                Exit Sub
            End If
            FT_CurrentHandle(gintCurrentDeviceNo) = 0

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Source & ": " & ex.Message)
            PelsalixGlobal.ErrorLogWrite(lcstrThisProc, ex.Source & ": " & ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Brings grid rows 0 to PositionsCount-1 in line with positions 1 to PositionsCount. Rows that
    ''' already exist are updated in place and missing rows are appended. When the grid has more
    ''' rows than there are positions, all rows are cleared first and then rebuilt. Only band index
    ''' 1 of each position is read. The value cell shows "*" for a negative RMS value, and otherwise
    ''' the value with one decimal followed by the frequency range.
    ''' </summary>
    Friend Sub UpdateDataGrid(ByRef dgridPositions As Windows.Forms.DataGridView)
        ' Tasks:	This function writes the information into the datagridview 
        '-------------------------------------------------------------------------------
        Const lcstrThisProc As String = gcstrModuleName & "_UpdateDataGrid"

        Dim lstrUnit1 As Double
        Dim lstrUnit2 As Double
        Dim lintFrequ As Integer

        Dim lintLoopPos As Integer
        Dim lstrFreqLow As String = Nothing
        Dim lstrFreqHigh As String = Nothing

        Try

            ' Example: after a delete the grid has 5 rows and PositionsCount is 4. The rows are
            ' cleared, and the loop then appends 4 fresh rows because RowCount (now 0) is less
            ' than every loop index.
            If dgridPositions.RowCount > gclsCurrentMeasurement.PositionsCount Then
                dgridPositions.Rows.Clear()
            End If


            For lintLoopPos = 1 To gclsCurrentMeasurement.PositionsCount

                'Get the settings for the frequency limits only for band 1 of the position
                If gclsCurrentMeasurement.BandStandardNo(lintLoopPos, 1) = 1 Then
                    ' A limit above 1000 is divided by 1000 and shown with kHz, and a limit of
                    ' 1000 or less is shown as a whole number with Hz. For example, 2500 gives
                    ' "2.5kHz", 1000 gives "1000Hz" and 10000 gives "10kHz". Double.ToString
                    ' follows the current culture, so the decimal separator may be a comma.
                    If gclsCurrentMeasurement.LowFreqLimit(lintLoopPos, 1) > 1000 Then
                        lstrUnit1 = gclsCurrentMeasurement.LowFreqLimit(lintLoopPos, 1) / 1000
                        lstrFreqLow = lstrUnit1.ToString & "kHz"
                    Else
                        lintFrequ = gclsCurrentMeasurement.LowFreqLimit(lintLoopPos, 1)
                        lstrFreqLow = lintFrequ.ToString & "Hz"
                    End If

                    If gclsCurrentMeasurement.HighFreqLimit(lintLoopPos, 1) > 1000 Then
                        lstrUnit2 = gclsCurrentMeasurement.HighFreqLimit(lintLoopPos, 1) / 1000
                        lstrFreqHigh = lstrUnit2.ToString & "kHz"
                    Else
                        lintFrequ = gclsCurrentMeasurement.HighFreqLimit(lintLoopPos, 1)
                        lstrFreqHigh = lintFrequ.ToString & "Hz"
                    End If

                Else
                    ' For a band standard other than 1 both texts are Nothing, and joining them
                    ' gives empty strings. A value of 12.34 then shows as "12.3 ( - )".
                    lstrFreqLow = Nothing
                    lstrFreqHigh = Nothing
                End If

                ' The row for position n is row n-1, so it already exists when RowCount is at
                ' least n. Otherwise it is appended.
                If dgridPositions.RowCount < lintLoopPos Then
                    'Add Datagridview
                    If gclsCurrentMeasurement.RMSValue(lintLoopPos, 1) < 0 Then
                        dgridPositions.Rows.Add(lintLoopPos.ToString, gclsCurrentMeasurement.PosDescription(lintLoopPos), "*")
                    Else
                        ' Format with "0.0" rounds to one decimal. For example, RMS 12.35 with
                        ' limits 2500 and 10000 gives "12.4 (2.5kHz - 10kHz)".
                        dgridPositions.Rows.Add(lintLoopPos.ToString, gclsCurrentMeasurement.PosDescription(lintLoopPos), Format(gclsCurrentMeasurement.RMSValue(lintLoopPos, 1), "0.0") & " (" & lstrFreqLow & " - " & lstrFreqHigh & ")")
                    End If
                Else
                    'Update datagridview
                    dgridPositions.Rows(lintLoopPos - 1).Cells(0).Value = lintLoopPos.ToString
                    dgridPositions.Rows(lintLoopPos - 1).Cells(1).Value = gclsCurrentMeasurement.PosDescription(lintLoopPos)
                    If gclsCurrentMeasurement.RMSValue(lintLoopPos, 1) < 0 Then
                        dgridPositions.Rows(lintLoopPos - 1).Cells(2).Value = "*"
                    Else
                        dgridPositions.Rows(lintLoopPos - 1).Cells(2).Value = Format(gclsCurrentMeasurement.RMSValue(lintLoopPos, 1), "0.0") & " (" & lstrFreqLow & " - " & lstrFreqHigh & ")"
                    End If
                End If

            Next lintLoopPos

            dgridPositions.Refresh()

        Catch ex As Exception
            ErrorLogWrite(lcstrThisProc, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & lcstrThisProc, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Swaps the current view position with the one above it. Every band 1 field, the date, the
    ''' description and the 295 measured values are copied through slot 0 in three stages: slot 0
    ''' takes position p-1, position p-1 takes p, and position p takes slot 0. The grid is then
    ''' redrawn, the selection follows the moved row, gintCurrentViewPositionNo drops by one, and
    ''' the grid scrolls if that row has left the view. Nothing happens at position 1.
    ''' </summary>
    Friend Sub MovePositionUp(ByRef dgridPositions As Windows.Forms.DataGridView)
        ' Tasks:	This function moves the position up in the position table
        '-------------------------------------------------------------------------------
        Const lcstrThisProc As String = gcstrModuleName & "_MovePositionUp"

        Dim lintLoopPos As Integer

        Try

            'If not already the first position
            If gintCurrentViewPositionNo > 1 Then

                ' Descriptions typed into the grid are saved into the model first. Otherwise the
                ' swap and the UpdateDataGrid call that follows would write the old descriptions
                ' back over the user's edits.
                For lintLoopPos = 1 To dgridPositions.RowCount
                    gclsCurrentMeasurement.PosDescription(lintLoopPos) = dgridPositions.Rows(lintLoopPos - 1).Cells(1).Value()
                Next lintLoopPos

                'Move position values
                gclsCurrentMeasurement.BandStandardNo(0, 1) = gclsCurrentMeasurement.BandStandardNo(gintCurrentViewPositionNo - 1, 1)
                gclsCurrentMeasurement.FreqHiValue(0, 1) = gclsCurrentMeasurement.FreqHiValue(gintCurrentViewPositionNo - 1, 1)
                gclsCurrentMeasurement.FreqSecondValue(0, 1) = gclsCurrentMeasurement.FreqSecondValue(gintCurrentViewPositionNo - 1, 1)
                gclsCurrentMeasurement.HighFreqLimit(0, 1) = gclsCurrentMeasurement.HighFreqLimit(gintCurrentViewPositionNo - 1, 1)
                gclsCurrentMeasurement.HighValue(0, 1) = gclsCurrentMeasurement.HighValue(gintCurrentViewPositionNo - 1, 1)
                gclsCurrentMeasurement.LowFreqLimit(0, 1) = gclsCurrentMeasurement.LowFreqLimit(gintCurrentViewPositionNo - 1, 1)
                gclsCurrentMeasurement.MeasPositionDate(0) = gclsCurrentMeasurement.MeasPositionDate(gintCurrentViewPositionNo - 1)
                ' The 295 measured values use indexes 1 to 295, the same range ReadMFM3000Message
                ' fills.
                For lintLoopPos = 1 To 295
                    gclsCurrentMeasurement.MeasValue(0, 1, lintLoopPos) = gclsCurrentMeasurement.MeasValue(gintCurrentViewPositionNo - 1, 1, lintLoopPos)
                Next lintLoopPos
                gclsCurrentMeasurement.PosDescription(0) = gclsCurrentMeasurement.PosDescription(gintCurrentViewPositionNo - 1)
                gclsCurrentMeasurement.RMSValue(0, 1) = gclsCurrentMeasurement.RMSValue(gintCurrentViewPositionNo - 1, 1)
                gclsCurrentMeasurement.SecondValue(0, 1) = gclsCurrentMeasurement.SecondValue(gintCurrentViewPositionNo - 1, 1)
                gclsCurrentMeasurement.ZoomMode(0, 1) = gclsCurrentMeasurement.ZoomMode(gintCurrentViewPositionNo - 1, 1)

                ' Second stage: position p overwrites p-1. The old values of p-1 are already saved
                ' in slot 0.
                gclsCurrentMeasurement.BandStandardNo(gintCurrentViewPositionNo - 1, 1) = gclsCurrentMeasurement.BandStandardNo(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.FreqHiValue(gintCurrentViewPositionNo - 1, 1) = gclsCurrentMeasurement.FreqHiValue(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.FreqSecondValue(gintCurrentViewPositionNo - 1, 1) = gclsCurrentMeasurement.FreqSecondValue(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.HighFreqLimit(gintCurrentViewPositionNo - 1, 1) = gclsCurrentMeasurement.HighFreqLimit(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.HighValue(gintCurrentViewPositionNo - 1, 1) = gclsCurrentMeasurement.HighValue(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.LowFreqLimit(gintCurrentViewPositionNo - 1, 1) = gclsCurrentMeasurement.LowFreqLimit(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.MeasPositionDate(gintCurrentViewPositionNo - 1) = gclsCurrentMeasurement.MeasPositionDate(gintCurrentViewPositionNo)
                For lintLoopPos = 1 To 295
                    gclsCurrentMeasurement.MeasValue(gintCurrentViewPositionNo - 1, 1, lintLoopPos) = gclsCurrentMeasurement.MeasValue(gintCurrentViewPositionNo, 1, lintLoopPos)
                Next lintLoopPos
                gclsCurrentMeasurement.PosDescription(gintCurrentViewPositionNo - 1) = gclsCurrentMeasurement.PosDescription(gintCurrentViewPositionNo)
                gclsCurrentMeasurement.RMSValue(gintCurrentViewPositionNo - 1, 1) = gclsCurrentMeasurement.RMSValue(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.SecondValue(gintCurrentViewPositionNo - 1, 1) = gclsCurrentMeasurement.SecondValue(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.ZoomMode(gintCurrentViewPositionNo - 1, 1) = gclsCurrentMeasurement.ZoomMode(gintCurrentViewPositionNo, 1)

                ' Third stage: slot 0, which holds the former p-1, is copied into p, which
                ' completes the swap. For example, with p = 3, positions 2 and 3 trade every
                ' field, and slot 0 still holds a copy of the former position 2 afterwards.
                gclsCurrentMeasurement.BandStandardNo(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.BandStandardNo(0, 1)
                gclsCurrentMeasurement.FreqHiValue(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.FreqHiValue(0, 1)
                gclsCurrentMeasurement.FreqSecondValue(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.FreqSecondValue(0, 1)
                gclsCurrentMeasurement.HighFreqLimit(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.HighFreqLimit(0, 1)
                gclsCurrentMeasurement.HighValue(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.HighValue(0, 1)
                gclsCurrentMeasurement.LowFreqLimit(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.LowFreqLimit(0, 1)
                gclsCurrentMeasurement.MeasPositionDate(gintCurrentViewPositionNo) = gclsCurrentMeasurement.MeasPositionDate(0)
                For lintLoopPos = 1 To 295
                    gclsCurrentMeasurement.MeasValue(gintCurrentViewPositionNo, 1, lintLoopPos) = gclsCurrentMeasurement.MeasValue(0, 1, lintLoopPos)
                Next lintLoopPos
                gclsCurrentMeasurement.PosDescription(gintCurrentViewPositionNo) = gclsCurrentMeasurement.PosDescription(0)
                gclsCurrentMeasurement.RMSValue(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.RMSValue(0, 1)
                gclsCurrentMeasurement.SecondValue(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.SecondValue(0, 1)
                gclsCurrentMeasurement.ZoomMode(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.ZoomMode(0, 1)

                'Update datagridview
                UpdateDataGrid(dgridPositions)

                'Set highlighted row to new position
                dgridPositions.Rows(gintCurrentViewPositionNo - 1).Selected = False
                ' Position p is row p-1, so the target row is p-2. For example, with p = 3, row 2
                ' is deselected, row 1 is selected, and p becomes 2.
                dgridPositions.Rows(gintCurrentViewPositionNo - 2).Selected = True

                'Current measurement position number
                gintCurrentViewPositionNo = gintCurrentViewPositionNo - 1


                ' This compares the 0-based row index of the position with the 0-based index of
                ' the first visible row.
                If (gintCurrentViewPositionNo - 1) < dgridPositions.FirstDisplayedScrollingRowIndex And gintCurrentViewPositionNo > 0 Then
                    'If  position not visible
                    dgridPositions.FirstDisplayedScrollingRowIndex -= 1
                End If
            End If

        Catch ex As Exception
            ErrorLogWrite(lcstrThisProc, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & lcstrThisProc, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Mirror image of MovePositionUp. The current position trades every field with position p+1
    ''' through slot 0, the selection moves down one row, and gintCurrentViewPositionNo goes up by
    ''' one. Nothing happens when p already equals the number of grid rows.
    ''' </summary>
    Friend Sub MovePositionDown(ByRef dgridPositions As Windows.Forms.DataGridView)
        ' Tasks:	This function moves the position down in the position table
        '-------------------------------------------------------------------------------
        Const lcstrThisProc As String = gcstrModuleName & "_MovePositionDown"

        Dim lintLoopPos As Integer

        Try

            'If not already the last position
            If gintCurrentViewPositionNo < dgridPositions.RowCount Then

                ' As in MovePositionUp, edited descriptions are saved before the swap so that the
                ' grid refresh keeps them.
                For lintLoopPos = 1 To dgridPositions.RowCount
                    gclsCurrentMeasurement.PosDescription(lintLoopPos) = dgridPositions.Rows(lintLoopPos - 1).Cells(1).Value()
                Next lintLoopPos

                'Move position values
                gclsCurrentMeasurement.BandStandardNo(0, 1) = gclsCurrentMeasurement.BandStandardNo(gintCurrentViewPositionNo + 1, 1)
                gclsCurrentMeasurement.FreqHiValue(0, 1) = gclsCurrentMeasurement.FreqHiValue(gintCurrentViewPositionNo + 1, 1)
                gclsCurrentMeasurement.FreqSecondValue(0, 1) = gclsCurrentMeasurement.FreqSecondValue(gintCurrentViewPositionNo + 1, 1)
                gclsCurrentMeasurement.HighFreqLimit(0, 1) = gclsCurrentMeasurement.HighFreqLimit(gintCurrentViewPositionNo + 1, 1)
                gclsCurrentMeasurement.HighValue(0, 1) = gclsCurrentMeasurement.HighValue(gintCurrentViewPositionNo + 1, 1)
                gclsCurrentMeasurement.LowFreqLimit(0, 1) = gclsCurrentMeasurement.LowFreqLimit(gintCurrentViewPositionNo + 1, 1)
                gclsCurrentMeasurement.MeasPositionDate(0) = gclsCurrentMeasurement.MeasPositionDate(gintCurrentViewPositionNo + 1)
                For lintLoopPos = 1 To 295
                    gclsCurrentMeasurement.MeasValue(0, 1, lintLoopPos) = gclsCurrentMeasurement.MeasValue(gintCurrentViewPositionNo + 1, 1, lintLoopPos)
                Next lintLoopPos
                gclsCurrentMeasurement.PosDescription(0) = gclsCurrentMeasurement.PosDescription(gintCurrentViewPositionNo + 1)
                gclsCurrentMeasurement.RMSValue(0, 1) = gclsCurrentMeasurement.RMSValue(gintCurrentViewPositionNo + 1, 1)
                gclsCurrentMeasurement.SecondValue(0, 1) = gclsCurrentMeasurement.SecondValue(gintCurrentViewPositionNo + 1, 1)
                gclsCurrentMeasurement.ZoomMode(0, 1) = gclsCurrentMeasurement.ZoomMode(gintCurrentViewPositionNo + 1, 1)

                ' Second stage: position p overwrites p+1. The old values of p+1 are already saved
                ' in slot 0.
                gclsCurrentMeasurement.BandStandardNo(gintCurrentViewPositionNo + 1, 1) = gclsCurrentMeasurement.BandStandardNo(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.FreqHiValue(gintCurrentViewPositionNo + 1, 1) = gclsCurrentMeasurement.FreqHiValue(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.FreqSecondValue(gintCurrentViewPositionNo + 1, 1) = gclsCurrentMeasurement.FreqSecondValue(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.HighFreqLimit(gintCurrentViewPositionNo + 1, 1) = gclsCurrentMeasurement.HighFreqLimit(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.HighValue(gintCurrentViewPositionNo + 1, 1) = gclsCurrentMeasurement.HighValue(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.LowFreqLimit(gintCurrentViewPositionNo + 1, 1) = gclsCurrentMeasurement.LowFreqLimit(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.MeasPositionDate(gintCurrentViewPositionNo + 1) = gclsCurrentMeasurement.MeasPositionDate(gintCurrentViewPositionNo)
                For lintLoopPos = 1 To 295
                    gclsCurrentMeasurement.MeasValue(gintCurrentViewPositionNo + 1, 1, lintLoopPos) = gclsCurrentMeasurement.MeasValue(gintCurrentViewPositionNo, 1, lintLoopPos)
                Next lintLoopPos
                gclsCurrentMeasurement.PosDescription(gintCurrentViewPositionNo + 1) = gclsCurrentMeasurement.PosDescription(gintCurrentViewPositionNo)
                gclsCurrentMeasurement.RMSValue(gintCurrentViewPositionNo + 1, 1) = gclsCurrentMeasurement.RMSValue(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.SecondValue(gintCurrentViewPositionNo + 1, 1) = gclsCurrentMeasurement.SecondValue(gintCurrentViewPositionNo, 1)
                gclsCurrentMeasurement.ZoomMode(gintCurrentViewPositionNo + 1, 1) = gclsCurrentMeasurement.ZoomMode(gintCurrentViewPositionNo, 1)

                ' Third stage: slot 0, which holds the former p+1, goes into p. For example, with
                ' p = 2, positions 2 and 3 trade all fields.
                gclsCurrentMeasurement.BandStandardNo(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.BandStandardNo(0, 1)
                gclsCurrentMeasurement.FreqHiValue(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.FreqHiValue(0, 1)
                gclsCurrentMeasurement.FreqSecondValue(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.FreqSecondValue(0, 1)
                gclsCurrentMeasurement.HighFreqLimit(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.HighFreqLimit(0, 1)
                gclsCurrentMeasurement.HighValue(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.HighValue(0, 1)
                gclsCurrentMeasurement.LowFreqLimit(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.LowFreqLimit(0, 1)
                gclsCurrentMeasurement.MeasPositionDate(gintCurrentViewPositionNo) = gclsCurrentMeasurement.MeasPositionDate(0)
                For lintLoopPos = 1 To 295
                    gclsCurrentMeasurement.MeasValue(gintCurrentViewPositionNo, 1, lintLoopPos) = gclsCurrentMeasurement.MeasValue(0, 1, lintLoopPos)
                Next lintLoopPos
                gclsCurrentMeasurement.PosDescription(gintCurrentViewPositionNo) = gclsCurrentMeasurement.PosDescription(0)
                gclsCurrentMeasurement.RMSValue(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.RMSValue(0, 1)
                gclsCurrentMeasurement.SecondValue(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.SecondValue(0, 1)
                gclsCurrentMeasurement.ZoomMode(gintCurrentViewPositionNo, 1) = gclsCurrentMeasurement.ZoomMode(0, 1)

                'Update datagridview
                UpdateDataGrid(dgridPositions)

                'Set highlighted row to new position
                dgridPositions.Rows(gintCurrentViewPositionNo - 1).Selected = False
                ' Example: with p = 2, row 1 is deselected and row 2 (position 3) is selected, and
                ' p then becomes 3.
                dgridPositions.Rows(gintCurrentViewPositionNo).Selected = True

                'Current measurement position number
                gintCurrentViewPositionNo = gintCurrentViewPositionNo + 1


                ' The grid scrolls by one row only when the new position lies past the visible
                ' rows and is within Rows.Count.
                If gintCurrentViewPositionNo > (dgridPositions.FirstDisplayedScrollingRowIndex + dgridPositions.DisplayedRowCount(False)) And gintCurrentViewPositionNo <= dgridPositions.Rows.Count Then
                    'If  position not visible
                    dgridPositions.FirstDisplayedScrollingRowIndex += 1
                End If

            End If

        Catch ex As Exception
            ErrorLogWrite(lcstrThisProc, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & lcstrThisProc, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the current view position by moving every later position one slot toward the start
    ''' and then lowering PositionsCount. The last old slot keeps its values but now lies outside
    ''' the count. Because the grid now has one row more than there are positions, UpdateDataGrid
    ''' clears and rebuilds it. The view then returns to the top and to position 1.
    ''' </summary>
    Friend Sub DeletePosition(ByRef dgridPositions As Windows.Forms.DataGridView)
        ' Tasks:	This function deletes a position from the position table
        '-------------------------------------------------------------------------------
        Const lcstrThisProc As String = gcstrModuleName & "_DeletePosition"

        Dim lintLoopPos As Integer
        Dim lintLoopFreq As Integer

        Try

            'Set descriptions
            For lintLoopPos = 1 To dgridPositions.RowCount
                ' Edited descriptions are saved first so that the shifted entries carry the user's
                ' current text.
                gclsCurrentMeasurement.PosDescription(lintLoopPos) = dgridPositions.Rows(lintLoopPos - 1).Cells(1).Value()
            Next lintLoopPos

            'Move position values
            'The positions behind are copied to the actual and so on
            For lintLoopPos = gintCurrentViewPositionNo To (gclsCurrentMeasurement.PositionsCount - 1)
                ' Each field of position n+1 is copied into n, in increasing order of n, so no
                ' value is overwritten before it has been moved. Example: with 4 positions and p =
                ' 2, 3 goes into 2 and 4 goes into 3. When p is the last position the loop does
                ' not run.
                gclsCurrentMeasurement.BandStandardNo(lintLoopPos, 1) = gclsCurrentMeasurement.BandStandardNo(lintLoopPos + 1, 1)
                gclsCurrentMeasurement.FreqHiValue(lintLoopPos, 1) = gclsCurrentMeasurement.FreqHiValue(lintLoopPos + 1, 1)
                gclsCurrentMeasurement.FreqSecondValue(lintLoopPos, 1) = gclsCurrentMeasurement.FreqSecondValue(lintLoopPos + 1, 1)
                gclsCurrentMeasurement.HighFreqLimit(lintLoopPos, 1) = gclsCurrentMeasurement.HighFreqLimit(lintLoopPos + 1, 1)
                gclsCurrentMeasurement.HighValue(lintLoopPos, 1) = gclsCurrentMeasurement.HighValue(lintLoopPos + 1, 1)
                gclsCurrentMeasurement.LowFreqLimit(lintLoopPos, 1) = gclsCurrentMeasurement.LowFreqLimit(lintLoopPos + 1, 1)
                gclsCurrentMeasurement.MeasPositionDate(lintLoopPos) = gclsCurrentMeasurement.MeasPositionDate(lintLoopPos + 1)
                For lintLoopFreq = 1 To 295
                    gclsCurrentMeasurement.MeasValue(lintLoopPos, 1, lintLoopFreq) = gclsCurrentMeasurement.MeasValue(lintLoopPos + 1, 1, lintLoopFreq)
                Next lintLoopFreq
                gclsCurrentMeasurement.PosDescription(lintLoopPos) = gclsCurrentMeasurement.PosDescription(lintLoopPos + 1)
                gclsCurrentMeasurement.RMSValue(lintLoopPos, 1) = gclsCurrentMeasurement.RMSValue(lintLoopPos + 1, 1)
                gclsCurrentMeasurement.SecondValue(lintLoopPos, 1) = gclsCurrentMeasurement.SecondValue(lintLoopPos + 1, 1)
                gclsCurrentMeasurement.ZoomMode(lintLoopPos, 1) = gclsCurrentMeasurement.ZoomMode(lintLoopPos + 1, 1)
            Next lintLoopPos

            ' The count is lowered only after the shift, because the loop above uses the old count
            ' as its upper bound.
            gclsCurrentMeasurement.PositionsCount -= 1

            'Update datagridview
            UpdateDataGrid(dgridPositions)

            'Set Firstrow variable
            dgridPositions.FirstDisplayedScrollingRowIndex = 0


            'Goto the first position
            gintCurrentViewPositionNo = 1

        Catch ex As Exception
            ErrorLogWrite(lcstrThisProc, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & lcstrThisProc, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Appends a new position in slot PositionsCount+1 with the description "---" and RMS -1, then
    ''' adds its grid row directly. The count is raised only after the row is added, so
    ''' UpdateDataGrid finds RowCount equal to PositionsCount, updates in place instead of
    ''' rebuilding, and replaces the "0" placeholder with "*". The grid then scrolls so the last
    ''' rows are visible, the new row is selected and becomes the current view position.
    ''' </summary>
    Friend Sub AddPosition(ByRef dgridPositions As Windows.Forms.DataGridView)
        ' Tasks:	This function adds a position in the measeurement table
        '-------------------------------------------------------------------------------
        Const lcstrThisProc As String = gcstrModuleName & "_AddPosition"

        Dim lintLoopPos As Integer
        Dim lintCount As Integer

        Try

            For lintLoopPos = 1 To dgridPositions.RowCount
                gclsCurrentMeasurement.PosDescription(lintLoopPos) = dgridPositions.Rows(lintLoopPos - 1).Cells(1).Value()
            Next lintLoopPos


            'Calculate number and set name for new position
            lintCount = gclsCurrentMeasurement.PositionsCount + 1
            gclsCurrentMeasurement.PosDescription(lintCount) = "---"
            ' A negative RMS value marks a position that has not been measured, and UpdateDataGrid
            ' shows "*" for it.
            gclsCurrentMeasurement.RMSValue(lintCount, 1) = -1

            'Add datagridview row
            dgridPositions.Rows.Add(lintCount.ToString, gclsCurrentMeasurement.PosDescription(lintCount), "0")

            ' Raising the count here, after Rows.Add, keeps RowCount and PositionsCount equal when
            ' UpdateDataGrid runs. Raising it earlier would make UpdateDataGrid append a second
            ' row for the same position.
            gclsCurrentMeasurement.PositionsCount += 1

            'Update datagridview
            UpdateDataGrid(dgridPositions)

            'Set Firstrow variable
            dgridPositions.FirstDisplayedScrollingRowIndex = (dgridPositions.RowCount - dgridPositions.DisplayedRowCount(False))

            'Set highlighted row to new position
            dgridPositions.Rows(dgridPositions.RowCount - 1).Selected = True

            'Goto the actual position

            gintCurrentViewPositionNo = dgridPositions.RowCount


        Catch ex As Exception
            ErrorLogWrite(lcstrThisProc, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & lcstrThisProc, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Sets up the print dialog with no help button, no print-to-file and no page ranges except the
    ''' current page, attaches the document, chooses portrait, and shows the dialog. The document is
    ''' printed only when the user confirms with OK. PrintDocument.Print raises the document's page
    ''' events, and those events draw the content.
    ''' </summary>
    Friend Sub Printout(ByRef PDocMeas As Drawing.Printing.PrintDocument, ByRef PDialogMeas As Windows.Forms.PrintDialog)
        '---------------------------------------------------------------------
        Const lcstrThisProc As String = gcstrModuleName & "_Printout"
        '---------------------------------------------------------------------

        Dim resultPrint As DialogResult

        Try

            PDocMeas.DocumentName = "Measurement"

            PDialogMeas.ShowHelp = False
            PDialogMeas.AllowPrintToFile = False
            PDialogMeas.ShowNetwork = False
            PDialogMeas.AllowSelection = False
            PDialogMeas.AllowSomePages = False
            PDialogMeas.AllowCurrentPage = True
            PDialogMeas.PrintToFile = False
            PDialogMeas.Document = PDocMeas
            PDocMeas.DefaultPageSettings.Landscape = False

            resultPrint = PDialogMeas.ShowDialog

            If resultPrint = DialogResult.OK Then

                ' The printer and settings chosen in the dialog are copied onto the document
                ' before Print is called.
                PDocMeas.PrinterSettings = PDialogMeas.PrinterSettings
                PDocMeas.Print()

            End If

        Catch ex As Exception
            ErrorLogWrite(lcstrThisProc, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & lcstrThisProc, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs whether the print succeeded, failed or was cancelled.
            GC.Collect()
        End Try

    End Sub

    ''' <summary>
    ''' Draws the page title centered at y 100, the description centered at y 140, and "Page n"
    ''' aligned right at y 150, all in a column 600 wide starting at x 100, in the 1/100-inch layout
    ''' unit. The fonts are sized in pixels and are created and disposed on every call. The PageUnit
    ''' and Transform set here stay on grphPage, so anything drawn on the same page afterwards uses
    ''' the same scaled coordinates.
    ''' </summary>
    Friend Sub PrintPageHeader(ByRef grphPage As Drawing.Graphics, ByVal intPageNo As Integer, ByVal strHeader As String, ByVal strDescription As String)
        Const lcstrThisProc As String = gcstrModuleName & "_PrintPageHeader"

        Dim brushText As Drawing.SolidBrush
        Dim fontHeader As Drawing.Font
        Dim fontDescription As Drawing.Font
        Dim fontPage As Drawing.Font

        Dim sizeText As New Drawing.SizeF


        fontHeader = New Drawing.Font("Arial", 18, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Pixel)
        fontDescription = New Drawing.Font("Arial", 14, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Pixel)
        fontPage = New Drawing.Font("Arial", 12, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Pixel)
        brushText = New Drawing.SolidBrush(Color.Black)

        ' Mono's printer Graphics draws text in points but shapes in the page unit Display (1/100
        ' inch); in points scaled by 0.72 both are in 1/100 inch, the unit of the page layouts.
        grphPage.PageUnit = Drawing.GraphicsUnit.Point
        grphPage.Transform = New Drawing.Drawing2D.Matrix(0.72, 0, 0, 0.72, 0, 0)

        ' Each call passes intRows 1, so each box is one line of its font high. A title wider than
        ' 600 wraps, and the extra line is clipped.
        PrinterString(grphPage, strHeader, fontHeader, brushText, 100, 100, 600, Drawing.StringAlignment.Center, 1)
        PrinterString(grphPage, strDescription, fontDescription, brushText, 100, CSng(140), 600, Drawing.StringAlignment.Center, 1)
        ' Far alignment puts the page number against the right edge of the column, at x 700.
        PrinterString(grphPage, "Page " & intPageNo.ToString, fontPage, brushText, 100, CSng(150), 600, Drawing.StringAlignment.Far, 1)

        ' The fonts and brush are disposed here because PrinterString only uses them and does not
        ' dispose them.
        fontHeader.Dispose()
        fontDescription.Dispose()
        fontPage.Dispose()
        brushText.Dispose()

    End Sub

    ''' <summary>
    ''' Draws strText inside a box at (sngXpos, sngYpos) that is sngWidth wide and intRows lines
    ''' high. The text wraps at the box width and is placed horizontally by alignText: Near is left,
    ''' Center is centered and Far is right.
    ''' </summary>
    Friend Sub PrinterString(ByRef grphPage As Drawing.Graphics, ByVal strText As String, ByVal fontText As Drawing.Font, ByVal brushText As Drawing.SolidBrush, ByVal sngXpos As Single, ByVal sngYpos As Single, ByVal sngWidth As Single, Optional ByVal alignText As Drawing.StringAlignment = Drawing.StringAlignment.Near, Optional ByVal intRows As Integer = 1)
        '--------------------------------------------------------------------------------
        ' Task	Print string with parameters

        Dim strOutput As String
        Dim rectText As Drawing.RectangleF
        Dim stringFormat As Drawing.StringFormat
        Dim sizeText As New Drawing.SizeF

        sizeText = grphPage.MeasureString(strText, fontText)
        ' The box is intRows lines high, using the pixel font's line height, which is in the page
        ' layout's unit (PrintPageHeader). Text that does not fit is clipped by DrawString.
        rectText = New Drawing.RectangleF(sngXpos, sngYpos, sngWidth, fontText.GetHeight() * intRows)
        ' Only the horizontal alignment is set, so the text sits at the top of its box.
        stringFormat = New Drawing.StringFormat
        stringFormat.Alignment = alignText

        strOutput = strText

        ' DrawString wraps words to the box width and clips anything below its height.
        grphPage.DrawString(strOutput, fontText, brushText, rectText, stringFormat)

    End Sub

#End Region


    ''' <summary>
    ''' Sends strOutput one character per driver call, so a 20-character frame makes 20 writes. A
    ''' failed write shows a warning, and the loop still goes on with the remaining characters.
    ''' After the loop the whole string is written to the communication log when logging is on. The
    ''' send time is then stamped for the timeouts in MFMMeasTimer and MFMCommTimer. The handle for
    ''' the current device must already have been opened by OpenUSBDevice3000.
    ''' </summary>
    Friend Sub MFMSendString(ByVal strOutput As String)
        Const lcstrThisProc As String = gcstrModuleName & "_MFMSendString"

        Dim lintLoop As Integer
        Dim lstrOutputChar As String
        Dim lintBytesWritten As Integer

        Try

            For lintLoop = 1 To Len(strOutput)
                lstrOutputChar = Mid(strOutput, lintLoop, 1)
                ' Mid is 1-based, and each call writes a length of 1.
                FT_Status = FT_Write_String(FT_CurrentHandle(gintCurrentDeviceNo), lstrOutputChar, 1, lintBytesWritten)
                If FT_Status <> FT_OK Then
                    MessageBox.Show("FT_Write_String error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            Next lintLoop

            If gflagCommLogging = True Then
                CommLogWrite("Send: " & strOutput)
            End If


            gdateUSBSend = Now  'Date and time output is sent  / first wait for 2 secs to get the answer

        Catch ex As Exception
            ErrorLogWrite(lcstrThisProc, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & lcstrThisProc, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Called repeatedly during a measurement. Each call first reads any waiting input through
    ''' MFMCommTimer, which sets gflagAck, gflagNAck or gflagBusy from the newest reply. After a NAK
    ''' it shows a message. After a busy reply it resends the command that gintMeasureStatus says
    ''' was last sent. Otherwise, when a start is pending and nothing is still expected, it sends a
    ''' fetch 2 seconds after the last send and moves the status to FetchSent. An ACK has no branch
    ''' of its own: it clears gflagUSBSend, which allows that fetch.
    ''' </summary>
    Friend Sub MFMMeasTimer(ByRef dgridPositions As Windows.Forms.DataGridView)
        ' Task
        ' handles the communication to the instrument during the measurement process

        Const lcstrThisProc As String = gcstrModuleName & "_MFMMeasTimer"

        Dim strMessage As String = Nothing


            MFMCommTimer(dgridPositions)


            ' The flag is cleared before the message box so the same NAK is not reported again on
            ' the next call.
            If gflagNAck Then
                gflagNAck = False
                MessageBox.Show("Instrument is not accepting the command!")
            ElseIf gflagBusy Then
                gflagBusy = False
                ' A busy reply leaves gintMeasureStatus unchanged, so a second busy reply causes
                ' another resend of the same command.
                If gintMeasureStatus = gcintMeasureStatusStartSent Then
                    'Resend Start command and wait for acknowledge (gintMeasureStatus = 1)  measure command sent
                    strMessage = ":SYST:START"
                    If OpenUSBDevice3000(gstrUSBDeviceName(gintCurrentDeviceNo), 115000) Then
                        ' Frame layout: STX, the command, the checksum padded to three digits,
                        ' then ETX. A checksum of 7, for example, is sent as "007".
                        MFMSendString(gcControlSTX & strMessage & Format(USBCommGlobal.Checksum(strMessage), "000") & gcControlETX)
                    End If
                ElseIf gintMeasureStatus = gcintMeasureStatusFetchSent Then
                    'Resend Fetch command and wait for acknowledge (gintMeasureStatus = 2)  fetch measure command sent 
                    strMessage = ":FETC:SPECT:COMP?"
                    If OpenUSBDevice3000(gstrUSBDeviceName(gintCurrentDeviceNo), 115000) Then
                        MFMSendString(gcControlSTX & strMessage & Format(USBCommGlobal.Checksum(strMessage), "000") & gcControlETX)
                    End If
                End If
            Else
                If gintMeasureStatus = gcintMeasureStatusStartSent Then
                    If gflagUSBSend = False Then
                        ' Example: the start is sent and an ACK arrives. On the first call at
                        ' least 2 seconds after the send, with gflagUSBSend False, the fetch below
                        ' is sent.
                        If DateDiff(DateInterval.Second, gdateUSBSend, Now) >= 2 Then
                            'No answer - fetch last data
                            strMessage = ":FETC:SPECT:COMP?"
                            If OpenUSBDevice3000(gstrUSBDeviceName(gintCurrentDeviceNo), 115000) Then
                                ' The status is set before the send, so a busy reply to this fetch
                                ' resends the fetch and not the start.
                                gintMeasureStatus = gcintMeasureStatusFetchSent
                                MFMSendString(gcControlSTX & strMessage & Format(USBCommGlobal.Checksum(strMessage), "000") & gcControlETX)
                            End If
                        End If
                    End If
                End If
            End If

    End Sub

    ''' <summary>
    ''' Does nothing while the current handle is 0. Otherwise it reads all queued bytes, adds them
    ''' to gstrMessageReceived and checks that buffer in this order: a complete frame, then ACK,
    ''' then NAK, then CAN. The first match wins, and the whole buffer is cleared, including any
    ''' text after the ETX. When nothing matches, the buffer is kept for the next call. A driver
    ''' error is logged, the device is closed and the slot is set to 0, which stops polling until it
    ''' is opened again.
    ''' </summary>
    Friend Sub MFMCommTimer(ByRef dgridPositions As Windows.Forms.DataGridView)
        Const lcstrThisProc As String = gcstrModuleName & "_MFMCommTimer"

        Dim llngLength As Integer
        Dim lnum As Byte
        Dim lstrReceived As String = Nothing
        Dim lintStpPos As Integer = 0

        Try

            ' lintStpPos records how far the routine got, and the error log shows it after "#".
            If FT_CurrentHandle(gintCurrentDeviceNo) <> 0 Then
                lintStpPos = 1

                FT_Status = FT_GetQueueStatus(FT_CurrentHandle(gintCurrentDeviceNo), FT_RxQ_Bytes)
                lintStpPos = 2
                If FT_Status = FT_OK Then
                    lintStpPos = 3
                    If FT_RxQ_Bytes > 0 Then
                        ' The string is sized one character longer than the queue count so the
                        ' driver can fill it. Only the first llngLength characters are used.
                        lstrReceived = Space(FT_RxQ_Bytes + 1)
                        FT_Status = FT_Read_String(FT_CurrentHandle(gintCurrentDeviceNo), lstrReceived, FT_RxQ_Bytes, llngLength)
                        lintStpPos = 4
                        If FT_Status = FT_OK Then
                            lintStpPos = 5
                            'Response from MFM instrument
                            gstrMessageReceived = gstrMessageReceived & Left(lstrReceived, llngLength)  'Concatinate current received buffer (if something from before is unprocessed)
                            If gflagCommLogging = True Then
                                CommLogWrite("Receive: " & lstrReceived)
                            End If

                            ' If there is no STX, InStr returns 0 and the search for ETX starts at
                            ' the first character. The test below then rejects that case because
                            ' STXPos must be above 0.
                            Dim STXPos As Integer = InStr(gstrMessageReceived, gcControlSTX)
                            Dim ETXPos As Integer = InStr(STXPos + 1, gstrMessageReceived, gcControlETX)

                            ' The flags are cleared each time data is read, so after this call
                            ' they describe only the latest reply.
                            gflagAck = False
                            gflagNAck = False
                            gflagBusy = False

                            ' Only the first STX and the first ETX after it are used. Without
                            ' both, the control-byte checks run instead.
                            If STXPos > 0 And ETXPos > STXPos Then
                                'If a message including STX and ETX is found
                                lnum = CByte(Mid(gstrMessageReceived, ETXPos - 3, 3))    'Read the checksum
                                ' The checksum is the three characters before ETX, and the payload
                                ' is everything between STX and the checksum. Example: STX at 1,
                                ' "ABC" at 2 to 4, "123" at 5 to 7 and ETX at 8 give checksum
                                ' Mid(5, 3) = "123" and payload Mid(2, 8-1-4 = 3) = "ABC". Text
                                ' before STX is discarded. CByte throws for text that is not a
                                ' number or is above 255, and the Catch then clears the buffer.
                                gstrMessageReceived = Mid(gstrMessageReceived, STXPos + 1, ETXPos - STXPos - 4)
                                ' Only a payload whose checksum matches is parsed. On a mismatch
                                ' the computed and received checksums are shown and the data is
                                ' dropped.
                                If USBCommGlobal.Checksum(gstrMessageReceived) = lnum Then
                                    ReadMFM3000Message(dgridPositions, gstrMessageReceived)

                                Else
                                    MessageBox.Show("Checksum Error!  " & USBCommGlobal.Checksum(gstrMessageReceived).ToString & " >< " & lnum.ToString)
                                End If
                                ' The buffer is cleared after a frame whether or not it was valid,
                                ' and sending is allowed again.
                                gstrMessageReceived = Nothing
                                gflagUSBSend = False   'not busy anymore and available for sending
                            ElseIf InStr(gstrMessageReceived, gcControlACK) > 0 Then
                                ' ACK is checked before NAK and CAN, so a buffer that holds
                                ' several control bytes is treated as an ACK.
                                gflagAck = True
                                gstrMessageReceived = Nothing
                                gflagUSBSend = False  'not busy anymore and available for sending
                            ElseIf InStr(gstrMessageReceived, gcControlNACK) > 0 Then
                                gflagNAck = True
                                gstrMessageReceived = Nothing
                                gflagUSBSend = False 'not busy anymore and available for sending
                            ElseIf InStr(gstrMessageReceived, Chr(CAN)) > 0 Then
                                ' The CAN byte counts as "busy", and MFMMeasTimer resends the
                                ' pending command on its next step.
                                gflagBusy = True
                                gstrMessageReceived = Nothing
                                gflagUSBSend = False
                            End If

                        Else
                            'FT_Status <> FT_OK
                            PelsalixGlobal.ErrorLogWrite(lcstrThisProc, "FT_Read_String error " & FT_Status.ToString)
                            ' The slot is set to 0 even if the close failed, so the next calls
                            ' skip polling until OpenUSBDevice3000 opens the device again.
                            CloseUSBDevice3000()
                            FT_CurrentHandle(gintCurrentDeviceNo) = 0
                        End If

                    ElseIf DateDiff(DateInterval.Second, gdateUSBSend, Now) >= 5 Then
                        'No answer after 5 seconds
                        gstrMessageReceived = Nothing
                        ' With an empty queue for 5 seconds after the last send, any partial reply
                        ' is dropped and sending is allowed again.
                        gflagUSBSend = False
                    End If

                Else
                    'FT_Status <> FT_OK
                    PelsalixGlobal.ErrorLogWrite(lcstrThisProc, "FT_GetQueueStatus error " & FT_Status.ToString)
                    CloseUSBDevice3000()
                    FT_CurrentHandle(gintCurrentDeviceNo) = 0
                End If
            End If

        Catch ex As Exception
            gstrMessageReceived = Nothing
            ' The "#" step number narrows down where the exception happened. For example, #5 means
            ' the read succeeded and the error came from frame handling, such as the checksum
            ' conversion or ReadMFM3000Message.
            ErrorLogWrite(lcstrThisProc, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message & " #" & lintStpPos.ToString)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & lcstrThisProc, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Chooses the parser by the command name found anywhere in the payload, then reads the fields
    ''' after the first "=" one at a time. Each field is taken up to the next ";" with Left, and the
    ''' rest is kept with Mid. When a ";" is missing, InStr gives 0, and Left with a length of -1
    ''' throws an ArgumentException. Any exception is logged and shown, and the fields already
    ''' stored stay in place. A non-numeric field makes CInt or CSng throw in the same way.
    ''' </summary>
    Public Sub ReadMFM3000Message(ByRef dgridPositions As Windows.Forms.DataGridView, ByVal strMessage As String)
        Const lcstrThisProc As String = gcstrModuleName & "_ReadMFM3000Message"

        Dim intPos As Integer
        Dim intLoopFreq As Integer
        Dim strHouer As String

        Try

            If InStr(strMessage, ":SYST:CONFIG=") > 0 Then
                '================================================================
                ': SYST: CONF =<System Info>; The system configuration information
                '                  shall be returned.
                '    System Info= Instrument Type; Serial number; Battery power; Options;
                '================================================================
                intPos = InStr(strMessage, gcstrEqual)
                ' Everything up to and including the first "=" is removed, so strMessage now
                ' starts with the first field.
                strMessage = Mid(strMessage, intPos + 1)
                '----------------------------------------------------------------
                intPos = InStr(strMessage, gcstrSemikolon)
                ' Field order for the configuration reply: instrument type, serial number, power
                ' mode, battery status, boot error, saved spectrum count, logging status. For
                ' example, "2;1234;1;80;0;5;1;" stores type 2 and serial 1234 for the current
                ' device and puts the other five values into the PelsalixGlobal arrays.
                gintInstrumentType(gintCurrentDeviceNo) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)
                '----------------------------------------------------------------
                intPos = InStr(strMessage, gcstrSemikolon)
                gintSerialNo(gintCurrentDeviceNo) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)
                '----------------------------------------------------------------
                intPos = InStr(strMessage, gcstrSemikolon)
                PelsalixGlobal.gintPowerMode(gintCurrentDeviceNo) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)
                '----------------------------------------------------------------
                intPos = InStr(strMessage, gcstrSemikolon)
                PelsalixGlobal.gintBatteryStatus(gintCurrentDeviceNo) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)
                '----------------------------------------------------------------
                intPos = InStr(strMessage, gcstrSemikolon)
                PelsalixGlobal.gintBootError(gintCurrentDeviceNo) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)
                '----------------------------------------------------------------
                intPos = InStr(strMessage, gcstrSemikolon)
                PelsalixGlobal.gintSavedSpectrumCount(gintCurrentDeviceNo) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)
                '----------------------------------------------------------------
                intPos = InStr(strMessage, gcstrSemikolon)
                PelsalixGlobal.gintLoggStatus(gintCurrentDeviceNo) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)

                intPos = InStr(strMessage, gcstrSemikolon)
                strHouer = Left(strMessage, intPos - 1)
                strMessage = Mid(strMessage, intPos + 1)

                intPos = InStr(strMessage, gcstrSemikolon)
                strHouer = Left(strMessage, intPos - 1)
                strMessage = Mid(strMessage, intPos + 1)

                intPos = InStr(strMessage, gcstrSemikolon)
                strHouer = Left(strMessage, intPos - 1)

            ElseIf InStr(strMessage, ":STAT:SYST=") > 0 Then
                '================================================================
                ': STAT: SYST =<System Info>; The system configuration information
                '                  shall be returned.
                '    System Info= Instrument Type; Serial number; Battery power; Options;
                '================================================================
                intPos = InStr(strMessage, gcstrEqual)
                ' The status reply has the same five fields as the configuration reply, from power
                ' mode to logging status, without type and serial. For example, "1;80;0;5;1;" sets
                ' power mode 1, battery 80, boot error 0, saved count 5 and logging status 1.
                strMessage = Mid(strMessage, intPos + 1)
                '----------------------------------------------------------------
                intPos = InStr(strMessage, gcstrSemikolon)
                ' These values go to the PelsalixGlobal arrays, the same ones that :SYST:CONFIG=
                ' fills.
                PelsalixGlobal.gintPowerMode(gintCurrentDeviceNo) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)
                '----------------------------------------------------------------
                intPos = InStr(strMessage, gcstrSemikolon)
                PelsalixGlobal.gintBatteryStatus(gintCurrentDeviceNo) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)
                '----------------------------------------------------------------
                intPos = InStr(strMessage, gcstrSemikolon)
                PelsalixGlobal.gintBootError(gintCurrentDeviceNo) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)
                '----------------------------------------------------------------
                intPos = InStr(strMessage, gcstrSemikolon)
                PelsalixGlobal.gintSavedSpectrumCount(gintCurrentDeviceNo) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)
                '----------------------------------------------------------------
                intPos = InStr(strMessage, gcstrSemikolon)
                PelsalixGlobal.gintLoggStatus(gintCurrentDeviceNo) = CInt(Left(strMessage, intPos - 1))

            ElseIf InStr(strMessage, ":FETC:SPECT:COMP=") > 0 Or InStr(strMessage, ":FETC:SPECT:STOR=") > 0 Then
                '================================================================
                ': FETC:SPECT:COMP = <data>;  Full spectrum
                'STX: FETC: SPEC: COMP =<Measurement time>;
                '     <Zero spectrum distance>;
                'Measurement standard index [0..1];
                '       < Band0 calculation settings >;
                '       {< Band n calculation settings >};
                '                 <ASCII CheckSum> <ETX>
                '   The <Measurement time> result parameter has the same
                '   format as in the :SYST: DATE and shall return the date of
                '   the first measured ½ spectrum (in case of complete measurement,
                '   concerning both band 0 and 1).
                '   <Zero spectrum distance> is the number of those ½ spectrums,
                '   which are newer than the ZERO detection was done.
                '   <Measurement standard index> is a natural number, which
                ': STOR:SPECT:COMP = <data>; Logger full spectrum data.
                '================================================================

                intPos = InStr(strMessage, gcstrEqual)
                ' Results go into slot gintCurrentMeasPositionNo, band 1. That number is separate
                ' from gintCurrentViewPositionNo, which the editing routines move.
                strMessage = Mid(strMessage, intPos + 1)

                'Retrieve date and time
                intPos = InStr(strMessage, gcstrSemikolon)
                ' The date is read from fixed character positions in the form yyyyMMddHHmmss,
                ' whatever the position of the ";" found just before. A value out of range makes
                ' the Date constructor throw.
                gclsCurrentMeasurement.MeasPositionDate(gintCurrentMeasPositionNo) = New Date(CInt(Left(strMessage, 4)), CInt(Mid(strMessage, 5, 2)), CInt(Mid(strMessage, 7, 2)), CInt(Mid(strMessage, 9, 2)), CInt(Mid(strMessage, 11, 2)), CInt(Mid(strMessage, 13, 2)), 0)
                strMessage = Mid(strMessage, intPos + 1)

                'Get zero spectrum distance  
                intPos = InStr(strMessage, gcstrSemikolon)
                ' The zero spectrum distance is kept per device and not per position.
                gintZeroSpecDist(gintCurrentDeviceNo) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)

                'Get Index of Band 0
                intPos = InStr(strMessage, gcstrSemikolon)
                ' This band standard number is compared with the measurement's standard after
                ' parsing, and UpdateDataGrid uses it to decide whether to show frequency limits.
                gclsCurrentMeasurement.BandStandardNo(gintCurrentMeasPositionNo, 1) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)

                'Get Low Frequency
                intPos = InStr(strMessage, gcstrSemikolon)
                gclsCurrentMeasurement.LowFreqLimit(gintCurrentMeasPositionNo, 1) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)

                'Get High Frequency
                intPos = InStr(strMessage, gcstrSemikolon)
                gclsCurrentMeasurement.HighFreqLimit(gintCurrentMeasPositionNo, 1) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)

                'Get Zoom Mode
                intPos = InStr(strMessage, gcstrSemikolon)
                gclsCurrentMeasurement.ZoomMode(gintCurrentMeasPositionNo, 1) = CInt(Left(strMessage, intPos - 1))
                strMessage = Mid(strMessage, intPos + 1)

                'Get the RMS Value
                intPos = InStr(strMessage, gcstrSemikolon)
                ' The instrument sends "." as its decimal point. Replacing it with
                ' USBCommGlobal.DecimalSeparator() lets CSng, which parses with the current
                ' culture, read "12.5" correctly on a system that uses a comma.
                gclsCurrentMeasurement.RMSValue(gintCurrentMeasPositionNo, 1) = CSng(Left(strMessage, intPos - 1).Replace(".", USBCommGlobal.DecimalSeparator()))
                strMessage = Mid(strMessage, intPos + 1)

                'Get the highest measured value
                intPos = InStr(strMessage, gcstrSemikolon)
                gclsCurrentMeasurement.HighValue(gintCurrentMeasPositionNo, 1) = CSng(Left(strMessage, intPos - 1).Replace(".", USBCommGlobal.DecimalSeparator()))
                strMessage = Mid(strMessage, intPos + 1)

                'Get the frequency of the highest measured value
                intPos = InStr(strMessage, gcstrSemikolon)
                gclsCurrentMeasurement.FreqHiValue(gintCurrentMeasPositionNo, 1) = CSng(Left(strMessage, intPos - 1).Replace(".", USBCommGlobal.DecimalSeparator()))
                strMessage = Mid(strMessage, intPos + 1)

                'Get the second highest measured value
                intPos = InStr(strMessage, gcstrSemikolon)
                gclsCurrentMeasurement.SecondValue(gintCurrentMeasPositionNo, 1) = CSng(Left(strMessage, intPos - 1).Replace(".", USBCommGlobal.DecimalSeparator()))
                strMessage = Mid(strMessage, intPos + 1)

                'Get the frequency of the second highest measured value
                intPos = InStr(strMessage, gcstrSemikolon)
                gclsCurrentMeasurement.FreqSecondValue(gintCurrentMeasPositionNo, 1) = CSng(Left(strMessage, intPos - 1).Replace(".", USBCommGlobal.DecimalSeparator()))
                strMessage = Mid(strMessage, intPos + 1)


                'Get the measured values
                intPos = InStr(strMessage, gcstrSemikolon)

                'First the measured values of Band 0
                For intLoopFreq = 1 To 295
                    ' Each measured value is two hex digits taken from the front of the string, so
                    ' CInt("&H1F") gives 31, and every value falls between 0 and 255. The 295
                    ' values must follow each other without separators. If the data runs out,
                    ' CInt("&H") throws, and the status reset and grid update below are skipped.
                    gclsCurrentMeasurement.MeasValue(gintCurrentMeasPositionNo, 1, intLoopFreq) = CInt("&H" & Left(strMessage, 2))
                    strMessage = Mid(strMessage, 3)
                Next intLoopFreq

                ' Reached only after every field has parsed, so the state machine in MFMMeasTimer
                ' stops only on a complete result.
                gintMeasureStatus = gcintMeasureStatusIdle

                ' The grid is redrawn so the new RMS value and frequency range show at once.
                UpdateDataGrid(dgridPositions)

                ' The data is already stored when this check runs. A mismatch only beeps and
                ' warns, naming the expected standard from gstrMeasStandard.
                If gclsCurrentMeasurement.BandStandardNo(gintCurrentMeasPositionNo, 1) <> gclsCurrentMeasurement.MeasStandardNo Then
                    Beep()
                    MessageBox.Show("The instrument measurement standard is not " & gstrMeasStandard(gclsCurrentMeasurement.MeasStandardNo) & "!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                ' Setting this to 0 marks that no measurement is running.
                gintCurrentSpectrumNo = 0  'measure process not active


            ElseIf InStr(strMessage, ":FETC:SPECT:TOTAL=") > 0 Then
                ' A total-spectrum reply only beeps, and no data from it is stored.
                Beep()

            End If


        Catch ex As Exception
            ' Errors from any branch come here, and the buffer that MFMCommTimer passed in has
            ' already been cleared by then.
            ErrorLogWrite(lcstrThisProc, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & lcstrThisProc, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Module
