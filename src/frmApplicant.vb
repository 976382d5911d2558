''' <summary>
''' Dialog that edits one applicant at a time through the global gclsApplicant, indexed by combo
''' position.
''' </summary>
Friend Class frmApplicant
    Inherits System.Windows.Forms.Form

    '*********************************************************************************
    'File Name: frmApplicant.vb
    '
    'Description:
    'Form to edit the applicant.
    '*********************************************************************************


    Private Const mstrModuleName As String = "frmApplicant" 'Name of this module; used for error message

    ''' <summary>
    ''' 0 means a new applicant held in slot 0. 1 to ItemCount is a stored applicant and equals the
    ''' combo index.
    ''' </summary>
    Private mintApplicant As Integer 'number of shown/selected applicant


#Region "Button and Menue Handling"

    '-----------------------------------------------------------------------------------------------------------
    '*** handles a click on the EXIT button ***
    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click

        'ask if the user really wants to exit without saving first, if there occured a change on the shown values:
        If tbxCompanyName.Text = gclsApplicant.CompanyName(mintApplicant) _
            And tbxDepartment.Text = gclsApplicant.Department(mintApplicant) _
            And tbxAdress.Text = gclsApplicant.Adress(mintApplicant) _
            And tbxCity.Text = gclsApplicant.City(mintApplicant) _
            And tbxCountry.Text = gclsApplicant.Country(mintApplicant) _
            Then
            'if no change has been made, exit the form
            Me.Close()
            gfrmApplicant = Nothing
        Else
            'if there are some changes, ask the user if he really want to exit without saving first
            Select Case MessageBox.Show("Are you sure about closing without saving first?", _
                                        "MFM 3000 Software", _
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question)
                ' The form stays open and the unsaved edits stay in the text boxes.
                Case DialogResult.No : Exit Sub 'do not close the form
                ' Only Yes reaches here. The edits are dropped, since the class is written only on
                ' Save.
                Case Else ' = DialogResult.Yes; do not save first but close
                    Me.Close()
                    gfrmApplicant = Nothing
            End Select
        End If

    End Sub

    '-----------------------------------------------------------------------------------------------------------
    '*** handles a click on the SAVE button ***
    Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
        Const strMethodName As String = "frmApplicant_btnSave_Click" ' Name of this method; used for error message
        Dim intAppl As Integer 'loop

        'change the cursor to do not allow any movement in the mask:
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        'write the values into the class:
        gclsApplicant.CompanyName(mintApplicant) = tbxCompanyName.Text
        gclsApplicant.Department(mintApplicant) = tbxDepartment.Text
        gclsApplicant.Adress(mintApplicant) = tbxAdress.Text
        gclsApplicant.City(mintApplicant) = tbxCity.Text
        gclsApplicant.Country(mintApplicant) = tbxCountry.Text

        'Save it in the access database and refresh the class:
        MFMAccess.ApplicantWrite(mintApplicant)
        ' ApplicantWrite gets only the slot number, so the class must hold the edited values
        ' first. Rereading rebuilds the list that the combo refill below depends on.
        MFMAccess.ApplicantAllRead() 'read all Applicant again

        'refresh the combo box:
        cbxApplicant.Items.Clear()
        ' This row must stay at index 0 so that combo indices keep matching slot numbers.
        cbxApplicant.Items.Add("New Applicant")
        For intAppl = 1 To gclsApplicant.ItemCount
            cbxApplicant.Items.Add(gclsApplicant.IDNo(intAppl).ToString + " " + gclsApplicant.CompanyName(intAppl) + " " + gclsApplicant.Department(intAppl))
        Next intAppl

        'select the new/modified item
        If mintApplicant = 0 Then
            ' Slot 0 has no combo row of its own, so after saving a new applicant the last row is
            ' selected.
            cbxApplicant.SelectedIndex = cbxApplicant.Items.Count - 1 'select last entrance
        Else
            ' Items.Clear reset SelectedIndex to -1, so this always raises SelectedIndexChanged.
            ' That handler sets mintApplicant and refills the text boxes from the reread class.
            cbxApplicant.SelectedIndex = mintApplicant 'select the item which has been modified
        End If

        'tell the user that everything has been saved:
        Dim strMessage As String = "Saved!"
        Dim nIcon As MessageBoxIcon = MessageBoxIcon.Information
        MessageBox.Show(strMessage, "MFM 3000 Software", MessageBoxButtons.OK, nIcon)

        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

#End Region

