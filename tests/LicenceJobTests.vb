''' <summary>
''' The licence and account jobs run from their menus against the licence server stand-in, which
''' refuses everything; and the help pages.
''' </summary>
Public Class LicenceJobTests
    Implements IClassFixture(Of LicenceServerFixture), IDisposable
    Private ReadOnly server As LicenceServerFixture
    Private ReadOnly driver As New FormDriver
    Private ReadOnly main As LanveRel

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a fresh driver and main
    ''' window. The one fixture is shared by the whole class, and it has already pointed the program
    ''' at its licence server before this runs.
    ''' </summary>
    Public Sub New(server As LicenceServerFixture)
        Me.server = server
        ' Resets the shared user so that no email or logon from an earlier test is seen by this
        ' one.
        Helper.user = New User
        main = driver.OpenMainForm()
        ' Drops whatever the main window showed while opening, so that Single() and Last() in the
        ' tests see only the test's own messages.
        driver.Messages.Clear()
    End Sub

    ''' <summary>
    ''' Runs after each test: the main window opened in the constructor is closed first, then the
    ''' driver.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        main.Close()
        driver.Dispose()
    End Sub

    ''' <summary>
    ''' Fills frmLogon and presses Logon; once the dialog's own loop has taken the click, keeps the
    ''' error shown if the dialog is still open, and presses Cancel.
    ''' </summary>
    Private Function LogonWith(email As String, password As String) As List(Of String)
        ' Only the hook is registered here, so the returned list stays empty until the caller
        ' opens frmLogon. It fills during that call, and a test must read it only afterwards.
        Dim shown As New List(Of String)
        driver.OnForm(GetType(frmLogon)) = Sub(f)
                                               Dim logon = DirectCast(f, frmLogon)
                                               logon.txtEmail.Text = email
                                               logon.txtPassword.Text = password
                                               logon.btnLogon.PerformClick()
                                               ' BeginInvoke queues the check behind the logon
                                               ' click's own work in the dialog's loop. The label
                                               ' is therefore read after the attempt has finished
                                               ' and either closed the dialog or filled the error
                                               ' text.
                                               logon.BeginInvoke(Sub()
                                                                     ' The dialog stays open only when the logon did not
                                                                     ' succeed, so a successful logon adds nothing and
                                                                     ' Single() in the tests would then fail.
                                                                     If logon.Visible Then shown.Add(logon.lblErrorText.Text)
                                                                     logon.btnCancel.PerformClick()
                                                                 End Sub)
                                           End Sub
        Return shown
    End Function

    <Fact>
    Public Sub ViewSaysThereIsNoLicence()
        ' With a fresh user and no licence loaded, the view handler shows exactly one message.
        FormDriver.Invoke(main, "mnuLicenseView_Click", main.mnuLicenseView, EventArgs.Empty)
        Assert.StartsWith("This computer does not have a license.", driver.Messages.Single())
    End Sub

    <Fact>
    Public Sub ExportWritesTheRecordToTheChosenFolder()
        ' A new folder named by a GUID keeps the export from meeting files left by other runs.
        Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' The driver hands this path back as the folder the user picked.
        driver.DialogAnswer = folder
        FormDriver.Invoke(main, "mnuLicenseExport_Click", main.mnuLicenseExport, EventArgs.Empty)
        Assert.True(File.Exists(Path.Combine(folder, "PG.txt")))
        Assert.Contains(driver.Messages, Function(m) m.StartsWith("Exported license file is: "))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub LogonShowsTheServersRefusal()
        Dim shown = LogonWith("someone@example.com", "secret")
        ' logon() opens frmLogon, and the hook set up above fills the list and cancels. That is
        ' why the next line may read shown.
        Assert.False(main.logon())
        ' The label's breaks are brought to CRLF whether they arrive as LF or CRLF. "a\nb" becomes
        ' "a\r\nb", while "a\r\nb" first becomes "a\r\r\nb" and then collapses back to "a\r\nb".
        Assert.Equal("The licence server stand-in refuses GET_USER." & vbCrLf & "Logon failed.Please validate Email.", shown.Single().Replace(vbLf, vbCrLf).Replace(vbCr & vbCr, vbCr))
    End Sub

    <Fact>
    Public Sub LogonChecksItsInputFirst()
        ' Both fields are bad, so the label is expected to carry both input messages.
        Dim shown = LogonWith("not an email", "")
        main.mnuFileLogon.PerformClick()
        Assert.Contains("Email is not valid", shown.Single())
        Assert.Contains("Password is reqired", shown.Single())
    End Sub

    <Fact>
    Public Sub MenusBehindTheLogonStopAtItsRefusal()
        ' Each handler reaches the logon dialog first. A fresh hook and list per handler mean each
        ' Single() sees only that handler's logon error.
        For Each handler In {"mnuLicenseValidate_Click", "mnuLicenseLoad_Click", "mnuLicenseBuy_Click", "mnuLicenseChangePassword_Click", "mnuLicenseChangeEmail_Click"}
            Dim shown = LogonWith("someone@example.com", "secret")
            FormDriver.Invoke(main, handler, Nothing, EventArgs.Empty)
            Assert.Contains("refuses GET_USER", shown.Single())
        Next
    End Sub

    <Fact>
    Public Sub GetFromServerShowsTheServersRefusal()
        Dim shown As String = Nothing
        driver.OnForm(GetType(frmGetLicense)) = Sub(f)
                                                    Dim form = DirectCast(f, frmGetLicense)
                                                    form.txtEmail.Text = "someone@example.com"
                                                    form.txtPassword.Text = "secret"
                                                    ' The Next click is handled synchronously, so the
                                                    ' label already holds the server's answer on the
                                                    ' next line.
                                                    form.btnNext.PerformClick()
                                                    shown = form.lblErrorText.Text
                                                    ' Setting DialogResult closes the modal dialog,
                                                    ' which lets PerformClick below return.
                                                    form.DialogResult = DialogResult.Cancel
                                                End Sub
        main.mnuGetFromServer.PerformClick()
        Assert.Equal("The licence server stand-in refuses GET_USER.", shown)
    End Sub

    Private Shared Function ReadClipboard() As String
        ' With -o, xclip prints the clipboard. ReadToEnd returns once xclip closes its output.
        Using xclip = Process.Start(New ProcessStartInfo("xclip", "-o -selection clipboard") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Return xclip.StandardOutput.ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub CtrlVPastesTheClipboardThroughPbpaste()
        ' Without -o, xclip reads the text to own from its standard input. Closing the input ends
        ' that text.
        Using xclip = Process.Start(New ProcessStartInfo("xclip", "-selection clipboard") With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True})
            xclip.StandardInput.Write("pasted@example.com")
            xclip.StandardInput.Close()
            xclip.WaitForExit()
        End Using
        ' xclip leaves a forked child to own the clipboard, so the text is read back before the key.
        Dim waited = Stopwatch.StartNew()
        ' The wait gives up after 5 seconds. The final assert then reports an empty or different
        ' paste.
        Do Until ReadClipboard() = "pasted@example.com" OrElse waited.Elapsed.TotalSeconds > 5
            Threading.Thread.Sleep(50)
        Loop
        Dim pasted As String = Nothing
        driver.OnForm(GetType(frmGetLicense)) = Sub(f)
                                                    Dim form = DirectCast(f, frmGetLicense)
                                                    ' Gives the email box the focus, so that the pasted
                                                    ' text lands in it.
                                                    form.txtEmail.Focus()
                                                    ' Ctrl+V pressed as a person does: a real key press on the X display over the box,
                                                    ' which the dialog's own message loop takes in.
                                                    Dim box = form.txtEmail.PointToScreen(New Drawing.Point(5, 5))
                                                    ' The point is 5 pixels into the box, turned into
                                                    ' screen coordinates. WaitForExit waits only for
                                                    ' xdotool to send the key, not for the dialog to
                                                    ' take it.
                                                    Process.Start(New ProcessStartInfo("xdotool", "mousemove " & box.X & " " & box.Y & " key ctrl+v") With {.UseShellExecute = False}).WaitForExit()
                                                    ' The loop takes the key in only after the timers before it, such as the fades of the
                                                    ' earlier tests' splashes, which hold the UI thread about a second each; so the box is
                                                    ' read until the text is there or 20 seconds have passed.
                                                    Dim pressed = Stopwatch.StartNew()
                                                    ' A WinForms timer ticks on the dialog's own thread.
                                                    ' Unlike a sleep, it leaves the dialog's loop free
                                                    ' to take the key while the box is polled.
                                                    Dim poll As New Timer With {.Interval = 100, .Enabled = True}
                                                    AddHandler poll.Tick, Sub()
                                                                              ' Once 20 seconds have passed, the tick goes on with
                                                                              ' an empty box, and the test fails at its final
                                                                              ' assert.
                                                                              If form.txtEmail.Text = "" AndAlso pressed.Elapsed.TotalSeconds < 20 Then Return
                                                                              ' Stops further ticks before the dialog closes.
                                                                              poll.Dispose()
                                                                              pasted = form.txtEmail.Text
                                                                              form.DialogResult = DialogResult.Cancel
                                                                          End Sub
                                                End Sub
        ' The key press reaches the window under the pointer, so the start's splash is put away first.
        FormDriver.Invoke(main, "ClearSplash")
        main.mnuGetFromServer.PerformClick()
        Assert.StartsWith("pasted@example.com", pasted)
    End Sub

    <Fact>
    Public Sub RegisterShowsTheServersRefusalAtTheEmailStep()
        Dim shown As String = Nothing
        driver.OnForm(GetType(frmRegistration)) = Sub(f)
                                                      Dim form = DirectCast(f, frmRegistration)
                                                      form.txtEmail.Text = "someone@example.com"
                                                      form.txtConfirmEmail.Text = "someone@example.com"
                                                      ' Index 1 picks the second registration type in the
                                                      ' combo box's list.
                                                      form.cbRegistrationType.SelectedIndex = 1
                                                      ' Next runs the email step, which asks the server
                                                      ' and writes its refusal to the label before the
                                                      ' click returns.
                                                      form.btnNext.PerformClick()
                                                      shown = form.lblErrorText.Text
                                                      form.DialogResult = DialogResult.Cancel
                                                  End Sub
        main.mnuRegister.PerformClick()
        Assert.Equal("The licence server stand-in refuses GET_USER.", shown)
    End Sub

    <Fact>
    Public Sub DownloadsNeedALicenceLevel()
        ' A fresh user has no licence level, so each of the three handlers stops at the same
        ' refusal.
        For Each handler In {"mnuUserGuideViewOnWeb_Click", "mnuUserGuideDownload_Click", "mnuToolsDownloadSampleTestData_Click"}
            FormDriver.Invoke(main, handler, Nothing, EventArgs.Empty)
            Assert.Equal("You are not licensed to download this product.", driver.Messages.Last())
        Next
    End Sub

    <Fact>
    Public Sub TheEulaDialogShowsTheServersPage()
        Using eula As New frmEULA
            ' The EULA text comes from the help server that the fixture set up, and it is in the
            ' box once Show returns.
            eula.Show()
            Assert.Contains("Placeholder text served by the licence server stand-in.", eula.txtEULA.Text)
        End Using
    End Sub
    <Fact>
    Public Sub AboutOpens()
        ' The About window is still open after PerformClick returns, so it is found among the open
        ' forms and closed by the test.
        main.mnuHelpAboutPredictioneersGame.PerformClick()
        Dim about = Application.OpenForms.OfType(Of frmAbout).Last()
        Assert.Same(main, about.Owner)
        Assert.True(about.btnOK.Visible)
        about.Close()
    End Sub

    <Fact>
    Public Sub InputByUserChecksThePastedKey()
        driver.OnForm(GetType(frmLicenseLoadFromUser)) = Sub(f)
                                                             ' Fills the key box with text that is not a licence,
                                                             ' then confirms the dialog.
                                                             DirectCast(f, frmLicenseLoadFromUser).txtLicense.Text = "not a licence key"
                                                             DirectCast(f, frmLicenseLoadFromUser).btnOK.PerformClick()
                                                         End Sub
        ' A new License goes through the user-entry flow through the hook above. The flow refuses
        ' the text and returns False.
        Assert.False(New License().loadFlow())
        Assert.Equal("Entry is not a valid license.", driver.Messages.Last())
    End Sub
End Class
