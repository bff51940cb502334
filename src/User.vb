Imports ZalviTor.Helper

''' <summary>
''' Holds one account's fields. The defaults describe an empty student account that is not logged
''' on: ID is -1, EmailConfirmed is "N", and both dates are stamped with the current time in the df
''' format.
''' </summary>
Public Class User
    ''' <summary>
    ''' A value of -1 makes isLoggedOn return False until a copy from the server puts a non-negative
    ''' ID here.
    ''' </summary>
    Public ID As Integer = -1
    Public RegistrationType As String = EnumRegistrationType.STUDENT.ToString
    Public FirstName As String = ""
    Public Initials As String = ""
    Public LastName As String = ""
    Public Email As String = ""
    Public Password As String = ""
    Public Status As Integer = 0
    Public EmailConfirmed As String = "N"
    Public AccessLevel As Integer = 0
    Public DateExpire As String = Now().ToString(df)
    Public DateCreated As String = Now().ToString(df)

    ' These attributes just copy from the UI
    Public ConfirmEmail As String = ""

    ''' <summary>
    ''' Copies every field one by one, ConfirmEmail included, so callers such as Web.getUser can
    ''' fill an existing instance in place. A field added to the class must also be added here, or
    ''' it is lost when server data is copied in.
    ''' </summary>
    Public Sub copyOf(other As User)
        ID = other.ID
        RegistrationType = other.RegistrationType
        FirstName = other.FirstName
        Initials = other.Initials
        LastName = other.LastName
        Email = other.Email
        EmailConfirmed = other.EmailConfirmed
        Password = other.Password
        Status = other.Status
        AccessLevel = other.AccessLevel
        DateExpire = other.DateExpire
        DateCreated = other.DateCreated
        ConfirmEmail = other.ConfirmEmail
    End Sub
    ''' <summary>
    ''' Any ID of 0 or more counts as logged on, so -1 gives False and 0 gives True.
    ''' </summary>
    Public Function isLoggedOn() As Boolean
        If ID < 0 Then
            Return False
        Else
            Return True
        End If
    End Function
    Public Function isProfessor() As Boolean
        ' The comparison is an exact, case-sensitive match against the enum member's name, so a
        ' RegistrationType string must hold that name exactly.
        If RegistrationType = EnumRegistrationType.PROFESSOR.ToString Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function isStudent() As Boolean
        If RegistrationType = EnumRegistrationType.STUDENT.ToString Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function isProfessional() As Boolean
        If RegistrationType = EnumRegistrationType.PROFESSIONAL.ToString Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function isAcademic() As Boolean
        ' Only professors and students count as academic; PROFESSIONAL and any other string give
        ' False.
        If isProfessor() Or isStudent() Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Builds "Last, First" and adds the initials after a space only when there are any: LastName
    ''' "Smith", FirstName "Ann", Initials "B" gives "Smith, Ann B", and empty initials give "Smith,
    ''' Ann".
    ''' </summary>
    Public Function fullName() As String
        Dim s As String = LastName & ", " & FirstName
        If Initials.Length > 0 Then
            s = s & " " & Initials
        End If
        Return s
    End Function
    ''' <summary>
    ''' The password is not read from the form. RegistrationType keeps its current value when
    ''' nothing is selected in the combo box.
    ''' </summary>
    Public Sub saveFromRegistrationUI(frm As frmRegistration)
        FirstName = frm.txtFirstName.Text
        Initials = frm.txtInitials.Text
        LastName = frm.txtLastName.Text
        Email = frm.txtEmail.Text
        ConfirmEmail = frm.txtConfirmEmail.Text
        If frm.cbRegistrationType.SelectedIndex >= 0 Then
            RegistrationType = frm.cbRegistrationType.SelectedItem.ToString
        End If
    End Sub
    ''' <summary>
    ''' Starts from the email check's result, so email errors come first in the message and the name
    ''' errors are appended to the same text.
    ''' </summary>
    Public Function validate() As LanveRelResult
        Dim res As LanveRelResult = validateEmail()
        If FirstName.Length = 0 Then
            Helper.addError(res.Message, "First Name is reqired")
        End If
        If LastName.Length = 0 Then
            Helper.addError(res.Message, "Last Name is reqired")
        End If
        If res.Message.Length = 0 Then
            res.Status = True
        End If
        Return res
    End Function
    ''' <summary>
    ''' The checks are nested, so at most one email error is reported: empty first, then the format
    ''' check in Helper, then an exact, case-sensitive comparison with ConfirmEmail.
    ''' </summary>
    Public Function validateEmail() As LanveRelResult
        Dim res As New LanveRelResult(False)
        If Email.Length = 0 Then
            Helper.addError(res.Message, "Email is reqired")
        Else
            If Not Helper.validateEmail(Email) Then
                Helper.addError(res.Message, "Email is not valid")
            Else
                If Email <> ConfirmEmail Then
                    Helper.addError(res.Message, "Confirm Email is not identical to Email")
                End If
            End If
        End If
        If res.Message.Length = 0 Then
            res.Status = True
        End If
        Return res
    End Function
    Public Function getRegistrationTypeStrings() As String()
        ' Returns the enum member names in declaration order, the same strings the is* checks
        ' compare RegistrationType against.
        Return [Enum].GetNames(GetType(EnumRegistrationType))
    End Function
End Class
