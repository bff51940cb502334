''' <summary>
''' The project jobs from the main window: New Project, Open Project, Run (from behind the licence
''' check), the Tools toggles and Save on Exit.
''' </summary>
Public Class ProjectTests
    Implements IDisposable
    ''' <summary>
    ''' A folder named by a GUID keeps each test's project and output files apart.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "zalvitor-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly driver As New FormDriver
    Private ReadOnly main As LanveRel

    Public Sub New()
        Directory.CreateDirectory(folder)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "players.txt"), Path.Combine(folder, "players.txt"))
        ' Clears the project held by ProjectData, so that nothing from an earlier test reaches the
        ' new main window.
        ProjectData.clearInstance()
        main = driver.OpenMainForm()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Cleared before the close, so closing the window does not stop at the unsaved-data
        ' question.
        ProjectData.getInstance().dirty = False
        main.Close()
        driver.Dispose()
        Directory.Delete(folder, True)
    End Sub

    Private Sub Import()
        ' Answers the open dialog with the copied players file. The project ID and folder come
        ' from this path.
        driver.DialogAnswer = Path.Combine(folder, "players.txt")
        main.mnuOpenProject.PerformClick()
    End Sub

    ''' <summary>The lines of one titled table in a result file, header first.</summary>
    Private Function Table(file As String, title As String) As String()
        Dim lines = IO.File.ReadAllLines(Path.Combine(folder, file))
        ' Skips to the title line and drops it, then keeps lines up to a "==========" separator or
        ' a blank line. For "T", then "h", then "r", then "", the result is {"h", "r"}.
        Return lines.SkipWhile(Function(l) Not l.StartsWith(title)).Skip(1).TakeWhile(Function(l) l <> "==========" AndAlso l <> "").ToArray()
    End Function

    Private Sub ShowResultsTab()
        ' A control on a tab page that is not selected reports Visible as False. The results page,
        ' found as the one holding btnFileOne, is therefore selected before visibility is checked.
        main.TabControlMain.SelectedTab = main.TabControlMain.TabPages.Cast(Of TabPage).First(Function(p) p.Contains(main.btnFileOne))
    End Sub

    <Fact>
    Public Sub NewProjectShowsDefaultsAndANewRowGetsItsDefaults()
        ' The driver answers the folder dialog, so the new project is placed in this folder.
        driver.DialogAnswer = folder
        main.mnuNewProject.PerformClick()
        Assert.True(main.TabControlMain.Visible)
        Assert.Equal(folder, main.lblProjectDirectory.Text)
        Assert.Equal("10", main.txtNumberBargainingRounds.Text)
        Assert.Equal("10", main.txtNumberShockedRounds.Text)
        Assert.True(main.cbFixedBoth.Checked)
        Assert.Equal(ProjectData.columnNames, main.PlayersDataGrid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToArray())
        ' The user types a name into the grid's new row. Mono's grid raises no RowsAdded for it, so
        ' the test raises it as the .NET grid does, after a click on the tabs put the form in the grid.
        FormDriver.Invoke(main, "TabControlMain_Click", main.TabControlMain, EventArgs.Empty)
        Dim grid = main.PlayersDataGrid
        main.TabControlMain.SelectedIndex = 1
        ' Puts the current cell on the name column of the grid's new row, where the user would
        ' type.
        grid.CurrentCell = grid.Rows(grid.NewRowIndex).Cells(1)
        grid.BeginEdit(True)
        grid.EditingControl.Text = "Alpha"
        grid.EndEdit()
        FormDriver.Invoke(main, "PlayersDataGrid_RowsAdded", grid, New DataGridViewRowsAddedEventArgs(grid.NewRowIndex, 1))
        Dim added = grid.Rows(grid.NewRowIndex - 1)
        ' Columns 7 and 8 must read 0 and column 9 must read 1 in the committed row, which now
        ' sits just above the new row.
        Assert.Equal({"", "", "0", "0", "1"}, {0, 1, 7, 8, 9}.Select(Function(c) added.Cells(c).Value.ToString()).ToArray())
    End Sub

    <Fact>
    Public Sub OpenProjectFillsTheGridAndRunRefusesWithoutLicence()
        Import()
        Assert.Equal("players", main.txtProjectID.Text)
        Assert.Equal(folder, main.lblProjectDirectory.Text)
        Dim rows = main.PlayersDataGrid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow)
        Assert.Equal({"A", "B", "C"}, rows.Select(Function(r) r.Cells(1).Value.ToString()).ToArray())
        ' Column 4 is salience, and B's is 90 in the copied file.
        Assert.Equal(90.0, rows(1).Cells(4).Value)
        Assert.False(main.mnuRun.Enabled)
        driver.Messages.Clear()
        ' The handler is called even though the menu is disabled. It still stops at the licence
        ' check and writes no output.
        FormDriver.Invoke(main, "mnuRun_Click", main.mnuRun, EventArgs.Empty)
        Assert.Contains(driver.Messages, Function(m) m.StartsWith("Failed to validate licence"))
        Assert.False(File.Exists(Path.Combine(folder, "players_output_1.csv")))
    End Sub

    <Fact>
    Public Sub RunWritesTablesComputedFromTheInput()
        Import()
        ' An ADMIN licence set on the window lets Run get past the licence check without the
        ' server.
        main.license = New License With {.AccessLevel = Helper.EnumAccessLevel.ADMIN}
        main.cbBayesianUpdating.Checked = True
        ' The failure text joins the driver's messages, so a refused run shows why.
        Assert.True(FormDriver.RunBehindLicenceCheck(main), String.Join("|", driver.Messages))
        ShowResultsTab()
        Assert.True(main.btnFileOne.Visible)
        Assert.False(main.btnFileFive.Visible)
        ' Index 0 is the header and 1 is A, so 2 is B's row with its input values at two decimals.
        Assert.Equal("G2,B,40.00,100.00,90.00,50.00,1.00,0.00,0.00,0.00", Table("players_output_1.csv", "Player's Data")(2))
        ' Power is influence times salience in percent: 60*50, 40*90, 30*80 of 9000.
        Assert.Equal({",Rd 1,Rd 2,Rd 3,Rd 4,Rd 5,Rd 6,Rd 7,Rd 8,Rd 9,Rd 10", "A,33.33", "B,40.00", "C,26.67"},
                     Table("players_output_1.csv", "Round by Round Power").Select(Function(l, i) If(i = 0, l, l.Substring(0, l.IndexOf(",", 2)))).ToArray())
        ' Round 1: mean (0*30 + 100*36 + 50*24) / 90, weighted median 50, the veto player at 100.
        Dim forecasts = Table("players_output_1.csv", "Round by Round Forecasts").Select(Function(l) l.Split(","c)).ToArray()
        Assert.Equal({"Round Forecast", "53.33"}, forecasts(2).Take(2))
        Assert.Equal({"Security Forecast", "50.00"}, forecasts(3).Take(2))
        Assert.Equal({"Veto Min", "100.00"}, forecasts(6).Take(2))
        ' Every position in every round must stay within the 0 to 100 scale.
        For Each position In Table("players_output_1.csv", "Round by Round Positions").Skip(1).SelectMany(Function(l) l.Split(","c).Skip(1))
            Assert.InRange(Double.Parse(position), 0.0, 100.0)
        Next
        Dim proposals = Table("players_output_2.csv", "Credible Proposals  [Round 1]")
        Assert.Equal(",A,B,C,Position", proposals(0))
        ' Row 4 lists each player's round 1 position, and the last column holds "None".
        Assert.Equal("Position,0.00,100.00,50.00,None", proposals(4))
        ' All three form one network, and it is the pivotal coalition in every round.
        Assert.Equal({",Rd 1,Rd 2,Rd 3,Rd 4,Rd 5,Rd 6,Rd 7,Rd 8,Rd 9,Rd 10", "row 1,A,A,A,A,A,A,A,A,A,A", "row 2,B,B,B,B,B,B,B,B,B,B", "row 3,C,C,C,C,C,C,C,C,C,C"},
                     Table("players_output_1.csv", "Round by Round Pivotal Coalition Membership"))
        Assert.True(File.Exists(Path.Combine(folder, "players_output_3.csv")))
        ' Each player's closest partner by position and flexibility: A and B both pick C, C picks A.
        Assert.Equal({",A,B,C", "A,0.00,0.00,1.00", "B,0.00,0.00,1.00", "C,1.00,1.00,0.00"}, Table("players_output_4.csv", "Individual  Linkages in Networks  [Round 1]"))
        ' Without the Tools toggles, no shocks report and no debug file are written.
        Assert.False(File.Exists(Path.Combine(folder, "players_output_5.csv")))
        Assert.False(File.Exists(Path.Combine(folder, "players_output_Debug.csv")))
    End Sub

    <Fact>
    Public Sub RunKeepsTheMedianSalienceAndPermeabilityRules()
        main.license = New License With {.AccessLevel = Helper.EnumAccessLevel.ADMIN}
        ' Equal influence: the cumulative share reaches exactly 50 at B, the lower position.
        File.WriteAllText(Path.Combine(folder, "players.txt"), "header" & vbLf & "G1,A,40,100,34,0,0,0,0,0" & vbLf & "G2,B,40,0,5,100,0,0,0,0" & vbLf)
        Import()
        Assert.True(FormDriver.RunBehindLicenceCheck(main), String.Join("|", driver.Messages))
        Dim forecasts = Table("players_output_1.csv", "Round by Round Forecasts").Select(Function(l) l.Split(","c)).ToArray()
        Assert.Equal({"Security Forecast", "0.00"}, forecasts(3).Take(2))
        ' A bears more cost than B in round 1, so A's pairwise salience toward B rises to its cap
        ' of 1, and A's round 2 salience is the row mean (0.34 + 1) / 2.
        Assert.Equal("A,34.00,67.00", String.Join(",", Table("players_output_1.csv", "Round by Round Salience")(1).Split(","c).Take(3)))
        ' A, B and C form a network and D stands outside it. The network's permeability, in C's
        ' row, adds D's utility to each member once for each other member: twice D's own.
        File.WriteAllText(Path.Combine(folder, "players.txt"), "header" & vbLf & "G1,A,57,100,59,0,0,0,0,0" & vbLf & "G2,B,52,93,32,100,0,0,0,0" & vbLf & "G3,C,47,100,87,50,0,0,0,0" & vbLf & "G4,D,50,24,73,100,0,0,0,0" & vbLf)
        Import()
        Assert.True(FormDriver.RunBehindLicenceCheck(main), String.Join("|", driver.Messages))
        Dim networks = Table("players_output_4.csv", "Networks  [Round 1]").Select(Function(l) l.Split(","c)).ToArray()
        ' Per the comment above, these are C's row, reading 3.00 at index 1 and 0.28 at index 4.
        Assert.Equal({"3.00", "0.28"}, {networks(3)(1), networks(3)(4)})
        Assert.Equal({"0.00", "0.14"}, {networks(4)(1), networks(4)(6)})
    End Sub

    <Fact>
    Public Sub NewProjectClearsTheShocksAndItsCancelKeepsTheProject()
        Import()
        main.txtPosition.Text = "50"
        main.txtPositionMagnitude.Text = "30"
        ' Copies the shock values into the project, so that New Project has something to clear.
        FormDriver.Invoke(main, "PopulateProjectFromControls")
        ' A Nothing answer cancels the folder dialog, and the current project and folder stay as
        ' they were.
        driver.DialogAnswer = Nothing
        main.mnuNewProject.PerformClick()
        Assert.Equal(folder, main.lblProjectDirectory.Text)
        Assert.Equal("players", main.txtProjectID.Text)
        driver.DialogAnswer = folder
        ' With a folder chosen, the new project resets the shock position and magnitude to 0.
        main.mnuNewProject.PerformClick()
        Assert.Equal({"0", "0"}, {main.txtPosition.Text, main.txtPositionMagnitude.Text})
    End Sub

    <Fact>
    Public Sub ToolsTogglesGiveRepeatableShocksAndDebugOutput()
        Import()
        main.license = New License With {.AccessLevel = Helper.EnumAccessLevel.ADMIN}
        main.txtNumberShockedRounds.Text = "3"
        main.txtPosition.Text = "50"
        main.txtPositionMagnitude.Text = "30"
        ' The Tools menu is opened before its items are clicked. Each click switches one option
        ' on.
        main.mnuTools.PerformClick()
        main.mnuToolsCreateDebugOutput.PerformClick()
        main.mnuToolsFullShockedRunsReport.PerformClick()
        Dim shocks As New List(Of String())
        For i = 1 To 2
            Assert.True(FormDriver.RunBehindLicenceCheck(main), String.Join("|", driver.Messages))
            ' Both runs must give the same shocks file. The first two lines are left out of the
            ' comparison.
            shocks.Add(IO.File.ReadAllLines(Path.Combine(folder, "players_output_5.csv")).Skip(2).ToArray())
        Next
        Assert.Equal(shocks(0), shocks(1))
        Dim shocked = Table("players_output_5.csv", "Stakeholder: C (G3)")
        Assert.Equal(4, shocked.Length - 1)
        ' The rows differ after their first 10 characters.
        Assert.NotEqual(shocked(1).Substring(10), shocked(2).Substring(10))
        ShowResultsTab()
        Assert.True(main.btnFileFive.Visible)
        Assert.True(main.btnFileDebug.Visible)
        Assert.Contains("Sum=", IO.File.ReadAllText(Path.Combine(folder, "players_output_Debug.csv")))
        Assert.Contains("--------- Shocked Run pass 3---", IO.File.ReadAllText(Path.Combine(folder, "players_output_1.csv")))
    End Sub

    <Fact>
    Public Sub SaveOnExitWritesAFileThatOpenProjectReadsBack()
        Import()
        ' Changes a cell and the project ID. The save names its file from the ID, so it writes
        ' saved.txt.
        main.PlayersDataGrid.Rows(0).Cells(2).Value = 12.345
        main.txtProjectID.Text = "saved"
        ProjectData.getInstance().dirty = True
        ' Answers Yes to the unsaved-data question, so Exit saves before closing.
        driver.MessageAnswer = DialogResult.Yes
        main.mnuExit.PerformClick()
        Assert.Contains("You have unsaved data. Do you want to save it?", driver.Messages)
        ' Snapshots the data as saved, then reads saved.txt back and expects the same fields.
        Dim saved = ProjectData.originalPlayerData.Select(Function(p) String.Join(",", p.name, p.influence, p.position, p.salience, p.veto, p.randomShocks)).ToArray()
        Assert.True(ProjectData.getInstance().ReadRProjectFile(Path.Combine(folder, "saved.txt")))
        Assert.Equal(saved, ProjectData.originalPlayerData.Select(Function(p) String.Join(",", p.name, p.influence, p.position, p.salience, p.veto, p.randomShocks)).ToArray())
    End Sub
End Class
