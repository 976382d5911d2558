' Lets the user pick a stored measurement file, lists each stored position in it, and appends
' selected positions to the current measurement. StoredMeasurementFileRead fills the shared
' gclsStoredMeasurement object and returns the position count, which is kept in
' gintSavedSpectrumCount(0). The load and copy routines both read that shared state, and both map
' a 0-based list row to the 1-based stored position one higher. Closing the form zeroes the stored
' counts.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Friend Class frmMFMStorageHandler

    'Constants

    Private Const ConstModuleName As String = "frmMFMStorageHandler"

    Private Sub frmMFMStorageHandler_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Routine run when form is loaded.
        ' Sets initial conditions for the form, called on load, including display of the stored measurements.
        '
        ' Sections:
        '
        '   1. Initial display conditions
        '   2. Fill listview box with stored device measurements

        Dim intMoveCount As Integer
        Dim strProcName As String

        ' The rows are built in this array first and then added to the list view in a single
        ' AddRange call.
        Dim lvItems() As ListViewItem

        ' Variable declarations

        strProcName = "frmMFMStorageHandler_Load"

        ' Section 1: Initial display conditions
        '------------------------------------------------------------------

        Try

            Me.Cursor = Cursors.WaitCursor

            Me.Text = "Stored Measurements"

            ' Set column widths
            lvwStorage.Columns.Clear()
            lvwStorage.Columns.Add("Date / Time", 120, HorizontalAlignment.Right)
            lvwStorage.Columns.Add("Meas Standard", 100, HorizontalAlignment.Center)
            lvwStorage.Columns.Add("Value", 100, HorizontalAlignment.Right)


            ' Dialog box init
            OpenFileDialogStorage = New System.Windows.Forms.OpenFileDialog
            OpenFileDialogStorage.InitialDirectory = System.Windows.Forms.Application.StartupPath
            ' This overrides the startup path set just above, so the dialog opens in the
            ' configured storage folder.
            OpenFileDialogStorage.InitialDirectory = gstructConfig.MeasStoragePath
            OpenFileDialogStorage.Filter = "Stored meas file (*.dat)|*.dat|All files (*.*)|*.*"
            OpenFileDialogStorage.FilterIndex = 1
            OpenFileDialogStorage.RestoreDirectory = True
            OpenFileDialogStorage.Multiselect = False

            ' The dialog result is not checked. A cancelled dialog leaves FileName empty, so the
            ' read is skipped and whatever count is already in gintSavedSpectrumCount(0) is used.
            OpenFileDialogStorage.ShowDialog()

            If Len(OpenFileDialogStorage.FileName) > 0 Then
                ' Get values from stored measurement file
                gintSavedSpectrumCount(0) = StoredMeasurementFileRead(OpenFileDialogStorage.FileName)
            End If

            ' The upper bound is count minus one, so a count of 3 gives rows 0 to 2. A count of 0
            ' gives an empty array, and the loop below does not run.
            ReDim lvItems(gintSavedSpectrumCount(0) - 1)

            ' Section 2: Fill list view with stored values
            '------------------------------------------------------------------
            For intMoveCount = 0 To gintSavedSpectrumCount(0) - 1

                ' Row intMoveCount shows stored position intMoveCount + 1, and only channel 1 of
                ' each position is listed.
                lvItems(intMoveCount) = New ListViewItem(Format(gclsStoredMeasurement.MeasPositionDate(intMoveCount + 1), "yyyy-MM-dd HH:mm:ss"))
                ' The stored band standard number is used as an index into the table of standard
                ' names.
                lvItems(intMoveCount).SubItems.Add(gstrMeasStandard(gclsStoredMeasurement.BandStandardNo(intMoveCount + 1, 1)))
                ' The RMS value is shown to one decimal place, so 12.345 displays as "12.3".
                lvItems(intMoveCount).SubItems.Add(Format(gclsStoredMeasurement.RMSValue(intMoveCount + 1, 1), "0.0"))


            Next

            ' The list is cleared before adding, so reloading replaces the rows rather than
            ' appending to them.
            lvwStorage.Items.Clear()
            lvwStorage.Items.AddRange(lvItems)

            lvwStorage.Refresh()


        Catch ex As Exception
            ' Any failure is shown to the user and also logged, and the cursor is still reset
            ' after the Try block.
            System.Windows.Forms.MessageBox.Show(ex.Source & ": " & ex.Message)
            ErrorLogWrite(strProcName, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        ' Routine to close the Stored value handler form

        gintSavedSpectrumCount(gintCurrentDeviceNo) = 0
        ' Both the current device's count and slot 0 are zeroed, so stale stored counts are not
        ' reused later.
        gintSavedSpectrumCount(0) = 0
        Me.Close()

        gfrmMFMStorageHandler = Nothing

    End Sub

    Private Sub btnCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCopy.Click
        ' Routine to copy values for all selected items in listbox into the current
        ' measurement. 
        '
        ' Each selected positions data is copied into the current meas starting at the next
        ' available position in the original measurement.

        Dim intMoveCount As Integer
        Dim intPosCount As Integer


        ' This relies on the list rows staying in the same order as the loaded stored positions.
        For intMoveCount = 0 To lvwStorage.Items.Count - 1
            If lvwStorage.Items(intMoveCount).Selected Then


                ' Set description from the stored measurement date
                gclsCurrentMeasurement.PosDescription(gclsCurrentMeasurement.PositionsCount + 1) = "Stored " & Format(gclsStoredMeasurement.MeasPositionDate(intMoveCount + 1), "yyyy-MM-dd HH:mm:ss")


                ' Sets gclsCurrentMeasurement values to those from gclsStoredMeasurement for device 1
                gclsCurrentMeasurement.MeasPositionDate(gclsCurrentMeasurement.PositionsCount + 1) = gclsStoredMeasurement.MeasPositionDate(intMoveCount + 1)
                ' Every field for one row is written to PositionsCount + 1, the next free
                ' position. For example, with 4 existing positions, two selected rows land at 5
                ' and 6.
                gclsCurrentMeasurement.BandStandardNo(gclsCurrentMeasurement.PositionsCount + 1, 1) = gclsStoredMeasurement.BandStandardNo(intMoveCount + 1, 1)
                gclsCurrentMeasurement.LowFreqLimit(gclsCurrentMeasurement.PositionsCount + 1, 1) = gclsStoredMeasurement.LowFreqLimit(intMoveCount + 1, 1)
                gclsCurrentMeasurement.HighFreqLimit(gclsCurrentMeasurement.PositionsCount + 1, 1) = gclsStoredMeasurement.HighFreqLimit(intMoveCount + 1, 1)
                gclsCurrentMeasurement.ZoomMode(gclsCurrentMeasurement.PositionsCount + 1, 1) = gclsStoredMeasurement.ZoomMode(intMoveCount + 1, 1)

                gclsCurrentMeasurement.RMSValue(gclsCurrentMeasurement.PositionsCount + 1, 1) = gclsStoredMeasurement.RMSValue(intMoveCount + 1, 1)
                gclsCurrentMeasurement.HighValue(gclsCurrentMeasurement.PositionsCount + 1, 1) = gclsStoredMeasurement.HighValue(intMoveCount + 1, 1)
                gclsCurrentMeasurement.FreqHiValue(gclsCurrentMeasurement.PositionsCount + 1, 1) = gclsStoredMeasurement.FreqHiValue(intMoveCount + 1, 1)
                gclsCurrentMeasurement.SecondValue(gclsCurrentMeasurement.PositionsCount + 1, 1) = gclsStoredMeasurement.SecondValue(intMoveCount + 1, 1)
                gclsCurrentMeasurement.FreqSecondValue(gclsCurrentMeasurement.PositionsCount + 1, 1) = gclsStoredMeasurement.FreqSecondValue(intMoveCount + 1, 1)
                ' All 295 points of the channel 1 spectrum are copied.
                For intPosCount = 1 To 295
                    gclsCurrentMeasurement.MeasValue(gclsCurrentMeasurement.PositionsCount + 1, 1, intPosCount) = gclsStoredMeasurement.MeasValue(intMoveCount + 1, 1, intPosCount)
                Next


                ' The count is incremented only after all of the row's fields are written.
                ' Incrementing it earlier would spread one row's data across two positions.
                gclsCurrentMeasurement.PositionsCount += 1

            End If
        Next

    End Sub
End Class
