''' <summary>
''' The rules the licence and account jobs rest on, and the steps that only a server's success
''' opens, tried by opening those forms directly against the licence server stand-in.
''' </summary>
Public Class LicenceRuleTests
    Implements IClassFixture(Of LicenceServerFixture), IDisposable
    ''' <summary>
    ''' Answers the dialogs that forms open during these tests, such as the EULA in the registration
    ''' test.
    ''' </summary>
    Private ReadOnly driver As New FormDriver

    ''' <summary>
    ''' The fixture is taken only so that xUnit starts it first. It works by setting shared Web
    ''' settings, so nothing needs to be kept here.
    ''' </summary>
    Public Sub New(server As LicenceServerFixture)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        driver.Dispose()
    End Sub

    <Fact>
    Public Sub NewPasswordRules()
        Dim user As New User
        Using form As New frmPassword(user)
            ' Each pair breaks one rule, checked in this order: presence, a length of 8, a match,
            ' then a digit and an uppercase letter. "abcdefgh" passes the first three and fails
            ' only the last.
            For Each attempt In {Tuple.Create("", "", "Password and Confirm Password entries are required."),
                                 Tuple.Create("Ab1", "Ab1", "Password must be at least 8 characters long."),
                                 Tuple.Create("Abcdefg1", "Abcdefg2", "Password does not match Confirm Password."),
                                 Tuple.Create("abcdefgh", "abcdefgh", "Password must have at least one number and one uppercase letter.")}
                form.txtPassword.Text = attempt.Item1
                form.txtConfirmPassword.Text = attempt.Item2
                Dim result = form.validateNew()
                Assert.False(result.Status)
                Assert.Equal(attempt.Item3, result.Message)
            Next
            form.txtPassword.Text = "Abcdefg1"
            form.txtConfirmPassword.Text = "Abcdefg1"
            Assert.True(form.validateNew().Status)
            ' Only a valid pair is written into the user given to the form.
            Assert.Equal("Abcdefg1", user.Password)
        End Using
        Using form As New frmPassword(New User With {.ID = 7, .Password = "Secret12"})
            form.txtPassword.Text = "Secret13"
            ' validateExisting compares the typed text with the user's stored password. Secret13
            ' against Secret12 fails.
            Assert.Equal("Password is invalid.", form.validateExisting().Message)
        End Using
    End Sub

    <Fact>
    Public Sub UserAndGroupRules()
        Dim user As New User With {.Email = "a@example.com", .ConfirmEmail = "b@example.com"}
        ' validate collects every failed rule, joined with vbNewLine in this order, rather than
        ' stopping at the first one.
        Assert.Equal("Confirm Email is not identical to Email" & vbNewLine & "First Name is reqired" & vbNewLine & "Last Name is reqired", user.validate().Message)
        user = New User With {.Email = "a@example.com", .ConfirmEmail = "a@example.com", .FirstName = "A", .LastName = "B"}
        Assert.True(user.validate().Status)
        Dim group As New Group With {.SecurityCode = "AB C"}
        ' "AB C" has 4 characters and a blank, so the course code fails both of its rules at once.
        Assert.Equal("Course Code must be at least 8 character long" & vbNewLine & "Course Code can not contain characters ' or blank", group.validate(Helper.EnumRegistrationType.STUDENT).Message)
        group = New Group With {.SecurityCode = "ABCDEFGH", .Institution = "", .Course = "", .MaxUsers = 0}
        ' A student needs only the course code, so an empty institution, an empty course and zero
        ' users still pass.
        Assert.True(group.validate(Helper.EnumRegistrationType.STUDENT).Status)
        ' The same group fails for a professor on exactly the three fields that a student may
        ' leave empty.
        Assert.Equal("Institution is required" & vbNewLine & "Course is required" & vbNewLine & "Number of Users is required", group.validate(Helper.EnumRegistrationType.PROFESSOR).Message)
    End Sub

    <Fact>
    Public Sub WebSendsTheActionAndReadsTheRefusalBack()
        Dim request As New Web.LanveRelRequestGetUser(Web.EnumWebRequestAction.GET_USER.ToString, "a@example.com", "")
        Assert.Contains("""Action"":""GET_USER""", request.toJsonString())
        Assert.Contains("""ClientVersion"":""" & Helper.ClientVersion & """", request.toJsonString())
        Dim user As New User
        ' The user is filled only on success. After the refusal its ID is -1.
        Dim result = Web.getUser("a@example.com", user)
        Assert.False(result.Status)
        Assert.Equal("The licence server stand-in refuses GET_USER.", result.Message)
        Assert.Equal(-1, user.ID)
        Dim server = Web.LicenseServer
        ' Port 1 on loopback is used as an address with no server behind it, so the request itself
        ' fails.
        Web.LicenseServer = "http://127.0.0.1:1/UserManagement"
        Assert.StartsWith("Web.SendRequest failed: ", Web.getUser("a@example.com", user).Message)
        ' Puts back the fixture's server for the other tests in the class.
        Web.LicenseServer = server
    End Sub

    <Fact>
    Public Sub EntryDialogsCheckTheirInput()
        Using form As New frmNewDoubleEntry(Helper.EnumWorkflowType.CHANGE_EMAIL)
            ' Cases: nothing entered, no "@", then two valid emails that differ.
            For Each attempt In {Tuple.Create("", "", "Email is required"), Tuple.Create("nobody", "nobody", "Email is not valid"), Tuple.Create("a@example.com", "b@example.com", "Confirm Email is not identical to Email")}
                ' The fields are set directly, so validateLanveRel checks them without any typing
                ' in the dialog.
                form.var1 = attempt.Item1
                form.var2 = attempt.Item2
                Assert.False(form.validateLanveRel())
                Assert.Equal(attempt.Item3, form.lblErrorText.Text)
            Next
        End Using
        Using form As New frmNewSingleEntry(Helper.EnumWorkflowType.BUY_LICENSE)
            ' PerformClick does nothing on a button whose form is not shown, so the form is shown
            ' first.
            form.Show()
            form.btnNext.PerformClick()
            Assert.Equal("CourseCode is required", form.lblErrorText.Text)
            form.txtVar1.Text = "COURSE123"
            ' Setting Text raises no Leave, so the handler is run by name, as when the user tabs
            ' out of the box.
            FormDriver.Invoke(form, "txtVar1_Leave", form.txtVar1, EventArgs.Empty)
            form.btnNext.PerformClick()
            ' With a code entered, Next reaches the server and shows its GET_GROUP refusal.
            Assert.Equal("The licence server stand-in refuses GET_GROUP.", form.lblErrorText.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RegistrationNeedsTheEulaAndThenReachesTheServer()
        Using form As New frmRegistration
            form.Show()
            form.txtEmail.Text = "student@example.com"
            form.txtConfirmEmail.Text = "student@example.com"
            form.cbRegistrationType.SelectedItem = Helper.EnumRegistrationType.STUDENT.ToString
            ' Changing the selection in code does not run this step, so it is called by name to
            ' show the student's fields.
            FormDriver.Invoke(form, "setVisibilityAfterRegistrationType")
            form.txtFirstName.Text = "Ann"
            form.txtLastName.Text = "Lee"
            form.txtSecurityCode.Text = "COURSE123"
            ' The register click is refused before any server call while the EULA has not been
            ' accepted.
            form.btnRegister.PerformClick()
            Assert.Equal("You must accept EULA to register", form.lblErrorText.Text)
            Dim eula As String = Nothing
            driver.OnForm(GetType(frmEULA)) = Sub(f)
                                                  eula = DirectCast(f, frmEULA).txtEULA.Text
                                                  ' The hook reads the EULA text and accepts it. The
                                                  ' button's caption then records the acceptance.
                                                  DirectCast(f, frmEULA).btnAccept.PerformClick()
                                              End Sub
            form.btnEULA.PerformClick()
            Assert.Contains("Placeholder text served by the licence server stand-in.", eula)
            Assert.Equal("EULA was accepted", form.btnEULA.Text)
            ' With the EULA accepted, the register click reaches the server and shows its REGISTER
            ' refusal.
            form.btnRegister.PerformClick()
            Assert.Equal("The licence server stand-in refuses REGISTER.", form.lblErrorText.Text)
        End Using
    End Sub
End Class
