''' <summary>
''' Logs a user on from a dialog. The logon button copies the text boxes into the public Email and
''' Password fields, validates them with validateLanveRel, checks connectivity, loads the account
''' into Helper.user through Web.getUser and compares the stored password. Failures beep, show
''' messages in lblErrorText and leave DialogResult at None so the dialog stays open, while success
''' closes it with OK.
''' </summary>
Public Class frmLogon

    Public Email As String = ""
    Public Password As String = ""
    ''' <summary>
    ''' Set only by the registration link, and that path also returns OK, so callers must check this
    ''' flag to tell the two apart.
    ''' </summary>
    Public Continue2Registration As Boolean = False

    Private Sub frmLogon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.CenterToParent()

    End Sub

    Private Sub lblHere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHere.Click
        Continue2Registration = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Public Function validateLanveRel() As LanveRelResult
        ' The function name is the result variable; Message starts empty and each failed check
        ' appends to it through Helper.addError.
        validateLanveRel = New LanveRelResult(True, "")
        If Email.Length() = 0 Then
            Helper.addError(validateLanveRel.Message, "Email is reqired")
        Else
            If Not Helper.validateEmail(Email) Then
                Helper.addError(validateLanveRel.Message, "Email is not valid")
            End If
        End If
        If Password.Length() = 0 Then
            Helper.addError(validateLanveRel.Message, "Password is reqired")
        End If

        ' Status turns False only when at least one message was added.
        If validateLanveRel.Message.Length() > 0 Then
            validateLanveRel.Status = False
        End If

    End Function
    Private Sub btnLogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogon.Click
        Dim status As LanveRelResult

        Me.Cursor = Cursors.WaitCursor
        lblErrorText.Text = ""
        lblErrorText.Visible = True
        Email = txtEmail.Text
        Password = txtPassword.Text
        status = validateLanveRel()
        ' Reset to None so that every failure path leaves the dialog open.
        Me.DialogResult = Windows.Forms.DialogResult.None
        If Not status.Status Then
            Beep()
            lblErrorText.Text = status.Message
        Else

            If Not Web.checkConnection() Then
                status = New LanveRelResult(False, "You must be connected to the Internet to logon.")
                Beep()
                lblErrorText.Text = status.Message
            Else
                status = Web.getUser(Email, Helper.user)
                Dim errorText As String = ""
                ' errorText starts with whatever message getUser returned, so any failure text
                ' shown includes it.
                Helper.addError(errorText, status.Message)
                ' Not applies only to status.Status, so a negative ID counts as no such user even
                ' when the call itself succeeded.
                If Not status.Status Or Helper.user.ID < 0 Then
                    Helper.addError(errorText, "Logon failed.Please validate Email.")
                    status.Status = False
                    Beep()
                    lblErrorText.Text = errorText
                    Me.DialogResult = Windows.Forms.DialogResult.None
                Else
                    If Password <> Helper.user.Password Then
                        Beep()
                        Helper.addError(errorText, "Logon failed.Please validate Password.")
                        status.Status = False
                    Else
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                End If
                ' On the failure branches this is the text the user finally sees, replacing what
                ' was set earlier.
                lblErrorText.Text = errorText
                If Not status.Status Then
                    Beep()
                    Me.DialogResult = Windows.Forms.DialogResult.None
                End If

            End If
        End If

        Me.Cursor = Cursors.Default
    End Sub
End Class
