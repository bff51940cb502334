Imports ZalviTor.Web

''' <summary>
''' Dialog that either sets a new password, when the user's ID is zero or below and the confirmation
''' field is shown, or checks the typed password against the user's stored one; DialogResult becomes
''' OK only when validation passes.
''' </summary>
Public Class frmPassword

    Private Sub frmPassword_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.CenterToParent()
    End Sub

    ''' <summary>
    ''' The result message is displayed whether validation succeeds or fails.
    ''' </summary>
    Private Sub btnNext_Click(sender As System.Object, e As System.EventArgs) Handles btnNext.Click
        Dim ires As LanveRelResult
        If user.ID <= 0 Then
            ires = validateNew()
        Else
            ires = validateExisting()
        End If
        ires.displayMessage()
        If ires.Status Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' The User object passed to the constructor; validateNew writes the new password into it, so
    ''' the caller sees the change.
    ''' </summary>
    Private user As User
    ''' <param name="u">User.ID = -1 for new pass</param>
    Public Sub New(u As User)

        ' This call is required by the designer.
        InitializeComponent()
        user = u
        ' The confirmation controls are shown only in new-password mode.
        If u.ID <= 0 Then
            Me.lblConfirmPassword.Visible = True
            Me.txtConfirmPassword.Visible = True
            Me.Text = "Predictioneer's game - Create New Password"
        End If
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' send password
    ''' </summary>
    Private Sub lblHere_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblHere.LinkClicked
        MsgBox("Password will be send to email address on file. Please check your email.", MsgBoxStyle.OkOnly, "Predictioneer's Game Information")
        Me.Cursor = Cursors.WaitCursor
        ' The request carries the license data read from the registry together with the current
        ' user and asks the server to run MAIL_PASSWORD; on success the server's message is
        ' replaced by a fixed notice.
        Dim licB As New LicenseBase
        licB.readFromRegistry()
        Dim req As New LanveRelRequestExecuteFunction(EnumWebRequestAction.EXECUTE_FUNCTION.ToString, licB, user, EnumWebFunctions.MAIL_PASSWORD.ToString)
        Dim res As New LanveRelResponseExecuteFunction
        SendRequest(req, res)
        If res.Result.Status Then
            res.Result.Message = "Password will be send to email address on file. Please check your email."""
        Else
            res.Result.Message = "Failed to send email with password." & vbCrLf & res.Result.Message
            Beep()
        End If
        res.Result.displayMessage()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' validate data for NEW password add equals for confirm and length etc
    ''' </summary>
    Function validateNew() As LanveRelResult
        ' Checks run in order and return at the first failure: empty, shorter than 8 characters,
        ' mismatch with the confirmation, then a missing digit or uppercase letter. For example,
        ' "password1" fails only the uppercase rule, while "Password1" passes.
        Dim res As New LanveRelResult(False, "Unknown error from frmPassword.validateLanveRel")
        If Me.txtPassword.Text.Length = 0 Then
            res.Message = "Password and Confirm Password entries are required."
            Return res
        End If
        If Me.txtPassword.Text.Length < 8 Then
            res.Message = "Password must be at least 8 characters long."
            Return res
        End If
        If Me.txtPassword.Text <> txtConfirmPassword.Text Then
            res.Message = "Password does not match Confirm Password."
            Return res
        End If
        Dim pass As String = Me.txtPassword.Text
        Dim hasNumber As Boolean = False
        Dim hasUpper As Boolean = False
        For Each c As Char In pass
            ' Only ASCII digits and ASCII capitals A to Z count toward these rules.
            If Asc(c) >= Asc("0") And Asc(c) <= Asc("9") Then
                hasNumber = True
            End If
            If Asc(c) >= Asc("A") And Asc(c) <= Asc("Z") Then
                hasUpper = True
            End If
        Next
        If Not hasNumber Or Not hasUpper Then
            res.Message = "Password must have at least one number and one uppercase letter."
            Return res
        End If
        ' The password is stored on the user only after every check has passed.
        user.Password = pass
        Return New LanveRelResult(True, "")
    End Function


    Function validateExisting() As LanveRelResult
        Dim res As New LanveRelResult(False, "Unknown error from frmPassword.validateLanveRel")
        ' Compares the typed text with the password already held on the user object.
        If Not Me.txtPassword.Text = user.Password Then
            res.Message = "Password is invalid."
            Return res
        End If
        Return New LanveRelResult(True, "")
    End Function
End Class
