' Holds one project's settings and player table in shared fields, and moves them between those
' fields, dialog boxes and text files. The instance from getInstance carries only the dirty flag
' and the list separator; every other field is Shared, so all readers and writers work on the same
' state. OpenProject and ReadProjectFile handle a versioned settings-plus-players format, which
' WriteProjectFile writes in the same line order. OpenRProject, ReadRProjectFile and SaveProject
' with WriteRProjectFile handle a players-only table whose settings are reset to defaults on load.
' CreateFileNames derives every file path from directory and ID, so both must be set before it
' runs.
Imports System.Globalization
Public Class ProjectData
    'properties
    Public Shared version As String = "3.2.1" 'current version
    ''' <summary>
    ''' WriteProjectFile copies this into version before writing, so a saved file records this value
    ''' whatever version was read.
    ''' </summary>
    Public Shared lastVersion As String = "3.2.1"

    Public Shared ID As String = "Unknown"
    Public Shared directory As String = Nothing
    Public Shared name As String = "Unknown"
    Public Shared projectDataFile As String = Nothing

    Public Shared maxBargainingRounds As Integer = 10
    Public Shared optimizationStartBargainingRound As Integer = 0
    Public Shared maxBargainingRoundsAbs As Integer = 10000

    Public Shared maxShockedRounds As Integer = 10
    Public Shared maxShockedRoundsAbs As Integer = 10000

    ''' <summary>
    ''' Indices into the four-element shock arrays below; probabilityShocksNames lists its labels in
    ''' the same index order, so index 2 maps to "Salience".
    ''' </summary>
    Public Shared ReadOnly INFLUENCE As Integer = 0
    Public Shared ReadOnly POSITION As Integer = 1
    Public Shared ReadOnly SALIENCE As Integer = 2
    Public Shared ReadOnly FLEXIBILITY As Integer = 3

    ''' <summary>
    ''' Upper bound 3 gives four elements, one per index constant. The file readers and writers fill
    ''' them in the order salience, influence, flexibility, position, not in index order.
    ''' </summary>
    Public Shared probabilityShocks(3) As Double
    Public Shared probabilityShocksMagnitude(3) As Double
    Public Shared probabilityShocksNames As String() = {"Influence", "Position", "Salience", "Flexibility"}

    Public Shared maxStrategicOptimizers As Integer = 0
    Public Shared strategicOptimizers As String() = Nothing
    'corresponds to "IsThereACoalitionNetwork"

    Public Shared Networker As Boolean = True 'corresponds to "FlowNetwork"   IsThereACoalitionNetwork = ToggleNetworker.BooleanValue
    Public Shared ToggleInfluence As Boolean = True 'corresponds to "UseFlowBasedInfluence"  ToggleInfluence.BooleanValue
    Public Shared ToggleSalience As Boolean = True 'corresponds to "UseContextualSalience" ToggleSalience.BooleanValue
    Public Shared BayesianUpdatingOutput As Boolean = False
    Public Shared CoalitionNetworkOutput As Boolean = False
    Public Shared fixedPositionOption As Integer = Model.FixType.FIXTYPE_BOTH

    Public Shared outputFileOne As String = Nothing
    Public Shared outputFileTwo As String = Nothing
    Public Shared outputFileThree As String = Nothing
    Public Shared outputFileFour As String = Nothing
    Public Shared outputFileFive As String = Nothing
    Public Shared outputFileDebug As String = Nothing
    Public Shared toggleDebug As Boolean = True

    Public Shared moreThan255Rounds As Boolean = False
    Public Shared fullShockRunReport As Boolean = False

    Public Shared testRepeatableRandomNumbers As Boolean = False
    ''' <summary>
    ''' Its length, 10, is the column count ReadProjectFile demands of each player row when the file
    ''' version starts with "3"; the order matches the token positions both readers use.
    ''' </summary>
    Public Shared ReadOnly columnNames As String() = {"Group", "Name", "Influence", "Position", "Salience", "Flexibility", "Veto", "FixedPosition", "RandomShocks", "Optimize"}

    ''' <summary>
    ''' Each successful player read replaces this array as a whole; Nothing means no players, which
    ''' WriteProjectFile records as a count of 0 and WriteRProjectFile as a header with no rows.
    ''' </summary>
    Public Shared originalPlayerData As Player() = Nothing

    ''' <summary>
    ''' Cleared by every successful read or write; it starts True, so a new instance counts as
    ''' unsaved.
    ''' </summary>
    Public dirty As Boolean = True
    ''' <summary>
    ''' Taken from the current culture, for example "," or ";", so unless it is set, a file must be
    ''' read under a culture whose separator matches the one it was written with.
    ''' </summary>
    Public Property listSeparator As String = CultureInfo.CurrentCulture.TextInfo.ListSeparator

    'methods
    Private Shared self As ProjectData = Nothing
    Private Sub New() 'private constuctor prevents use of "new"
        'nothing here but the constructor
    End Sub
    ''' <summary>
    ''' Creates the instance on the first call and returns that same instance afterwards;
    ''' OpenProject and OpenRProject call it before reading.
    ''' </summary>
    Public Shared Function getInstance() As ProjectData
        If IsNothing(self) Then 'only if an instance has not been created
            self = New ProjectData 'create an instance
        End If
        Return self 'return the saved instance
    End Function
    ''' <summary>
    ''' Resets most shared settings to their defaults and returns the saved instance, which is still
    ''' Nothing if getInstance was never called; directory, version and fixedPositionOption keep
    ''' their current values.
    ''' </summary>
    Public Shared Function clearInstance() As ProjectData
        ID = "Unknown"
        name = "Unknown"
        projectDataFile = Nothing
        maxBargainingRounds = 10
        optimizationStartBargainingRound = 1
        maxShockedRounds = 10
        Array.Clear(probabilityShocks, 0, probabilityShocks.Length)
        Array.Clear(probabilityShocksMagnitude, 0, probabilityShocksMagnitude.Length)
        maxStrategicOptimizers = 0
        strategicOptimizers = Nothing
        Networker = True 'corresponds to "FlowNetwork"   IsThereACoalitionNetwork = ToggleNetworker.BooleanValue
        ToggleInfluence = True 'corresponds to "UseFlowBasedInfluence"  ToggleInfluence.BooleanValue
        ToggleSalience = True 'corresponds to "UseContextualSalience" ToggleSalience.BooleanValue
        BayesianUpdatingOutput = False
        CoalitionNetworkOutput = False
        outputFileOne = Nothing
        outputFileTwo = Nothing
        outputFileThree = Nothing
        outputFileFour = Nothing
        outputFileFive = Nothing
        outputFileDebug = Nothing
        originalPlayerData = Nothing
        Return self
    End Function
    ''' <summary>
    ''' Returns False if the dialog is cancelled, leaving all state unchanged; an empty selection
    ''' keeps the previous directory but still rebuilds the file names from it.
    ''' </summary>
    Public Function NewProject() As Boolean
        ' directory is the only file specified here
        Dim myDirectory As New FolderBrowserDialog
        myDirectory.ShowNewFolderButton = True
        myDirectory.SelectedPath = "C:\"
        myDirectory.Description = "Select directory where project files will be stored"
        If myDirectory.ShowDialog() <> DialogResult.OK Then Return False
        If myDirectory.SelectedPath.Length > 0 Then
            directory = myDirectory.SelectedPath
        End If
        CreateFileNames(".txt")
        Return True
    End Function
    ''' <summary>
    ''' Builds every project path as directory, a backslash, the trimmed ID, then a suffix. For
    ''' example, directory "C:\p" and ID " proj\" give ID "proj", "C:\p\proj.txt" for ext ".txt" and
    ''' "C:\p\proj_output_1.csv". A Nothing directory concatenates as empty, giving "\proj.txt".
    ''' </summary>
    Public Function CreateFileNames(ByVal ext As String) As Boolean
        Dim dirn As String = directory & "\"
        ID = ID.Trim().Trim("\"c)
        projectDataFile = dirn & ID & ext
        outputFileOne = dirn & ID & "_output_1.csv"
        outputFileTwo = dirn & ID & "_output_2.csv"
        outputFileThree = dirn & ID & "_output_3.csv"
        outputFileFour = dirn & ID & "_output_4.csv"
        outputFileFive = dirn & ID & "_output_5.csv"
        outputFileDebug = dirn & ID & "_output_Debug.csv"
        Return True
    End Function
    ''' <summary>
    ''' Reads the versioned format in a fixed line order that must match WriteProjectFile: version,
    ''' ID, directory, name, bargaining rounds, shocked rounds, four probabilities, four magnitudes,
    ''' three flags, the player count, then one separator-delimited line per player. It returns
    ''' False with a message only when the file is missing; a malformed number or a short player row
    ''' throws.
    ''' </summary>
    Public Function ReadProjectFile(ByVal fileName As String) As Boolean
        If Not System.IO.File.Exists(fileName) Then
            MsgBox(String.Format("{0} file does not exist.", fileName), MsgBoxStyle.OkOnly, "Input File Error")
            Return False
        End If
        Dim infile As System.IO.StreamReader
        infile = System.IO.File.OpenText(fileName)
        version = infile.ReadLine
        ID = infile.ReadLine
        directory = infile.ReadLine
        name = infile.ReadLine
        maxBargainingRounds = Integer.Parse(infile.ReadLine)
        maxShockedRounds = 0
        ' In Version <> 1.0 we added Shock Rounds and moved others by one.
        If version <> "1.0" Then
            maxShockedRounds = Integer.Parse(infile.ReadLine)
        End If
        ' Each text line is converted to Double on assignment using the current culture, so a file
        ' written with a different decimal separator reads different numbers or throws.
        probabilityShocks(SALIENCE) = infile.ReadLine
        probabilityShocks(INFLUENCE) = infile.ReadLine
        probabilityShocks(FLEXIBILITY) = infile.ReadLine
        probabilityShocks(POSITION) = infile.ReadLine
        If version <> "1.0" Then
            probabilityShocksMagnitude(SALIENCE) = infile.ReadLine
            probabilityShocksMagnitude(INFLUENCE) = infile.ReadLine
            probabilityShocksMagnitude(FLEXIBILITY) = infile.ReadLine
            probabilityShocksMagnitude(POSITION) = infile.ReadLine
        End If
        ' The three flag lines must be consumed here so that the next read lands on the player
        ' count.
        Networker = Boolean.Parse(infile.ReadLine)
        ToggleInfluence = Boolean.Parse(infile.ReadLine)
        ToggleSalience = Boolean.Parse(infile.ReadLine)
        ' set default modes
        Networker = True
        ToggleInfluence = True
        ToggleSalience = True
        BayesianUpdatingOutput = False
        CoalitionNetworkOutput = False
        fixedPositionOption = Model.FixType.FIXTYPE_BOTH
        optimizationStartBargainingRound = 0
        ' End of setting default modes

        ' Start Players Records
        Dim Players As Integer = CInt(infile.ReadLine)


        ' Versions starting with "3" need all 10 columns; the others need 8, with shocks and
        ' optimize defaulting to 0. For example, a "3.2.1" file with a 9-token row throws, while a
        ' "2.0" file accepts that row and takes shocks from token 8.
        Dim playerDataColCount As Integer = 8 ' default if none specified
        If version.StartsWith("3") Then
            playerDataColCount = ProjectData.columnNames.Length
        End If
        ' A count of 0 leaves originalPlayerData as it was rather than emptying it.
        If Players > 0 Then
            originalPlayerData = Array.CreateInstance(GetType(Player), Players)
            For i As Integer = 0 To Players - 1
                Dim line As String = infile.ReadLine
                Dim tokens() As String = line.Split(listSeparator)
                Dim length As Integer = tokens.GetLength(0)
                If length < playerDataColCount Then
                    Throw New Exception("Improper number of players data columns")
                End If
                Dim player As New Player
                player.group = tokens(0)
                player.name = tokens(1)
                player.influence = tokens(2)
                player.position = tokens(3)
                player.salience = tokens(4)
                player.flexibility = tokens(5)
                player.veto = tokens(6)
                player.fixedPosition = tokens(7)
                If length >= 9 Then
                    player.randomShocks = tokens(8)
                Else
                    player.randomShocks = 0D 'default
                End If
                ' Only a row of exactly ten tokens sets optimize, from its last token; any other
                ' length leaves it at 0.
                If length = 10 Then
                    player.optimize = tokens(length - 1)
                Else
                    player.optimize = 0D 'default
                End If
                originalPlayerData.SetValue(player, i)
            Next
        End If
        dirty = False
        infile.Close()
        Return True
    End Function
    ''' <summary>
    ''' Writes the players-only table: a tab-separated header line, then one row per player joined
    ''' by listSeparator. ReadRProjectFile skips the header and turns tabs into the separator, so
    ''' both separators read back as one layout.
    ''' </summary>
    Public Function WriteRProjectFile(ByVal fileName As String) As Boolean
        Dim outfile As System.IO.StreamWriter
        outfile = System.IO.File.CreateText(fileName)
        outfile.WriteLine("Group" & vbTab & "Name" & vbTab & "Influence" & vbTab & "Position" & vbTab & "Salience" & vbTab & "Flexibility" & vbTab & "Veto" & vbTab & "FixedPosition" & vbTab & "RandomShocks" & vbTab & "Optimize") 'ensure that there is a header line every time

        ' Start Players Records
        If Not IsNothing(originalPlayerData) Then
            For i As Integer = 0 To originalPlayerData.GetLength(0) - 1
                Dim player As Player = DirectCast(originalPlayerData.GetValue(i), Player)
                Dim line As String = ""
                ' "R" writes each value so that it reads back unchanged.
                line = player.group.ToString & listSeparator & player.name.ToString & listSeparator & player.influence.ToString("R") & listSeparator & player.position.ToString("R") & listSeparator
                line += player.salience.ToString("R") & listSeparator & player.flexibility.ToString("R") & listSeparator & player.veto.ToString("R") & listSeparator
                line += player.fixedPosition.ToString("R") & listSeparator & player.randomShocks.ToString("R") & listSeparator & player.optimize.ToString("R")
                outfile.WriteLine(line)
            Next
        End If
        outfile.Close()
        dirty = False
        Return True
    End Function
    ''' <summary>
    ''' Writes the versioned format in exactly the line order ReadProjectFile consumes, always
    ''' including the shocked-rounds and magnitude lines, after stamping version with lastVersion.
    ''' </summary>
    Public Function WriteProjectFile(ByVal fileName As String) As Boolean
        Dim outfile As System.IO.StreamWriter
        outfile = System.IO.File.CreateText(fileName)
        version = lastVersion
        outfile.WriteLine(version)
        outfile.WriteLine(ID)
        outfile.WriteLine(directory)
        outfile.WriteLine(name)
        outfile.WriteLine(maxBargainingRounds)
        outfile.WriteLine(maxShockedRounds)
        outfile.WriteLine(probabilityShocks(SALIENCE))
        outfile.WriteLine(probabilityShocks(INFLUENCE))
        outfile.WriteLine(probabilityShocks(FLEXIBILITY))
        outfile.WriteLine(probabilityShocks(POSITION))
        outfile.WriteLine(probabilityShocksMagnitude(SALIENCE))
        outfile.WriteLine(probabilityShocksMagnitude(INFLUENCE))
        outfile.WriteLine(probabilityShocksMagnitude(FLEXIBILITY))
        outfile.WriteLine(probabilityShocksMagnitude(POSITION))
        outfile.WriteLine(Networker.ToString)
        outfile.WriteLine(ToggleInfluence.ToString)
        outfile.WriteLine(ToggleSalience.ToString)
        ' Start Players Records
        If IsNothing(originalPlayerData) Then
            outfile.WriteLine("0")
        Else
            Dim Players As Integer = originalPlayerData.GetLength(0)
            outfile.WriteLine(Players.ToString)
            For i As Integer = 0 To Players - 1
                Dim player As Player = DirectCast(originalPlayerData.GetValue(i), Player)
                Dim line As String = ""
                line = player.group.ToString & listSeparator & player.name.ToString & listSeparator & player.influence.ToString("R") & listSeparator & player.position.ToString("R") & listSeparator
                line += player.salience.ToString("R") & listSeparator & player.flexibility.ToString("R") & listSeparator & player.veto.ToString("R") & listSeparator
                line += player.fixedPosition.ToString("R") & listSeparator & player.randomShocks.ToString("R") & listSeparator & player.optimize.ToString("R")
                outfile.WriteLine(line)
            Next
        End If
        outfile.Close()
        dirty = False
        Return True
    End Function
    ''' <summary>
    ''' Rebuilds the file names first, so the save goes to directory\ID.txt for the current
    ''' directory and ID. Only the header and player rows are written; rounds, shock settings and
    ''' flags are not.
    ''' </summary>
    Public Function SaveProject() As Boolean
        CreateFileNames(".txt")
        Return WriteRProjectFile(projectDataFile)
    End Function
    Public Function OpenProject() As Boolean
        Dim isReadOk As Boolean = False
        Dim myFileDialog As New OpenFileDialog()
        With myFileDialog
            .CheckFileExists = True
            .Title = "Open Project File"
            .ValidateNames = True
            .Filter = "Project files (*.LanveRel)|*.LanveRel;|All files (*.*)|*.*"
            .FilterIndex = 1
            .RestoreDirectory = True
        End With
        ' The dialog result is not checked. A cancelled dialog leaves FileName empty, so no read
        ' happens, LastIndexOf returns -1, the directory is kept and False is returned.
        myFileDialog.ShowDialog()
        Dim userInput As String = myFileDialog.FileName
        If userInput.Length > 0 Then
            getInstance()
            isReadOk = ReadProjectFile(userInput)
        End If

        ' Runs after the read, so the chosen file's folder replaces the directory line stored in
        ' the file. For example, "C:\p\a.LanveRel" gives "C:\p".
        Dim directory As String = myFileDialog.FileName
        Dim i As Integer = directory.LastIndexOf("\")
        If i > 0 Then
            directory = directory.Substring(0, i)
            ProjectData.directory = directory
        End If
        Return isReadOk
    End Function
    '
    Public Function OpenRProject() As Boolean
        ' Same flow as OpenProject, but for the players-only table; the chosen file's folder again
        ' becomes directory once the read has finished.
        Dim isReadOk As Boolean = False
        Dim myFileDialog As New OpenFileDialog()
        With myFileDialog
            .CheckFileExists = True
            .Title = "Open Project File"
            .ValidateNames = True
            .Filter = "InputFiles (*.txt)|*.txt;|All files (*.*)|*.*"
            .FilterIndex = 1
            .RestoreDirectory = True
        End With
        myFileDialog.ShowDialog()
        Dim userInput As String = myFileDialog.FileName
        If userInput.Length > 0 Then
            getInstance()
            isReadOk = ReadRProjectFile(userInput)
        End If

        Dim directory As String = myFileDialog.FileName
        Dim i As Integer = directory.LastIndexOf("\")
        If i > 0 Then
            directory = directory.Substring(0, i)
            ProjectData.directory = directory
        End If
        Return isReadOk
    End Function
    ' reading R version file
    Public Function ReadRProjectFile(ByVal fileName As String) As Boolean
        ' Loads the players-only table after resetting settings. ID and name become the file name
        ' without extension and directory its folder; bargaining rounds become 10, every shock
        ' probability and magnitude 0, and all modes on, with Bayesian and coalition-network
        ' output enabled.
        If Not System.IO.File.Exists(fileName) Then
            MsgBox(String.Format("{0} file does not exist.", fileName), MsgBoxStyle.OkOnly, "Input File Error")
            Return False
        End If
        Dim infile As System.IO.StreamReader
        infile = System.IO.File.OpenText(fileName)
        version = "3.0"
        ID = System.IO.Path.GetFileNameWithoutExtension(fileName)
        directory = System.IO.Path.GetDirectoryName(fileName)
        name = ID ' temp just to avoid problems
        maxBargainingRounds = 10
        optimizationStartBargainingRound = 0
        probabilityShocks(SALIENCE) = 0
        probabilityShocks(INFLUENCE) = 0
        probabilityShocks(FLEXIBILITY) = 0
        probabilityShocks(POSITION) = 0
        probabilityShocksMagnitude(SALIENCE) = 0
        probabilityShocksMagnitude(INFLUENCE) = 0
        probabilityShocksMagnitude(FLEXIBILITY) = 0
        probabilityShocksMagnitude(POSITION) = 0

        Networker = True 'corresponds to "FlowNetwork"   IsThereACoalitionNetwork = ToggleNetworker.BooleanValue
        ToggleInfluence = True 'corresponds to "UseFlowBasedInfluence"  ToggleInfluence.BooleanValue
        ToggleSalience = True 'corresponds to "UseContextualSalience" ToggleSalience.BooleanValue
        BayesianUpdatingOutput = True
        fixedPositionOption = Model.FixType.FIXTYPE_BOTH
        CoalitionNetworkOutput = Networker

        Dim line As String
        Dim count As Integer = 0
        Dim defaultNumCol = 10
        Dim mandatoryNumCol = 5
        count = 0
        Dim dataArray As New ArrayList
        Dim tokens() As String = Nothing
        Dim numCol As Integer = 0
        ' Reads until end of file or until a row has fewer than five tokens; rows read before that
        ' stay in dataArray.
        Do
            line = infile.ReadLine
            If IsNothing(line) Then
                Exit Do
            End If
            count = count + 1
            If count.Equals(1) Then
                Continue Do 'first line is the header
            End If
            ' Tabs become the separator, then runs of ",," collapse until none remain. With "," as
            ' the separator, "a,,,b" becomes "a,,b" on the first pass and "a,b" on the second, so
            ' an empty field drops out and later values shift one column left.
            line = line.Replace(vbTab, listSeparator)
            Dim d As Integer = line.IndexOf(",,")
            Do Until d < 0
                line = line.Replace(",,", listSeparator)
                d = line.IndexOf(",,")
            Loop
            ' All spaces are removed, including those inside names, so "Group A" is stored as
            ' "GroupA".
            line = line.Replace(" ", "")
            tokens = line.Split(listSeparator.ToCharArray())
            numCol = tokens.GetLength(0)
            If numCol < mandatoryNumCol Then
                ' mismatch expected structure
                Exit Do
            End If

            Dim p As New Player
            p.group = tokens(0)
            p.name = tokens(1)
            p.influence = tokens(2)
            p.position = tokens(3)
            p.salience = tokens(4)
            ' Columns after the fifth are optional; each missing one is set to 0, so a five-token
            ' row gives a player with zero flexibility, veto, fixed position, shocks and optimize.
            If numCol < 6 Then
                p.flexibility = 0
            Else
                p.flexibility = tokens(5)
            End If
            If numCol < 7 Then
                p.veto = 0
            Else
                p.veto = tokens(6)
            End If
            If numCol < 8 Then
                p.fixedPosition = 0 'None
            Else
                p.fixedPosition = tokens(7)
            End If
            If numCol < 9 Then
                p.randomShocks = 0
            Else
                p.randomShocks = tokens(8)
            End If
            If numCol < 10 Then
                p.optimize = 0 'None
            Else
                p.optimize = tokens(9)
            End If

            dataArray.Add(p)
        Loop
        infile.Close()
        ' numCol holds the token count of the last line read, so this fires when reading stopped
        ' at a short row or when no data row was read at all, leaving numCol at 0. The message
        ' shows the whole file. OK keeps the rows read so far; Cancel discards the player data and
        ' returns False.
        If numCol < mandatoryNumCol Then
            infile = System.IO.File.OpenText(fileName)
            Dim answer As MsgBoxResult = MsgBox("Input file contains " & numCol.ToString & " columns while " & defaultNumCol.ToString & " are expected." & Environment.NewLine & infile.ReadToEnd, vbOKCancel, "Input File Error")
            infile.Close()
            If answer.Equals(MsgBoxResult.Cancel) Then
                originalPlayerData = Nothing
                dataArray = Nothing
                Return False
            End If
        End If
        ' An empty result returns False without replacing originalPlayerData, for example for a
        ' file holding only a header when OK was chosen.
        If dataArray.Count <= 0 Then
            Return False
        End If
        ' Copies the collected players into a new array in file order.
        originalPlayerData = Array.CreateInstance(GetType(Player), dataArray.Count)
        Dim e As IEnumerator = dataArray.GetEnumerator
        Dim t As Integer = 0
        While (e.MoveNext)
            Dim p As Player = DirectCast(e.Current, Player)
            ProjectData.originalPlayerData(t) = p
            t += 1
        End While
        dirty = False
        dataArray = Nothing
        Return True
    End Function
    ''' <summary>
    ''' True when any of the four shock probabilities is above zero; magnitudes are not consulted,
    ''' so zero or negative probabilities everywhere give False.
    ''' </summary>
    Public Function ShockDefined() As Boolean
        If ((ProjectData.probabilityShocks(ProjectData.SALIENCE) > 0) Or (ProjectData.probabilityShocks(ProjectData.INFLUENCE) > 0) Or (ProjectData.probabilityShocks(ProjectData.FLEXIBILITY) > 0) Or (ProjectData.probabilityShocks(ProjectData.POSITION) > 0)) Then
            Return True
        End If
        Return False
    End Function
End Class
