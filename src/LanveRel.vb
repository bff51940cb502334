' Runs the main window of a negotiation-simulation program: at load it reads the license from the
' registry, shows a borderless splash form and shows or hides menus and option boxes by access
' level. A project lives in the ProjectData singleton. PopulateControlsFromProject copies it into
' the text boxes and the players grid, and PopulateProjectFromControls copies it back before any
' save, exit or run. A run goes through license validation, control copy-back, input validation,
' output file naming, Model.init and Model.process, a usage report and finally the result-file
' buttons. The remaining menu handlers drive logon, registration, license and payment flows
' through Web, Helper.user and the registry license.
Imports System.Threading
Imports Microsoft.VisualBasic
Imports System.diagnostics


Public Class LanveRel
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Created and filled from the registry in OnLoad; the run, download and result-display code
    ''' read its access level and validation state.
    ''' </summary>
    Public license As License
    ''' <summary>
    ''' Filled once in the constructor with every tab page in the order the designer created them.
    ''' </summary>
    Dim allTabPages As New List(Of TabPage)
    ''' <summary>
    ''' Set in OnLoad and kept afterwards; ClearSplash, the form's Click handler and the Move
    ''' handler all test it for Nothing before using it.
    ''' </summary>
    Dim splashForm As frmAbout = Nothing
    ''' <summary>
    ''' Set by the Register and Buy License handlers before they reach DoPayment, which reads it to
    ''' decide where the security code comes from.
    ''' </summary>
    Dim currentFlow As EnumWorkflowType = EnumWorkflowType.NONE
    Dim tabPageResults As TabPage = Nothing
    Dim networkData As Double(,,) = Nothing
    Dim chartTypes As Collection

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' DisableResults runs before the tab snapshot so that no result-file link shows until a run
    ''' has finished.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        'hide results until they are allowed to be drawn
        DisableResults()

        'Store all tabs in the list
        For Each tpage As TabPage In TabControlMain.TabPages
            ' The list keeps its own references to the pages, so it still holds every page if tabs
            ' are later removed from the control.
            allTabPages.Add(tpage)
        Next

    End Sub

#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Shown modeless and owned by this form, so it stays above the main window and closes with it.
    ''' </summary>
    Private Sub mnuHelpAboutPredictioneersGame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAboutPredictioneersGame.Click
        Dim msg = New frmAbout
        msg.Owner = Me
        msg.Show()
    End Sub
    ''' <summary>
    ''' Called once a project has been created, opened, imported or saved, so the splash does not
    ''' cover the loaded project.
    ''' </summary>
    Private Sub ClearSplash()
        If Not IsNothing(splashForm) Then
            splashForm.Close()
        End If
    End Sub
    ''' <summary>
    ''' The bare file name is resolved against the process's working directory, not against the
    ''' project directory.
    ''' </summary>
    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim proc As New Process
        proc.StartInfo.FileName = "ProgrammersManual.txt"
        proc.Start()
    End Sub
    ''' <summary>
    ''' The save prompt appears only when the grid has been edited since the flag was last cleared;
    ''' answering No, or any answer after a save, still closes the form.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Dim projData As ProjectData = ProjectData.getInstance()
        Dim res As MsgBoxResult
        If projData.dirty.Equals(True) Then
            res = MsgBox("You have unsaved data. Do you want to save it?", MsgBoxStyle.YesNo, "Exit")
            If res.Equals(MsgBoxResult.Yes) Then
                ' Copies the current controls and grid into ProjectData first, otherwise
                ' SaveProject would write values from before the edits.
                PopulateProjectFromControls()
                projData.SaveProject()
            End If
        End If
        Me.Close()
    End Sub





#End Region

