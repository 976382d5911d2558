' Collects the descriptive data for a new measurement under a TCO standard and saves it through
' the shared global gclsCurrentMeasurement object. Load replaces that object with a fresh
' clsMeasurement that keeps only the standard number, and it fills the applicant combo from
' gclsApplicant. Save copies every input into the object and calls MFMAccess.MeasurementWrite, so
' it relies on Load having run first. Each edit handler clears a private saved flag. Save sets the
' flag again, and Close asks for confirmation while the flag is false.
Option Strict Off
Option Explicit On

Friend Class frmNewMeasTCOTest
    Inherits System.Windows.Forms.Form
    ' ********************************************************************
    ' ** Form name: frmNewMeasTCOTest
    ' ** Purpose:   Entering measurement details according to TCO standard
    ' ** Methods:   Form: load, close
    ' ********************************************************************
    Private Const mstrFormName As String = "frmNewMeasTCOTest"
    ''' <summary>
    ''' Starts True, so a form that is opened and closed without edits closes with no prompt. The
    ''' change handlers below set it False. It becomes True again only in btnSave_Click, after
    ''' MeasurementWrite returns.
    ''' </summary>
    Private mboolMeasuredDataSaved As Boolean = True

    Friend Sub New()
        Call InitializeComponent()
    End Sub

#Region "TCO Special Form Code"
    ''' <summary>
    ''' Answering No leaves the form open with its data intact. Either way of closing also clears
    ''' the global gfrmNewMeasTCOTest reference after Close.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        'User wants to close the form
        '
        If mboolMeasuredDataSaved = False Then
            If MessageBox.Show("Are you sure about closing without saving first?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            Else
                Call Me.Close()
                gfrmNewMeasTCOTest = Nothing
            End If
        Else
            Call Me.Close()
            gfrmNewMeasTCOTest = Nothing
        End If
    End Sub

    ''' <summary>
    ''' All fields are copied into gclsCurrentMeasurement before the screen size check. A rejected
    ''' size therefore leaves the object updated but unwritten, and the saved flag is unchanged.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' User wants to save
        '
        Me.Cursor = Cursors.WaitCursor
        'Get data on current measurement
        gclsCurrentMeasurement.IDNo = 0
        ' The applicant list is 1-based: the combo is filled from 1 to ItemCount, so combo index 0
        ' is applicant 1. With nothing selected, the measurement gets no applicant (0).
        gclsCurrentMeasurement.ApplicantNo = If(cbxApplicant.SelectedIndex < 0, 0, gclsApplicant(cbxApplicant.SelectedIndex + 1))

        gclsCurrentMeasurement.MeasDate = Now()
        gclsCurrentMeasurement.Description = tbxDescription.Text
        gclsCurrentMeasurement.MeasObjectBrand = tbxMeasObjectBrand.Text
        gclsCurrentMeasurement.MeasObjectType = tbxMeasObjectType.Text
        gclsCurrentMeasurement.MeasObjectModel = tbxMeasObjectModel.Text
        gclsCurrentMeasurement.MeasObjectSerialNo = tbxMeasObjectSerialNo.Text
        gclsCurrentMeasurement.MeasObjectElData = tbxMeasObjectElData.Text
        ' Val reads only the leading number and gives 0 for text that is not numeric, and CInt
        ' then rounds half to even. For example, "24.5 in" becomes 24, "26.5" becomes 26 and
        ' passes the check below, and "26.6" becomes 27 and is rejected.
        gclsCurrentMeasurement.MeasObjectScreenSize = CInt(Val(tbxMeasObjectScreenSize.Text))
        gclsCurrentMeasurement.MeasObjectComment(1) = tbxMeasObjectComment.Text
        gclsCurrentMeasurement.TestOperator = tbxOperator.Text
        gclsCurrentMeasurement.OpConditions(1) = tbxOpConditions_1.Text
        gclsCurrentMeasurement.OpConditions(2) = tbxOpConditions_2.Text
        gclsCurrentMeasurement.OpConditions(3) = tbxOpConditions_3.Text
        gclsCurrentMeasurement.Comments(1) = tbxComment_1.Text
        gclsCurrentMeasurement.Comments(2) = tbxComment_2.Text
        gclsCurrentMeasurement.Comments(3) = tbxComment_3.Text

        ' The limit is tested on the rounded integer, not on the text the user typed.
        If gclsCurrentMeasurement.MeasObjectScreenSize > 26 Then
            MessageBox.Show("Screensize must not exceed 26 inches!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Save the measurement
            Call MFMAccess.MeasurementWrite()
            ' Reached only on the branch that wrote the measurement, so a rejected save still
            ' prompts on close.
            mboolMeasuredDataSaved = True
            MessageBox.Show("Saved!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Resets the shared measurement state for a new entry. Only the standard number survives from
    ''' the previous gclsCurrentMeasurement.
    ''' </summary>
    Private Sub frmNewMeasTCOTest_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Form load procedure
        ' Initialize form fields and the applicant list
        '
        Const strProcName As String = "frmNewMeasTCOTest_Load"
        Dim intStandard As Integer
        Dim i As Integer

        intStandard = gclsCurrentMeasurement.MeasStandardNo

        Try
            Me.Cursor = Cursors.WaitCursor

            ' Indexes gstrTCOStandard by the standard number of the object that still exists here,
            ' which is the same value as intStandard.
            Me.Text = "Registration of measurement according to " & gstrTCOStandard(gclsCurrentMeasurement.MeasStandardNo)

            ' These shared position counters are reset together with the new measurement object.
            gintCurrentMeasPositionNo = 0
            gintPositionsCount = 0

            gclsCurrentMeasurement = New clsMeasurement
            gclsCurrentMeasurement.MeasStandardNo = intStandard

            'Fill combobox with applicants
            Call cbxApplicant.Items.Clear()
            ' The loop is 1-based to match gclsApplicant, which lets btnSave_Click map combo index
            ' n to applicant n+1. If ItemCount is 0 the combo stays empty, and a save stores
            ' applicant 0.
            For i = 1 To gclsApplicant.ItemCount
                ' Each entry shows the applicant number, company and department, in the same order
                ' as gclsApplicant.
                Call cbxApplicant.Items.Add(CStr(gclsApplicant(i)) & " " & gclsApplicant.CompanyName(i) & " " & gclsApplicant.Department(i))
            Next i

            ' Leaving from inside Try still runs Finally, so the cursor is reset on this path too.
            Exit Sub

        Catch excp As Exception
            ' A failure is logged and reported, but the form stays open with whatever setup had
            ' finished, possibly without the new measurement object.
            Call ErrorLogWrite(strProcName, excp.Source & ": " & excp.GetType.ToString & "/" & excp.Message)
            Call MessageBox.Show(gstrLge_UnexpectedError & ":" & excp.GetType.ToString & "/" & excp.Message & "/" & strProcName, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#Region "Datachanged = false"

    ''' <summary>
    ''' Every input control has a handler like this one that marks the data unsaved. A newly added
    ''' input needs its own handler here, or edits to it will close without a prompt.
    ''' </summary>
    Private Sub cbxApplicant_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxApplicant.SelectedIndexChanged
        mboolMeasuredDataSaved = False
    End Sub

    Private Sub tbxComment_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxComment_1.TextChanged
        mboolMeasuredDataSaved = False
    End Sub

    Private Sub tbxComment_2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxComment_2.TextChanged
        mboolMeasuredDataSaved = False
    End Sub

    Private Sub tbxComment_3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxComment_3.TextChanged
        mboolMeasuredDataSaved = False
    End Sub
    Private Sub tbxDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxDescription.TextChanged
        mboolMeasuredDataSaved = False
    End Sub

    Private Sub tbxOpConditions_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxOpConditions_1.TextChanged
        mboolMeasuredDataSaved = False
    End Sub

    Private Sub tbxOpConditions_2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxOpConditions_2.TextChanged
        mboolMeasuredDataSaved = False
    End Sub

    Private Sub tbxOpConditions_3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxOpConditions_3.TextChanged
        mboolMeasuredDataSaved = False
    End Sub

    Private Sub tbxOperator_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxOperator.TextChanged
        mboolMeasuredDataSaved = False
    End Sub
    ''' <summary>
    ''' Also fires for text that Val will later turn into 0.
    ''' </summary>
    Private Sub tbxMeasObjectScreenSize_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxMeasObjectScreenSize.TextChanged
        mboolMeasuredDataSaved = False
    End Sub
    Private Sub tbxMeasObjectBrand_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxMeasObjectBrand.TextChanged
        mboolMeasuredDataSaved = False
    End Sub
    Private Sub tbxMeasObjectComment_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxMeasObjectComment.TextChanged
        mboolMeasuredDataSaved = False
    End Sub
    ''' <summary>
    ''' The designer sets this label's text while the form is built; only a change after that marks
    ''' the form unsaved, so an untouched form still closes without a prompt.
    ''' </summary>
    Private Sub lblMeasObjectComment_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMeasObjectComment.TextChanged
        If Me.Created Then mboolMeasuredDataSaved = False
    End Sub
    Private Sub tbxMeasObjectElData_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxMeasObjectElData.TextChanged
        mboolMeasuredDataSaved = False
    End Sub
    Private Sub tbxMeasObjectModel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxMeasObjectModel.TextChanged
        mboolMeasuredDataSaved = False
    End Sub
    Private Sub tbxMeasObjectSerialNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxMeasObjectSerialNo.TextChanged
        mboolMeasuredDataSaved = False
    End Sub
    Private Sub tbxMeasObjectType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxMeasObjectType.TextChanged
        mboolMeasuredDataSaved = False
    End Sub
#End Region

#End Region

End Class
