''' <summary>
''' A two-step dialog that obtains or buys a license for this machine from a web service, depending
''' on the action passed to the constructor. In phase 0 the user enters an email and password, and
''' btnNext looks the account up with a GET_USER request and checks the password against the
''' returned user. On success, phase 1 locks those fields and shows the second group, where
''' btnGetLicense sends either a LICENSE_GET or a LICENSE_PAY request. A returned key is written to
''' the registry, and the form closes with OK. Callers read DialogResult, Continue2Registration and
''' the public fields afterwards.
''' </summary>
Public Class frmGetLicense
    Inherits Form

    Public Sub New(dt As Web.EnumWebRequestAction)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Lets the form's KeyPress handler see keystrokes before the focused control does, so the
        ' Alt+V suppression below can work.
        KeyPreview = True
        DialogType = dt
    End Sub

    ''' <summary>
    ''' The public Email, SecurityCode and Password fields are copied from the text boxes just
    ''' before each validation, so they hold the last submitted values.
    ''' </summary>
    Public Email As String = ""
    Public SecurityCode As String = ""
    Public Password As String = ""
    ''' <summary>
    ''' Sent with every license request so the server can tie the license to this computer.
    ''' </summary>
    Public Machine As New MachineBase.Machine
    Public DialogType As Web.EnumWebRequestAction
    Public User As User

    ''' <summary>
    ''' Set only by the registration link. Because that path also closes with OK, callers must check
    ''' this flag to tell it apart from a successful license.
    ''' </summary>
    Public Continue2Registration As Boolean = False

    ''' <summary>
    ''' Phase 0 shows only the credential buttons. Any other value locks email and password and
    ''' reveals the license group.
    ''' </summary>
    Private Sub setVisibility(phase As Integer)
        If (phase = 0) Then
            groupNext.Visible = False
            btnNext.Visible = True
            btnCancelEmail.Visible = True
        Else
            txtEmail.Enabled = False
            txtPassword.Enabled = False
            btnNext.Visible = False
            btnCancelEmail.Visible = False
            groupNext.Visible = True
            ' Professional users get the security code filled in for them, which also satisfies
            ' the course-code rule in validateLanveRel.
            If Me.User IsNot Nothing AndAlso Me.User.isProfessional Then
                Me.txtSecurityCode.Text = Helper.PROFESSIONALSTRING
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects every problem into one message rather than stopping at the first. Status becomes
    ''' False only if some message was added. For example, an empty email and an empty password give
    ''' two "reqired" errors, and the email format check is skipped because the email is empty.
    ''' </summary>
    Public Function validateLanveRel() As LanveRelResult
        Dim Result As New LanveRelResult(True, "")

        'email
        If Email.Length = 0 Then
            Helper.addError(Result.Message, "Email is reqired")
        ElseIf Not Helper.validateEmail(Email) Then
            Helper.addError(Result.Message, "Email is not valid")
        End If

        'password
        If Password.Length = 0 Then
            Helper.addError(Result.Message, "Password is reqired")
        End If

        'securityCode
        If User IsNot Nothing AndAlso Not User.isProfessional AndAlso SecurityCode.Length = 0 Then
            Helper.addError(Result.Message, "Course Code is reqired")
        End If

        If (Result.Message.Length > 0) Then
            Result.Status = False
        End If

        Return Result
    End Function

    Private Sub btnGetLicense_Click(sender As System.Object, e As System.EventArgs) Handles btnGetLicense.Click
        ' Any other DialogType leaves the button with no effect.
        If DialogType = Web.EnumWebRequestAction.LICENSE_GET Then
            Me.getLicense()
        ElseIf DialogType = Web.EnumWebRequestAction.LICENSE_PAY Then
            Me.makePayment()
        End If
    End Sub

    ''' <summary>
    ''' Runs in order: validate, check the connection, send LICENSE_PAY, then install the key if one
    ''' came back. The wait cursor set here is restored at the end on every path.
    ''' </summary>
    Private Sub makePayment()
        Me.Cursor = Cursors.WaitCursor
        Me.lblErrorText.Text = ""
        Me.lblErrorText.Visible = True


        Me.Email = Me.txtEmail.Text
        Me.SecurityCode = Me.txtSecurityCode.Text
        Me.Password = Me.txtPassword.Text

        Dim Result As LanveRelResult = Me.validateLanveRel
        If Not Result.Status Then
            Beep()
            Me.lblErrorText.Text = Result.Message
        ElseIf Not Web.checkConnection() Then
            'check that we have connection to web
            Result = New LanveRelResult(False, "You must be connected to the Internet to get license.")
            Beep()
            Me.lblErrorText.Text = Result.Message
        Else
            'create web request to get license right away
            Dim request As New Web.LanveRelRequestLicensePay(Web.EnumWebRequestAction.LICENSE_PAY.ToString(), Me.Email, Me.Password, Me.SecurityCode, Me.Machine)
            Dim res As New Web.LanveRelResponseLicensePay
            Web.SendRequest(request, res)

            If res.Result.Status Then
                res.Result.displayMessage()
                Dim L As New License
                Dim LicenseKey As String = res.LicenseKey
                ' An empty key skips parsing, so L keeps the state of a freshly constructed
                ' License.
                If (LicenseKey.Length > 0) Then
                    L.fromString(LicenseKey)
                End If

                Dim msg As String = "Congratulation! You succesfully bought license."
                ' Only a positive ID counts as a usable key that can be written locally. Otherwise
                ' the purchase is reported as delivered by email.
                If L.ID > 0 Then
                    L.writeToRegistry()
                    msg = msg & " New license has been loaded on this computer."
                Else
                    msg = msg & " License key has been sent to email address " & Email & "."
                End If

                ' Setting DialogResult on a modal form ends ShowDialog with OK. The success
                ' message is shown after the form is closed.
                Me.DialogResult = Windows.Forms.DialogResult.OK

                Me.Close()
                Dim Done As New LanveRelResult(True, msg)
                Done.displayMessage()

            Else
                Beep()
                Me.lblErrorText.Visible = True
                Me.lblErrorText.Text = res.Result.Message & Chr(13) & Chr(10) & "Please contact professor / group leader or application administrator."
            End If

            Me.lblErrorText.Visible = True
            Me.lblErrorText.Text = res.Result.Message
        End If

        Me.lblErrorText.Refresh()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same sequence as makePayment, but for LICENSE_GET. Here the returned key is always parsed
    ''' and written, replacing the license stored in the registry.
    ''' </summary>
    Private Sub getLicense()
        Me.Cursor = Cursors.WaitCursor
        Me.lblErrorText.Text = ""
        Me.lblErrorText.Visible = True


        Me.Email = Me.txtEmail.Text
        Me.SecurityCode = Me.txtSecurityCode.Text
        Me.Password = Me.txtPassword.Text

        Dim Result As LanveRelResult = Me.validateLanveRel
        If Not Result.Status Then
            Beep()
            Me.lblErrorText.Text = Result.Message
            Me.lblErrorText.Refresh()
        ElseIf Not Web.checkConnection() Then
            'check that we have connection to web
            Result = New LanveRelResult(False, "You must be connected to the Internet to get license.")
            Beep()
            Me.lblErrorText.Text = Result.Message
            Me.lblErrorText.Refresh()
        Else
            'create web request to get license right away
            Dim request As New Web.LanveRelRequestLicenseGet(Web.EnumWebRequestAction.LICENSE_GET.ToString(), Me.Email, Me.Password, Me.SecurityCode, Me.Machine)
            Dim res As New Web.LanveRelResponseLicenseGet
            Web.SendRequest(request, res)
            If res.Result.Status Then
                Dim L As New License
                res.Result.displayMessage()

                ' The currently installed license is read first so that its offline counter can be
                ' kept.
                L.readFromRegistry()

                Dim L1 As New License
                L1.fromString(res.LicenseKey)

                ' Re-downloading the same license ID keeps the existing OfflineRunsCounter instead
                ' of taking the value from the server copy.
                If L.ID = L1.ID Then
                    L1.OfflineRunsCounter = L.OfflineRunsCounter
                End If

                L1.writeToRegistry()

                Me.DialogResult = Windows.Forms.DialogResult.OK

                Me.Close()
                Dim Done As New LanveRelResult(True, "Congratulation! You succesfully downloaded license from the server.")
                Done.displayMessage()
            Else
                Beep()
                Me.lblErrorText.Visible = True
                Me.lblErrorText.Text = res.Result.Message & Chr(13) & Chr(10) & "Please contact professor / group leader or application administrator."
            End If

            Me.lblErrorText.Visible = True
            Me.lblErrorText.Text = res.Result.Message

            Me.lblErrorText.Refresh()
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Lets the user leave this dialog to register instead. The caller sees OK together with
    ''' Continue2Registration = True.
    ''' </summary>
    Private Sub lblHere_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblHere.LinkClicked
        Me.Continue2Registration = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmGetLicense_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' For LICENSE_PAY, the button and title are relabelled. Every dialog then starts in phase
        ' 0.
        Me.CenterToParent()
        If Me.DialogType = Web.EnumWebRequestAction.LICENSE_PAY Then
            Me.btnGetLicense.Text = "Make Payment"
            Me.Text = "Predictioneer's Game Buy License"
        End If

        Me.setVisibility(0)
    End Sub

    ''' <summary>
    ''' Type.GetType returns a non-null value only when running under Mono, so this field switches
    ''' the paste workaround below on or off.
    ''' </summary>
    Private runtime As Type = Type.GetType("Mono.Runtime")
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'Fix for enabling copy-paste on Mac OS in Mono
        If runtime IsNot Nothing Then
            Dim lControlKey As Boolean = ((Control.ModifierKeys And Keys.Control) > 0)
            Dim lMetaKey As Boolean = ((Control.ModifierKeys And Keys.Alt) > 0)

            ' Either Ctrl+V or Alt+V reads the clipboard through the pbpaste command and puts its
            ' output in place of the selection in the focused TextBox. Other controls receive
            ' nothing.
            If (((keyData And Keys.KeyCode) = Keys.V) AndAlso (lMetaKey Or lControlKey)) Then
                Dim lProcess As New Diagnostics.Process()
                With lProcess.StartInfo
                    .FileName = "pbpaste"
                    .UseShellExecute = False
                    .RedirectStandardOutput = True
                End With

                lProcess.Start()
                Dim out As String = lProcess.StandardOutput.ReadToEnd()

                lProcess.WaitForExit()

                lProcess.Close()

                If (TypeOf Me.ActiveControl Is TextBox) Then
                    CType(Me.ActiveControl, TextBox).SelectedText = out
                End If
            End If
        End If
        ' The base call always runs, so ordinary key handling continues after the paste.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub frmGetLicense_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If runtime IsNot Nothing Then
            ' Stops the Alt+V keystroke from also typing a "v" after the clipboard text has been
            ' inserted.
            If Control.ModifierKeys = Keys.Alt And e.KeyChar = "v"c Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub btnCancelEmail_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelEmail.Click
        ' On a modal form, setting DialogResult alone closes the dialog.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnNext_Click(sender As System.Object, e As System.EventArgs) Handles btnNext.Click
        Me.lblErrorText.Text = ""
        ' Clearing User means a failed lookup leaves no stale account behind, and it keeps
        ' validation from requiring the course code at this step.
        Me.User = Nothing

        Me.Email = Me.txtEmail.Text
        Me.Password = Me.txtPassword.Text

        Dim Result As LanveRelResult = Me.validateLanveRel
        lblErrorText.Visible = True
        ' Writes the message even when it is empty, which also clears any earlier error.
        Me.lblErrorText.Text = Result.Message
        Me.lblErrorText.Refresh()

        If Not Result.Status Then
            Return
        End If

        Me.Cursor = Cursors.WaitCursor

        ' The lookup sends only the email. The password is compared locally against the returned
        ' user below.
        Dim request As New Web.LanveRelRequestGetUser(Web.EnumWebRequestAction.GET_USER.ToString(), Me.Email, "")
        Dim res As New Web.LanveRelResponseGetUser
        Web.SendRequest(request, res)

        Dim msg As String = ""
        If Not res.Result.Status Then
            msg = res.Result.Message
        ElseIf res.User.ID < 0 Then 'found no user
            msg = "No such user. Please check entry for email field."
        ElseIf Me.Password <> res.User.Password Then
            msg = "Password is wrong."
        Else
            ' Only this branch stores the user and moves the dialog to phase 1. Every other branch
            ' leaves the dialog in phase 0 and shows msg.
            Me.User = res.User
            Me.setVisibility(1)
        End If

        If msg.Length > 0 Then
            Me.lblErrorText.Visible = True
            Me.lblErrorText.Text = msg
            Me.lblErrorText.Refresh()
        End If

        Me.Cursor = Cursors.Default
    End Sub
End Class
