' Dialog that, when loaded, shows an hourglass cursor, sets the Close button caption and calls
' showValues, and closes when that button is clicked. Each procedure catches its own exceptions,
' writes them to the shared error log and shows them in a message box. Load restores the cursor in
' Finally either way.
Imports System.IO.Ports
Imports Microsoft.Win32

Friend Class frmMeasInfo
#Region "Declarations"
    ''' <summary>
    ''' Prefix for procedure names, so log entries and messages read, for example, frmMeasInfo_Load.
    ''' </summary>
    Const mstrModuleName As String = "frmMeasInfo"
#End Region

#Region "Eventhandlers"
    Private Sub btnClose_Click(ByVal Sender As System.Object, ByVal E As System.EventArgs) Handles btnClose.Click
        'Close the form
        Me.Close()
    End Sub
#End Region

#Region "Eventhandlers"
    Private Sub frmMeasInfo_Load(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Initiats form
        Dim mstrProcName As String = mstrModuleName & "_Load"
        Dim mastrPorts() As String
        mastrPorts = SerialPort.GetPortNames()
        Try
            'Set mouse cursor to hour glass
            Cursor = Cursors.WaitCursor

            'Setup button captions
            btnClose.Text = "Stäng"

            'Show values
            showValues()

        Catch Exc As Exception
            ' The entry holds the exception source, type and message under the procedure name.
            PelsalixGlobal.ErrorLogWrite(mstrProcName, Exc.Source & ": " & Exc.GetType().ToString & "/" & Exc.Message)
            System.Windows.Forms.MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & Exc.GetType().ToString & "/" & Exc.Message & "/" & mstrProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Set mouse cursor to default
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Catches its own errors, so a failure here is reported under frmMeasInfo_ShowValues and does
    ''' not reach the Load handler.
    ''' </summary>
    Private Sub showValues()
        Dim mstrProcName As String = mstrModuleName & "_ShowValues"

        Try

        Catch Exc As Exception
            PelsalixGlobal.ErrorLogWrite(mstrProcName, Exc.Source & ": " & Exc.GetType().ToString & "/" & Exc.Message)
            System.Windows.Forms.MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & Exc.GetType().ToString & "/" & Exc.Message & "/" & mstrProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
    End Sub
#End Region

End Class
