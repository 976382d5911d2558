Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' Dialog for entering a new measurement and its numbered positions. It works on the shared
''' gclsCurrentMeasurement object.
''' </summary>
Friend Class frmNewMeasMFM3000Normal
    Inherits System.Windows.Forms.Form
    Private Const mstrThisForm As String = "frmNewMeasMFM3000Normal"

    ''' <summary>
    ''' This starts as True, so a form left untouched closes without a prompt. Any edit to an input
    ''' field sets it to False.
    ''' </summary>
    Private mblnSaved As Boolean = True

    Friend Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        ' AcceptButton is btnClose, so pressing Enter in any text box also comes here. This check
        ' is what keeps unsaved input from being dropped.
        If mblnSaved = False Then
            If MessageBox.Show("Are you sure about closing without saving first?", "MFM 3000 Software", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                Return
            Else
                Me.Close()
                gfrmNewMeasMFM3000Normal = Nothing
            End If
        Else
            Me.Close()
            gfrmNewMeasMFM3000Normal = Nothing
        End If
    End Sub


    Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
        Const mstrThisSub As String = "frmNewMeasMFM3000Normal_btnSave_Click"

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'Basic Data for Measurement
            gclsCurrentMeasurement.IDNo = 0
            gclsCurrentMeasurement.MeasDate = Now
            ' Load adds the applicants in order from 1, so combo entry k is applicant k+1, e.g.
            ' the third entry (SelectedIndex 2) maps to gclsApplicant(3). With nothing selected,
            ' SelectedIndex is -1 and the measurement gets no applicant (0).
            gclsCurrentMeasurement.ApplicantNo = If(cbxApplicant.SelectedIndex < 0, 0, gclsApplicant(cbxApplicant.SelectedIndex + 1))

            'Description of Measurement
            gclsCurrentMeasurement.Description = tbxDescription.Text
            gclsCurrentMeasurement(1) = tbxMeasObjectDescription_1.Text
            gclsCurrentMeasurement(2) = tbxMeasObjectDescription_2.Text
            gclsCurrentMeasurement(3) = tbxMeasObjectDescription_3.Text
            gclsCurrentMeasurement.MeasObjectComment(1) = tbxMeasObjectComment_1.Text
            gclsCurrentMeasurement.MeasObjectComment(2) = tbxMeasObjectComment_2.Text
            gclsCurrentMeasurement.MeasObjectComment(3) = tbxMeasObjectComment_3.Text
            gclsCurrentMeasurement.TestOperator = tbxOperator.Text

            'Comments
            gclsCurrentMeasurement.Comments(1) = tbxComment_1.Text
            gclsCurrentMeasurement.Comments(2) = tbxComment_2.Text
            gclsCurrentMeasurement.Comments(3) = tbxComment_3.Text
            MFMAccess.MeasurementWrite()

            'Positions
            For n As Integer = 1 To Me.dgridPositions.RowCount Step 1
                ' Cells(1) is the description column, because ConfigureDataGrids adds "PosNo"
                ' first and "Description" second.
                gclsCurrentMeasurement.PosDescription(n) = Me.dgridPositions.Rows(n - 1).Cells(1).Value
                gclsCurrentMeasurement.MeasPositionDate(n) = CDate("2000-01-01")
                gclsCurrentMeasurement.PositionsCount = n
            Next
            MFMAccess.PositionWrite()
            ' This is reached only after both writes succeed. If either write throws, the flag
            ' stays False and closing still asks for confirmation.
            mblnSaved = True
            MessageBox.Show("Saved!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ErrorLogWrite(mstrThisSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & mstrThisSub, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The Finally block restores the cursor whether the save succeeds or fails.
            Me.Cursor = Cursors.Default
        End Try

    End Sub


    Private Sub frmNewMeasMFM3000Normal_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim lngRet As Integer
        Const mstrThisSub As String = "frmNewMeasMFM3000Normal_Load"
        ' The standard number is read before gclsCurrentMeasurement is replaced further down, so
        ' it can be copied onto the new empty measurement object.
        Dim lintStandard As Integer = gclsCurrentMeasurement.MeasStandardNo

        Try
            Me.Cursor = Cursors.WaitCursor

            'Set title of this form
            Me.Text = "Registration of measurement according to " & gstrMeasStandard(gclsCurrentMeasurement.MeasStandardNo)
            ' Both counters are reset so that position numbering starts again at 1 for the new
            ' measurement.
            gintCurrentMeasPositionNo = 0
            gintPositionsCount = 0

            'Create a new empty measurement Object
            gclsCurrentMeasurement = New clsMeasurement
            ' Without this line the new measurement would lose the standard that the caller
            ' selected.
            gclsCurrentMeasurement.MeasStandardNo = lintStandard

            'Configure Datagrid for Meas Positions 
            ConfigureDataGrids()

            'set controls (combo boxes), which can display more than one information
            cbxApplicant.Items.Clear()
            ' Applicants are indexed from 1. If there are none, the combo stays empty.
            For lngRet = 1 To gclsApplicant.ItemCount 'find out how many applicants are available
                With Me.cbxApplicant.Items
                    .Add(gclsApplicant(lngRet).ToString & " " & gclsApplicant.CompanyName(lngRet) & " " & gclsApplicant.Department(lngRet))
                End With
            Next

        Catch ex As Exception
            ErrorLogWrite(mstrThisSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & mstrThisSub, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' This adds columns on every call, so it must run only once per form. Load is the only caller.
    ''' </summary>
    Private Sub ConfigureDataGrids()
        Const mstrThisSub As String = "frmNewMeasMFM3000Normal_ConfigureDataGrids"

        Try
            With Me.dgridPositions
                .Refresh()
                .ReadOnly = True

                ' The column order sets the cell indexes used elsewhere: Cells(0) is the number
                ' and Cells(1) is the description.
                .Columns.Add("PosNo", "No")
                .Columns("PosNo").Width = 45
                .Columns("PosNo").SortMode = DataGridViewColumnSortMode.NotSortable

                .Columns.Add("Description", "Position Description")
                .Columns("Description").Width = 455
                .Columns("Description").SortMode = DataGridViewColumnSortMode.NotSortable
            End With

        Catch ex As Exception
            ErrorLogWrite(mstrThisSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & mstrThisSub, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Friend Sub UpdateDataGrid()
        Const mstrThisSub As String = "frmNewMeasMFM3000Normal_UpdateDataGrids"
        Try
            ' This requires the grid to hold at least gintPositionsCount rows. It rewrites every
            ' row, so the numbers stay 1, 2, 3 and so on in row order.
            For n As Integer = 0 To gintPositionsCount - 1
                'Fill datagrid with all registered positions
                Me.dgridPositions.Rows(n).Cells(0).Value = (n + 1).ToString
                Me.dgridPositions.Rows(n).Cells(1).Value = gclsCurrentMeasurement.PosDescription(n + 1)
            Next
            Me.dgridPositions.Refresh()

        Catch ex As Exception
            ErrorLogWrite(mstrThisSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & mstrThisSub, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAdd.Click
        Const mstrThisSub As String = "frmNewMeasMFM3000Normal_btnAdd_Click"
        Dim lngPosNo As Integer

        Try
            ' The count is raised before PositionWrite and before the grid update, which both read
            ' the new position.
            lngPosNo = gintPositionsCount + 1
            gclsCurrentMeasurement.PosDescription(lngPosNo) = tbxPosDescription.Text
            gintPositionsCount = lngPosNo
            MFMAccess.PositionWrite()
            ' The row must be added before UpdateDataGrid, which indexes Rows(0) to
            ' Rows(gintPositionsCount - 1).
            Me.dgridPositions.Rows.Add(New String() {lngPosNo.ToString, gclsCurrentMeasurement.PosDescription(lngPosNo)})
            UpdateDataGrid()

        Catch ex As Exception
            ErrorLogWrite(mstrThisSub, ex.Source & ": " & ex.GetType.ToString & "/" & ex.Message)
            MessageBox.Show(gstrLge_UnexpectedError & ":" & ex.GetType.ToString & "/" & ex.Message & "/" & mstrThisSub, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cbxApplicant_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbxApplicant.SelectedIndexChanged
        mblnSaved = False 'In case of change of ApplicantNumber changes have to be saved
    End Sub
    Private Sub tbxComment_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_1.TextChanged
        mblnSaved = False 'In case of change of text changes have to be saved
    End Sub
    Private Sub tbxComment_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_2.TextChanged
        mblnSaved = False 'In case of change of text changes have to be saved
    End Sub
    Private Sub tbxComment_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxComment_3.TextChanged
        mblnSaved = False 'In case of change of text changes have to be saved
    End Sub
    Private Sub tbxDescription_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxDescription.TextChanged
        mblnSaved = False 'In case of change of text changes have to be saved
    End Sub
    Private Sub tbxMeasObjectComment_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectComment_1.TextChanged
        mblnSaved = False 'In case of change of text changes have to be saved
    End Sub
    Private Sub tbxMeasObjectComment_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectComment_2.TextChanged
        mblnSaved = False 'In case of change of text changes have to be saved
    End Sub
    Private Sub tbxMeasObjectComment_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectComment_3.TextChanged
        mblnSaved = False 'In case of change of text changes have to be saved
    End Sub
    Private Sub tbxMeasObjectDescription_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectDescription_1.TextChanged
        mblnSaved = False 'In case of change of text changes have to be saved
    End Sub
    Private Sub tbxMeasObjectDescription_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectDescription_2.TextChanged
        mblnSaved = False 'In case of change of text changes have to be saved
    End Sub
    Private Sub tbxMeasObjectDescription_3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxMeasObjectDescription_3.TextChanged
        mblnSaved = False 'In case of change of text changes have to be saved
    End Sub
    Private Sub tbxOperator_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxOperator.TextChanged
        mblnSaved = False 'In case of change of text changes have to be saved
    End Sub
    Private Sub tbxPosDescription_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbxPosDescription.TextChanged
        mblnSaved = False 'In case of change of text changes have to be saved
    End Sub
End Class
