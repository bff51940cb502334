''' <summary>
''' The admin screens, opened as LanveRel's Admin menu handlers open them (the menu itself shows only
''' for an admin licence), against the licence server stand-in; and Export to Excel.
''' </summary>
Public Class AdminTests
    Implements IClassFixture(Of LicenceServerFixture), IDisposable
    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test gets its own driver, and that
    ''' driver's timer starts answering dialogs at once.
    ''' </summary>
    Private ReadOnly driver As New FormDriver
    Private ReadOnly main As LanveRel

    Public Sub New(server As LicenceServerFixture)
        main = driver.OpenMainForm()
        main.license = New License With {.AccessLevel = Helper.EnumAccessLevel.ADMIN}
        ' This drops whatever the main form's opening produced, so each test sees only the
        ' messages raised by its own steps.
        driver.Messages.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The main form is closed before the driver's timer stops, so any message box raised while
        ' it closes can still be answered.
        main.Close()
        driver.Dispose()
    End Sub

    ''' <summary>Opens a screen from its menu handler, runs the test's steps in it and closes it.</summary>
    Private Sub OpenScreen(handler As String, screen As Type, steps As Action(Of Form))
        Dim failure As Exception = Nothing
        ' Assigning the entry replaces any earlier steps for this form type. The driver runs them
        ' once per form instance, through BeginInvoke on the form's own message loop, when the
        ' form becomes visible.
        driver.OnForm(screen) = Sub(f)
                                    Try
                                        steps(f)
                                    Catch ex As Exception
                                        ' An exception thrown inside the posted steps would not
                                        ' reach the test, so it is kept here and raised after the
                                        ' handler returns.
                                        failure = ex
                                    End Try
                                    ' The form is closed even when the steps fail; otherwise the
                                    ' screen would stay open and the handler call below would not
                                    ' return.
                                    f.Close()
                                End Sub
        FormDriver.Invoke(main, handler, Nothing, EventArgs.Empty)
        ' This check relies on the handler returning only after the screen has closed, as a modal
        ' dialog does, so that the steps have already run.
        If failure IsNot Nothing Then Throw New Exception("The screen's steps failed", failure)
    End Sub

    <Fact>
    Public Sub EachScreenSendsItsRequestAndShowsTheAnswer()
        ' Each entry holds the menu handler's name, the screen it opens, and the Action that
        ' screen's refresh sends to the server.
        Dim screens = {Tuple.Create("mnuAdminViewGroups_Click", GetType(frmAdminGroups), "GET_GROUPS"),
                       Tuple.Create("mnuAdminViewUsers_Click", GetType(frmAdminUsers), "GET_USERS"),
                       Tuple.Create("mnuAdminViewMachines_Click", GetType(frmAdminMachines), "GET_MACHINES"),
                       Tuple.Create("mnuAdminViewInvoices_Click", GetType(frmAdminInvoices), "GET_INVOICES"),
                       Tuple.Create("mnuAdminReporting_Click", GetType(frmAdminReporting), "GET_REPORTS")}
        For Each screen In screens
            Dim filters As Integer = 0
            OpenScreen(screen.Item1, screen.Item2, Sub(f)
                                                       ' Find gives an empty array for a name the screen
                                                       ' lacks, so a screen without one of these filter
                                                       ' combo boxes simply adds nothing.
                                                       filters = f.Controls.Find("cbStatus", True).Concat(f.Controls.Find("cbInvoiceStatus", True)).Concat(f.Controls.Find("cbPeriod", True)).Sum(Function(c) DirectCast(c, ComboBox).Items.Count)
                                                       DirectCast(f.Controls.Find("btnRefresh", True).Single(), Button).PerformClick()
                                                   End Sub)
            ' Messages are not cleared between screens, so the check looks for this screen's
            ' refusal among everything recorded so far.
            Assert.Contains(driver.Messages, Function(m) m = "The licence server stand-in refuses " & screen.Item3 & ".")
        Next
    End Sub

    <Fact>
    Public Sub InvoicesRefuseADateNotInIsoForm()
        OpenScreen("mnuAdminViewInvoices_Click", GetType(frmAdminInvoices), Sub(f)
                                                                                  Dim invoices = DirectCast(f, frmAdminInvoices)
                                                                                  ' The month and the day lack their leading zeros, so
                                                                                  ' this text does not match the yyyy-MM-dd form.
                                                                                  invoices.txtFromDate.Text = "2026-1-5"
                                                                                  invoices.btnRefresh.PerformClick()
                                                                              End Sub)
        Assert.Equal({"Date From is in a wrong format."}, driver.Messages)
    End Sub

    <Fact>
    Public Sub LicenseAnalyzerSaysWhenAKeyCannotBeDecrypted()
        OpenScreen("mnuAdminLicenseAnalyzer_Click", GetType(frmAdminLicenseAnalyzer), Sub(f)
                                                                                           Dim analyzer = DirectCast(f, frmAdminLicenseAnalyzer)
                                                                                           analyzer.txtEncryptedKey.Text = "not a key"
                                                                                           ' The Leave handler is called directly rather than
                                                                                           ' by moving focus away from the text box.
                                                                                           FormDriver.Invoke(analyzer, "txtEncryptedKey_Leave", analyzer.txtEncryptedKey, EventArgs.Empty)
                                                                                       End Sub)
        Assert.StartsWith("Cannot decrypt the key", driver.Messages.Single())
    End Sub

    <Fact>
    Public Sub ExportWritesTheGridsHeaderAndCells()
        ' Each grid is filled by its own fillGrid, as a server's answer would fill it, the users' row
        ' with an empty cell; each export goes to a new file. (Mono's grid refuses the invoice rows,
        ' which carry more values than the grid has columns.)
        Dim screens = {Tuple.Create("mnuAdminViewGroups_Click", GetType(frmAdminGroups), CObj(New List(Of GroupViewEntry) From {New GroupViewEntry With {.SecurityCode = "COURSE123"}})),
                       Tuple.Create("mnuAdminViewUsers_Click", GetType(frmAdminUsers), CObj(New List(Of UserViewEntry) From {New UserViewEntry With {.UserEmail = "a@example.com", .Password = Nothing}})),
                       Tuple.Create("mnuAdminViewMachines_Click", GetType(frmAdminMachines), CObj(New List(Of MachineViewEntry) From {New MachineViewEntry With {.Email = "a@example.com"}}))}
        ' The third item of each entry is the list that the screen's fillGrid takes, boxed as
        ' Object so that all the entries share one tuple type.
        For Each screen In screens
            ' A fresh name for each screen keeps one export's file from being read as another's;
            ' the stub writes tab-separated text whatever the extension.
            Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
            Dim header As String = Nothing
            ' The driver's file dialog takes this answer once, and the Save click it posts writes
            ' the export to this path.
            driver.DialogAnswer = file
            ' This clears the list, so the Single check below sees only this export's message.
            driver.Messages.Clear()
            OpenScreen(screen.Item1, screen.Item2, Sub(f)
                                                       ' GetField gives Nothing on a screen without this
                                                       ' field, hence the check. The lock is raised while
                                                       ' filling, as in the editing test below, where it is
                                                       ' lowered again before the edit that should send an
                                                       ' update.
                                                       Dim lock = f.GetType().GetField("gridLockedForUpdate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                                       If lock IsNot Nothing Then lock.SetValue(f, True)
                                                       FormDriver.Invoke(f, "fillGrid", screen.Item3)
                                                       Dim grid = DirectCast(f.Controls.Find("dgGrid", True).Single(), DataGridView)
                                                       ' The header is read inside the steps because the
                                                       ' form is closed afterwards; it is joined with tabs
                                                       ' to match the stub's file lines.
                                                       header = String.Join(vbTab, grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
                                                       DirectCast(f.Controls.Find("btnExport2Excel", True).Single(), Button).PerformClick()
                                                   End Sub)
            Dim lines = IO.File.ReadAllLines(file)
            Assert.Equal(header, lines(0))
            Assert.Contains(If(screen.Item2 Is GetType(frmAdminGroups), "COURSE123", "a@example.com"), lines(1).Split(CChar(vbTab)))
            Assert.Equal("Grid View was exported to file " & file, driver.Messages.Single())
            IO.File.Delete(file)
        Next
    End Sub

    <Fact>
    Public Sub ExportSaysWhenTheFileCannotBeWritten()
        ' A 300-character name is longer than the 255 characters most file systems allow in one
        ' name, so the export cannot be written.
        Dim file = Path.Combine(Path.GetTempPath(), New String("x"c, 300) & ".xlsx")
        driver.DialogAnswer = file
        OpenScreen("mnuAdminViewMachines_Click", GetType(frmAdminMachines), Sub(f)
                                                                                 FormDriver.Invoke(f, "fillGrid", New List(Of MachineViewEntry) From {New MachineViewEntry})
                                                                                 DirectCast(f, frmAdminMachines).btnExport2Excel.PerformClick()
                                                                             End Sub)
        ' StartsWith is used because the message goes on after the path.
        Assert.StartsWith("Grid View was not exported to file " & file, driver.Messages.Single())
    End Sub

    <Fact>
    Public Sub EditingARowWithAnEmptyCellSendsTheUpdate()
        ' Each grid gets a row with an empty cell, as a server's answer without that value fills it.
        Dim screens = {Tuple.Create("mnuAdminViewUsers_Click", GetType(frmAdminUsers), CObj(New List(Of UserViewEntry) From {New UserViewEntry With {.UserEmail = "a@example.com", .Password = Nothing}}), "UPDATE_USER_SHORT"),
                       Tuple.Create("mnuAdminViewGroups_Click", GetType(frmAdminGroups), CObj(New List(Of GroupViewEntry) From {New GroupViewEntry With {.SecurityCode = Nothing}}), "UPDATE_GROUP_SHORT")}
        ' The fourth item of each entry is the Action that the edited row's update sends.
        For Each screen In screens
            Dim cursor As Cursor = Nothing
            OpenScreen(screen.Item1, screen.Item2, Sub(f)
                                                       Dim lock = screen.Item2.GetField("gridLockedForUpdate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                                       lock.SetValue(f, True)
                                                       FormDriver.Invoke(f, "fillGrid", screen.Item3)
                                                       lock.SetValue(f, False)
                                                       DirectCast(f.Controls.Find("dgGrid", True).Single(), DataGridView).Rows(0).Cells("Status").Value = "ACTIVE"
                                                       ' The cursor is taken while the form is still open,
                                                       ' so the assert below can show that it was set back
                                                       ' to the default after the failed update.
                                                       cursor = f.Cursor
                                                   End Sub)
            ' Last is used because earlier messages may have been recorded; the screen's own text
            ' and the server's refusal are joined by a line break.
            Assert.Equal("DB update failed - please report to application support." & vbCrLf & "The licence server stand-in refuses " & screen.Item4 & ".", driver.Messages.Last())
            Assert.Equal(Cursors.Default, cursor)
        Next
    End Sub

    <Fact>
    Public Sub ReportingEmailsAndTesterShowsTheEula()
        OpenScreen("mnuAdminReporting_Click", GetType(frmAdminReporting), Sub(f) DirectCast(f, frmAdminReporting).btnEmailToMe.PerformClick())
        Assert.Equal("Failed to send email." & vbCrLf & "The licence server stand-in refuses EXECUTE_FUNCTION.", driver.Messages.Last())
        Dim eula As String = Nothing
        ' The Tester menu opens the EULA form, whose text is copied inside the steps before the
        ' form closes.
        OpenScreen("mnuAdminTester_Click", GetType(frmEULA), Sub(f) eula = DirectCast(f, frmEULA).txtEULA.Text)
        Assert.Contains("End User License Agreement", eula)
    End Sub
    <Fact>
    Public Sub LicenseAnalyzerSavesItsFieldsToLicenseTxt()
        ' The designer keeps Save to File hidden, so its handler is run as the button would run it.
        Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' The driver answers the folder browser with this path; the file name inside the folder is
        ' chosen by the handler.
        driver.DialogAnswer = folder
        OpenScreen("mnuAdminLicenseAnalyzer_Click", GetType(frmAdminLicenseAnalyzer), Sub(f)
                                                                                           Dim analyzer = DirectCast(f, frmAdminLicenseAnalyzer)
                                                                                           analyzer.txtLicenseID.Text = "17"
                                                                                           analyzer.cbAccessLevel.SelectedItem = "NONE"
                                                                                           analyzer.txtProcessorID.Text = "TEST"
                                                                                           analyzer.DateTimePicker1.Value = New Date(2026, 1, 31)
                                                                                           analyzer.txtMaxLocalRuns.Text = "0"
                                                                                           analyzer.txtCurrentLocalRuns.Text = "0"
                                                                                           FormDriver.Invoke(analyzer, "btnSaveToFile_Click", analyzer.btnSaveToFile, EventArgs.Empty)
                                                                                       End Sub)
        ' Fields are joined by commas in the order ID, access level, processor, expiry date as
        ' yyyy-MM-dd, maximum runs and current runs. Because the file's whole text is compared, it
        ' must hold nothing more.
        Assert.Equal("17,NONE,TEST,2026-01-31,0,0", File.ReadAllText(Path.Combine(folder, "License.txt")))
        ' A recursive delete removes the folder together with the License.txt written into it.
        Directory.Delete(folder, True)
    End Sub
End Class