#Region "initialization"

    '-----------------------------------------------------------------------------------------------------------
    '*** handles the load event of the form ***
    Private Sub frmApplicant_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Const strMethodName As String = "frmApplicant_Load" ' Name of this method; used for error message
        Dim intAppl As Integer 'loop

        ' Any load error is logged and shown, and the form still opens.
        Try

            'initialize the Applicant class:
            gclsApplicant = New clsApplicant
            'get the Applicant values (if any):
            MFMAccess.ApplicantAllRead()

            'fill the combo box with all known applicantes:
            cbxApplicant.Items.Clear()
            cbxApplicant.Items.Add("New Applicant")
            For intAppl = 1 To gclsApplicant.ItemCount
                cbxApplicant.Items.Add(gclsApplicant.IDNo(intAppl).ToString + " " + gclsApplicant.CompanyName(intAppl) + " " + gclsApplicant.Department(intAppl))
            Next intAppl

            ' Selecting index 0 when no applicants exist raises SelectedIndexChanged. That clears
            ' slot 0 and shows empty boxes.
            If gclsApplicant.ItemCount > 0 Then
                'display the first applicant:
                mintApplicant = 1
            Else
                mintApplicant = 0
            End If

            'display the first entry (0=new entry or # of entry)
            cbxApplicant.SelectedIndex = mintApplicant

        Catch excp As Exception
            ErrorLogWrite(strMethodName, excp.Source & ": " & excp.GetType().ToString & "/" & excp.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excp.GetType().ToString & "/" & excp.Message & "/" & strMethodName, "MFM 3000 Software", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

#End Region


    '-----------------------------------------------------------------------------------------------------------
    '*** Show the applicant data of the shown number in the textboxes ***
    Private Sub ShowApplicant()
        Const strMethodName As String = "frmApplicant_ShowApplicant" ' Name of this method; used for error message

        Try

            ' For slot 0 the values are Nothing, so the boxes show empty text.
            tbxCompanyName.Text = gclsApplicant.CompanyName(mintApplicant)
            tbxDepartment.Text = gclsApplicant.Department(mintApplicant)
            tbxAdress.Text = gclsApplicant.Adress(mintApplicant)
            tbxCity.Text = gclsApplicant.City(mintApplicant)
            tbxCountry.Text = gclsApplicant.Country(mintApplicant)

        Catch excp As Exception
            ErrorLogWrite(strMethodName, excp.Source & ": " & excp.GetType().ToString & "/" & excp.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & excp.GetType().ToString & "/" & excp.Message & "/" & strMethodName, "MFM 3000 Software", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------------------------
    '*** Click the DELETE button ***
    Private Sub btnDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDelete.Click

        'delete the applicant from the database:
        MFMAccess.ApplicantDelete(gclsApplicant.IDNo(mintApplicant))

        'set all variables to 0:
        ClearApplicant()

        'refresh the class with the changes:
        MFMAccess.ApplicantAllRead()

        'refresh the combo box and display the first entry (0=new entry or # of entry):
        cbxApplicant.Items.Clear()
        cbxApplicant.Items.Add("New Applicant")
        For intAppl As Integer = 1 To gclsApplicant.ItemCount
            cbxApplicant.Items.Add(gclsApplicant.IDNo(intAppl).ToString + " " + gclsApplicant.CompanyName(intAppl) + " " + gclsApplicant.Department(intAppl))
        Next intAppl
        cbxApplicant.SelectedIndex = If(gclsApplicant.ItemCount > 0, 1, 0)

    End Sub

    '-----------------------------------------------------------------------------------------------------------
    '*** Select another applicant ***
    Private Sub cbxApplicant_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbxApplicant.SelectedIndexChanged

        ' The combo index doubles as the slot number in gclsApplicant, because row 0 is "New
        ' Applicant" and rows 1 to ItemCount are added in slot order.
        mintApplicant = cbxApplicant.SelectedIndex
        If mintApplicant = 0 Then 'clear all entries in case of a new appl
            ' Slot 0 is the work slot for a new applicant and is emptied on every selection of row
            ' 0. VB string comparison treats Nothing as "", so closing an untouched new entry does
            ' not ask for confirmation.
            gclsApplicant.IDNo(mintApplicant) = 0
            gclsApplicant.CompanyName(mintApplicant) = Nothing
            gclsApplicant.Department(mintApplicant) = Nothing
            gclsApplicant.Adress(mintApplicant) = Nothing
            gclsApplicant.City(mintApplicant) = Nothing
            gclsApplicant.Country(mintApplicant) = Nothing

        End If
        'show the values
        ShowApplicant()

    End Sub

    '-----------------------------------------------------------------------------------------------------------
    '*** clearing an applicant ***
    Private Sub ClearApplicant()
        Dim intApplNo As Integer 'loop

        ' Clears slots 0 to 100 inclusive, which is 101 slots.
        For intApplNo = 0 To 100
            gclsApplicant.IDNo(intApplNo) = 0
            gclsApplicant.CompanyName(intApplNo) = Nothing
            gclsApplicant.Department(intApplNo) = Nothing
            gclsApplicant.Adress(intApplNo) = Nothing
            gclsApplicant.City(intApplNo) = Nothing
            gclsApplicant.Country(intApplNo) = Nothing

        Next intApplNo

    End Sub

End Class
