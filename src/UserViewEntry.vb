Imports ZalviTor.Helper
''' <summary>
''' One flat row that combines a user with group data. The server returns a list of these rows for a
''' GET_USERS request.
''' </summary>
Public Class UserViewEntry
    Public UserID As Integer = -1
    Public GroupID As Integer = -1
    Public Institution As String = ""
    Public Course As String = ""
    Public RegistrationType As String = ""
    Public UserEmail As String = ""
    Public EmailConfirmed As String = ""
    Public Password As String = ""
    Public FullName As String = ""
    Public Status As Integer = 0
    Public UserAccessLevel As Integer = 0
    Public GroupAccessLevel As Integer = 0
    Public MachineCount As Integer = 0
    Public DateExpire As String = Now().ToString(df)
    Public DateCreated As String = Now().ToString(df)

    Public Function toStrings() As String()
        ' s(15) gives indexes 0 to 15, but only 0 to 14 are filled, so index 15 stays Nothing.
        Dim s(15) As String
        s(0) = UserID.ToString
        s(1) = GroupID.ToString
        s(2) = Institution
        s(3) = Course
        s(4) = RegistrationType
        s(5) = UserEmail
        s(6) = EmailConfirmed
        s(7) = Password
        s(8) = FullName
        ' The enum casts print the member name, or the bare number if no member has that value.
        s(9) = CType(Status, EnumStatus).ToString
        ' Keeps the first 10 characters of the stored date string and throws if the string is
        ' shorter than that.
        s(10) = DateExpire.Substring(0, 10)
        s(11) = CType(UserAccessLevel, EnumAccessLevel).ToString
        s(12) = CType(GroupAccessLevel, EnumAccessLevel).ToString
        s(13) = MachineCount.ToString
        s(14) = DateCreated.Substring(0, 10)
        Return s
    End Function
End Class
