''' <summary>
''' Lists machines from a web request filtered by the email and status a user enters, shows them in
''' a grid and exports that grid to Excel. Load fills the status box from the enum names, and
''' Refresh clears the grid, sends the request, shows the result message and fills the grid only
''' when the status is true.
''' </summary>
Public Class frmAdminMachines
    Private Sub frmAdminMachines_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CenterToParent()
        Dim actionValues As Array = [Enum].GetValues(GetType(Helper.EnumStatus))
        For Each value As Helper.EnumStatus In actionValues
            cbGroupCourseStatus.Items.Add(value.ToString)
        Next
        ' Defaults to the last enum value; an enum with no values would give index -1, which
        ' leaves nothing selected.
        cbGroupCourseStatus.SelectedIndex = actionValues.Length - 1
    End Sub 'frmAdminMachines_Load

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        Dim email As String = txtEmail.Text
        Dim strStatus As String = cbGroupCourseStatus.Text
        dgGrid.Rows.Clear()
        ' Export stays off after a failed request, because fillGrid is the only place that turns
        ' it back on.
        btnExport2Excel.Enabled = False
        ' 2 optins, if all machine specify the email
        Dim req As New Web.LanveRelRequestGetMachines(Web.EnumWebRequestAction.GET_MACHINES.ToString, email, strStatus)
        Dim resp As New Web.LanveRelResponseGetMachines()
        Web.SendRequest(req, resp)
        resp.Result.displayMessage()
        If resp.Result.Status Then fillGrid(resp.MachineList)
    End Sub 'btnRefresh_Click

    Private Sub fillGrid(list As List(Of MachineViewEntry))
        For Each ent As MachineViewEntry In list
            Dim row = ent.toStrings
            dgGrid.Rows.Add(row)
        Next
        ' An empty machine list leaves export disabled.
        If dgGrid.Rows.Count > 0 Then
            btnExport2Excel.Enabled = True
        Else
            btnExport2Excel.Enabled = False
        End If
    End Sub 'fillGrid

    Private Sub btnExport2Excel_Click(sender As Object, e As EventArgs) Handles btnExport2Excel.Click
        Helper.toExcel(dgGrid)
    End Sub 'btnExport2Excel_Click
End Class 'frmAdminMachines
