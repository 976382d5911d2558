' Handles a small configuration dialog: Close dismisses the form, Save shows a modal "Saved!"
' confirmation under a wait cursor, and Load sets a wait cursor inside an error-handling block.
' Errors during loading go to the shared error log and to the user, and the cursor is reset
' afterwards.
Option Strict Off
Option Explicit On


Friend Class frmLogConfigManual
	Inherits System.Windows.Forms.Form

	' Celler i "frmLogConfigManual"
	' cbxMeasureCount, Antal mätningar, ComboBox
	' lblMeasureCount, Label

	' Namn på formen
	Const mstrForm As String = "frmLogConfigManual"

	' ************************************************
	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
		Me.Close()
	End Sub

	' ************************************************
	Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
		' The wait cursor stays up while the modal message box is open and returns to default only
		' after the user dismisses it.
		Me.Cursor = Cursors.WaitCursor

		System.Windows.Forms.MessageBox.Show("Saved!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Information)

		Me.Cursor = Cursors.Default
	End Sub

	' ************************************************
	' Öppnar frmLogConfigManual

	Private Sub frmLogConfigManual_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Namn på funktionen
		Const mstrFunction As String = mstrForm & "_Load"

		' Finally restores the default cursor whether or not an error occurs, so the wait cursor
		' lasts only for the load. Any exception is logged with its source, type and message, then
		' shown with the localized unexpected-error text and this function's name.
		Try
			Me.Cursor = Cursors.WaitCursor
        Catch excError As Exception
            'funktionsnamnet, felmeddelande
            Call ErrorLogWrite(mstrFunction, excError.Source & ": " & excError.GetType().ToString & "/" & excError.Message)

            'programspråkenlig felsökningsinformation
            System.Windows.Forms.MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & excError.GetType().ToString & "/" & excError.Message & "/" & mstrFunction, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'mus
            Me.Cursor = Cursors.Default
        End Try
	End Sub

End Class
