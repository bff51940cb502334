Partial Class LanveRel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents PlayersDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents gbFixedPositionEffectsPlayers As System.Windows.Forms.GroupBox
    Friend WithEvents cbFixedPosition As System.Windows.Forms.CheckBox
    Friend WithEvents cbFixedBoth As System.Windows.Forms.CheckBox
    Friend WithEvents cbFixedFlexibility As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSalienceMagnitude As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPositionMagnitude As System.Windows.Forms.TextBox
    Friend WithEvents txtFlexibilityMagnitude As System.Windows.Forms.TextBox
    Friend WithEvents txtNumberShockedRounds As System.Windows.Forms.TextBox
    Friend WithEvents lblNumberOfShockedRuns As System.Windows.Forms.Label
    Friend WithEvents gbOutputOptions As System.Windows.Forms.GroupBox
    Friend WithEvents cbBayesianUpdating As System.Windows.Forms.CheckBox
    Friend WithEvents cbCoalitionNetwork As System.Windows.Forms.CheckBox
    Friend WithEvents btnFileFive As System.Windows.Forms.Button
    Friend WithEvents lblRandomShocksRuns As System.Windows.Forms.Label
    Friend WithEvents txtResourcesMagnitude As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtResources As System.Windows.Forms.TextBox
    Friend WithEvents mnuToolsFullShockedRunsReport As System.Windows.Forms.MenuItem
    Friend WithEvents cbOptimize As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtStartingBargainingRound As System.Windows.Forms.TextBox
    Friend WithEvents mnuLicense As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicenseLoad As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicenseView As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicenseExport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicenseValidate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRegister As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGetFromServer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAdmin As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAdminViewGroups As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAdminViewUsers As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAdminViewMachines As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAdminReporting As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUserGuideDownload As System.Windows.Forms.MenuItem
    Friend WithEvents gbOptimize As System.Windows.Forms.GroupBox
    Friend WithEvents mnuToolsDownloadExcelTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsDownloadSampleTestData As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUserGuideViewOnWeb As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpFAQ As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpEULA As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAdminLicenseAnalyzer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAdminTester As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicenseBuy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAdminViewInvoices As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileLogon As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicenseChangePassword As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicenseChangeEmail As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpAboutPredictioneersGame As System.Windows.Forms.MenuItem
    Friend WithEvents Results As System.Windows.Forms.TabPage
    Friend WithEvents TabControlMain As System.Windows.Forms.TabControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents gbRandomShocks As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtProjectID As System.Windows.Forms.TextBox
    Friend WithEvents txtPosition As System.Windows.Forms.TextBox
    Friend WithEvents txtFlexibility As System.Windows.Forms.TextBox
    Friend WithEvents txtSalience As System.Windows.Forms.TextBox
    Friend WithEvents txtNumberBargainingRounds As System.Windows.Forms.TextBox
    Friend WithEvents txtProjectName As System.Windows.Forms.TextBox
    Friend WithEvents lblProjectDirectory As System.Windows.Forms.Label
    Friend WithEvents mnuNewProject As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRun As System.Windows.Forms.MenuItem
    Friend WithEvents cbAnalyzeNetworking As System.Windows.Forms.CheckBox
    Friend WithEvents gbEndogenousChanges As System.Windows.Forms.GroupBox
    Friend WithEvents cbResource As System.Windows.Forms.CheckBox
    Friend WithEvents cbSalience As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnFileOne As System.Windows.Forms.Button
    Friend WithEvents btnFileTwo As System.Windows.Forms.Button
    Friend WithEvents btnFileThree As System.Windows.Forms.Button
    Friend WithEvents btnFileFour As System.Windows.Forms.Button
    Friend WithEvents lblResultsFileOne As System.Windows.Forms.Label
    Friend WithEvents lblResultsFileFour As System.Windows.Forms.Label
    Friend WithEvents lblResultsFileThree As System.Windows.Forms.Label
    Friend WithEvents lblResultsFileTwo As System.Windows.Forms.Label
    Friend WithEvents mnuGeneralInput As System.Windows.Forms.TabPage
    Friend WithEvents PlayersData As System.Windows.Forms.TabPage
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents mnuToolsCreateDebugOutput As System.Windows.Forms.MenuItem
    Friend WithEvents btnFileDebug As System.Windows.Forms.Button
    Friend WithEvents lblDebug As System.Windows.Forms.Label
    Friend WithEvents mnuOpenProject As System.Windows.Forms.MenuItem
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgressReport As System.Windows.Forms.Label
    Friend WithEvents mnuUserGuide As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LanveRel))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuNewProject = New System.Windows.Forms.MenuItem
        Me.mnuOpenProject = New System.Windows.Forms.MenuItem
        Me.mnuLicense = New System.Windows.Forms.MenuItem
        Me.mnuRegister = New System.Windows.Forms.MenuItem
        Me.mnuLicenseBuy = New System.Windows.Forms.MenuItem
        Me.mnuLicenseLoad = New System.Windows.Forms.MenuItem
        Me.mnuGetFromServer = New System.Windows.Forms.MenuItem
        Me.mnuLicenseView = New System.Windows.Forms.MenuItem
        Me.mnuLicenseValidate = New System.Windows.Forms.MenuItem
        Me.mnuLicenseExport = New System.Windows.Forms.MenuItem
        Me.mnuLicenseChangePassword = New System.Windows.Forms.MenuItem
        Me.mnuLicenseChangeEmail = New System.Windows.Forms.MenuItem
        Me.mnuFileLogon = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuRun = New System.Windows.Forms.MenuItem
        Me.mnuTools = New System.Windows.Forms.MenuItem
        Me.mnuToolsDownloadExcelTools = New System.Windows.Forms.MenuItem
        Me.mnuToolsDownloadSampleTestData = New System.Windows.Forms.MenuItem
        Me.mnuToolsFullShockedRunsReport = New System.Windows.Forms.MenuItem
        Me.mnuToolsCreateDebugOutput = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelpAboutPredictioneersGame = New System.Windows.Forms.MenuItem
        Me.mnuUserGuide = New System.Windows.Forms.MenuItem
        Me.mnuUserGuideDownload = New System.Windows.Forms.MenuItem
        Me.mnuUserGuideViewOnWeb = New System.Windows.Forms.MenuItem
        Me.mnuHelpFAQ = New System.Windows.Forms.MenuItem
        Me.mnuHelpEULA = New System.Windows.Forms.MenuItem
        Me.mnuAdmin = New System.Windows.Forms.MenuItem
        Me.mnuAdminViewGroups = New System.Windows.Forms.MenuItem
        Me.mnuAdminViewUsers = New System.Windows.Forms.MenuItem
        Me.mnuAdminViewMachines = New System.Windows.Forms.MenuItem
        Me.mnuAdminViewInvoices = New System.Windows.Forms.MenuItem
        Me.mnuAdminReporting = New System.Windows.Forms.MenuItem
        Me.mnuAdminLicenseAnalyzer = New System.Windows.Forms.MenuItem
        Me.mnuAdminTester = New System.Windows.Forms.MenuItem
        Me.TabControlMain = New System.Windows.Forms.TabControl
        Me.mnuGeneralInput = New System.Windows.Forms.TabPage
        Me.gbOptimize = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtStartingBargainingRound = New System.Windows.Forms.TextBox
        Me.cbOptimize = New System.Windows.Forms.CheckBox
        Me.gbOutputOptions = New System.Windows.Forms.GroupBox
        Me.cbCoalitionNetwork = New System.Windows.Forms.CheckBox
        Me.cbBayesianUpdating = New System.Windows.Forms.CheckBox
        Me.txtNumberShockedRounds = New System.Windows.Forms.TextBox
        Me.lblNumberOfShockedRuns = New System.Windows.Forms.Label
        Me.gbFixedPositionEffectsPlayers = New System.Windows.Forms.GroupBox
        Me.cbFixedBoth = New System.Windows.Forms.CheckBox
        Me.cbFixedFlexibility = New System.Windows.Forms.CheckBox
        Me.cbFixedPosition = New System.Windows.Forms.CheckBox
        Me.lblProgressReport = New System.Windows.Forms.Label
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.gbEndogenousChanges = New System.Windows.Forms.GroupBox
        Me.cbSalience = New System.Windows.Forms.CheckBox
        Me.cbResource = New System.Windows.Forms.CheckBox
        Me.cbAnalyzeNetworking = New System.Windows.Forms.CheckBox
        Me.lblProjectDirectory = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtProjectID = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.gbRandomShocks = New System.Windows.Forms.GroupBox
        Me.txtPositionMagnitude = New System.Windows.Forms.TextBox
        Me.txtFlexibilityMagnitude = New System.Windows.Forms.TextBox
        Me.txtResourcesMagnitude = New System.Windows.Forms.TextBox
        Me.txtSalienceMagnitude = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtPosition = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtFlexibility = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtResources = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtSalience = New System.Windows.Forms.TextBox
        Me.txtNumberBargainingRounds = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtProjectName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PlayersData = New System.Windows.Forms.TabPage
        Me.PlayersDataGrid = New System.Windows.Forms.DataGridView
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnDown = New System.Windows.Forms.Button
        Me.btnUp = New System.Windows.Forms.Button
        Me.Results = New System.Windows.Forms.TabPage
        Me.btnFileFive = New System.Windows.Forms.Button
        Me.lblRandomShocksRuns = New System.Windows.Forms.Label
        Me.lblDebug = New System.Windows.Forms.Label
        Me.btnFileDebug = New System.Windows.Forms.Button
        Me.btnFileFour = New System.Windows.Forms.Button
        Me.btnFileThree = New System.Windows.Forms.Button
        Me.btnFileTwo = New System.Windows.Forms.Button
        Me.btnFileOne = New System.Windows.Forms.Button
        Me.lblResultsFileTwo = New System.Windows.Forms.Label
        Me.lblResultsFileThree = New System.Windows.Forms.Label
        Me.lblResultsFileFour = New System.Windows.Forms.Label
        Me.lblResultsFileOne = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.TabControlMain.SuspendLayout()
        Me.mnuGeneralInput.SuspendLayout()
        Me.gbOptimize.SuspendLayout()
        Me.gbOutputOptions.SuspendLayout()
        Me.gbFixedPositionEffectsPlayers.SuspendLayout()
        Me.gbEndogenousChanges.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gbRandomShocks.SuspendLayout()
        Me.PlayersData.SuspendLayout()
        CType(Me.PlayersDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Results.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuRun, Me.mnuTools, Me.mnuHelp, Me.mnuAdmin})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewProject, Me.mnuOpenProject, Me.mnuLicense, Me.mnuExit})
        Me.mnuFile.Text = "File"
        '
        'mnuNewProject
        '
        Me.mnuNewProject.Index = 0
        Me.mnuNewProject.Text = "New Project"
        '
        'mnuOpenProject
        '
        Me.mnuOpenProject.Index = 1
        Me.mnuOpenProject.Text = "Open Project"
        '
        'mnuLicense
        '
        Me.mnuLicense.Index = 2
        Me.mnuLicense.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRegister, Me.mnuLicenseBuy, Me.mnuLicenseLoad, Me.mnuGetFromServer, Me.mnuLicenseView, Me.mnuLicenseValidate, Me.mnuLicenseExport, Me.mnuLicenseChangePassword, Me.mnuLicenseChangeEmail, Me.mnuFileLogon})
        Me.mnuLicense.Text = "License"
        '
        'mnuRegister
        '
        Me.mnuRegister.Index = 0
        Me.mnuRegister.Text = "Register"
        '
        'mnuLicenseBuy
        '
        Me.mnuLicenseBuy.Index = 1
        Me.mnuLicenseBuy.Text = "Buy / Renew"
        '
        'mnuLicenseLoad
        '
        Me.mnuLicenseLoad.Index = 2
        Me.mnuLicenseLoad.Text = "Input by User"
        '
        'mnuGetFromServer
        '
        Me.mnuGetFromServer.Index = 3
        Me.mnuGetFromServer.Text = "Get from Server"
        '
        'mnuLicenseView
        '
        Me.mnuLicenseView.Index = 4
        Me.mnuLicenseView.Text = "View"
        '
        'mnuLicenseValidate
        '
        Me.mnuLicenseValidate.Index = 5
        Me.mnuLicenseValidate.Text = "Validate / Update"
        '
        'mnuLicenseExport
        '
        Me.mnuLicenseExport.Index = 6
        Me.mnuLicenseExport.Text = "Export"
        '
        'mnuLicenseChangePassword
        '
        Me.mnuLicenseChangePassword.Index = 7
        Me.mnuLicenseChangePassword.Text = "Change Password"
        '
        'mnuLicenseChangeEmail
        '
        Me.mnuLicenseChangeEmail.Index = 8
        Me.mnuLicenseChangeEmail.Text = "Change Email"
        '
        'mnuFileLogon
        '
        Me.mnuFileLogon.Index = 9
        Me.mnuFileLogon.Text = "Logon"
        Me.mnuFileLogon.Visible = False
        '
        'mnuExit
        '
        Me.mnuExit.Index = 3
        Me.mnuExit.Text = "Exit"
        '
        'mnuRun
        '
        Me.mnuRun.Enabled = False
        Me.mnuRun.Index = 1
        Me.mnuRun.Text = "Run"
        '
        'mnuTools
        '
        Me.mnuTools.Index = 2
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuToolsDownloadExcelTools, Me.mnuToolsDownloadSampleTestData, Me.mnuToolsFullShockedRunsReport, Me.mnuToolsCreateDebugOutput})
        Me.mnuTools.Text = "Tools"
        '
        'mnuToolsDownloadExcelTools
        '
        Me.mnuToolsDownloadExcelTools.Index = 0
        Me.mnuToolsDownloadExcelTools.Text = "Download Excel Tools"
        '
        'mnuToolsDownloadSampleTestData
        '
        Me.mnuToolsDownloadSampleTestData.Index = 1
        Me.mnuToolsDownloadSampleTestData.Text = "Download Sample Test Sets"
        '
        'mnuToolsFullShockedRunsReport
        '
        Me.mnuToolsFullShockedRunsReport.Index = 2
        Me.mnuToolsFullShockedRunsReport.Text = "Full Shocked Runs Report"
        Me.mnuToolsFullShockedRunsReport.Visible = False
        '
        'mnuToolsCreateDebugOutput
        '
        Me.mnuToolsCreateDebugOutput.Index = 3
        Me.mnuToolsCreateDebugOutput.Text = "Create Debug Output"
        Me.mnuToolsCreateDebugOutput.Visible = False
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 3
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpAboutPredictioneersGame, Me.mnuUserGuide, Me.mnuHelpFAQ, Me.mnuHelpEULA})
        Me.mnuHelp.Text = "Help"
        '
        'mnuHelpAboutPredictioneersGame
        '
        Me.mnuHelpAboutPredictioneersGame.Index = 0
        Me.mnuHelpAboutPredictioneersGame.Text = "About Predictioneer's Game"
        '
        'mnuUserGuide
        '
        Me.mnuUserGuide.Index = 1
        Me.mnuUserGuide.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUserGuideDownload, Me.mnuUserGuideViewOnWeb})
        Me.mnuUserGuide.Text = "User Guide"
        '
        'mnuUserGuideDownload
        '
        Me.mnuUserGuideDownload.Index = 0
        Me.mnuUserGuideDownload.Text = "Download"
        '
        'mnuUserGuideViewOnWeb
        '
        Me.mnuUserGuideViewOnWeb.Index = 1
        Me.mnuUserGuideViewOnWeb.Text = "View on Web"
        '
        'mnuHelpFAQ
        '
        Me.mnuHelpFAQ.Index = 2
        Me.mnuHelpFAQ.Text = "FAQ"
        '
        'mnuHelpEULA
        '
        Me.mnuHelpEULA.Index = 3
        Me.mnuHelpEULA.Text = "EULA - End User Agreement"
        '
        'mnuAdmin
        '
        Me.mnuAdmin.Index = 4
        Me.mnuAdmin.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAdminViewGroups, Me.mnuAdminViewUsers, Me.mnuAdminViewMachines, Me.mnuAdminViewInvoices, Me.mnuAdminReporting, Me.mnuAdminLicenseAnalyzer, Me.mnuAdminTester})
        Me.mnuAdmin.Text = "Admin"
        Me.mnuAdmin.Visible = False
        '
        'mnuAdminViewGroups
        '
        Me.mnuAdminViewGroups.Index = 0
        Me.mnuAdminViewGroups.Text = "View Groups"
        '
        'mnuAdminViewUsers
        '
        Me.mnuAdminViewUsers.Index = 1
        Me.mnuAdminViewUsers.Text = "View Users"
        '
        'mnuAdminViewMachines
        '
        Me.mnuAdminViewMachines.Index = 2
        Me.mnuAdminViewMachines.Text = "View Machines"
        '
        'mnuAdminViewInvoices
        '
        Me.mnuAdminViewInvoices.Index = 3
        Me.mnuAdminViewInvoices.Text = "View Invoices"
        '
        'mnuAdminReporting
        '
        Me.mnuAdminReporting.Index = 4
        Me.mnuAdminReporting.Text = "Reporting"
        '
        'mnuAdminLicenseAnalyzer
        '
        Me.mnuAdminLicenseAnalyzer.Index = 5
        Me.mnuAdminLicenseAnalyzer.Text = "License Analyzer"
        '
        'mnuAdminTester
        '
        Me.mnuAdminTester.Index = 6
        Me.mnuAdminTester.Text = "Tester"
        Me.mnuAdminTester.Visible = False
        '
        'TabControlMain
        '
        Me.TabControlMain.Controls.Add(Me.mnuGeneralInput)
        Me.TabControlMain.Controls.Add(Me.PlayersData)
        Me.TabControlMain.Controls.Add(Me.Results)
        Me.TabControlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlMain.Location = New System.Drawing.Point(0, 0)
        Me.TabControlMain.Name = "TabControlMain"
        Me.TabControlMain.SelectedIndex = 0
        Me.TabControlMain.Size = New System.Drawing.Size(896, 669)
        Me.TabControlMain.TabIndex = 0
        Me.TabControlMain.Visible = False
        '
        'mnuGeneralInput
        '
        Me.mnuGeneralInput.Controls.Add(Me.gbOptimize)
        Me.mnuGeneralInput.Controls.Add(Me.gbOutputOptions)
        Me.mnuGeneralInput.Controls.Add(Me.txtNumberShockedRounds)
        Me.mnuGeneralInput.Controls.Add(Me.lblNumberOfShockedRuns)
        Me.mnuGeneralInput.Controls.Add(Me.gbFixedPositionEffectsPlayers)
        Me.mnuGeneralInput.Controls.Add(Me.lblProgressReport)
        Me.mnuGeneralInput.Controls.Add(Me.ProgressBar)
        Me.mnuGeneralInput.Controls.Add(Me.gbEndogenousChanges)
        Me.mnuGeneralInput.Controls.Add(Me.cbAnalyzeNetworking)
        Me.mnuGeneralInput.Controls.Add(Me.lblProjectDirectory)
        Me.mnuGeneralInput.Controls.Add(Me.Label16)
        Me.mnuGeneralInput.Controls.Add(Me.txtProjectID)
        Me.mnuGeneralInput.Controls.Add(Me.Label15)
        Me.mnuGeneralInput.Controls.Add(Me.GroupBox2)
        Me.mnuGeneralInput.Controls.Add(Me.gbRandomShocks)
        Me.mnuGeneralInput.Controls.Add(Me.txtNumberBargainingRounds)
        Me.mnuGeneralInput.Controls.Add(Me.Label7)
        Me.mnuGeneralInput.Controls.Add(Me.txtProjectName)
        Me.mnuGeneralInput.Controls.Add(Me.Label1)
        Me.mnuGeneralInput.Location = New System.Drawing.Point(4, 22)
        Me.mnuGeneralInput.Name = "mnuGeneralInput"
        Me.mnuGeneralInput.Size = New System.Drawing.Size(888, 643)
        Me.mnuGeneralInput.TabIndex = 0
        Me.mnuGeneralInput.Text = "General Input"
        '
        'gbOptimize
        '
        Me.gbOptimize.Controls.Add(Me.Label6)
        Me.gbOptimize.Controls.Add(Me.txtStartingBargainingRound)
        Me.gbOptimize.Controls.Add(Me.cbOptimize)
        Me.gbOptimize.Location = New System.Drawing.Point(235, 92)
        Me.gbOptimize.Name = "gbOptimize"
        Me.gbOptimize.Size = New System.Drawing.Size(274, 42)
        Me.gbOptimize.TabIndex = 42
        Me.gbOptimize.TabStop = False
        Me.gbOptimize.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(80, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 13)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "Starting with Round #:"
        '
        'txtStartingBargainingRound
        '
        Me.txtStartingBargainingRound.Location = New System.Drawing.Point(200, 12)
        Me.txtStartingBargainingRound.Name = "txtStartingBargainingRound"
        Me.txtStartingBargainingRound.Size = New System.Drawing.Size(57, 20)
        Me.txtStartingBargainingRound.TabIndex = 41
        '
        'cbOptimize
        '
        Me.cbOptimize.AutoSize = True
        Me.cbOptimize.Location = New System.Drawing.Point(13, 15)
        Me.cbOptimize.Name = "cbOptimize"
        Me.cbOptimize.Size = New System.Drawing.Size(66, 17)
        Me.cbOptimize.TabIndex = 38
        Me.cbOptimize.Text = "Optimize"
        Me.cbOptimize.UseVisualStyleBackColor = True
        '
        'gbOutputOptions
        '
        Me.gbOutputOptions.Controls.Add(Me.cbCoalitionNetwork)
        Me.gbOutputOptions.Controls.Add(Me.cbBayesianUpdating)
        Me.gbOutputOptions.Location = New System.Drawing.Point(16, 408)
        Me.gbOutputOptions.Name = "gbOutputOptions"
        Me.gbOutputOptions.Size = New System.Drawing.Size(576, 48)
        Me.gbOutputOptions.TabIndex = 35
        Me.gbOutputOptions.TabStop = False
        Me.gbOutputOptions.Text = "Output Options"
        Me.gbOutputOptions.Visible = False
        '
        'cbCoalitionNetwork
        '
        Me.cbCoalitionNetwork.AutoSize = True
        Me.cbCoalitionNetwork.Checked = True
        Me.cbCoalitionNetwork.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbCoalitionNetwork.Location = New System.Drawing.Point(151, 20)
        Me.cbCoalitionNetwork.Name = "cbCoalitionNetwork"
        Me.cbCoalitionNetwork.Size = New System.Drawing.Size(109, 17)
        Me.cbCoalitionNetwork.TabIndex = 28
        Me.cbCoalitionNetwork.Text = "Coalition Network"
        Me.cbCoalitionNetwork.UseVisualStyleBackColor = True
        '
        'cbBayesianUpdating
        '
        Me.cbBayesianUpdating.AutoSize = True
        Me.cbBayesianUpdating.Location = New System.Drawing.Point(27, 20)
        Me.cbBayesianUpdating.Name = "cbBayesianUpdating"
        Me.cbBayesianUpdating.Size = New System.Drawing.Size(115, 17)
        Me.cbBayesianUpdating.TabIndex = 27
        Me.cbBayesianUpdating.Text = "Bayesian Updating"
        Me.cbBayesianUpdating.UseVisualStyleBackColor = True
        '
        'txtNumberShockedRounds
        '
        Me.txtNumberShockedRounds.Location = New System.Drawing.Point(168, 125)
        Me.txtNumberShockedRounds.Name = "txtNumberShockedRounds"
        Me.txtNumberShockedRounds.Size = New System.Drawing.Size(48, 20)
        Me.txtNumberShockedRounds.TabIndex = 4
        Me.txtNumberShockedRounds.Text = "0"
        '
        'lblNumberOfShockedRuns
        '
        Me.lblNumberOfShockedRuns.Location = New System.Drawing.Point(8, 125)
        Me.lblNumberOfShockedRuns.Name = "lblNumberOfShockedRuns"
        Me.lblNumberOfShockedRuns.Size = New System.Drawing.Size(152, 23)
        Me.lblNumberOfShockedRuns.TabIndex = 33
        Me.lblNumberOfShockedRuns.Text = "# of Shocked Runs:"
        Me.lblNumberOfShockedRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbFixedPositionEffectsPlayers
        '
        Me.gbFixedPositionEffectsPlayers.Controls.Add(Me.cbFixedBoth)
        Me.gbFixedPositionEffectsPlayers.Controls.Add(Me.cbFixedFlexibility)
        Me.gbFixedPositionEffectsPlayers.Controls.Add(Me.cbFixedPosition)
        Me.gbFixedPositionEffectsPlayers.Location = New System.Drawing.Point(328, 297)
        Me.gbFixedPositionEffectsPlayers.Name = "gbFixedPositionEffectsPlayers"
        Me.gbFixedPositionEffectsPlayers.Size = New System.Drawing.Size(264, 105)
        Me.gbFixedPositionEffectsPlayers.TabIndex = 32
        Me.gbFixedPositionEffectsPlayers.TabStop = False
        Me.gbFixedPositionEffectsPlayers.Text = "Fixed Position Effects Players Data"
        Me.gbFixedPositionEffectsPlayers.Visible = False
        '
        'cbFixedBoth
        '
        Me.cbFixedBoth.AutoSize = True
        Me.cbFixedBoth.Checked = True
        Me.cbFixedBoth.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFixedBoth.Location = New System.Drawing.Point(24, 71)
        Me.cbFixedBoth.Name = "cbFixedBoth"
        Me.cbFixedBoth.Size = New System.Drawing.Size(48, 17)
        Me.cbFixedBoth.TabIndex = 26
        Me.cbFixedBoth.Text = "Both"
        Me.cbFixedBoth.UseVisualStyleBackColor = True
        '
        'cbFixedFlexibility
        '
        Me.cbFixedFlexibility.AutoSize = True
        Me.cbFixedFlexibility.Location = New System.Drawing.Point(24, 47)
        Me.cbFixedFlexibility.Name = "cbFixedFlexibility"
        Me.cbFixedFlexibility.Size = New System.Drawing.Size(67, 17)
        Me.cbFixedFlexibility.TabIndex = 25
        Me.cbFixedFlexibility.Text = "Flexibility"
        Me.cbFixedFlexibility.UseVisualStyleBackColor = True
        '
        'cbFixedPosition
        '
        Me.cbFixedPosition.AutoSize = True
        Me.cbFixedPosition.Location = New System.Drawing.Point(24, 23)
        Me.cbFixedPosition.Name = "cbFixedPosition"
        Me.cbFixedPosition.Size = New System.Drawing.Size(63, 17)
        Me.cbFixedPosition.TabIndex = 24
        Me.cbFixedPosition.Text = "Position"
        Me.cbFixedPosition.UseVisualStyleBackColor = True
        '
        'lblProgressReport
        '
        Me.lblProgressReport.Location = New System.Drawing.Point(13, 463)
        Me.lblProgressReport.Name = "lblProgressReport"
        Me.lblProgressReport.Size = New System.Drawing.Size(280, 23)
        Me.lblProgressReport.TabIndex = 31
        Me.lblProgressReport.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(16, 489)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(581, 23)
        Me.ProgressBar.TabIndex = 30
        Me.ProgressBar.Visible = False
        '
        'gbEndogenousChanges
        '
        Me.gbEndogenousChanges.Controls.Add(Me.cbSalience)
        Me.gbEndogenousChanges.Controls.Add(Me.cbResource)
        Me.gbEndogenousChanges.Location = New System.Drawing.Point(328, 171)
        Me.gbEndogenousChanges.Name = "gbEndogenousChanges"
        Me.gbEndogenousChanges.Size = New System.Drawing.Size(264, 90)
        Me.gbEndogenousChanges.TabIndex = 29
        Me.gbEndogenousChanges.TabStop = False
        Me.gbEndogenousChanges.Text = "Endogenous Changes"
        Me.gbEndogenousChanges.Visible = False
        '
        'cbSalience
        '
        Me.cbSalience.Checked = True
        Me.cbSalience.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbSalience.Location = New System.Drawing.Point(24, 53)
        Me.cbSalience.Name = "cbSalience"
        Me.cbSalience.Size = New System.Drawing.Size(104, 24)
        Me.cbSalience.TabIndex = 22
        Me.cbSalience.Text = "Salience"
        '
        'cbResource
        '
        Me.cbResource.Checked = True
        Me.cbResource.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbResource.Location = New System.Drawing.Point(24, 24)
        Me.cbResource.Name = "cbResource"
        Me.cbResource.Size = New System.Drawing.Size(104, 24)
        Me.cbResource.TabIndex = 21
        Me.cbResource.Text = "Influence"
        '
        'cbAnalyzeNetworking
        '
        Me.cbAnalyzeNetworking.Checked = True
        Me.cbAnalyzeNetworking.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAnalyzeNetworking.Location = New System.Drawing.Point(328, 267)
        Me.cbAnalyzeNetworking.Name = "cbAnalyzeNetworking"
        Me.cbAnalyzeNetworking.Size = New System.Drawing.Size(176, 24)
        Me.cbAnalyzeNetworking.TabIndex = 23
        Me.cbAnalyzeNetworking.Text = "Analyze Networking"
        Me.cbAnalyzeNetworking.Visible = False
        '
        'lblProjectDirectory
        '
        Me.lblProjectDirectory.Location = New System.Drawing.Point(176, 16)
        Me.lblProjectDirectory.Name = "lblProjectDirectory"
        Me.lblProjectDirectory.Size = New System.Drawing.Size(504, 23)
        Me.lblProjectDirectory.TabIndex = 26
        Me.lblProjectDirectory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(152, 23)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Project Directory:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProjectID
        '
        Me.txtProjectID.Location = New System.Drawing.Point(168, 41)
        Me.txtProjectID.Name = "txtProjectID"
        Me.txtProjectID.Size = New System.Drawing.Size(189, 20)
        Me.txtProjectID.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 41)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(152, 23)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "Project ID:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Location = New System.Drawing.Point(352, 512)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(256, 216)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Strategic Optimizer"
        Me.GroupBox2.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(8, 176)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Edit"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(24, 32)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(232, 96)
        Me.Label14.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(152, 64)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(224, 40)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Here is list of currently selected clients whose interests will be optimized:"
        '
        'gbRandomShocks
        '
        Me.gbRandomShocks.Controls.Add(Me.txtPositionMagnitude)
        Me.gbRandomShocks.Controls.Add(Me.txtFlexibilityMagnitude)
        Me.gbRandomShocks.Controls.Add(Me.txtResourcesMagnitude)
        Me.gbRandomShocks.Controls.Add(Me.txtSalienceMagnitude)
        Me.gbRandomShocks.Controls.Add(Me.Label4)
        Me.gbRandomShocks.Controls.Add(Me.Label2)
        Me.gbRandomShocks.Controls.Add(Me.Label12)
        Me.gbRandomShocks.Controls.Add(Me.txtPosition)
        Me.gbRandomShocks.Controls.Add(Me.Label11)
        Me.gbRandomShocks.Controls.Add(Me.txtFlexibility)
        Me.gbRandomShocks.Controls.Add(Me.Label10)
        Me.gbRandomShocks.Controls.Add(Me.txtResources)
        Me.gbRandomShocks.Controls.Add(Me.Label8)
        Me.gbRandomShocks.Controls.Add(Me.Label9)
        Me.gbRandomShocks.Controls.Add(Me.txtSalience)
        Me.gbRandomShocks.Location = New System.Drawing.Point(18, 171)
        Me.gbRandomShocks.Name = "gbRandomShocks"
        Me.gbRandomShocks.Size = New System.Drawing.Size(296, 229)
        Me.gbRandomShocks.TabIndex = 12
        Me.gbRandomShocks.TabStop = False
        Me.gbRandomShocks.Text = "Random Shocks to Stakeholders Properties "
        Me.gbRandomShocks.Visible = False
        '
        'txtPositionMagnitude
        '
        Me.txtPositionMagnitude.Location = New System.Drawing.Point(142, 124)
        Me.txtPositionMagnitude.Name = "txtPositionMagnitude"
        Me.txtPositionMagnitude.Size = New System.Drawing.Size(40, 20)
        Me.txtPositionMagnitude.TabIndex = 8
        Me.txtPositionMagnitude.Text = "0"
        '
        'txtFlexibilityMagnitude
        '
        Me.txtFlexibilityMagnitude.Location = New System.Drawing.Point(142, 189)
        Me.txtFlexibilityMagnitude.Name = "txtFlexibilityMagnitude"
        Me.txtFlexibilityMagnitude.Size = New System.Drawing.Size(40, 20)
        Me.txtFlexibilityMagnitude.TabIndex = 12
        Me.txtFlexibilityMagnitude.Text = "0"
        '
        'txtResourcesMagnitude
        '
        Me.txtResourcesMagnitude.Location = New System.Drawing.Point(142, 92)
        Me.txtResourcesMagnitude.Name = "txtResourcesMagnitude"
        Me.txtResourcesMagnitude.Size = New System.Drawing.Size(40, 20)
        Me.txtResourcesMagnitude.TabIndex = 6
        Me.txtResourcesMagnitude.Text = "0"
        '
        'txtSalienceMagnitude
        '
        Me.txtSalienceMagnitude.Location = New System.Drawing.Point(142, 155)
        Me.txtSalienceMagnitude.Name = "txtSalienceMagnitude"
        Me.txtSalienceMagnitude.Size = New System.Drawing.Size(40, 20)
        Me.txtSalienceMagnitude.TabIndex = 10
        Me.txtSalienceMagnitude.Text = "0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(139, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Deviation"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(85, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Shock"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(16, 122)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 23)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "Position:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPosition
        '
        Me.txtPosition.Location = New System.Drawing.Point(88, 123)
        Me.txtPosition.Name = "txtPosition"
        Me.txtPosition.Size = New System.Drawing.Size(40, 20)
        Me.txtPosition.TabIndex = 7
        Me.txtPosition.Text = "0"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 189)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 23)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Flexibility:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFlexibility
        '
        Me.txtFlexibility.Location = New System.Drawing.Point(88, 189)
        Me.txtFlexibility.Name = "txtFlexibility"
        Me.txtFlexibility.Size = New System.Drawing.Size(40, 20)
        Me.txtFlexibility.TabIndex = 11
        Me.txtFlexibility.Text = "0"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(16, 91)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 23)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Influence:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtResources
        '
        Me.txtResources.Location = New System.Drawing.Point(88, 93)
        Me.txtResources.Name = "txtResources"
        Me.txtResources.Size = New System.Drawing.Size(40, 20)
        Me.txtResources.TabIndex = 5
        Me.txtResources.Text = "0"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(11, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(277, 32)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Enter shock and deviation probability as % ( 0 < p < 100). Zero indicates no shock" & _
            "s generated."
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(16, 155)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 23)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Salience:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSalience
        '
        Me.txtSalience.Location = New System.Drawing.Point(88, 155)
        Me.txtSalience.Name = "txtSalience"
        Me.txtSalience.Size = New System.Drawing.Size(40, 20)
        Me.txtSalience.TabIndex = 9
        Me.txtSalience.Text = "0"
        '
        'txtNumberBargainingRounds
        '
        Me.txtNumberBargainingRounds.Location = New System.Drawing.Point(168, 101)
        Me.txtNumberBargainingRounds.Name = "txtNumberBargainingRounds"
        Me.txtNumberBargainingRounds.Size = New System.Drawing.Size(48, 20)
        Me.txtNumberBargainingRounds.TabIndex = 3
        Me.txtNumberBargainingRounds.Text = "1"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 101)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(152, 23)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "# of Bargaining Rounds:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProjectName
        '
        Me.txtProjectName.Location = New System.Drawing.Point(168, 68)
        Me.txtProjectName.Name = "txtProjectName"
        Me.txtProjectName.Size = New System.Drawing.Size(432, 20)
        Me.txtProjectName.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Project Description:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PlayersData
        '
        Me.PlayersData.Controls.Add(Me.PlayersDataGrid)
        Me.PlayersData.Controls.Add(Me.btnDelete)
        Me.PlayersData.Controls.Add(Me.btnDown)
        Me.PlayersData.Controls.Add(Me.btnUp)
        Me.PlayersData.Location = New System.Drawing.Point(4, 22)
        Me.PlayersData.Name = "PlayersData"
        Me.PlayersData.Size = New System.Drawing.Size(888, 643)
        Me.PlayersData.TabIndex = 2
        Me.PlayersData.Text = "Player's Data"
        '
        'PlayersDataGrid
        '
        Me.PlayersDataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.PlayersDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PlayersDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlayersDataGrid.Location = New System.Drawing.Point(0, 0)
        Me.PlayersDataGrid.Name = "PlayersDataGrid"
        Me.PlayersDataGrid.Size = New System.Drawing.Size(888, 643)
        Me.PlayersDataGrid.TabIndex = 35
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(208, 511)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 34
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.Visible = False
        '
        'btnDown
        '
        Me.btnDown.Enabled = False
        Me.btnDown.Location = New System.Drawing.Point(120, 511)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(75, 23)
        Me.btnDown.TabIndex = 33
        Me.btnDown.Text = "Down"
        Me.btnDown.Visible = False
        '
        'btnUp
        '
        Me.btnUp.Enabled = False
        Me.btnUp.Location = New System.Drawing.Point(24, 511)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(75, 23)
        Me.btnUp.TabIndex = 32
        Me.btnUp.Text = "Up"
        Me.btnUp.Visible = False
        '
        'Results
        '
        Me.Results.Controls.Add(Me.btnFileFive)
        Me.Results.Controls.Add(Me.lblRandomShocksRuns)
        Me.Results.Controls.Add(Me.lblDebug)
        Me.Results.Controls.Add(Me.btnFileDebug)
        Me.Results.Controls.Add(Me.btnFileFour)
        Me.Results.Controls.Add(Me.btnFileThree)
        Me.Results.Controls.Add(Me.btnFileTwo)
        Me.Results.Controls.Add(Me.btnFileOne)
        Me.Results.Controls.Add(Me.lblResultsFileTwo)
        Me.Results.Controls.Add(Me.lblResultsFileThree)
        Me.Results.Controls.Add(Me.lblResultsFileFour)
        Me.Results.Controls.Add(Me.lblResultsFileOne)
        Me.Results.Controls.Add(Me.Label3)
        Me.Results.Location = New System.Drawing.Point(4, 22)
        Me.Results.Name = "Results"
        Me.Results.Size = New System.Drawing.Size(888, 643)
        Me.Results.TabIndex = 1
        Me.Results.Text = "Results"
        '
        'btnFileFive
        '
        Me.btnFileFive.Location = New System.Drawing.Point(160, 174)
        Me.btnFileFive.Name = "btnFileFive"
        Me.btnFileFive.Size = New System.Drawing.Size(502, 23)
        Me.btnFileFive.TabIndex = 12
        Me.btnFileFive.Visible = False
        '
        'lblRandomShocksRuns
        '
        Me.lblRandomShocksRuns.Location = New System.Drawing.Point(16, 174)
        Me.lblRandomShocksRuns.Name = "lblRandomShocksRuns"
        Me.lblRandomShocksRuns.Size = New System.Drawing.Size(136, 23)
        Me.lblRandomShocksRuns.TabIndex = 11
        Me.lblRandomShocksRuns.Text = "Random Shocks Runs:"
        Me.lblRandomShocksRuns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRandomShocksRuns.Visible = False
        '
        'lblDebug
        '
        Me.lblDebug.Location = New System.Drawing.Point(16, 204)
        Me.lblDebug.Name = "lblDebug"
        Me.lblDebug.Size = New System.Drawing.Size(136, 23)
        Me.lblDebug.TabIndex = 10
        Me.lblDebug.Text = "Debug:"
        Me.lblDebug.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDebug.Visible = False
        '
        'btnFileDebug
        '
        Me.btnFileDebug.Location = New System.Drawing.Point(160, 204)
        Me.btnFileDebug.Name = "btnFileDebug"
        Me.btnFileDebug.Size = New System.Drawing.Size(502, 23)
        Me.btnFileDebug.TabIndex = 9
        Me.btnFileDebug.Visible = False
        '
        'btnFileFour
        '
        Me.btnFileFour.Location = New System.Drawing.Point(160, 144)
        Me.btnFileFour.Name = "btnFileFour"
        Me.btnFileFour.Size = New System.Drawing.Size(502, 23)
        Me.btnFileFour.TabIndex = 8
        '
        'btnFileThree
        '
        Me.btnFileThree.Location = New System.Drawing.Point(160, 112)
        Me.btnFileThree.Name = "btnFileThree"
        Me.btnFileThree.Size = New System.Drawing.Size(502, 23)
        Me.btnFileThree.TabIndex = 7
        '
        'btnFileTwo
        '
        Me.btnFileTwo.Location = New System.Drawing.Point(160, 80)
        Me.btnFileTwo.Name = "btnFileTwo"
        Me.btnFileTwo.Size = New System.Drawing.Size(502, 23)
        Me.btnFileTwo.TabIndex = 6
        '
        'btnFileOne
        '
        Me.btnFileOne.Location = New System.Drawing.Point(160, 48)
        Me.btnFileOne.Name = "btnFileOne"
        Me.btnFileOne.Size = New System.Drawing.Size(502, 23)
        Me.btnFileOne.TabIndex = 5
        '
        'lblResultsFileTwo
        '
        Me.lblResultsFileTwo.Location = New System.Drawing.Point(16, 80)
        Me.lblResultsFileTwo.Name = "lblResultsFileTwo"
        Me.lblResultsFileTwo.Size = New System.Drawing.Size(136, 23)
        Me.lblResultsFileTwo.TabIndex = 4
        Me.lblResultsFileTwo.Text = "Equilibrium and Cost:"
        Me.lblResultsFileTwo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblResultsFileThree
        '
        Me.lblResultsFileThree.Location = New System.Drawing.Point(16, 112)
        Me.lblResultsFileThree.Name = "lblResultsFileThree"
        Me.lblResultsFileThree.Size = New System.Drawing.Size(136, 23)
        Me.lblResultsFileThree.TabIndex = 3
        Me.lblResultsFileThree.Text = "Beliefs of Players:"
        Me.lblResultsFileThree.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblResultsFileFour
        '
        Me.lblResultsFileFour.Location = New System.Drawing.Point(16, 144)
        Me.lblResultsFileFour.Name = "lblResultsFileFour"
        Me.lblResultsFileFour.Size = New System.Drawing.Size(136, 23)
        Me.lblResultsFileFour.TabIndex = 2
        Me.lblResultsFileFour.Text = "Networks:"
        Me.lblResultsFileFour.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblResultsFileOne
        '
        Me.lblResultsFileOne.Location = New System.Drawing.Point(16, 48)
        Me.lblResultsFileOne.Name = "lblResultsFileOne"
        Me.lblResultsFileOne.Size = New System.Drawing.Size(136, 23)
        Me.lblResultsFileOne.TabIndex = 1
        Me.lblResultsFileOne.Text = "Round by Round Data:"
        Me.lblResultsFileOne.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(504, 23)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Select a file you want to view:"
        '
        'LanveRel
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(896, 669)
        Me.Controls.Add(Me.TabControlMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "LanveRel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Predictioneer's Game"
        Me.TabControlMain.ResumeLayout(False)
        Me.mnuGeneralInput.ResumeLayout(False)
        Me.mnuGeneralInput.PerformLayout()
        Me.gbOptimize.ResumeLayout(False)
        Me.gbOptimize.PerformLayout()
        Me.gbOutputOptions.ResumeLayout(False)
        Me.gbOutputOptions.PerformLayout()
        Me.gbFixedPositionEffectsPlayers.ResumeLayout(False)
        Me.gbFixedPositionEffectsPlayers.PerformLayout()
        Me.gbEndogenousChanges.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.gbRandomShocks.ResumeLayout(False)
        Me.gbRandomShocks.PerformLayout()
        Me.PlayersData.ResumeLayout(False)
        CType(Me.PlayersDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Results.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
