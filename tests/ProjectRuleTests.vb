''' <summary>
''' The rules the project jobs rest on: how a players file is parsed and what Run's input checks
''' refuse.
''' </summary>
Public Class ProjectRuleTests
    Implements IDisposable
    ''' <summary>
    ''' GetTempFileName creates an empty file with its own name for each test instance. Dispose
    ''' deletes it.
    ''' </summary>
    Private ReadOnly file As String = Path.GetTempFileName()
    Private ReadOnly driver As New FormDriver

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.File.Delete(file)
        driver.Dispose()
    End Sub

    <Fact>
    Public Sub ImportJoinsSeparatorsDropsSpacesAndDefaultsMissingColumns()
        ' Row 1 is tab-separated and has three numbers. Row 2 is comma-separated with an empty
        ' field. The header line is skipped.
        IO.File.WriteAllText(file, "header" & vbLf & "G1" & vbTab & "New York" & vbTab & "10" & vbTab & "20" & vbTab & "30" & vbLf & "G2,B,,40,50,60,70,1" & vbLf)
        Assert.True(ProjectData.getInstance().ReadRProjectFile(file))
        Dim players = ProjectData.originalPlayerData
        ' "New York" loses its space, so row 1's name becomes "NewYork".
        Assert.Equal({"NewYork", "B"}, players.Select(Function(p) p.name).ToArray())
        Assert.Equal({10.0, 20.0, 30.0, 0.0, 0.0, 0.0}, {players(0).influence, players(0).position, players(0).salience, players(0).flexibility, players(0).veto, players(0).optimize})
        ' In row 2 the empty field between ",," is dropped, so 40 is read as influence, 50 as
        ' position, 60 as salience, 70 as flexibility and 1 as veto. The missing fixed-position
        ' column defaults to 0.
        Assert.Equal({40.0, 50.0, 60.0, 70.0, 1.0, 0.0}, {players(1).influence, players(1).position, players(1).salience, players(1).flexibility, players(1).veto, players(1).fixedPosition})
        ' The project ID is the file name without its extension.
        Assert.Equal(Path.GetFileNameWithoutExtension(file), ProjectData.ID)
    End Sub

    <Fact>
    Public Sub AShortRowEndsTheImportWithTheCodesDialog()
        ' The short row G2 stops the import. G1 is kept, and G3 after it is never read.
        IO.File.WriteAllText(file, "header" & vbLf & "G1,A,10,20,30" & vbLf & "G2,B" & vbLf & "G3,C,10,20,30" & vbLf)
        ' OK on the codes dialog keeps the rows read so far, and the read returns True.
        driver.MessageAnswer = DialogResult.OK
        Assert.True(ProjectData.getInstance().ReadRProjectFile(file))
        Assert.StartsWith("Input file contains 2 columns while 10 are expected.", driver.Messages.Last())
        Assert.Equal({"A"}, ProjectData.originalPlayerData.Select(Function(p) p.name).ToArray())
        ' The file shown in the dialog is closed again.
        IO.File.Open(file, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
        ' Cancel on the same dialog fails the whole read and leaves no player data.
        driver.MessageAnswer = DialogResult.Cancel
        Assert.False(ProjectData.getInstance().ReadRProjectFile(file))
        Assert.Null(ProjectData.originalPlayerData)
    End Sub

    ''' <summary>
    ''' The checks read the project, so the controls are copied into it first. The handler's result
    ''' is returned as the Boolean outcome.
    ''' </summary>
    Private Function Validate(main As LanveRel) As Boolean
        FormDriver.Invoke(main, "PopulateProjectFromControls")
        Return FormDriver.Invoke(main, "ValidateUserEntries")
    End Function

    <Fact>
    Public Sub RunsInputChecksCollectEveryFieldProblem()
        ' Influence is 0 and salience is 100. The test expects only the influence to be refused.
        IO.File.WriteAllText(file, "header" & vbLf & "G1,A,0,20,100,101,2,0,0,0" & vbLf)
        Dim main = driver.OpenMainForm()
        driver.DialogAnswer = file
        main.mnuOpenProject.PerformClick()
        ' Each value set here breaks one rule. One round is below the minimum of 2, the shocked
        ' rounds are left empty, and so is the name. Optimizing from round 20 with one round gives
        ' the "between 1 and 1" range.
        main.txtNumberBargainingRounds.Text = "1"
        main.txtSalienceMagnitude.Text = "5"
        main.txtProjectName.Text = ""
        main.txtNumberShockedRounds.Text = ""
        main.cbOptimize.Checked = True
        main.txtStartingBargainingRound.Text = "20"
        ' A row the user adds with only a name.
        DirectCast(main.PlayersDataGrid.DataSource, DataTable).Rows.Add("G2", "B")
        ' The rounds boxes take whole numbers only.
        Dim dot As New KeyPressEventArgs("."c)
        ' The handler marks a "." as handled, which keeps it out of the box.
        FormDriver.Invoke(main, "txtNumberBargainingRounds_KeyPress", main.txtNumberBargainingRounds, dot)
        Assert.True(dot.Handled)
        ' Clears earlier messages, so that Single() proves every problem arrives in one message.
        driver.Messages.Clear()
        Assert.False(Validate(main))
        Dim message = driver.Messages.Single()
        Assert.DoesNotContain("Salience must be", message)
        For Each rule In {"# Number of Bargaining Rounds must be between 2 and 255", "# Number of Shocked Rounds must be between 0 and 255", "Optimization Start Bargaining Roundmust be between 1 and 1", "Salience - Shock deviation cannot be specified when shock probaility is 0", "Project Name is required.", "Influence must be greater than 0."}
            Assert.Contains(rule, message)
        Next
        main.Close()
    End Sub

    <Fact>
    Public Sub ShockedRunsNeedAPlayerFlaggedForShocks()
        ' Neither player is flagged for shocks in its last columns, so the data passes until
        ' shocked rounds are asked for.
        IO.File.WriteAllText(file, "header" & vbLf & "G1,A,10,20,30,40,0,0,0,0" & vbLf & "G2,B,10,80,30,40,0,0,0,0" & vbLf)
        Dim main = driver.OpenMainForm()
        driver.DialogAnswer = file
        main.mnuOpenProject.PerformClick()
        Assert.True(Validate(main))
        ' Any shocked-round count above 0 needs at least one player flagged for shocks.
        main.txtNumberShockedRounds.Text = "2"
        Assert.False(Validate(main))
        Assert.Contains("At least one player must be selected for Random Shocks report if # of shocked runs is > 0 .", driver.Messages.Last())
        main.Close()
    End Sub
End Class
