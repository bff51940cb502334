Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Interop

Public Class frmAdminUsers

    ''' <summary>
    ''' When True, CellValueChanged returns before building or sending an update, so cell edits stay
    ''' only in the grid.
    ''' </summary>
    Private gridLockedForUpdate As Boolean = False

    Private Sub frmAdminUsers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToParent()

        ' The status filter lists every EnumStatus name, including ALL, which btnRefresh_Click
        ' sends as an empty string.
        For Each value As EnumStatus In [Enum].GetValues(GetType(EnumStatus))
            cbStatus.Items.Add(value.ToString())
        Next
        cbStatus.SelectedItem = EnumStatus.WAITING.ToString()

        ' The blank first entry lets the primary-user filter be left empty; whatever is selected
        ' is passed to the request as it stands.
        cbPrimaryUserFlag.Items.Add("")
        For Each value As EnumRegistrationType In [Enum].GetValues(GetType(EnumRegistrationType))
            cbPrimaryUserFlag.Items.Add(value.ToString())
        Next
        cbPrimaryUserFlag.SelectedItem = EnumRegistrationType.PROFESSOR.ToString()

        'User status drop down is a emumtyped list - datagrid cave (combo box) at load time with possible values to be displayed the selected values
        Dim cbStatusColumn As DataGridViewComboBoxColumn = dgGrid.Columns("Status")
        ' The grid's Status cells can only hold values from this list, and CellValueChanged turns
        ' the cell text back into an enum with Enum.Parse, so these names must stay exact
        ' EnumStatus names; ALL is a filter choice and is not offered for a user.
        For Each value As EnumStatus In [Enum].GetValues(GetType(EnumStatus))
            'you cant select "ALL"
            If Not value.Equals(EnumStatus.ALL) Then
                cbStatusColumn.Items.Add(value.ToString())
            End If

        Next

        'User access level drop down is a emumtyped list - datagrid cave (combo box) at load time with possible values to be displayed the selected values
        Dim cbUserAccessLevel As DataGridViewComboBoxColumn = dgGrid.Columns("UserAccessLevel")
        ' Every access level name is listed so that the Enum.Parse in CellValueChanged can read
        ' back any value picked here.
        For Each value As EnumAccessLevel In [Enum].GetValues(GetType(EnumAccessLevel))
            cbUserAccessLevel.Items.Add(value.ToString())
        Next

    End Sub


    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        Dim strStatus As String = cbStatus.SelectedItem
        ' Selecting ALL sends an empty status string rather than the name itself.
        If strStatus = "ALL" Then
            strStatus = ""
        End If

        Dim str As String = txtEmail.Text
        Dim strPrimary As String = cbPrimaryUserFlag.SelectedItem

        'clear existing datagrid
        dgGrid.Rows.Clear()
        ' Export stays off until fillGrid finds at least one row, so a failed or empty refresh
        ' leaves it disabled.
        btnExport2Excel.Enabled = False

        Dim req As New LanveRelRequestGetUsers(EnumWebRequestAction.GET_USERS.ToString(), strStatus, str, strPrimary)
        Dim resp As New LanveRelResponseGetUsers
        ' SendRequest fills resp; its message is shown in every case, but the grid is filled only
        ' when Result.Status is True.
        SendRequest(req, resp)
        'always display response message
        resp.Result.displayMessage()

        If resp.Result.Status Then
            fillGrid(resp.UserList)
        End If
    End Sub

    Private Sub fillGrid(list As List(Of UserViewEntry))
        For Each item As UserViewEntry In list
            ' The string array is added by position, so the order from toStrings must match the
            ' grid's column order.
            Dim arr() As String = item.toStrings()
            dgGrid.Rows.Add(arr)
        Next

        If dgGrid.Rows.Count() > 0 Then
            btnExport2Excel.Enabled = True
        Else
            btnExport2Excel.Enabled = False
        End If

    End Sub

    Private Sub dgGrid_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgGrid.CellValidating
        ' The old error is cleared first so that a corrected value removes the row's error mark.
        dgGrid.Rows(e.RowIndex).ErrorText = ""

        ' Checks are chosen by header text, not column name, so renaming a header turns off its
        ' check; the Status and User Access branches do nothing because their combo cells only
        ' offer listed values.
        Dim headText As String = dgGrid.Columns(e.ColumnIndex).HeaderText
        Dim errText As String = ""

        Dim txt As String = e.FormattedValue.ToString()

        Dim isEmailValid As Boolean

        If headText.Equals("User Email") Then
            'test for valid email
            isEmailValid = Helper.validateEmail(txt)
            If Not isEmailValid Then
                errText = "Email is not valid"
            End If

        ElseIf headText.Equals("Status") Then

        ElseIf headText.Equals("User Access") Then

        ElseIf headText.Equals("Email Confirmed") Then
            ' The comparison is exact, so "y" or " N" is rejected.
            If Not ((txt = "Y") Or (txt = "N")) Then
                errText = "Email Confirmed must be Y or N"
            End If

        ElseIf headText.Equals("Date Expire") Then
            Try
                ' CDate throws on text it cannot read, which is what sets the error; it parses
                ' using the current culture, not only yyyy-MM-dd.
                Dim d As Date = CDate(txt)
                'valid date format
                Dim ret As Integer = Date.Compare(d, Date.Now())
                If ret <= 0 Then
                    errText = ""
                End If
            Catch ex As Exception
                errText = "Invalid Date format (must be yyyy-MM-dd)"
            End Try
        End If

        If errText.Length > 0 Then
            ' Cancel the edit and leave the row in read-only mode.
            e.Cancel = True
            dgGrid.Rows(e.RowIndex).ErrorText = errText
        End If

    End Sub

    Private Sub dgGrid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgGrid.CellValueChanged
        Dim rowIndex As Integer = e.RowIndex
        ' Header cells report a RowIndex of -1, so they are skipped.
        If rowIndex >= 0 Then

            'if row has been locked for editing by another user - do not propagage cell value change
            If gridLockedForUpdate Then
                Exit Sub
            End If

            Dim currValue As String

            Me.Cursor = Cursors.WaitCursor

            'EDIT SINGLE ROW AND CALL DB TO SAVE - might cause some time delay
            Dim uModel As New User()
            Dim gModel As New Group()

            ' The whole row is sent, not just the changed cell: every field is read back from its
            ' cell, and Integer.Parse throws if ID is empty.
            uModel.ID = Integer.Parse(dgGrid.Rows(rowIndex).Cells("ID").Value.ToString())

            currValue = Convert.ToString(dgGrid.Rows(rowIndex).Cells("Status").Value)
            ' Enum.Parse throws on an empty or unknown name, so the cell must hold one of the
            ' names added in Load.
            uModel.Status = [Enum].Parse(GetType(EnumStatus), currValue)

            currValue = Convert.ToString(dgGrid.Rows(rowIndex).Cells("UserAccessLevel").Value)
            uModel.AccessLevel = [Enum].Parse(GetType(EnumAccessLevel), currValue)

            currValue = Convert.ToString(dgGrid.Rows(rowIndex).Cells("Email").Value)
            uModel.Email = currValue

            currValue = Convert.ToString(dgGrid.Rows(rowIndex).Cells("EmailConfirmed").Value)
            uModel.EmailConfirmed = currValue

            currValue = Convert.ToString(dgGrid.Rows(rowIndex).Cells("DateExpire").Value)
            uModel.DateExpire = currValue

            currValue = Convert.ToString(dgGrid.Rows(rowIndex).Cells("Password").Value)
            uModel.Password = currValue
            ' GroupID goes into a separate Group model that is sent beside the user.
            gModel.ID = Integer.Parse(dgGrid.Rows(rowIndex).Cells("GroupID").Value.ToString())

            Dim req As New LanveRelRequestUpdateUserShort(EnumWebRequestAction.UPDATE_USER_SHORT.ToString(), gModel, uModel)
            Dim resp As New LanveRelResponseUpdateUserShort
            ' The response is shown once as received, then again after Message is replaced below.
            SendRequest(req, resp)

            ' always display response message
            resp.Result.displayMessage()

            If resp.Result.Status Then
                resp.Result.Message = "DB successfully updated."

            Else
                ' On failure the server's text is kept on a new line under the support note, and
                ' Beep adds a sound.
                resp.Result.Message = "DB update failed - please report to application support." & vbNewLine & resp.Result.Message
                Beep()
            End If

            'always display response message (could have been modified)
            resp.Result.displayMessage()
            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub btnExport2Excel_Click(sender As Object, e As EventArgs) Handles btnExport2Excel.Click
        ' The grid itself is passed, so the export shows exactly the rows and values currently on
        ' screen.
        Helper.toExcel(dgGrid)
    End Sub

End Class
