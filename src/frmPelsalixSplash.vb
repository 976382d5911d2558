Option Compare Binary
Option Explicit On
Option Strict On

Friend Class frmPelsalixSplash
    Private Const strMeName As String = "frmPelsalixSplash"

	Friend Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

    Private Sub frmSplash_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Replaces the designer text "MFM 3000" with the full product name when the form loads.
        Me.lblProductName.Text = "MFM 3000 Software"
    End Sub
End Class
