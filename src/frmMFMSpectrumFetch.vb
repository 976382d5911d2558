''' <summary>
''' Shows the state of a spectrum download carried out by gclsMFMSpectrumFetch, polling it on a
''' timer. Load clears gflagFetchSpectrumDone and calls FetchInit. Each tmrSpectrumFetch tick then
''' copies InProgress, StatusText and the XMODEM packet counters into the label and progress bar.
''' Closing the form sets InProgress to False and clears the global form reference.
''' </summary>
Friend Class frmMFMSpectrumFetch
	Inherits System.Windows.Forms.Form
	'===============================================================================
	Private Const mconstrThisForm As String = "frmMFMSpectrumFetch"

    '------------------------------------------------------------------------------
	Private Sub frmMFMSpectrumFetch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Me.Cursor = Cursors.WaitCursor

		' set text for first control
		Me.Text = "Import Spectrum"

		gflagFetchSpectrumDone = False
		gclsMFMSpectrumFetch.FetchInit()

        lblStatus.Visible = True
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 0
        ' Maximum stays 0 until the fetch reports a packet count, so the bar starts empty with a
        ' range of zero.
        ProgressBar1.Maximum = 0
        ProgressBar1.Value = 0

        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

	'------------------------------------------------------------------------------
	Private Sub tmrSpectrumFetch_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrSpectrumFetch.Tick

        ' The timer is off during the update and restarted at its end, so ticks never overlap.
        tmrSpectrumFetch.Enabled = False

        '-----------------------------------------------------------------------------------------
        ' show communication status
        '-----------------------------------------------------------------------------------------
        If gclsMFMSpectrumFetch.InProgress = True Then
            ProgressBar1.Visible = True
        Else
            ProgressBar1.Visible = False
        End If

        '-----------------------------------------------------------------------------------------
        ' show communication status
        '-----------------------------------------------------------------------------------------
        lblStatus.Text = gclsMFMSpectrumFetch.StatusText

        '-----------------------------------------------------------------------------------------
        ' show communication progress
        '-----------------------------------------------------------------------------------------
        If gclsMFMSpectrumFetch.XmodemPacketCount >= 0 Then
            ' A negative packet count leaves Maximum at 0.
            ProgressBar1.Maximum = CInt(gclsMFMSpectrumFetch.XmodemPacketCount)
        Else
            ProgressBar1.Maximum = 0
        End If

        ' Maximum is set first, so this check uses this tick's count. A packet number outside 0 to
        ' the count is shown as 0, since ProgressBar.Value throws for values outside Minimum to
        ' Maximum. For example, with 40 packets and packet 12 current, the bar shows 12 of 40.
        If gclsMFMSpectrumFetch.CurrentXmodemPacketNo >= 0 And gclsMFMSpectrumFetch.CurrentXmodemPacketNo <= gclsMFMSpectrumFetch.XmodemPacketCount Then
            ProgressBar1.Value = CInt(gclsMFMSpectrumFetch.CurrentXmodemPacketNo)
        Else
            ProgressBar1.Value = 0
        End If

        tmrSpectrumFetch.Enabled = True

    End Sub

    '------------------------------------------------------------------------------
    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        Me.Close()
        ' InProgress is set False here, the one place in this form that writes it.
        gclsMFMSpectrumFetch.InProgress = False
        gfrmMFMSpectrumFetch = Nothing
    End Sub


End Class
