''' <summary>
''' Lists groups from the web service in a grid and saves edits to them in place. Loading fills the
''' status filter and the grid's Status and Access combo columns with enum names. Refresh sends a
''' GET_GROUPS request and fills the grid from the reply. Each cell edit is checked by header text,
''' and an accepted change sends the whole row back as an UPDATE_GROUP_SHORT request. The
''' gridLockedForUpdate flag is raised while rows are cleared and added, so those changes made by
''' code don't trigger updates.
''' </summary>
Public Class frmAdminGroups

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' 08/25/13 bug 2706391 fix - prevents the datagridview fires the CellValueChanged event while we
    'are populating it
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Dim gridLockedForUpdate As Boolean = False

    Private Sub frmAdminGroups_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToParent()
        ' Status names go into the filter list here and into the grid's combo column below. The
        ' grid raises a DataError for a combo cell whose value is not among its items, so both
        ' combo columns need every enum name the rows can carry.
        Dim list As Array = System.Enum.GetValues(GetType(Helper.EnumStatus))
        For Each enumValue As Helper.EnumStatus In list
            cbStatus.Items.Add(enumValue.ToString)
        Next
        ' ALL is preselected, so the first Refresh sends an empty status.
        cbStatus.SelectedItem = Helper.EnumStatus.ALL.ToString

        Dim combo_sc As DataGridViewComboBoxColumn = dgGrid.Columns("Status")
        list = System.Enum.GetValues(GetType(Helper.EnumStatus))
        For Each enumValue As Helper.EnumStatus In list
            combo_sc.Items.Add(enumValue.ToString)
        Next
        combo_sc = dgGrid.Columns("Access")
        list = System.Enum.GetValues(GetType(Helper.EnumAccessLevel))
        For Each enumValue As Helper.EnumAccessLevel In list
            combo_sc.Items.Add(enumValue.ToString)
        Next

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' Raised before Rows.Clear and the adds in fillGrid so CellValueChanged ignores them; it
        ' is lowered only after the reply is handled.
        gridLockedForUpdate = True
        Dim status As String = CType(cbStatus.SelectedItem, String)
        ' ALL is sent as an empty status, and the email box text goes as the search term.
        If status = "ALL" Then status = ""
        Dim search = txtEmail.Text
        dgGrid.Rows.Clear()
        ' Export stays off until fillGrid sees at least one row.
        btnExport2Excel.Enabled = False

        Dim req As New Web.LanveRelRequestGetGroups(Web.EnumWebRequestAction.GET_GROUPS.ToString, status, search)
        Dim resp As New Web.LanveRelResponseGetGroups

        With resp
            Web.SendRequest(req, resp)
            ' The reply's message is shown whether or not the request succeeded, but the grid is
            ' refilled only on success, so a failure leaves it empty.
            resp.Result.displayMessage()
            If resp.Result.Status Then
                fillGrid(resp.GroupList)
            End If

            gridLockedForUpdate = False
        End With
    End Sub

    Private Sub fillGrid(ByVal list As List(Of GroupViewEntry))
        For Each item In list
            ' Rows.Add fills cells in column order, so each entry's string array must follow the
            ' grid's column order.
            Dim row = item.toStrings
            dgGrid.Rows.Add(row)
        Next

        If dgGrid.Rows.Count > 0 Then btnExport2Excel.Enabled = True Else btnExport2Excel.Enabled = False
    End Sub

    Private Sub dgGrid_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgGrid.CellValidating
        dgGrid.Rows(e.RowIndex).ErrorText = ""
        ' Columns are matched by header text here, while CellValueChanged reads cells by column
        ' name.
        Dim columnName As String = dgGrid.Columns(e.ColumnIndex).HeaderText
        Dim errorMessage As String = ""
        Dim value As String = e.FormattedValue.ToString
        Select Case columnName
            Case "Security Code"
                ' The trimmed length is checked, so " abcdefg " (7 characters after trimming) is
                ' rejected.
                If value.Trim.Length < 8 Then
                    errorMessage = "Course Code must be at least 8 characters long"
                End If
            Case "Access"
                'list box selection guarantees correct values
            Case "Date Expire"
                ' Only a value that CDate cannot convert sets an error here.
                Try
                    If Date.Compare(CDate(value), Date.Now) <= 0 Then
                        errorMessage = ""
                    End If
                Catch ex As Exception
                    errorMessage = "Invalid Date format (must be yyyy-MM-dd)"
                End Try
            Case "Status"
                'list box selection guarantees correct values

            Case "Max Users"
                Dim MaxUsersValue As Integer
                ' For "abc", TryParse fails and leaves 0, so the next check replaces this message
                ' with the less-than-1 one; "0" and "-3" fail only that check.
                If Not Integer.TryParse(e.FormattedValue.ToString, MaxUsersValue) Then
                    errorMessage = "Max. Users is invalid"
                End If
                If MaxUsersValue < 1 Then
                    errorMessage = "Max. Users can not be less than 1"
                End If
            Case Else

        End Select
        If errorMessage.Length > 0 Then
            ' Cancelling keeps the edit in the cell until it is corrected, and the row's ErrorText
            ' shows the message.
            e.Cancel = True
            dgGrid.Rows(e.RowIndex).ErrorText = errorMessage
        End If
    End Sub
    Private Sub dgGrid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgGrid.CellValueChanged
        Dim row As Integer = e.RowIndex
        ' Row -1 is the header row, and edits made during a refresh are also ignored.
        If row < 0 Then Exit Sub
        If gridLockedForUpdate Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim g As Group = New Group
        ' The whole row is sent, not just the edited cell.
        g.ID = Integer.Parse(dgGrid.Rows(row).Cells("ID").Value.ToString)
        g.SecurityCode = Convert.ToString(dgGrid.Rows(row).Cells("SecurityCode").Value)
        Dim v As String = dgGrid.Rows(row).Cells("Access").Value.ToString
        ' The combo text is parsed back to its enum member and stored as that member's integer
        ' value.
        g.AccessLevel = DirectCast(System.Enum.Parse(GetType(Helper.EnumAccessLevel), v), Integer)
        g.DateExpire = dgGrid.Rows(row).Cells("DateExpire").Value.ToString
        v = dgGrid.Rows(row).Cells("Status").Value.ToString
        g.Status = DirectCast(System.Enum.Parse(GetType(Helper.EnumStatus), v), Integer)
        g.MaxUsers = Integer.Parse(dgGrid.Rows(row).Cells("MaxUsers").Value.ToString)
        Dim uid As Integer = Integer.Parse(dgGrid.Rows(row).Cells("PrimaryUserID").Value.ToString)
        Dim req As New Web.LanveRelRequestUpdateGroupShort(Web.EnumWebRequestAction.UPDATE_GROUP_SHORT.ToString, g, uid)
        Dim resp As New Web.LanveRelResponseUpdateGroupShort
        With resp
            Web.SendRequest(req, resp)
            ' The service's message is shown first, then replaced by a success or failure text and
            ' shown again; the failure text keeps the service message after it.
            resp.Result.displayMessage()
            If resp.Result.Status Then
                resp.Result.Message = "DB successfully updated."
            Else
                resp.Result.Message = "DB update failed - please report to application support." & vbCrLf & resp.Result.Message
                Beep()
            End If
            resp.Result.displayMessage()
            ' The cursor is restored only after both messages have been shown.
            Me.Cursor = Cursors.Default
        End With
    End Sub

    Private Sub btnExport2Excel_Click(sender As Object, e As EventArgs) Handles btnExport2Excel.Click
        ' The button is enabled only when fillGrid has left rows in the grid.
        Helper.toExcel(dgGrid)
    End Sub
End Class
