''' <summary>
''' The cell rules of the Groups and Users grids, applied as the grid applies them when a cell is
''' left, on a row the test puts in the grid.
''' </summary>
Public Class AdminRuleTests
    ''' <summary>Validates value in the column with this header text; returns the row's error.</summary>
    Private Shared Function Check(screen As Form, header As String, value As String) As String
        ' The grid is looked up by name anywhere on the form, and Single throws unless exactly one
        ' control has that name.
        Dim grid = DirectCast(screen.Controls.Find("dgGrid", True).Single(), DataGridView)
        ' A row is added only when the grid has none, so every check on the same form validates
        ' row 0 again.
        If grid.Rows.Count = 0 Then grid.Rows.Add()
        Dim column = grid.Columns.Cast(Of DataGridViewColumn).Single(Function(c) c.HeaderText = header)
        ' The event arguments have no public constructor, so reflection builds them from the
        ' column's index, row 0 and the proposed value.
        Dim e = DirectCast(Activator.CreateInstance(GetType(DataGridViewCellValidatingEventArgs), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Object() {column.Index, 0, value}, Nothing), DataGridViewCellValidatingEventArgs)
        FormDriver.Invoke(screen, "dgGrid_CellValidating", grid, e)
        ' Each rule must cancel the edit when, and only when, it leaves an error text on the row.
        Assert.Equal(grid.Rows(0).ErrorText.Length > 0, e.Cancel)
        Return grid.Rows(0).ErrorText
    End Function

    <Fact>
    Public Sub GroupsGridRules()
        Using groups As New frmAdminGroups
            groups.Show()
            Assert.Equal("Course Code must be at least 8 characters long", Check(groups, "Security Code", "SHORT"))
            Assert.Equal("", Check(groups, "Security Code", "LONGCODE1"))
            Assert.Equal("Invalid Date format (must be yyyy-MM-dd)", Check(groups, "Date Expire", "someday"))
            Assert.Equal("", Check(groups, "Date Expire", "2027-01-31"))
            ' Text that is not a number gets the same message as a number below 1.
            Assert.Equal("Max. Users can not be less than 1", Check(groups, "Max Users", "abc"))
            Assert.Equal("Max. Users can not be less than 1", Check(groups, "Max Users", "0"))
            Assert.Equal("", Check(groups, "Max Users", "25"))
        End Using
    End Sub

    <Fact>
    Public Sub UsersGridRules()
        Using users As New frmAdminUsers
            users.Show()
            Assert.Equal("Email is not valid", Check(users, "User Email", "nobody"))
            Assert.Equal("", Check(users, "User Email", "somebody@example.com"))
            Assert.Equal("Email Confirmed must be Y or N", Check(users, "Email Confirmed", "yes"))
            Assert.Equal("", Check(users, "Email Confirmed", "N"))
            ' A day-first date with month 31 is refused with the same message as text that is no
            ' date at all.
            Assert.Equal("Invalid Date format (must be yyyy-MM-dd)", Check(users, "Date Expire", "31/31/2027"))
        End Using
    End Sub
End Class