#Region "Menu Item processing"

    ''' <summary>
    ''' The form stays hidden while the license is read and the splash is shown, and access-level
    ''' tailoring runs before any project is loaded.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Me.Visible = False
        license = New License
        ' readFromRegistry returns a result object, which is kept on the license so later code can
        ' read Status and show its message.
        license.Result = license.readFromRegistry()
        ' A failed read only shows its message; loading continues, and the access-level checks
        ' below decide what stays visible.
        If Not license.Result.Status Then
            license.Result.displayMessage()
        End If

        splashForm = New frmAbout()
        splashForm.Owner = Me
        splashForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' The OK button is hidden, so the splash closes only through its timer, ClearSplash or a
        ' click on the main form.
        splashForm.btnOK.Visible = False
        splashForm.Show()

        splashForm.startTimer()

        'do some initializations
        hideFields(license)
        toggleMenuItems()

    End Sub
    ''' <summary>
    ''' When glicense is Nothing a fresh License is read from the registry; otherwise the caller's
    ''' already-loaded license is used as is.
    ''' </summary>
    Private Sub hideFields(ByVal glicense As License)
        Dim licens As License
        If glicense Is Nothing Then
            licens = New License
            licens.readFromRegistry()
        Else
            licens = glicense
        End If
        ' Tools download and user guide depend only on the ACADEMIC test, independent of the tier
        ' chain below.
        If licens.isAccessLevel(EnumAccessLevel.ACADEMIC) Then
            mnuToolsDownloadExcelTools.Visible = True
            mnuUserGuide.Enabled = True
        Else
            mnuToolsDownloadExcelTools.Visible = False
            mnuUserGuide.Enabled = False
        End If
        ' The chain is tested from ADMIN down and only the first matching branch runs; when no
        ' branch matches, every control keeps its current visibility.
        If licens.isAccessLevel(EnumAccessLevel.ADMIN) Then
            ' Web.Timeout is changed only in the ADMIN branch; other tiers keep whatever value Web
            ' already holds.
            Web.Timeout = 60000
            mnuAdmin.Visible = True
            mnuToolsCreateDebugOutput.Visible = True
            lblNumberOfShockedRuns.Visible = True
            txtNumberShockedRounds.Visible = True
            gbOptimize.Visible = True
            gbRandomShocks.Visible = True
            gbEndogenousChanges.Visible = True
            cbAnalyzeNetworking.Visible = True
            gbFixedPositionEffectsPlayers.Visible = True
            gbOutputOptions.Visible = True
        ElseIf licens.isAccessLevel(EnumAccessLevel.ADVANCED) Then
            mnuAdmin.Visible = False
            mnuToolsCreateDebugOutput.Visible = False
            lblNumberOfShockedRuns.Visible = True
            txtNumberShockedRounds.Visible = True
            gbOptimize.Visible = True
            gbRandomShocks.Visible = True
            gbEndogenousChanges.Visible = True
            cbAnalyzeNetworking.Visible = False
            gbFixedPositionEffectsPlayers.Visible = True
            gbOutputOptions.Visible = True
            ' Only this tier touches cbCoalitionNetwork here; the ADMIN and ACADEMIC branches
            ' leave its visibility as it was.
            cbCoalitionNetwork.Visible = False
        ElseIf licens.isAccessLevel(EnumAccessLevel.ACADEMIC) Then
            mnuAdmin.Visible = False
            mnuToolsCreateDebugOutput.Visible = False
            lblNumberOfShockedRuns.Visible = False
            txtNumberShockedRounds.Visible = False
            gbOptimize.Visible = False
            gbRandomShocks.Visible = False
            gbEndogenousChanges.Visible = False
            cbAnalyzeNetworking.Visible = False
            gbFixedPositionEffectsPlayers.Visible = False
            gbOutputOptions.Visible = False
        End If
        ' The splash is refreshed last so its text reflects the license just applied.
        If Not splashForm Is Nothing Then
            splashForm.updateText()
        End If

    End Sub
    ''' <summary>
    ''' Overwrites every project field on the form from the singleton; the optimize option and the
    ''' two output checkboxes are always reset rather than loaded.
    ''' </summary>
    Private Sub PopulateControlsFromProject()

        Dim projData As ProjectData = ProjectData.getInstance()

        lblProjectDirectory.Text = projData.directory
        txtProjectID.Text = projData.ID
        txtProjectName.Text = projData.name
        txtNumberBargainingRounds.Text = projData.maxBargainingRounds.ToString
        ' Clearing and disabling the start-round box matches what cbOptimize_CheckedChanged does
        ' for an unchecked box, so both stay consistent even when Checked was already False.
        txtStartingBargainingRound.Text = ""
        txtStartingBargainingRound.Enabled = False
        cbOptimize.Checked = False
        txtNumberShockedRounds.Text = projData.maxShockedRounds.ToString

        ' Each shock array is indexed by the ProjectData constants SALIENCE, INFLUENCE,
        ' FLEXIBILITY and POSITION; the numbers go into the boxes through implicit conversion to
        ' text.
        txtSalience.Text = projData.probabilityShocks(ProjectData.SALIENCE)
        txtResources.Text = projData.probabilityShocks(ProjectData.INFLUENCE)
        txtFlexibility.Text = projData.probabilityShocks(ProjectData.FLEXIBILITY)
        txtPosition.Text = projData.probabilityShocks(ProjectData.POSITION)

        txtSalienceMagnitude.Text = projData.probabilityShocksMagnitude(ProjectData.SALIENCE)
        txtResourcesMagnitude.Text = projData.probabilityShocksMagnitude(ProjectData.INFLUENCE)
        txtFlexibilityMagnitude.Text = projData.probabilityShocksMagnitude(ProjectData.FLEXIBILITY)
        txtPositionMagnitude.Text = projData.probabilityShocksMagnitude(ProjectData.POSITION)

        cbAnalyzeNetworking.Checked = projData.Networker
        cbResource.Checked = projData.ToggleInfluence
        cbSalience.Checked = projData.ToggleSalience

        lblProgressReport.Text = ""
        ProgressBar.Visible = False

        ' The three fix boxes are all cleared first so that exactly one is checked by the If chain
        ' below.
        cbBayesianUpdating.Checked = False
        cbCoalitionNetwork.Checked = False
        cbFixedPosition.Checked = False
        cbFixedFlexibility.Checked = False
        cbFixedBoth.Checked = False
        ' Any option other than POSITION or FLEXIBILITY, including an unset one, shows as Both.
        If projData.fixedPositionOption = Model.FixType.FIXTYPE_POSITION Then
            cbFixedPosition.Checked = True
        ElseIf projData.fixedPositionOption = Model.FixType.FIXTYPE_FLEXIBILITY Then
            cbFixedFlexibility.Checked = True
        Else
            cbFixedBoth.Checked = True
        End If

        ' Grid loading comes last and writes cell values, which raises CellValueChanged and marks
        ' the project dirty.
        LoadPlayersGrid()

    End Sub
    ''' <summary>
    ''' Copies the controls back into ProjectData. Empty or non-numeric text is copied as 0 and left
    ''' for ValidateUserEntries, which checks the boxes' text, to report.
    ''' </summary>
    Private Sub PopulateProjectFromControls()

        Dim projData As ProjectData = ProjectData.getInstance()

        projData.directory = lblProjectDirectory.Text
        projData.ID = txtProjectID.Text
        projData.name = txtProjectName.Text
        ' Val reads leading digits and ignores the rest, so "12abc" becomes 12 and an empty box
        ' becomes 0.
        projData.maxBargainingRounds = CInt(Val(txtNumberBargainingRounds.Text))
        ' Zero means optimization is off; it is replaced only when the box is checked and a start
        ' round was typed.
        projData.optimizationStartBargainingRound = 0
        If cbOptimize.Checked And (txtStartingBargainingRound.TextLength > 0) Then
            projData.optimizationStartBargainingRound = CInt(Val(txtStartingBargainingRound.Text))
        End If
        projData.maxShockedRounds = CInt(Val(txtNumberShockedRounds.Text))


        ' The array element is passed ByRef, so a failed parse such as "1.2.3" leaves 0.0 in that
        ' slot rather than the old value.
        Double.TryParse(txtSalience.Text, projData.probabilityShocks(ProjectData.SALIENCE))
        Double.TryParse(txtResources.Text, projData.probabilityShocks(ProjectData.INFLUENCE))
        Double.TryParse(txtFlexibility.Text, projData.probabilityShocks(ProjectData.FLEXIBILITY))
        Double.TryParse(txtPosition.Text, projData.probabilityShocks(ProjectData.POSITION))

        Double.TryParse(txtSalienceMagnitude.Text, projData.probabilityShocksMagnitude(ProjectData.SALIENCE))
        Double.TryParse(txtResourcesMagnitude.Text, projData.probabilityShocksMagnitude(ProjectData.INFLUENCE))
        Double.TryParse(txtFlexibilityMagnitude.Text, projData.probabilityShocksMagnitude(ProjectData.FLEXIBILITY))
        Double.TryParse(txtPositionMagnitude.Text, projData.probabilityShocksMagnitude(ProjectData.POSITION))

        ' Both Checked and Indeterminate count as on.
        projData.Networker = (cbAnalyzeNetworking.CheckState <> CheckState.Unchecked)
        projData.ToggleInfluence = (cbResource.CheckState <> CheckState.Unchecked)
        projData.ToggleSalience = (cbSalience.CheckState <> CheckState.Unchecked)
        projData.BayesianUpdatingOutput = (cbBayesianUpdating.CheckState <> CheckState.Unchecked)
        projData.CoalitionNetworkOutput = (cbCoalitionNetwork.CheckState <> CheckState.Unchecked)
        ' Menu check marks are copied here, so toggling them without a later save or run does not
        ' reach ProjectData.
        projData.fullShockRunReport = mnuToolsFullShockedRunsReport.Checked
        projData.toggleDebug = mnuToolsCreateDebugOutput.Checked

        ' When none of the three boxes is checked, no branch runs and fixedPositionOption keeps
        ' its previous value.
        If cbFixedPosition.Checked Then
            projData.fixedPositionOption = Model.FixType.FIXTYPE_POSITION
        ElseIf cbFixedFlexibility.Checked Then
            projData.fixedPositionOption = Model.FixType.FIXTYPE_FLEXIBILITY
        ElseIf cbFixedBoth.Checked Then
            projData.fixedPositionOption = Model.FixType.FIXTYPE_BOTH
        End If

        'put player info back into the table before saving the project
        UnloadPlayersGrid()

    End Sub
    ''' <summary>
    ''' Starts a blank project; when NewProject returns False the current window contents are left
    ''' as they were.
    ''' </summary>
    Private Sub mnuNewProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewProject.Click
        Dim projData As ProjectData = ProjectData.getInstance()
        'first cleanup previous project data instance
        ProjectData.clearInstance()

        'create new instance
        If Not projData.NewProject() Then Return
        Me.Text = "Predictioneer's Game - Project: " & projData.ID
        PopulateControlsFromProject()
        ClearSplash()
        TabControlMain.Visible = True
        ' Running is enabled only when a license is present; without one the Run menu keeps its
        ' earlier state.
        If license.hasLicense Then
            mnuRun.Enabled = True
        End If
        DisableResults()
        ' Cleared last because PopulateControlsFromProject writes grid cells, and those writes set
        ' dirty through CellValueChanged.
        ProjectData.getInstance().dirty = False
    End Sub
    ''' <summary>
    ''' Saves the form's current state; a False from SaveProject returns silently, while an
    ''' exception is reported and the title and tabs stay unchanged.
    ''' </summary>
    Private Sub mnuSaveProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim projData As ProjectData
        projData = ProjectData.getInstance()
        PopulateProjectFromControls()
        Try
            If Not projData.SaveProject() Then
                Return
            End If
        Catch ex As Exception
            MsgBox("Cannot save project file." & Environment.NewLine & ex.Message, MsgBoxStyle.Exclamation, "Error Loading Project Data")
            Return
        End Try
        Me.Text = "Predictioneer's Game - Project: " & projData.ID
        TabControlMain.Visible = True

        ClearSplash()

    End Sub
    ''' <summary>
    ''' Incremented only by mnuOpenProject_Click after a successful open.
    ''' </summary>
    Dim projectCount As Integer = 0
    Private Sub mnuOpenProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim projData As ProjectData = ProjectData.getInstance()
        Try
            ' A False return, or an exception, hides the tabs so no half-loaded project can be
            ' edited or run.
            If Not projData.OpenProject() Then
                TabControlMain.Visible = False
                Return
            End If
        Catch ex As Exception
            MsgBox("Invalid project file." & Environment.NewLine & ex.Message, MsgBoxStyle.Exclamation, "Error Loading Project Data")
            TabControlMain.Visible = False
            Return
        End Try
        projectCount += 1
        PopulateControlsFromProject()
        TabControlMain.Visible = True
        Me.Text = "LanveRel - Project: " & projData.ID

        ClearSplash()
        mnuRun.Enabled = True
        ' PopulateControlsFromProject always unchecks these two boxes, so they are set again
        ' afterwards from the project's stored values.
        cbCoalitionNetwork.Checked = ProjectData.Networker
        cbBayesianUpdating.Checked = ProjectData.BayesianUpdatingOutput


        DisableResults()

    End Sub

    ''' <summary>
    ''' The order matters: license validation, hiding stale result links, copying controls into
    ''' ProjectData, validating, naming output files, then init and process of the model.
    ''' </summary>
    Private Sub mnuRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRun.Click

        lblProgressReport.Text = ""

        If Not license.validationFlow() Then
            Return
        End If
        Dim projData As ProjectData
        projData = ProjectData.getInstance()
        DisableResults()

        ' Validation reads several values back from ProjectData, so the copy from the controls
        ' must happen first.
        PopulateProjectFromControls()
        If Not ValidateUserEntries() Then
            Return
        End If

        Dim currentCursor As System.Windows.Forms.Cursor = Me.Cursor
        'replace cursor with busy cursor.
        Me.Cursor = Cursors.WaitCursor

        ' File names are created before Model.init so the model writes to the names that
        ' EnableResults later shows.
        projData.CreateFileNames(".txt") 'create file names for a new run.

        Dim myModel As New Model
        ' When init fails the cursor is restored and the results stay hidden from the
        ' DisableResults call above.
        If Not myModel.init(Me) Then
            Me.Cursor = currentCursor
            Return
        End If
        ' Switching to the first tab and refreshing it before the long synchronous process call
        ' lets the progress label and bar be painted.
        TabControlMain.SelectedIndex = 0
        TabControlMain.Refresh()

        myModel.process()

        ' Called directly with Nothing arguments to record this run, either on the server or in
        ' the registry's offline counter.
        mnuUpdateUsage_Click(Nothing, Nothing)

        EnableResults()
        lblProgressReport.Text = "Simulation ended at " & Now.ToString
        TabControlMain.Update()

        Me.Cursor = currentCursor
    End Sub
    ''' <summary>
    ''' Same save path as mnuSaveProject_Click, and on success it also enables Run because a saved
    ''' project can be run.
    ''' </summary>
    Private Sub mnuSaveProjectAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim projData As ProjectData = ProjectData.getInstance()
        PopulateProjectFromControls()

        Try
            If Not projData.SaveProject() Then
                Return
            End If
        Catch ex As Exception
            MsgBox("Cannot save project file." & Environment.NewLine & ex.Message, MsgBoxStyle.Exclamation, "Error Loading Project Data")
            Return
        End Try
        Me.Text = "LanveRel - Project: " & projData.ID
        TabControlMain.Visible = True
        ClearSplash()
        mnuRun.Enabled = True

    End Sub
    ''' <summary>
    ''' Opens the named document with whatever the system associates with its extension, resolved
    ''' against the working directory.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim proc As New Process
        proc.StartInfo.FileName = "AboutGameTree.doc"
        proc.Start()
    End Sub
    ''' <summary>
    ''' File one and two are always shown; three and four need both their output flag and ADVANCED
    ''' access, five needs at least one shocked round, and the debug link follows the menu check
    ''' mark.
    ''' </summary>
    Private Sub EnableResults()
        lblResultsFileOne.Visible = True
        lblResultsFileTwo.Visible = True
        lblResultsFileThree.Visible = True
        lblResultsFileFour.Visible = True
        Dim projData As ProjectData = ProjectData.getInstance()
        ' Names are created again so the button captions match ProjectData's current output names.
        projData.CreateFileNames(".txt")
        btnFileOne.Text = ProjectData.outputFileOne
        btnFileTwo.Text = ProjectData.outputFileTwo
        btnFileThree.Text = ProjectData.outputFileThree
        btnFileFour.Text = ProjectData.outputFileFour
        btnFileFive.Text = ProjectData.outputFileFive
        btnFileDebug.Text = ProjectData.outputFileDebug
        btnFileOne.Visible = True
        btnFileTwo.Visible = True

        If ProjectData.BayesianUpdatingOutput And license.isAccessLevel(EnumAccessLevel.ADVANCED) Then
            lblResultsFileThree.Visible = True
            btnFileThree.Visible = True
        Else
            lblResultsFileThree.Visible = False
            btnFileThree.Visible = False
        End If
        If ProjectData.CoalitionNetworkOutput And license.isAccessLevel(EnumAccessLevel.ADVANCED) Then
            lblResultsFileFour.Visible = True
            btnFileFour.Visible = True
        Else
            lblResultsFileFour.Visible = False
            btnFileFour.Visible = False
        End If
        If ProjectData.maxShockedRounds > 0 Then
            lblRandomShocksRuns.Visible = True
            btnFileFive.Visible = True
        Else
            lblRandomShocksRuns.Visible = False
            btnFileFive.Visible = False
        End If
        ' Keeps ProjectData's debug flag in line with the menu even when no save has happened
        ' since the check mark changed.
        ProjectData.toggleDebug = mnuToolsCreateDebugOutput.Checked
        If mnuToolsCreateDebugOutput.Checked = True Then
            lblDebug.Visible = True
            btnFileDebug.Visible = True
        Else
            lblDebug.Visible = False
            btnFileDebug.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Hides every result label and file button; used at startup, on new, open and import, and at
    ''' the start of each run.
    ''' </summary>
    Private Sub DisableResults()
        lblResultsFileOne.Visible = False
        lblResultsFileTwo.Visible = False
        lblResultsFileThree.Visible = False
        lblResultsFileFour.Visible = False
        btnFileOne.Visible = False
        btnFileTwo.Visible = False
        btnFileThree.Visible = False
        btnFileFour.Visible = False
        lblRandomShocksRuns.Visible = False
        btnFileFive.Visible = False
        lblDebug.Visible = False
        btnFileDebug.Visible = False
    End Sub
    ''' <summary>
    ''' Each result button opens its output file through Process.Start with the default verb, so the
    ''' file's associated program shows it.
    ''' </summary>
    Private Sub btnFileOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileOne.Click
        Dim proc As New Process
        proc.StartInfo.FileName = ProjectData.outputFileOne
        proc.Start()
    End Sub
    Private Sub btnFileTwo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileTwo.Click
        Dim proc As New Process
        proc.StartInfo.FileName = ProjectData.outputFileTwo
        proc.Start()
    End Sub
    Private Sub btnFileThree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileThree.Click
        Dim proc As New Process
        proc.StartInfo.FileName = ProjectData.outputFileThree
        proc.Start()
    End Sub
    Private Sub btnFileFour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileFour.Click
        Dim proc As New Process
        proc.StartInfo.FileName = ProjectData.outputFileFour
        proc.Start()
    End Sub
    ''' <summary>
    ''' Clicks on this label are handled and deliberately do nothing.
    ''' </summary>
    Private Sub lblResultsFileThree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblResultsFileThree.Click
        Return
    End Sub
#End Region
#Region "Input Validation"
    ''' <summary>
    ''' Round counts are whole numbers, so the integer filter is used rather than the decimal one.
    ''' </summary>
    Private Sub txtNumberBargainingRounds_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumberBargainingRounds.KeyPress
        CheckIntegerEntry(sender, e)
    End Sub
    Private Sub txtStartingBargainingRound_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStartingBargainingRound.KeyPress
        CheckIntegerEntry(sender, e)
    End Sub

    ''' <summary>
    ''' Accepts digits, backspace, the DEL character (127) and '.', and beeps and swallows any other
    ''' key, minus signs included.
    ''' </summary>
    Private Sub CheckNumericEntry(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyEntry As Boolean = False
        ' The '.' test does not look at what is already in the box, so "1.2.3" can be typed; the
        ' later TryParse then stores 0.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar.Equals(ChrW(Keys.Back)) Or e.KeyChar.Equals(ChrW(127)) Or e.KeyChar.Equals("."c) Then
            keyEntry = True
        Else
            keyEntry = False
        End If

        If Not keyEntry Then
            Beep()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter as CheckNumericEntry without '.', so only whole numbers can be typed.
    ''' </summary>
    Private Sub CheckIntegerEntry(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyEntry As Boolean = False
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar.Equals(ChrW(Keys.Back)) Or e.KeyChar.Equals(ChrW(127)) Then
            keyEntry = True
        Else
            keyEntry = False
        End If

        If Not keyEntry Then
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub txtSalience_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSalience.KeyPress
        CheckNumericEntry(sender, e)
    End Sub
    Private Sub txtResources_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtResources.KeyPress
        CheckNumericEntry(sender, e)
    End Sub
    Private Sub txtPosition_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPosition.KeyPress
        CheckNumericEntry(sender, e)
    End Sub
    Private Sub txtFlexibility_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFlexibility.KeyPress
        CheckNumericEntry(sender, e)
    End Sub
    ''' <summary>
    ''' Returns whether IsNumeric accepts the box's current text.
    ''' </summary>
    Private Function ValidateTextBox(ByRef txtBox As TextBox) As Boolean
        If IsNumeric(txtBox.Text) Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Returns an empty string when text is numeric and within minVal and maxVal inclusive,
    ''' otherwise a new line followed by name, so callers can keep appending results into one
    ''' message.
    ''' </summary>
    Private Function checkNumericField(ByVal text As String, ByVal minVal As Double, ByVal maxVal As Double, ByVal name As String) As String
        Dim ret As String = ""
        Dim ok As Boolean = True
        If Not IsNumeric(text) Then
            ok = False
        Else
            ' Double.Parse is reached only after IsNumeric has accepted the text, so a failed
            ' parse is not expected here.
            Dim dbl As Double = Double.Parse(text)
            ' Both bounds are inclusive: with 0 and 100, "0" and "100" pass and "100.5" adds the
            ' message.
            If dbl < minVal Or dbl > maxVal Then
                ok = False
            End If
        End If
        If Not ok Then
            ret = ret & Environment.NewLine & name
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Collects every problem into one message and shows it once; returns True only when nothing
    ''' was found.
    ''' </summary>
    Private Function ValidateUserEntries() As Boolean
        ' DoEvents lets pending UI messages, such as an unfinished edit, be processed before the
        ' controls are read.
        System.Windows.Forms.Application.DoEvents()
        Dim errorMsg As String = ""
        Dim i As Integer
        ' Read again from the box so the cross-check below uses the same value the user sees.
        ProjectData.maxShockedRounds = CInt(Val(txtNumberShockedRounds.Text))

        If cbOptimize.Checked Then
            ProjectData.optimizationStartBargainingRound = CInt(Val(txtStartingBargainingRound.Text))
            ' The upper bound is maxBargainingRounds as copied from the controls, so with 10
            ' rounds any start from 1 to 10 passes.
            errorMsg = errorMsg & checkNumericField(txtStartingBargainingRound.Text, 1, ProjectData.maxBargainingRounds, "Optimization Start Bargaining Roundmust be between 1 and " & ProjectData.maxBargainingRounds.ToString)
        End If

        errorMsg = errorMsg & checkNumericField(txtSalience.Text, 0, 100, "Salience Shocks must be greater than 0 and less than 100.")
        ' Double.MinValue and Double.MaxValue make this a check of numeric text only; any number
        ' passes.
        errorMsg = errorMsg & checkNumericField(txtPosition.Text, Double.MinValue, Double.MaxValue, "Position Shocks must be specified, any value.")
        ' A lower bound of -1.0E-32 instead of 0 makes a typed 0 pass, since 0 is greater than
        ' -1.0E-32.
        errorMsg = errorMsg & checkNumericField(txtFlexibility.Text, -1.0E-32, 100, "Flexibility Shocks must fall between 0 and 100 and can be 0 or 100.")
        errorMsg = errorMsg & checkNumericField(txtNumberBargainingRounds.Text, 2, 255, "# Number of Bargaining Rounds must be between 2 and 255")
        errorMsg = errorMsg & checkNumericField(txtNumberShockedRounds.Text, 0, 255, "# Number of Shocked Rounds must be between 0 and 255")
        ' Covers every shock kind: with salience probability 0 and magnitude 5, the salience name
        ' is reported with the deviation message.
        For i = 0 To ProjectData.probabilityShocksMagnitude.GetUpperBound(0)
            ' Uses the arrays that PopulateProjectFromControls has just filled, which is why
            ' mnuRun_Click copies the controls before calling this method.
            If Not ProjectData.probabilityShocksMagnitude(i).Equals(0.0) And ProjectData.probabilityShocks(i).Equals(0.0) Then
                errorMsg = errorMsg & Environment.NewLine & ProjectData.probabilityShocksNames(i) & " - Shock deviation cannot be specified when shock probaility is 0"
            End If
        Next
        ' The ID is trimmed before the check, so an ID of only spaces is rejected; the name is not
        ' trimmed.
        If txtProjectID.Text.Trim.Length <= 0 Then
            errorMsg = errorMsg & Environment.NewLine & "ProjectID is required."
        End If
        If txtProjectName.Text.Length <= 0 Then
            errorMsg = errorMsg & Environment.NewLine & "Project Name is required."
        End If
        Dim pdGrid As Windows.Forms.DataGridView
        ' Commits an edit still open in a cell so the bound DataTable holds the value checked
        ' below.
        PlayersDataGrid.EndEdit()
        Dim randomShockCount As Integer = 0
        Dim optimizeCount As Integer = 0
        pdGrid = PlayersDataGrid
        If IsNothing(pdGrid) Then
            errorMsg = errorMsg & Environment.NewLine & "Players Data not defined."
        Else
            ' The data source is the DataTable that LoadPlayersGrid bound.
            Dim rowData As DataTable = pdGrid.DataSource
            Dim errorFound As Boolean = False
            Dim dbls As Double
            Dim myDataTable As DataTable = pdGrid.DataSource
            For Each dataRow As DataRow In myDataTable.Rows
                Dim dataItems As Array = dataRow.ItemArray
                For i = 0 To dataItems.GetUpperBound(0)
                    ' Column 0 (group) may be empty; any other null or DBNull cell records the
                    ' error and stops the scan of this row.
                    If Not i = 0 And (IsNothing(dataItems.GetValue(i)) Or IsDBNull(dataItems.GetValue(i))) Then
                        errorMsg = errorMsg & Environment.NewLine & "Player's data cell can not be empty."
                        errorFound = True
                        Exit For
                    End If
                    Dim dataItemStr As String = dataItems.GetValue(i)
                    dataItemStr = dataItemStr.Trim
                    If Not i = 0 And dataItemStr.Length = 0 Then
                        errorMsg = errorMsg & Environment.NewLine & "Player's data cell can not be empty."
                        errorFound = True
                    End If
                    ' Column order follows LoadPlayersGrid: 2 influence, 3 position, 4 salience, 5
                    ' flexibility, then four flags at 6 to 9.
                    If i.Equals(2) Then 'influence
                        dbls = Double.Parse(dataItemStr)
                        If Not 0.0 < dbls Then
                            errorMsg = errorMsg & Environment.NewLine & "Influence must be greater than 0."
                            errorFound = True
                        End If
                    ElseIf i.Equals(3) Then 'position
                    ElseIf i.Equals(4) Then 'salience
                        dbls = Double.Parse(dataItemStr)
                        ' Both ends are exclusive here, so a player salience of 100 is rejected,
                        ' as is 0.
                        If Not (0.0 < dbls And dbls < 100.0) Then
                            errorMsg = errorMsg & Environment.NewLine & "Salience must be greater than 0 and less than 100."
                            errorFound = True
                        End If
                    ElseIf i.Equals(5) Then 'flexibility
                        dbls = Double.Parse(dataItemStr)
                        ' Both ends are inclusive, so flexibility values of 0 and 100 pass.
                        If Not (0.0 <= dbls And dbls <= 100.0) Then
                            errorMsg = errorMsg & Environment.NewLine & "Flexibility must be between 0 and 100 and can be 0 or 100."
                            errorFound = True
                        End If
                    ElseIf i.Equals(6) Then 'veto flag
                        dbls = Double.Parse(dataItemStr)
                        ' Flags must be exactly 0.0 or 1.0 after parsing, so "1.0" passes and "2"
                        ' or "0.5" fail.
                        If Not (dbls.Equals(0.0) Or dbls.Equals(1.0)) Then  '0 or 1
                            errorMsg = errorMsg & Environment.NewLine & "Veto Flag  must be 0 or 1."
                            errorFound = True
                        End If

                    ElseIf i.Equals(7) Then 'fixed position flag
                        dbls = Double.Parse(dataItemStr)
                        If Not (dbls.Equals(0.0) Or dbls.Equals(1.0)) Then  '0 or 1
                            errorMsg = errorMsg & Environment.NewLine & "Fixed Position Flag  must be 0 or 1."
                            errorFound = True
                        End If
                    ElseIf i.Equals(8) Then 'random shock flag
                        dbls = Double.Parse(dataItemStr)
                        If Not (dbls.Equals(0.0) Or dbls.Equals(1.0)) Then  '0 or 1
                            errorMsg = errorMsg & Environment.NewLine & "Random Shock Flag  must be 0 or 1."
                            errorFound = True
                        ElseIf dbls.Equals(1.0) Then
                            ' Counts players flagged for random shocks, for the cross-check after
                            ' the loop.
                            randomShockCount += 1
                        End If
                    ElseIf i.Equals(9) Then 'optimize flag
                        dbls = Double.Parse(dataItemStr)
                        If Not (dbls.Equals(0.0) Or dbls.Equals(1.0)) Then  '0 or 1
                            errorMsg = errorMsg & Environment.NewLine & "Optimize Flag  must be 0 or 1."
                            errorFound = True
                        ElseIf dbls.Equals(1.0) Then
                            ' Any 1 in the optimize column makes optimizeCount at least 1, which
                            ' is all the cross-check needs.
                            optimizeCount = randomShockCount + 1
                        End If
                    End If
                    ' Together with the check after the row loop, the scan stops at the first bad
                    ' row, so at most one grid error row is reported.
                    If errorFound Then Exit For
                Next i
                If errorFound Then Exit For
            Next dataRow
        End If
        ' The cross-checks run only when everything else passed: 5 shocked rounds with no player
        ' flagged adds the random-shock message.
        If errorMsg.Length = 0 Then
            If randomShockCount = 0 And ProjectData.maxShockedRounds > 0 Then
                errorMsg = errorMsg & Environment.NewLine & "At least one player must be selected for Random Shocks report if # of shocked runs is > 0 ."
            End If
            ' optimizationStartBargainingRound is above 0 only when the optimize box was checked,
            ' so this check is skipped otherwise.
            If optimizeCount = 0 And ProjectData.optimizationStartBargainingRound > 0 Then
                errorMsg = errorMsg & Environment.NewLine & "At least one player must be selected if Optimize option was used."
            End If
        End If
        If errorMsg.Length > 0 Then
            MsgBox("Invalid data entry:" & Environment.NewLine & errorMsg, MsgBoxStyle.Exclamation, "Input Verification")
            Beep()
            Return False
        Else
            Return True
        End If

    End Function
#End Region

    ''' <summary>
    ''' Rebuilds the grid's DataTable from ProjectData.columnNames and originalPlayerData; the first
    ''' two columns are String and all the others Double.
    ''' </summary>
    Protected Sub LoadPlayersGrid()
        'create source data table
        PlayersDataGrid.DataSource = Nothing
        Dim columnNames As String() = ProjectData.columnNames
        Dim col As DataColumn
        Dim i As Integer
        Dim myDataTable As New DataTable("MyDataTable")
        For i = 0 To columnNames.Length - 1
            col = New DataColumn()
            If i.Equals(0) Or i.Equals(1) Then
                col.DataType = System.Type.GetType("System.String")
            Else
                col.DataType = System.Type.GetType("System.Double")
            End If
            col.ColumnName = columnNames(i)
            myDataTable.Columns.Add(col)
        Next i
        'output data rows.
        Dim projData As ProjectData
        projData = ProjectData.getInstance()
        Dim row As DataRow
        Dim playerCount As Integer = 0
        ' With no player array the table keeps its columns but no rows, and playerCount stays 0 so
        ' the cell loop below is skipped.
        If Not IsNothing(ProjectData.originalPlayerData) Then
            playerCount = ProjectData.originalPlayerData.GetLength(0)
            For i = 0 To playerCount - 1
                ' The row fill uses columnNames 0 to 9 by position, so columnNames needs at least
                ' ten entries in this order.
                row = myDataTable.NewRow
                row(columnNames(0)) = ProjectData.originalPlayerData(i).group
                row(columnNames(1)) = ProjectData.originalPlayerData(i).name
                row(columnNames(2)) = ProjectData.originalPlayerData(i).influence
                row(columnNames(3)) = ProjectData.originalPlayerData(i).position
                row(columnNames(4)) = ProjectData.originalPlayerData(i).salience
                row(columnNames(5)) = ProjectData.originalPlayerData(i).flexibility
                row(columnNames(6)) = ProjectData.originalPlayerData(i).veto
                row(columnNames(7)) = ProjectData.originalPlayerData(i).fixedPosition
                row(columnNames(8)) = ProjectData.originalPlayerData(i).randomShocks
                row(columnNames(9)) = ProjectData.originalPlayerData(i).optimize
                myDataTable.Rows.Add(row)
            Next i
        End If
        ' Binding the new table shows its rows in the grid in the same order as
        ' originalPlayerData.
        PlayersDataGrid.DataSource = myDataTable

        If playerCount > 0 Then
            For i = 0 To playerCount - 1
                ' Group and name are written again into the bound cells; each write raises
                ' CellValueChanged, which sets dirty.
                PlayersDataGrid.Rows(i).Cells(0).Value = ProjectData.originalPlayerData(i).group
                PlayersDataGrid.Rows(i).Cells(1).Value = ProjectData.originalPlayerData(i).name
            Next
        End If
    End Sub
    ''' <summary>
    ''' Copies the bound table into a new Player array in row order and stores it as
    ''' originalPlayerData.
    ''' </summary>
    Protected Sub UnloadPlayersGrid()

        Dim rowData As DataTable
        rowData = PlayersDataGrid.DataSource
        ' With no rows the stored players are left unchanged, so a grid emptied of rows keeps the
        ' earlier player array.
        If rowData.Rows.Count > 0 Then
            Dim projData As ProjectData = ProjectData.getInstance

            Dim playerData As Player()
            ReDim playerData(rowData.Rows.Count - 1)
            Dim i As Integer = 0
            Dim dataRow As DataRow
            For Each dataRow In rowData.Rows
                Dim player1 As Player = New Player
                ' ToString on a DBNull cell gives an empty string, so a missing group or name
                ' becomes "".
                player1.group = dataRow.Item(0).ToString
                player1.name = dataRow.Item(1).ToString
                ' A null numeric cell is stored as 0; other values go through implicit conversion
                ' to the Player field's type.
                player1.influence = If(dataRow.IsNull(2), 0, dataRow.Item(2))
                player1.position = If(dataRow.IsNull(3), 0, dataRow.Item(3))
                player1.salience = If(dataRow.IsNull(4), 0, dataRow.Item(4))
                player1.flexibility = If(dataRow.IsNull(5), 0, dataRow.Item(5))
                player1.veto = If(dataRow.IsNull(6), 0, dataRow.Item(6))
                player1.fixedPosition = If(dataRow.IsNull(7), 0, dataRow.Item(7))
                player1.randomShocks = If(dataRow.IsNull(8), 0, dataRow.Item(8))
                player1.optimize = If(dataRow.IsNull(9), 0, dataRow.Item(9))
                playerData(i) = player1
                i += 1
            Next
            projData.originalPlayerData = playerData
        End If
    End Sub
    ''' <summary>
    ''' The check mark alone carries the choice; PopulateProjectFromControls and EnableResults read
    ''' it.
    ''' </summary>
    Private Sub mnuToolsCreateDebugOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsCreateDebugOutput.Click
        mnuToolsCreateDebugOutput.Checked = Not mnuToolsCreateDebugOutput.Checked
    End Sub

    ''' <summary>
    ''' Sets UseShellExecute so the debug file opens through its associated program rather than
    ''' being run directly.
    ''' </summary>
    Private Sub btnFileDebug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileDebug.Click
        Dim proc As New Process
        proc.StartInfo.FileName = ProjectData.outputFileDebug
        proc.StartInfo.UseShellExecute = True
        proc.StartInfo.CreateNoWindow = False
        proc.Start()
    End Sub

    ''' <summary>
    ''' Wired to the Open Project menu, so that menu imports project data through OpenRProject.
    ''' </summary>
    Private Sub mnuOpenRProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenProject.Click

        Dim projData As ProjectData = ProjectData.getInstance()
        ' Shocked rounds are reset before the import so a value from the previous project is not
        ' carried over.
        ProjectData.maxShockedRounds = 0
        Try
            If Not projData.OpenRProject() Then
                TabControlMain.Visible = False
                Return
            End If
        Catch ex As Exception
            MsgBox("Invalid R input data file." & Environment.NewLine & ex.Message, MsgBoxStyle.Exclamation, "Error Importing Project Data")
            Return
        End Try

        PopulateControlsFromProject()
        Me.Text = "LanveRel - Project: " & projData.ID
        TabControlMain.Visible = True
        ClearSplash()
        ' Run is enabled only when the license validation flow succeeds at import time.
        If license.validationFlow Then
            mnuRun.Enabled = True
        End If
        DisableResults()
        ' Restores the coalition box, which PopulateControlsFromProject always unchecks.
        cbCoalitionNetwork.Checked = ProjectData.Networker
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim pdGrid As Windows.Forms.DataGridView = PlayersDataGrid
        If IsNothing(pdGrid) Then Exit Sub
        Dim myTable As System.Data.DataTable = pdGrid.DataSource
        Dim currentRows() As System.Data.DataRow = myTable.Select()
        Dim currentRowCount As Integer = currentRows.GetLength(0)
    End Sub
    ''' <summary>
    ''' Clicking anywhere on the main form closes the splash.
    ''' </summary>
    Private Sub LanveRel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        If Not splashForm Is Nothing Then
            splashForm.Close()
        End If
    End Sub
    ''' <summary>
    ''' True after a click on the tab control and False after leaving the grid or the tab control;
    ''' it separates user-added rows from rows added by loading.
    ''' </summary>
    Dim b_inGrid As Boolean = False
    ''' <summary>
    ''' Any cell change, including those made by LoadPlayersGrid, marks the project as unsaved for
    ''' the exit prompt.
    ''' </summary>
    Private Sub PlayersDataGrid_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles PlayersDataGrid.CellValueChanged
        Dim projData As ProjectData = ProjectData.getInstance
        projData.dirty = True
    End Sub

    Private Sub PlayersDataGrid_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlayersDataGrid.Leave
        b_inGrid = False
    End Sub
    ''' <summary>
    ''' Gives defaults to a row the user has just added; the row above the new-row placeholder gets
    ''' an empty group and name, and its last three cells get "1", "0" and "0".
    ''' </summary>
    Private Sub PlayersDataGrid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles PlayersDataGrid.RowsAdded
        ' Rows added by binding in LoadPlayersGrid arrive while the flag is False, so loaded
        ' values are not overwritten.
        If b_inGrid = False Then Exit Sub
        Dim myGridView As DataGridView = sender
        ' With index 0 the placeholder is the only row, so there is no added row above it to fill.
        If myGridView.NewRowIndex > 0 Then
            Dim dgr As DataGridViewCellCollection = myGridView.Rows(myGridView.NewRowIndex - 1).Cells
            dgr(0).Value = ""
            dgr(1).Value = ""
            ' Counted from the end: with ten columns these are optimize (9), random shocks (8) and
            ' fixed position (7).
            dgr(dgr.Count - 1).Value = "1"
            dgr(dgr.Count - 2).Value = "0"
            dgr(dgr.Count - 3).Value = "0"


        End If
    End Sub

    Private Sub TabControlMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControlMain.Click
        b_inGrid = True
    End Sub

    Private Sub TabControlMain_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControlMain.Leave
        b_inGrid = False
    End Sub

    ''' <summary>
    ''' The three fix boxes act like radio buttons: checking one unchecks the other two, while
    ''' unchecking one leaves none checked.
    ''' </summary>
    Private Sub cbFixedPosition_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFixedPosition.CheckedChanged
        If cbFixedPosition.Checked Then
            cbFixedBoth.Checked = False
            cbFixedFlexibility.Checked = False
        End If
    End Sub

    Private Sub cbFixedFlexibility_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFixedFlexibility.CheckedChanged
        If cbFixedFlexibility.Checked Then
            cbFixedBoth.Checked = False
            cbFixedPosition.Checked = False
        End If
    End Sub

    Private Sub cbFixedBoth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFixedBoth.CheckedChanged
        If cbFixedBoth.Checked Then
            cbFixedPosition.Checked = False
            cbFixedFlexibility.Checked = False
        End If
    End Sub

    Private Sub txtNumberShockedRounds_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumberShockedRounds.KeyPress
        CheckIntegerEntry(sender, e)
    End Sub

    ''' <summary>
    ''' Coalition-network output is available only while networking analysis is on; turning it on
    ''' restores the project's stored coalition choice.
    ''' </summary>
    Private Sub cbAnalyzeNetworking_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAnalyzeNetworking.CheckedChanged
        If cbAnalyzeNetworking.Checked Then
            cbCoalitionNetwork.Enabled = True
            cbCoalitionNetwork.Checked = ProjectData.CoalitionNetworkOutput
        Else
            cbCoalitionNetwork.Enabled = False
            cbCoalitionNetwork.Checked = False
        End If
    End Sub

    Private Sub btnFileFive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileFive.Click
        Dim proc As New Process
        proc.StartInfo.FileName = ProjectData.outputFileFive
        proc.Start()
    End Sub


    ''' <summary>
    ''' The check mark is read into ProjectData.fullShockRunReport by PopulateProjectFromControls.
    ''' </summary>
    Private Sub mnuToolsFullShockedRunsReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsFullShockedRunsReport.Click
        mnuToolsFullShockedRunsReport.Checked = Not mnuToolsFullShockedRunsReport.Checked
    End Sub

    ''' <summary>
    ''' Runs on each click of the Tools menu and sets the flag to True; nothing in this form sets it
    ''' back to False.
    ''' </summary>
    Private Sub mnuTools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools.Click
        ProjectData.testRepeatableRandomNumbers = True

    End Sub

    ''' <summary>
    ''' Checking sets the start round to 1, the lowest value validation accepts; unchecking clears
    ''' it, which PopulateProjectFromControls reads as 0.
    ''' </summary>
    Private Sub cbOptimize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbOptimize.CheckedChanged
        If cbOptimize.Checked Then
            txtStartingBargainingRound.Enabled = True
            txtStartingBargainingRound.Text = "1"
        Else
            txtStartingBargainingRound.Enabled = False
            txtStartingBargainingRound.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Needs a logged-on user (ID 0 or higher): logon is offered once, and the handler gives up if
    ''' the ID is still negative.
    ''' </summary>
    Private Sub mnuLicenseLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenseLoad.Click
        If Helper.user.ID < 0 Then
            logon()
        End If
        If Helper.user.ID < 0 Then
            Return
        End If

        ' The user record is refreshed from the server before loading, and a failed fetch stops
        ' the flow.
        If Web.getUser(Helper.user.Email, Helper.user).Status = False Then
            Return
        End If

        Dim newLicense As New License
        If Not newLicense.loadFlow() Then
            Return
        End If
        ' Menus and fields are refreshed from the new license before the user record is updated on
        ' the server.
        toggleMenuItems()
        hideFields(newLicense)
        ' Marks the email as confirmed and sends the user through UPDATE_USER, showing the
        ' server's result.
        Helper.user.EmailConfirmed = "Y"
        Web.executeFunction(Web.EnumWebFunctions.UPDATE_USER, New LicenseBase, Helper.user).displayMessage()
    End Sub

    Private Sub mnuLicenseView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenseView.Click
        ' The cursor shows busy while the license is viewed and is reset to Default afterwards.
        Me.Cursor = Cursors.WaitCursor
        Dim lic As License = New License
        lic.view()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub mnuLicenseExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenseExport.Click
        Me.Cursor = Cursors.WaitCursor
        Dim lic As License = New License
        lic.readFromRegistry()
        lic.export()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Offline, the registry's OfflineRunsCounter is raised by one; online, usage is sent and the
    ''' counter reset to 0 on success or raised by one on failure.
    ''' </summary>
    Private Sub mnuUpdateUsage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor

        If Not Web.checkConnection() Then
            Dim ld As LicenseBase = New LicenseBase
            ld.readFromRegistry()
            ld.OfflineRunsCounter += 1
            ld.writeToRegistry()

        Else
            Dim ld As LicenseBase = New LicenseBase
            ld.readFromRegistry()
            Dim response = Web.usageUpdateOnServer(ld)
            If response.Status Then
                ld.OfflineRunsCounter = 0
                ld.writeToRegistry()
            Else
                ' The registry is read again before incrementing, so the count builds on the
                ' stored value rather than on what usageUpdateOnServer left in ld.
                ld.readFromRegistry()
                ld.OfflineRunsCounter += 1
                ld.writeToRegistry()
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Keeps the splash centred on the main window whenever the window moves.
    ''' </summary>
    Private Sub LanveRel_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        If Not splashForm Is Nothing Then
            splashForm.CenterMeToParent()
        End If

    End Sub

    ''' <summary>
    ''' currentFlow is set before the connection check so that DoPayment, if reached, takes its
    ''' security code from Helper.group.
    ''' </summary>
    Private Sub mnuRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegister.Click
        currentFlow = EnumWorkflowType.REGISTER
        If Not checkInternetConnection() Then
            Return
        End If
        Dim frm As New frmRegistration
        Dim u As User = New User
        frm.user = u
        ' Purchase is offered only when the dialog returned OK and the new user is a student.
        If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK And u.isStudent Then
            If MsgBox("Do you want to buy license now? You can also do it later by using menu option File->License->Buy/Renew.", MsgBoxStyle.YesNo, "Predictioneers's Game Info") = MsgBoxResult.Yes Then
                ' The registered user and group are loaded into Helper first, since DoPayment
                ' reads Helper.user and Helper.group.SecurityCode.
                Web.getUser(frm.user.Email, Helper.user)
                Web.getGroup(frm.group.SecurityCode, Helper.group)
                DoPayment()
            End If
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Whatever the dialog result, menus and fields are refreshed; hideFields(Nothing) makes it
    ''' read the license from the registry again.
    ''' </summary>
    Private Sub mnuGetFromServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGetFromServer.Click
        Dim glic As New frmGetLicense(Web.EnumWebRequestAction.LICENSE_GET)
        Dim continueToRegistration As Boolean = False
        If glic.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            continueToRegistration = glic.Continue2Registration
        End If
        glic.Dispose()
        If continueToRegistration Then
            mnuRegister_Click(Nothing, Nothing)
        End If
        toggleMenuItems()
        hideFields(Nothing)
    End Sub
    ''' <summary>
    ''' list is indexed by license.AccessLevel, so it needs an entry for each level; for example
    ''' level 2 picks the third entry, and an empty entry means the level may not download.
    ''' </summary>
    Private Sub DoDownload(ByVal list() As String)
        license.readFromRegistry()
        Dim resource As String = list(license.AccessLevel)
        Me.Cursor = Cursors.WaitCursor
        If resource.Length = 0 Then
            license.Result.Message = "You are not licensed to download this product."
            license.Result.displayMessage()
        Else
            Dim proc As New Process
            ' The URL is HelpServer, a slash and the entry's file name, opened with the system's
            ' default handler.
            proc.StartInfo.FileName = Web.HelpServer & "/" & resource
            proc.Start()
        End If
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub mnuToolsDownloadExcelTools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsDownloadExcelTools.Click
        ' Level 0 gets nothing; level 1 gets the academic workbook, and levels 2 and 3 the
        ' advanced one.
        Dim list() As String = {"", "ThePredictioneerAcademicTools.xlsm", "ThePredictioneerAdvancedTools.xlsm", "ThePredictioneerAdvancedTools.xlsm"}
        DoDownload(list)

    End Sub

    Private Sub mnuUserGuideDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserGuideDownload.Click
        Dim list() As String = {"", "ThePredictioneerAcademicGuide.docx", "ThePredictioneerAdvancedGuide.docx", "ThePredictioneerAdvancedGuide.docx"}
        DoDownload(list)

    End Sub
    ''' <summary>
    ''' Same lookup as DoDownload, opening the HTML guide in the default handler without changing
    ''' the cursor.
    ''' </summary>
    Private Sub mnuUserGuideViewOnWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserGuideViewOnWeb.Click
        Dim list() As String = {"", "ThePredictioneerAcademicGuide.html", "ThePredictioneerAdvancedGuide.html", "ThePredictioneerAdvancedGuide.html"}
        license.readFromRegistry()
        Dim resource As String = list(license.AccessLevel)
        If resource.Length = 0 Then
            license.Result.Message = "You are not licensed to download this product."
            license.Result.displayMessage()
            Return
        End If
        Dim proc As New Process
        proc.StartInfo.FileName = Web.HelpServer & "/" & resource
        proc.Start()

    End Sub

    ''' <summary>
    ''' Opens the FAQ page on HelpServer without any license check.
    ''' </summary>
    Private Sub mnuHelpFAQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpFAQ.Click
        Dim proc As New Process
        proc.StartInfo.FileName = Web.HelpServer & "/FAQ.html"
        proc.Start()
    End Sub

    Private Sub mnuHelpEULA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpEULA.Click
        Dim proc As New Process
        proc.StartInfo.FileName = Web.HelpServer & "/EULA.html"
        proc.Start()
    End Sub

    Private Sub mnuToolsDownloadSampleTestData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsDownloadSampleTestData.Click
        ' Every level except 0 gets the same sample archive.
        Dim list() As String = {"", "SampleDataSet.zip", "SampleDataSet.zip", "SampleDataSet.zip"}
        DoDownload(list)
    End Sub

    Private Sub mnuGenericTesting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim hostName As String = System.Net.Dns.GetHostName
        Dim osName As String = getOSName()
        Return
    End Sub

    ''' <summary>
    ''' Each admin window needs a connection first and is shown modally, then disposed.
    ''' </summary>
    Private Sub mnuAdminViewGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdminViewGroups.Click
        If Not checkInternetConnection() Then
            Return
        End If
        Dim frm As New frmAdminGroups
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Private Sub mnuAdminViewUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdminViewUsers.Click
        If Not checkInternetConnection() Then
            Return
        End If
        Dim frm As New frmAdminUsers
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Private Sub mnuAdminViewMachines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdminViewMachines.Click
        If Not checkInternetConnection() Then
            Return
        End If
        Dim frm As New frmAdminMachines
        frm.ShowDialog(Me)
        frm.Dispose()

    End Sub
    Private Sub mnuAdminReporting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdminReporting.Click
        If Not checkInternetConnection() Then
            Return
        End If
        Dim frm As New frmAdminReporting
        frm.ShowDialog(Me)
        frm.Dispose()

    End Sub
    ''' <summary>
    ''' Enables license menus only when the registry holds a license; Admin is first disabled and
    ''' enabled again only for AccessLevel 3.
    ''' </summary>
    Private Sub toggleMenuItems()
        Dim lic As New License
        lic.readFromRegistry()
        mnuAdmin.Enabled = False
        If lic.hasLicense() Then
            mnuLicenseExport.Enabled = True
            mnuLicenseView.Enabled = True
            mnuLicenseValidate.Enabled = True
            ' This only turns the Admin menu on; hideFields controls its visibility separately by
            ' access tier.
            If lic.AccessLevel = 3 Then
                mnuAdmin.Visible = True
                mnuAdmin.Enabled = True
            End If
            mnuLicenseChangeEmail.Enabled = True
            mnuLicenseChangePassword.Enabled = True

        Else
            mnuLicenseExport.Enabled = False
            mnuLicenseView.Enabled = False
            mnuLicenseValidate.Enabled = False
            mnuAdmin.Enabled = False
            mnuAdmin.Visible = False
            mnuLicenseChangeEmail.Enabled = False
            mnuLicenseChangePassword.Enabled = False

        End If
    End Sub
    Private Sub mnuAdminLicenseAnalyzer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdminLicenseAnalyzer.Click
        Dim frm As New frmAdminLicenseAnalyzer
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub


    ''' <summary>
    ''' Returns False after a beep and a message when Web reports no connection, so callers can just
    ''' return.
    ''' </summary>
    Private Function checkInternetConnection() As Boolean
        If Not Web.checkConnection() Then
            Dim errres As New LanveRelResult(False, "Please connect to the Internet to execute this function.")
            Beep()
            errres.displayMessage()
            Return False
        End If
        Return True

    End Function
    Private Sub mnuAdminViewInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdminViewInvoices.Click
        If Not checkInternetConnection() Then
            Return
        End If
        Dim frm As New frmAdminInvoices
        frm.ShowDialog(Me)
        frm.Dispose()


    End Sub

    ''' <summary>
    ''' Needs both a connection and a logged-on user; the server's validation result is shown, with
    ''' a success message replacing the server's text.
    ''' </summary>
    Private Sub mnuLicenseValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenseValidate.Click
        If Not checkInternetConnection() Then
            Return
        End If

        If Helper.user.ID < 0 Then
            logon()
        End If
        If Helper.user.ID < 0 Then
            Return
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim ld As LicenseBase = New LicenseBase
        ld.readFromRegistry()
        Dim response As LanveRelResult = Web.validateLicenseOnServer(ld)
        If response.Status Then
            response.Message = "License has been succesfully validated and updated"
        End If
        response.displayMessage()
        Me.Cursor = Cursors.Default
        ' Menus are refreshed afterwards since validation may change the registry license.
        toggleMenuItems()
    End Sub
    ''' <summary>
    ''' Returns True only when the dialog ends OK without a request to register; cancel returns
    ''' False, and so does the registration path after running mnuRegister_Click.
    ''' </summary>
    Public Function logon() As Boolean
        Dim frm As New frmLogon
        Dim continueToRegistration As Boolean = False
        If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            continueToRegistration = frm.Continue2Registration
        Else
            frm.Dispose()
            Return False
        End If
        frm.Dispose()
        If continueToRegistration Then
            mnuRegister_Click(Nothing, Nothing)
        Else
            Dim errres As New LanveRelResult(True, "You succesfully logged on, thank you.")
            errres.displayMessage()
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Asks for logon if needed, reads the new value from the dialog before disposing it, refreshes
    ''' the user from the server, then sends the change through UPDATE_USER and returns its status.
    ''' </summary>
    Public Function changePasswordOrEmail(ByVal workflowType As EnumWorkflowType) As Boolean
        Dim success As Boolean = False
        If Not Helper.user.isLoggedOn Then
            If Not logon() Then
                Return success
            End If
        End If
        Dim frm As New frmNewDoubleEntry(workflowType)
        Dim dres As DialogResult
        dres = frm.ShowDialog(Me)
        Dim data1 As String
        data1 = frm.var1
        frm.Dispose()
        If dres = Windows.Forms.DialogResult.Cancel Then
            Return success
        End If

        'get latest user info
        Dim response As LanveRelResult
        ' The latest user record is fetched before the one field is changed, so the update carries
        ' current server data for every other field.
        response = Web.getUser(Helper.user.Email, Helper.user)
        response.displayMessage()
        If Not response.Status Then
            Return response.Status
        End If

        ' Any other workflow type changes neither field but still sends the update.
        If workflowType = EnumWorkflowType.CHANGE_EMAIL Then
            Helper.user.Email = data1
        ElseIf workflowType = EnumWorkflowType.CHANGE_PASSWORD Then
            Helper.user.Password = data1
        End If
        response = Web.executeFunction(Web.EnumWebFunctions.UPDATE_USER, New LicenseBase, Helper.user)
        response.displayMessage()
        Return response.Status
    End Function

    Private Sub mnuFileLogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileLogon.Click
        If Not checkInternetConnection() Then
            Return
        End If
        logon()
    End Sub

    Private Sub mnuLicenseChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenseChangePassword.Click
        If Not checkInternetConnection() Then
            Return
        End If
        If changePasswordOrEmail(EnumWorkflowType.CHANGE_PASSWORD) Then
            Dim errres As New LanveRelResult(True, "You succesfully changed password. Thank you.")
            errres.displayMessage()
        End If

    End Sub


    Private Sub mnuLicenseChangeEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenseChangeEmail.Click
        If Not checkInternetConnection() Then
            Return
        End If
        If changePasswordOrEmail(EnumWorkflowType.CHANGE_EMAIL) Then
            Dim errres As New LanveRelResult(True, "You succesfully changed email address. Thank you.")
            errres.displayMessage()
        End If
    End Sub

    Private Sub mnuLicenseBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenseBuy.Click
        currentFlow = EnumWorkflowType.BUY_LICENSE
        If Not checkInternetConnection() Then
            Return
        End If
        DoPayment()
    End Sub
    ''' <summary>
    ''' Returns True once the checkout page has been opened; logon refusal, cancel, server failure
    ''' or an unregistered machine return False.
    ''' </summary>
    Public Function DoPayment() As Boolean
        Dim success As Boolean = False
        If Not Helper.user.isLoggedOn Then
            If Not logon() Then
                Return success
            End If
        End If
        Dim SecurityCode As String = ""
        ' Professional users always use PROFESSIONALSTRING; otherwise BUY_LICENSE asks for a code,
        ' REGISTER uses Helper.group's code, and any other flow leaves it empty.
        If Not Helper.user Is Nothing AndAlso Helper.user.isProfessional Then
            SecurityCode = PROFESSIONALSTRING
        Else

            If currentFlow = EnumWorkflowType.BUY_LICENSE Then
                Dim frm As New frmNewSingleEntry(EnumWorkflowType.BUY_LICENSE)
                Dim dres As DialogResult
                dres = frm.ShowDialog(Me)
                SecurityCode = frm.var1
                frm.Dispose()
                If dres = Windows.Forms.DialogResult.Cancel Then
                    Return success
                End If

            ElseIf currentFlow = EnumWorkflowType.REGISTER Then
                SecurityCode = Helper.group.SecurityCode
            End If
        End If

        'check that payment is done from the same machine the user registered
        Dim machine As New MachineBase
        Dim response As Web.LanveRelResponseGetMachines
        Dim request As Web.LanveRelRequestGetMachines = New Web.LanveRelRequestGetMachines(Web.EnumWebRequestAction.GET_MACHINES.ToString, Helper.user.Email, "ALL")
        response = New Web.LanveRelResponseGetMachines
        Web.SendRequest(request, response)
        response.Result.displayMessage()
        If Not response.Result.Status Then
            Return success
        End If
        Dim res = False
        For Each mv As MachineViewEntry In response.MachineList
            If mv.MachineID = machine.MachineID Then
                res = True
            End If
        Next

        If Not res Then
            Dim errres As New LanveRelResult(False, "You have to make payment from the same machine you registered.")
            errres.displayMessage()
            Return success
        End If


        Dim info As New LanveRelResult(True, "Thank you! You will now be directed to the Payment Page!")
        info.displayMessage()
        Dim proc As New Process
        ' The checkout URL joins the email, security code and machine ID as plain query values and
        ' opens it in the default handler.
        proc.StartInfo.FileName = Web.LicenseServer & "/CheckOut?Email=" & Helper.user.Email & "&SecurityCode=" & SecurityCode & "&MachineID=" & machine.MachineID
        proc.Start()
        success = True
        Return success
    End Function


    ''' <summary>
    ''' Shows the EULA form modally and disposes it afterwards.
    ''' </summary>
    Private Sub mnuAdminTester_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdminTester.Click
        Dim frm As New frmEULA
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub
End Class
