' Runs a registration dialog where the user enters and confirms an email, picks a registration
' type, and then fills in personal and group data before either registering or moving on to a
' license purchase. Each step copies the form into the shared user and group objects with
' saveFromRegistrationUI, validates them, and sends a web request whose response decides what the
' form shows next. registrationType is parsed again from the type combo box at each step and
' drives both the access-level choices and which fields are hidden. flowType and DialogResult
' record how the dialog ended. Under Mono, Ctrl+V and Alt+V pasting goes through an external
' clipboard command.
Imports MachineBase

Public Class frmRegistration
    ''' <summary>
    ''' Filled from the form's fields by saveFromRegistrationUI(Me) and overwritten by copyOf when
    ''' the server already knows the email.
    ''' </summary>
    Public user As User = New User
    ''' <summary>
    ''' Pay replaces this object with the group returned by the server, so later reads see server
    ''' data rather than form data.
    ''' </summary>
    Public group As Group = New Group
    ''' <summary>
    ''' Parsed by name from cbRegistrationType's selected text, so each combo entry must match an
    ''' EnumRegistrationType member name exactly or Enum.Parse throws.
    ''' </summary>
    Public registrationType As Helper.EnumRegistrationType
    ''' <summary>
    ''' Set only in btnEULA_Click; both register and Pay refuse to send anything while it is False.
    ''' </summary>
    Dim acceptedEULA As Boolean = False

    Public flowType As Helper.EnumWorkflowType = Helper.EnumWorkflowType.REGISTER


    ''' <summary>
    ''' Non-Nothing only when running under Mono, and gates the paste handling in ProcessCmdKey and
    ''' the KeyPress handler.
    ''' </summary>
    Dim runtime As Type = Type.[GetType]("Mono.Runtime")



    Private Sub frmRegistration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        CenterToParent()
        Dim s() As String = user.getRegistrationTypeStrings()
        For Each typeStr As String In s
            cbRegistrationType.Items.Add(typeStr)
        Next
        ' Moving the selection from -1 to 0 raises SelectedIndexChanged, which parses
        ' registrationType from the first entry, so the access-level list below is built for that
        ' type; an empty type list would make this assignment throw.
        cbRegistrationType.SelectedIndex = 0

        cbAccessLevel.Items.Clear()
        Dim accessLevelStrings() As String = Group.getAccessLevelStrings(registrationType)
        For Each levelStr As String In accessLevelStrings
            cbAccessLevel.Items.Add(levelStr)
        Next
        cbAccessLevel.SelectedIndex = 0


    End Sub

    Private Sub setVisibilityAfterEmail()
        Me.cbRegistrationType.Visible = True
        Me.lblRegistrationType.Visible = True
    End Sub

    ''' <summary>
    ''' Locks the email boxes and the type choice once the server check has passed, so the data
    ''' entered next cannot drift from what was looked up.
    ''' </summary>
    Private Sub setVisibilityAfterRegistrationType()
        Me.cbRegistrationType.Enabled = False
        Me.btnNext.Visible = False
        Me.btnCancelEmail.Visible = False
        Me.txtEmail.Enabled = False
        Me.txtConfirmEmail.Enabled = False
        Me.gbUserdata.Visible = True
        Me.gbOther.Visible = True
        hideControls()
    End Sub

    Private Sub setVisibility()
        Me.gbUserdata.Visible = True
        Me.gbOther.Visible = True
        hideControls()
    End Sub

    ''' <summary>
    ''' Makes every control in gbUserdata visible first and then hides the ones that do not apply,
    ''' so switching types never leaves a field hidden by a previous type.
    ''' </summary>
    Private Sub hideControls()
        For Each control As Control In gbUserdata.Controls
            control.Visible = True
        Next
        ' STUDENT hides access level, institution and course; PROFESSIONAL hides institution,
        ' course and security code; any other type shows everything.
        If registrationType = Helper.EnumRegistrationType.STUDENT Then
            cbAccessLevel.Visible = False
            txtInstitution.Visible = False
            txtCourse.Visible = False
            lblAccessLevel.Visible = False
            lblInstitution.Visible = False
            lblCourse.Visible = False
        ElseIf registrationType = Helper.EnumRegistrationType.PROFESSIONAL Then
            txtInstitution.Visible = False
            txtCourse.Visible = False
            txtSecurityCode.Visible = False
            lblInstitution.Visible = False
            lblCourse.Visible = False
            lblSecurityCode.Visible = False
        End If
        Refresh()
    End Sub

    Private Sub Pay()
        ' Cleared first so that an early return on a validation or server failure leaves no
        ' purchase flow recorded.
        flowType = Helper.EnumWorkflowType.NONE
        Me.Cursor = Cursors.WaitCursor
        Dim machine As Machine = New Machine()

        registrationType = DirectCast([Enum].Parse(GetType(Helper.EnumRegistrationType), Me.cbRegistrationType.SelectedItem), Helper.EnumRegistrationType)

        Me.lblErrorText.Text = ""
        user.saveFromRegistrationUI(Me)
        Me.group.saveFromRegistrationUI(Me)
        Dim userResult As LanveRelResult = user.validate()
        Dim groupResult As LanveRelResult = group.validate(Me.registrationType)
        Dim message As String = userResult.Message
        ' Messages are gathered into one string, and only its length decides below whether the
        ' form stops and shows them.
        Helper.addError(message, groupResult.Message)
        If acceptedEULA = False Then
            userResult.Status = False
            Helper.addError(message, "You must accept EULA to proceed to payment")
        End If

        If message.Length > 0 Then
            Beep()
            lblErrorText.Visible = True
            lblErrorText.Text = message
            lblErrorText.Refresh()
            Cursor = Cursors.Default
            Return
        End If

        ' Looks up the group by the security code the user typed.
        Dim request As Web.LanveRelRequestGetGroup = New Web.LanveRelRequestGetGroup(Web.EnumWebRequestAction.GET_GROUP.ToString(), group.SecurityCode)
        Dim response As Web.LanveRelResponseGetGroup = New Web.LanveRelResponseGetGroup()
        Web.SendRequest(request, response)
        Dim result As LanveRelResult = response.Result
        ' The returned group is kept even on failure so that its ID can be checked; a negative ID
        ' swaps in a course-specific message.
        group = response.Group
        If result.Status Then
            flowType = Helper.EnumWorkflowType.BUY_LICENSE
            ' On a modal form, setting DialogResult closes the dialog once this handler returns.
            DialogResult = DialogResult.OK
        ElseIf group.ID < 0 Then
            result = New LanveRelResult(False, "Invalid course, please check with your professor or group leader.")
        End If

        ' The label is updated on success too, showing the server's message until the form closes.
        If result.Status = False Then Beep()
        lblErrorText.Visible = True
        lblErrorText.Text = result.Message
        lblErrorText.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub register()
        Dim test As Boolean = False
        flowType = Helper.EnumWorkflowType.REGISTER
        ' With test False, the first pass ends at Exit For, or earlier through the validation
        ' Return. With test True, all 101 passes run, each prefixing both emails with B and the
        ' index, for example B7, and skipping the message box.
        For index As Integer = 0 To 100
            Me.Cursor = Cursors.WaitCursor

            registrationType = DirectCast([Enum].Parse(GetType(Helper.EnumRegistrationType), Me.cbRegistrationType.SelectedItem), Helper.EnumRegistrationType)

            Me.lblErrorText.Text = ""
            user.saveFromRegistrationUI(Me)
            If test Then
                user.Email = "B" + index.ToString + user.Email
                user.ConfirmEmail = "B" + index.ToString + user.ConfirmEmail
            End If
            Me.group.saveFromRegistrationUI(Me)
            Dim userResult As LanveRelResult = user.validate()
            Dim groupResult As LanveRelResult = group.validate(Me.registrationType)
            Dim message As String = userResult.Message
            Helper.addError(message, groupResult.Message)
            If acceptedEULA = False Then
                userResult.Status = False
                Helper.addError(message, "You must accept EULA to register")
            End If
            If message.Length > 0 Then
                Beep()
                lblErrorText.Visible = True
                lblErrorText.Text = message
                lblErrorText.Refresh()
                Me.Cursor = Cursors.Default
                Return
            End If


            Dim machine_ As MachineBase.Machine = New Machine
            ' Sends the validated user and group together with a freshly created Machine in one
            ' register request.
            Dim request As Web.LanveRelRequestRegister = New Web.LanveRelRequestRegister(Web.EnumWebRequestAction.REGISTER.ToString(), user, group, machine_)
            Dim response As Web.LanveRelResponseRegister = New Web.LanveRelResponseRegister()
            Web.SendRequest(request, response)
            If response.Result.Status Then
                DialogResult = DialogResult.OK
                ' The success text replaces the server's message; professors also get a note that
                ' the address will receive an email once they are approved.
                Dim msg As String = "Congratulation! You successfully registered as user " + user.fullName() + vbCrLf + "for course/group identified by course code " + group.SecurityCode + "."
                If user.isProfessor Then
                    msg = msg & vbCrLf & "Email will be send to address " + user.Email + " when your registration is approved."
                End If
                response.Result.Message = msg
                If test = False Then response.Result.displayMessage()
                Me.Close()
            Else
                Beep()
                Me.lblErrorText.Visible = True
                Me.lblErrorText.Text = response.Result.Message
                Me.lblErrorText.Refresh()
            End If
            Me.Cursor = Cursors.Default
            If test = False Then Exit For
        Next

    End Sub

    Private Sub txtEmail_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmail.Leave
        ' Validates only when both boxes are non-empty, so leaving the first box does not report a
        ' mismatch against a still-empty confirmation.
        If txtConfirmEmail.Text.Length > 0 And txtEmail.Text.Length > 0 Then
            processEmail()
        End If
    End Sub

    Private Sub txtConfirmEmail_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtConfirmEmail.Leave
        If txtConfirmEmail.Text.Length > 0 And txtEmail.Text.Length > 0 Then
            processEmail()
        End If
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        processRegistrationType()
    End Sub

    Private Sub btnCancelEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelEmail.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cbRegistrationType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRegistrationType.SelectedIndexChanged

        registrationType = DirectCast([Enum].Parse(GetType(Helper.EnumRegistrationType), Me.cbRegistrationType.SelectedItem), Helper.EnumRegistrationType)
        Me.lblErrorText.Text = ""
        ' Rebuilds the access levels for the newly chosen type; SelectedIndex 0 requires
        ' getAccessLevelStrings to return at least one entry.
        cbAccessLevel.Items.Clear()
        Dim accessLevelStrings() As String = Group.getAccessLevelStrings(registrationType)
        For Each levelStr As String In accessLevelStrings
            cbAccessLevel.Items.Add(levelStr)
        Next
        cbAccessLevel.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Shows the email validation message but does not block anything; btnNext runs the check again
    ''' before going on.
    ''' </summary>
    Private Sub processEmail()
        lblErrorText.Text = ""
        user.saveFromRegistrationUI(Me)
        Dim result = user.validateEmail

        If result.Status = False Then
            Beep()
            lblErrorText.Visible = True
            lblErrorText.Text = result.Message
            Return
        End If
    End Sub

    Private Sub processRegistrationType()
        lblErrorText.Text = ""
        user.saveFromRegistrationUI(Me)
        Dim result = user.validateEmail
        registrationType = DirectCast([Enum].Parse(GetType(Helper.EnumRegistrationType), Me.cbRegistrationType.SelectedItem), Helper.EnumRegistrationType)
        ' A negative parsed value adds a required message to the email result so that both
        ' problems show together.
        If registrationType < 0 Then
            result.Status = False
            Helper.addError(result.Message, "Registration Type is required")
        End If
        Dim message As String = result.Message

        If message.Length > 0 Then
            Beep()
            lblErrorText.Visible = True
            lblErrorText.Text = message
            lblErrorText.Refresh()
            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        ' Asks the server whether this email is already registered, passing the type string saved
        ' from the form.
        Dim request As Web.LanveRelRequestGetUser = New Web.LanveRelRequestGetUser(Web.EnumWebRequestAction.GET_USER.ToString(), user.Email, user.RegistrationType)
        Dim response As Web.LanveRelResponseGetUser = New Web.LanveRelResponseGetUser()
        Web.SendRequest(request, response)

        Me.Cursor = Cursors.Default

        If Not response.Result.Status Then
            Beep()
            lblErrorText.Visible = True
            lblErrorText.Text = response.Result.Message
            lblErrorText.Refresh()
            Return
        End If

        Dim errorMessage As Boolean = False
        ' A Nothing user means the email is unknown, so the form goes straight to data entry.
        If response.User IsNot Nothing Then
            ' Server data overwrites the local user before the password prompt; the box text is
            ' read before Dispose, and Cancel returns with the form still at the email step.
            user.copyOf(response.User)
            Dim frmPassword As frmPassword = New frmPassword(user)
            Dim passwordResult As DialogResult = frmPassword.ShowDialog(Me)
            Dim password As String = frmPassword.txtPassword.Text
            frmPassword.Dispose()
            If passwordResult = DialogResult.Cancel Then
                Return
            End If

            ' A non-negative ID marks an existing account: a different type is refused, an
            ' existing non-professor is sent to the license menu, and a professor gets locked,
            ' prefilled name fields.
            If user.ID >= 0 Then
                If user.RegistrationType <> registrationType.ToString() Then
                    lblErrorText.Visible = True
                    lblErrorText.Text = "You have been already registered as " + user.RegistrationType + " and cannot register as " + registrationType.ToString()
                    lblErrorText.Refresh()
                    errorMessage = True
                ElseIf Not user.isProfessor Then
                    lblErrorText.Visible = True
                    lblErrorText.Text = "You have been already registered. If you want to buy the license please use menu option File->License->Buy/Renew."
                    lblErrorText.Refresh()
                    errorMessage = True
                Else
                    txtFirstName.Text = user.FirstName
                    txtInitials.Text = user.Initials
                    txtLastName.Text = user.LastName
                    lblErrorText.Visible = True
                    Dim m As String = "You have been already registered. We prefilled some data for you."
                    If Not user.isProfessor Then
                        m = m + vbCrLf + "Now you can only buy license or exit by pressing Cancel."
                        btnRegister.Text = "Buy License"
                    End If
                    lblErrorText.Text = m
                    lblErrorText.Refresh()
                    gbUserdata.Visible = True
                    gbOther.Visible = True
                    btnNext.Visible = False
                    btnCancelEmail.Visible = False
                    txtFirstName.Enabled = False
                    txtInitials.Enabled = False
                    txtLastName.Enabled = False
                End If
            Else
                ' Without an existing account, focus moves to the first data field.
                txtFirstName.[Select]()
            End If
        End If
        ' Any of the refusal messages above keeps the form at the email step.
        If Not errorMessage Then
            setVisibilityAfterRegistrationType()
        End If


    End Sub

    ''' <summary>
    ''' Under Mono, Ctrl+V or Alt+V runs pbpaste, reads all of its output, waits for it to exit and
    ''' writes the text over the active TextBox's selection. The key is still passed to the base
    ''' handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If runtime IsNot Nothing Then
            Dim ctrl As Boolean = (ModifierKeys And Keys.Control) > 0
            Dim cmd As Boolean = (ModifierKeys And Keys.Alt) > 0

            If (keyData And Keys.KeyCode) = Keys.V AndAlso (cmd Or ctrl) Then
                Dim p As Process = New Process()
                p.StartInfo.FileName = "pbpaste"
                p.StartInfo.UseShellExecute = False
                p.StartInfo.RedirectStandardOutput = True

                p.Start()

                Dim output As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                p.Close()

                If TypeOf ActiveControl Is TextBox Then
                    DirectCast(ActiveControl, TextBox).SelectedText = output
                End If
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub frmRegistration_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Marks Alt+v as handled under Mono so the letter is not typed in addition to the text
        ' pasted in ProcessCmdKey; ModifierKeys must be exactly Alt.
        If runtime IsNot Nothing AndAlso ModifierKeys = Keys.Alt And e.KeyChar = "v"c Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        ' Any caption other than exactly Register, such as Buy License, sends the click to Pay
        ' instead.
        If btnRegister.Text = "Register" Then
            register()
        Else
            Pay()
        End If

    End Sub

    Private Sub lblHere_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim p As Process = New Process()
        ' Opens the page built from Web.HelpServer with the default start settings, leaving the
        ' system to pick the program for the address.
        p.StartInfo.FileName = Web.HelpServer + "/EULA.html"
        p.Start()
    End Sub

    Private Sub lblLinkFAQ_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblLinkFAQ.LinkClicked
        Dim p As Process = New Process()
        p.StartInfo.FileName = Web.HelpServer + "/FAQ.html"
        p.Start()
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub btnEULA_Click(sender As Object, e As EventArgs) Handles btnEULA.Click
        ' The dialog's result is read before Dispose; only OK sets acceptedEULA, and the button
        ' caption shows the outcome.
        Dim dialog As frmEULA = New frmEULA()
        Dim result As DialogResult = dialog.ShowDialog(Me)
        If result = Windows.Forms.DialogResult.OK Then
            acceptedEULA = True
            btnEULA.Text = "EULA was accepted"
        Else
            btnEULA.Text = "EULA was rejected"
        End If
        dialog.Dispose()
    End Sub
End Class
