Option Strict Off
Option Explicit On

Friend Class frmInfo
	Inherits System.Windows.Forms.Form
	Private Const mstrForm As String = "frmInfo"
	
	' *************************************************
	' Stänger formen
	Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        Me.Close()  'Close the form
        ' Clearing the global after Close keeps it from referring to this closed form.
        gfrmInfo = Nothing  'Reset the form variable
	End Sub
	
	' *************************************************
	' Programmets version
	Private Sub frmInfo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'Show the program title and specific release information
        Me.Text = "About MFM 3000 Software"      'Set the caption - program name
        gbxVersion.Text = "MFM 3000 Software"   'Set the version label text - program name
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString     'Set the version label text - version number

    End Sub
End Class
