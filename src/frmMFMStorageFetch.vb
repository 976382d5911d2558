Option Strict On
Option Explicit On 

Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Friend Class frmMFMStorageFetch

    Private Const ConstModuleName As String = "frmMFMStoredFetch"

    Private Sub frmMFMStoredFetch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Sets defaults on form load.
        '
        ' Sections:
        '   1. Set the display caption
        '   2. Call init routine in storage fetch class module
        '   3. Initialise the progress display

        ' Section 1: Caption
        '------------------------------------------------------------------

        Me.Cursor = Cursors.WaitCursor

        Me.Text = "Stored Measurements"

        ' Section 2: Init
        '------------------------------------------------------------------

        ' Call init routine for storage fetch
        gclsMFMStorageFetch.FetchInit()

        ' Section 3: Initialise the progress display.
        lblStatus.Visible = True
        ProgressBar1.Visible = True


        ' Set extent of progress bar. We set this to 0 initially. We will increase
        ' this when we get the stream of measurements from the instrument
        ProgressBar1.Minimum = 0
        ' Maximum and Value both start at 0 so the bar stays empty until the first tick sets the
        ' real count.
        ProgressBar1.Maximum = 0

        ProgressBar1.Value = 0

        Me.Cursor = Cursors.Default


    End Sub


    Private Sub tmrStorageFetch_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrStorageFetch.Tick
        ' Trigger procedure to loop until all measurements are back from the device. We check every
        ' time to see how many we are expecting, and update the progress bar.

        ' Sections:
        '   1. Switch OFF the timer
        '   2. Update the progress status.
        '

        ' Turn off timer while the status is updated
        ' We turn it on again at the end of the routine

        ' Section 1: Turn off timer
        '-----------------------------------------------------------

        tmrStorageFetch.Enabled = False

        ' Section 2: Keep checking the value to see the progress
        '           Show progress in progress bar
        '------------------------------------------------------

        If gclsMFMStorageFetch.InProgress Then
            ' Only the bar is hidden when no fetch is running; the status label below is still
            ' refreshed on every tick.
            ProgressBar1.Visible = True
        Else
            ProgressBar1.Visible = False
        End If

        lblStatus.Text = gclsMFMStorageFetch.StatusText

        ' Check maximum
        If gclsMFMStorageFetch.StoredSpectrumCount >= 0 Then
            ' A negative count falls back to 0 so the bar never gets a negative Maximum.
            ProgressBar1.Maximum = gclsMFMStorageFetch.StoredSpectrumCount
        Else
            ProgressBar1.Maximum = 0
        End If

        ' ProgressBar throws if Value is outside Minimum..Maximum, so out-of-range numbers show as
        ' 0. A negative count always ends here too.
        If gclsMFMStorageFetch.CurrentSpectrumNo >= 0 And gclsMFMStorageFetch.CurrentSpectrumNo <= gclsMFMStorageFetch.StoredSpectrumCount Then
            ProgressBar1.Value = gclsMFMStorageFetch.CurrentSpectrumNo
        Else
            ProgressBar1.Value = 0
        End If

        ' Start the timer again for next time
        tmrStorageFetch.Enabled = True


    End Sub

    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        Me.Close()

        ' Clears the shared flag that each tick reads to decide whether the bar is shown.
        gclsMFMStorageFetch.InProgress = False

        gfrmMFMStorageFetch = Nothing

    End Sub
End Class
