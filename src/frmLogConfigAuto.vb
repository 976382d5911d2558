' A dialog whose Load, Save and Close handlers each bracket their work with a wait cursor; Load
' logs and reports any exception, and Save only shows a confirmation.
Option Strict Off
Option Explicit On
Friend Class frmLogConfigAuto
   Inherits System.Windows.Forms.Form
    Private Const THIS As String = "frmLogConfigAuto"
	
    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
        Me.Cursor = Cursors.WaitCursor
        ' Show blocks until the box is dismissed, so the wait cursor stays for that whole time.
        MessageBox.Show("Saved!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub frmLogConfigAuto_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Gives error entries the form and procedure name, here "frmLogConfigAuto_Load".
        Const THIS_PROC As String = THIS & "_Load"
        Try
            Me.Cursor = Cursors.WaitCursor
        Catch ex As Exception
            PelsalixGlobal.ErrorLogWrite(THIS_PROC, ex.Source + ": " + ex.GetType().ToString + "/" + ex.Message)
            MessageBox.Show((LanguageGlobal.gstrLge_UnexpectedError + ":" + ex.GetType().ToString + "/" + ex.Message + "/" + THIS_PROC), "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success or failure, so the cursor never stays stuck in the wait state.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
