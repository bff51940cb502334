' Runs a multi-round bargaining simulation over a set of actors, each described by influence,
' position, salience, flexibility, veto, fixed-position, random-shock and optimize values taken
' from ProjectData. init must run first: it binds the calling form, reads the actor count and
' round settings, and opens the report writers that process and CloseReports later use. process
' copies the inputs into a working matrix and then, for a base run and each shocked run, steps
' through the rounds. Each round it builds pairwise compatibility, win probabilities and game-tree
' payoffs, and turns each ordered pair's outcome into a numeric code. From those codes it forms
' proposals, updates beliefs, costs, flexibility, influence and salience, and moves positions
' toward accepted proposals. In shocked runs DoShocksNew perturbs the data between rounds, and the
' smoothed mean and the flagged actors' positions from every run are gathered into a final
' comparison report before CloseReports closes the writers.
Imports System.Math
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Text.RegularExpressions

''' <summary>
''' Holds the run settings and report writers that init, process, CloseReports and DoShocksNew
''' share. The instance keeps state between calls. A successful init must come before process,
''' because process reads size, nm1, the round counts, mainForm and r1/r2, and only init assigns
''' them.
''' </summary>
Public Class Model
    ''' <summary>
    ''' ProjectData.fixedPositionOption: which of the players' data may move for actors without a
    ''' fixed position. process lets positions move for POSITION or BOTH and flexibility for
    ''' FLEXIBILITY or BOTH.
    ''' </summary>
    Public Enum FixType
        FIXTYPE_POSITION = 0
        FIXTYPE_FLEXIBILITY = 1
        FIXTYPE_BOTH = 2
    End Enum

    ''' <summary>
    ''' Upper bound for per-actor arrays, one less than the actor count: with 5 actors nm1 is 4 and
    ''' arrays are declared (0 To 4). It is also the divisor in the flexibility update, where it
    ''' stands for the number of opponents each actor faces.
    ''' </summary>
    Private nm1 As Integer
    Private size As Integer
    Private projectInstance As ProjectData = Nothing
    ''' <summary>
    ''' Column indices into the per-actor data matrix built in process. The order matches the fields
    ''' copied from originalPlayerData. Indices 0 to 3 also index minProbabilityPer and
    ''' maxProbabilityPer, so only those four columns have bounds.
    ''' </summary>
    Private ReadOnly iRes As Integer = 0
    Private ReadOnly iPos As Integer = 1
    Private ReadOnly iSal As Integer = 2
    Private ReadOnly iFlex As Integer = 3
    Private ReadOnly iVeto As Integer = 4
    Private ReadOnly iFixedPos As Integer = 5
    Private ReadOnly iRandomShock As Integer = 6
    Private ReadOnly iOptimize As Integer = 7
    ''' <summary>
    ''' Lower clamps for influence, position, salience and flexibility, in column order. Influence
    ''' and salience must stay above zero, flexibility may reach 0, and position is bounded only by
    ''' Double.MinValue, the most negative Double, so it is in effect unbounded here.
    ''' </summary>
    Private ReadOnly minProbabilityPer() As Double = New Double() {1.0E-32, Double.MinValue, 1.0E-32, 0}
    ''' <summary>
    ''' Upper clamps for the same four columns. Salience and flexibility are percentages capped at
    ''' 100, which is why later code divides them by 100 to get weights between 0 and 1.
    ''' </summary>
    Private ReadOnly maxProbabilityPer() As Double = New Double() {Double.MaxValue, Double.MaxValue, 100, 100}
    ''' <summary>
    ''' Report writers. r1 and r2 are opened by every successful init. r3 and r4 need ADVANCED
    ''' access plus their output option, and r5 needs shocked runs. Each later write to r3 or r4
    ''' checks for Nothing, and r5 is written only under nShockedRounds &gt; 0, the same condition
    ''' that opened it.
    ''' </summary>
    Private r1 As Reporter = Nothing
    Private r2 As Reporter = Nothing
    Private r3 As Reporter = Nothing
    Private r4 As Reporter = Nothing
    Private r5 As Reporter = Nothing
    ''' <summary>
    ''' Debug writer, opened in init only when ProjectData.toggleDebug is set. Every direct write in
    ''' process is wrapped in If debug.
    ''' </summary>
    Private rDebug As Reporter = Nothing
    ''' <summary>
    ''' Overwritten by init from ProjectData.toggleDebug before any report is written, so this
    ''' initial True has no effect after a successful init.
    ''' </summary>
    Private debug As Boolean = True
    ''' <summary>
    ''' Last round index: round arrays are sized (0 To nRoundsM1), so maxBargainingRounds of 10
    ''' gives indices 0 to 9.
    ''' </summary>
    Private nRoundsM1 As Integer
    ''' <summary>
    ''' A 1-based round number from which optimizing actors may swap in their opportunity. process
    ''' compares it with the 0-based round index after subtracting 1, so a value of 3 takes effect
    ''' from iRound 2.
    ''' </summary>
    Private optimizationStartBargainingRound As Integer
    ''' <summary>
    ''' Number of shocked runs after the base run. process loops iShock from 0 to this value, so 3
    ''' gives four runs in total, with run 0 left unshocked.
    ''' </summary>
    Private nShockedRounds As Integer
    ''' <summary>
    ''' Calling form, set by init. process drives its progress label and bar during the rounds, and
    ''' its license decides which advanced and admin tables are written.
    ''' </summary>
    Private mainForm As LanveRel = Nothing
    ''' <summary>
    ''' When True, DoShocksNew draws from MathUtility.RandomGenerator instead of Rnd, so shocked
    ''' runs can be reproduced.
    ''' </summary>
    Private testRandomNumberRepeatable As Boolean = False

    ''' <summary>
    ''' Captures the current culture's list separator once. Report lines joined with it here then
    ''' use the delimiter of the user's regional settings.
    ''' </summary>
    Public Sub New()
        listSeparator = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
    End Sub

    Public Property listSeparator As String

    ''' <summary>
    ''' Prepares one simulation and returns False only when opening a report file throws. On True,
    ''' size, nm1, the round settings, the flags and r1/r2 are ready for process. caller is kept for
    ''' progress updates and license checks during process.
    ''' </summary>
    Public Function init(ByRef caller As LanveRel) As Boolean
        ' set up array of original data and column headings
        ' set up report file
        Dim timeStamp As String = System.DateTime.Now
        Dim i As Integer

        mainForm = caller

        ' Seeds VB's Rnd from the system timer, so shocked runs differ between sessions unless
        ' repeatable testing is switched on further down.
        Randomize()

        ' The instance is stored, but the values below are read through shared members of
        ' ProjectData.
        projectInstance = ProjectData.getInstance

        ' values taken from project data
        size = ProjectData.originalPlayerData.Length
        ' nm1 used to set dimensions like array(0 To nm1)
        nm1 = size - 1

        ' Round and shock settings are copied into fields here, so changes to ProjectData after
        ' init do not reach a running process.
        optimizationStartBargainingRound = ProjectData.optimizationStartBargainingRound
        nRoundsM1 = ProjectData.maxBargainingRounds - 1
        nShockedRounds = ProjectData.maxShockedRounds ' for random shocks runs ..after base shock = 0

        ' All writers are opened inside one Try, so a failure on any of them shows a message and
        ' makes init return False. process must not be called after that.
        Try

            ' Every report begins with the project name, the time stamp and a blank line.
            r1 = New Reporter(ProjectData.outputFileOne)
            r1.WriteLine("Project Description: " & ProjectData.name)
            r1.WriteLine("Date and Time: " & timeStamp)
            r1.WriteLine("")

            r2 = New Reporter(ProjectData.outputFileTwo)
            r2.WriteLine("Project Description: " & ProjectData.name)
            r2.WriteLine("Date and Time: " & timeStamp)
            r2.WriteLine("")

            ' r3 and r4 are left as Nothing unless the license has ADVANCED access and the
            ' matching output option is on. process tests for Nothing before writing to either.
            If mainForm.license.isAccessLevel(Helper.EnumAccessLevel.ADVANCED) Then
                If ProjectData.BayesianUpdatingOutput = True Then
                    r3 = New Reporter(ProjectData.outputFileThree)
                    r3.WriteLine("Project Description: " & ProjectData.name)
                    r3.WriteLine("Date and Time: " & timeStamp)
                    r3.WriteLine("")
                End If
            End If

            If mainForm.license.isAccessLevel(Helper.EnumAccessLevel.ADVANCED) Then
                If ProjectData.CoalitionNetworkOutput = True Then
                    r4 = New Reporter(ProjectData.outputFileFour)
                    r4.WriteLine("Project Description: " & ProjectData.name)
                    r4.WriteLine("Date and Time: " & timeStamp)
                    r4.WriteLine("")
                End If
            End If

            ' Opens the shock report under the same condition process later uses (nShockedRounds >
            ' 0) before writing the comparison tables. It starts with the four shock settings, one
            ' line per setting index 0 to 3.
            If ProjectData.maxShockedRounds > 0 Then

                r5 = New Reporter(ProjectData.outputFileFive)
                r5.WriteLine("Project Description: " & ProjectData.name)
                r5.WriteLine("Date and Time: " & timeStamp)
                r5.WriteLine("")
                r5.WriteLine("Random Shock Input Data")
                r5.WriteLine("Variable,Shock,Magnitude")
                For i = 0 To 3
                    r5.WriteLine(ProjectData.probabilityShocksNames(i) & listSeparator & ProjectData.probabilityShocks(i).ToString & "," & ProjectData.probabilityShocksMagnitude(i).ToString)
                Next

            End If

            ' open file for debug messages
            debug = ProjectData.toggleDebug
            ' rDebug is created only when debug is True, and WriteLine calls on it elsewhere are
            ' all behind that same flag.
            If debug Then
                rDebug = New Reporter(ProjectData.outputFileDebug)
                rDebug.isDebug = True
            End If
        Catch ex As Exception
            MsgBox("Can't open output file." & vbCrLf & ex.Message, MsgBoxStyle.Critical Or vbOKOnly, "Error")
            Return False
        End Try


        ' Safe to write here because debug and rDebug were set together inside the Try block
        ' above, and init has returned already if that block failed.
        If debug Then
            rDebug.WriteLine("Project Description: " & ProjectData.name)
            rDebug.WriteLine("")
        End If

        ' Control whether or not to use repeatable random number sequences for testing model variants
        Me.testRandomNumberRepeatable = ProjectData.testRepeatableRandomNumbers
        ' With repeatable testing on, the generator is initialized here and DoShocksNew then uses
        ' it in place of Rnd.
        If Me.testRandomNumberRepeatable Then
            MathUtility.RandomGeneratorInitialize()
            MathUtility.debug = Me.testRandomNumberRepeatable
        End If


        Return True
    End Function


    ''' <summary>
    ''' Runs the base run and every shocked run and writes the reports, and needs a successful init
    ''' first. data is the working matrix. Each run resets its mutable columns from saved starting
    ''' values, and each round reads data to build pairwise quantities. The round then writes new
    ''' flexibility, influence and salience back into data, and after that new positions and any
    ''' shocks for the next round. CloseReports is called at the end, so another run needs init
    ''' again.
    ''' </summary>
    Public Sub process()

        ' heart of the program
        ' "A" indicates player A is advancing a cause
        ' "B" indicates player B is defending the status quo
        Dim i As Integer, j As Integer, k As Integer
        ' One row per actor and one column per index iRes to iOptimize. This matrix carries the
        ' changing state from round to round.
        Dim data(nm1, iOptimize) As Double
        Dim position(nm1) As Double
        Dim flexibility(nm1) As Double
        Dim currentPosition(nm1) As Double
        Dim currentFlexibility(nm1) As Double
        Dim influence(nm1) As Double
        Dim salience(nm1) As Double
        Dim fixedPosition(nm1) As Double
        Dim optimize(nm1) As Double
        Dim playerNames(nm1) As String
        Dim groupNames(nm1) As String
        ' Counts actors whose random-shock flag is exactly 1. It sizes shockedAgents and the third
        ' dimension of shockResults.
        Dim shockedCount As Integer = 0
        Dim totalSum As Double
        Dim roundLabel As String
        Dim workValue As Double
        Dim termA As Double
        Dim termB As Double
        Dim tempVector() As Double
        Dim iShock As Integer
        Dim iRound As Integer

        ' get the player data in array format
        For i = 0 To nm1

            groupNames(i) = ProjectData.originalPlayerData(i).group
            playerNames(i) = ProjectData.originalPlayerData(i).name
            data(i, iRes) = ProjectData.originalPlayerData(i).influence
            data(i, iPos) = ProjectData.originalPlayerData(i).position
            data(i, iSal) = ProjectData.originalPlayerData(i).salience
            data(i, iFlex) = ProjectData.originalPlayerData(i).flexibility
            data(i, iVeto) = ProjectData.originalPlayerData(i).veto
            data(i, iFixedPos) = ProjectData.originalPlayerData(i).fixedPosition
            data(i, iRandomShock) = ProjectData.originalPlayerData(i).randomShocks
            data(i, iOptimize) = ProjectData.originalPlayerData(i).optimize

            ' see how many actors have random shocks
            If data(i, iRandomShock) = 1 Then
                shockedCount = shockedCount + 1
            End If

            ' check min and max of the data against global constraints
            data(i, iRes) = Max(Min(data(i, iRes), maxProbabilityPer(iRes)), minProbabilityPer(iRes))
            data(i, iPos) = Max(Min(data(i, iPos), maxProbabilityPer(iPos)), minProbabilityPer(iPos))
            data(i, iSal) = Max(Min(data(i, iSal), maxProbabilityPer(iSal)), minProbabilityPer(iSal))
            data(i, iFlex) = Max(Min(data(i, iFlex), maxProbabilityPer(iFlex)), minProbabilityPer(iFlex))

        Next

        ' store starting values so that each shocked run starts from the base data
        influence = MathUtility.GetColumn(data, iRes)
        position = MathUtility.GetColumn(data, iPos)
        salience = MathUtility.GetColumn(data, iSal)
        flexibility = MathUtility.GetColumn(data, iFlex)
        fixedPosition = MathUtility.GetColumn(data, iFixedPos)
        optimize = MathUtility.GetColumn(data, iOptimize)

        ' headings used in report output
        Dim relationHeader As String() = New String() {"No_Dispute", "Status_Quo", "Compromise", "Coerce", "Clash"}
        Dim forecastHeader As String() = New String() {"Smoothed Mean", "Round Forecast", "Security Forecast", "Utility Gain", "Utility Gain2", "Veto Min", "Veto Max", "End-Rule"}
        Dim coalitionHeader As String() = New String() {"w", "w/S R", "w/S N", "w POW Pos", "w Mn Pos", "Forecast"}

        ' max and min position remain constant across all rounds, so they are saved here
        Dim maxPosition As Double = MathUtility.Max(position)
        Dim minPosition As Double = MathUtility.Min(position)

        ' for random shock runs the first column is the smoothed mean,
        ' every additional column is one shocked actor's position
        Dim shockResults(nShockedRounds, nRoundsM1, shockedCount + 1) As Double

        ' shockedAgents() holds the actors that are randomly shocked
        Dim shockedAgents(shockedCount - 1) As Integer
        ' j has not been used yet and is still 0, so it serves as the fill cursor. shockedAgents
        ' lists the flagged actors' row numbers in row order.
        For i = 0 To nm1
            If data(i, iRandomShock) = 1 Then
                shockedAgents(j) = i
                j = j + 1
            End If
        Next

        ' The progress bar advances one step per round of every run, so its Maximum is the round
        ' count times the number of runs. The final round of a run also steps before its early
        ' exit.
        mainForm.lblProgressReport.Text = ""
        mainForm.lblProgressReport.Visible = True
        mainForm.lblProgressReport.Update()
        mainForm.ProgressBar.Step = 1
        mainForm.ProgressBar.Minimum = 0
        mainForm.ProgressBar.Maximum = (nRoundsM1 + 1) * (nShockedRounds + 1)
        mainForm.ProgressBar.Visible = True
        mainForm.ProgressBar.Value = mainForm.ProgressBar.Minimum
        mainForm.ProgressBar.Update()

        ' index 0 reserved for the base run without shocks
        Dim roundsToGo As Integer = (nShockedRounds + 1) * (nRoundsM1 + 1)
        ' Each pass rebuilds every per-run array and belief matrix. Runs therefore share nothing
        ' except data, whose four mutable columns are reset just below.
        For iShock = 0 To nShockedRounds

            ' position of every actor in every round
            Dim roundPositions(nm1, nRoundsM1) As Double

            ' Restores the base influence, position, salience and flexibility so each run starts
            ' from the same inputs. The remaining columns are never changed by process.
            MathUtility.SetColumn(data, iRes, influence)
            MathUtility.SetColumn(data, iPos, position)
            MathUtility.SetColumn(data, iSal, salience)
            MathUtility.SetColumn(data, iFlex, flexibility)

            If debug Then
                rDebug.WriteLine("--------- Shocked Run pass " & iShock.ToString & "------------------------------")
            End If

            ' The input table goes to r1 for the base run, and for every run when
            ' fullShockRunReport is set. The run header is added only in that second case.
            If iShock = 0 Or ProjectData.fullShockRunReport Then
                If ProjectData.fullShockRunReport Then
                    r1.WriteLine("--------- Shocked Run pass " & iShock.ToString & "------------------------------")
                End If
                r1.WriteLine("Player's Data")
                Dim line As String = ""
                ' Each data row starts with group and name and is followed by data columns 0 to
                ' lastColumn - 2. That gives the same field count as the header row, which prints
                ' lastColumn + 1 names.
                Dim lastColumn As Integer = ProjectData.columnNames.GetUpperBound(0)
                For i = 0 To lastColumn
                    If i > 0 Then
                        line &= listSeparator
                    End If
                    line &= ProjectData.columnNames(i)
                Next
                r1.WriteLine(line)
                For j = 0 To nm1
                    line = groupNames(j) & listSeparator & playerNames(j)
                    For i = 0 To lastColumn - 2
                        line = line & listSeparator & data(j, i).ToString("f2")
                    Next
                    r1.WriteLine(line)
                Next
            End If

            ' analysis of coalition membership
            Dim coalitionAssessment(nRoundsM1, 5) As Double
            Dim coalitionMembership(nm1, nRoundsM1) As String
            ' Filled with empty strings: the network step writes a name only into an empty cell.
            MathUtility.Fill("", coalitionMembership)

            ' round by round forecasts
            Dim forecast(7, nRoundsM1) As Double
            ' round by round summary of actor relationships
            Dim relations(4, nRoundsM1) As Double

            ' Belief matrices that carry over from round to round within one run. They are reset
            ' to 0.5 at the start of each run and revised after each round's outcomes.
            Dim retaliateA(nm1, nm1) As Double
            Dim retaliateB(nm1, nm1) As Double
            Dim doveA(nm1, nm1) As Double
            Dim doveB(nm1, nm1) As Double
            Dim cdUtility(nm1, nm1) As Double
            Dim salient(nm1, nm1) As Double
            Dim proposal(nm1, nm1) As Double
            Dim credibleProposal(nm1, nm1) As Double

            Dim rbrPosition(nm1, nRoundsM1) As Double
            Dim rbrCost(nm1, nRoundsM1) As Double
            Dim rbrSalience(nm1, nRoundsM1) As Double
            Dim rbrPower(nm1, nRoundsM1) As Double
            Dim rbrInfluence(nm1, nRoundsM1) As Double
            Dim rbrFlexibility(nm1, nRoundsM1) As Double
            Dim weightedUtilityGain(nRoundsM1) As Double

            ' starting values
            MathUtility.Fill(0.5, retaliateA)
            MathUtility.Fill(0.5, retaliateB)
            MathUtility.Fill(0.5, doveA)
            MathUtility.Fill(0.5, doveB)

            ' start arrays with values known to be out of bounds
            MathUtility.Fill(-1000, currentFlexibility)
            MathUtility.Fill(-1000, cdUtility)
            MathUtility.Fill(-1000, proposal)
            MathUtility.Fill(-1000, credibleProposal)

            '   this is the beginning of the loop for each round
            For iRound = 0 To nRoundsM1
                roundsToGo = roundsToGo - 1
                mainForm.lblProgressReport.Text = "Rounds to go " & roundsToGo.ToString
                mainForm.lblProgressReport.Update()
                mainForm.ProgressBar.Value = mainForm.ProgressBar.Value + 1
                mainForm.ProgressBar.Update()

                ' Labels are 1-based for reading, so iRound 0 prints as Round 1.
                roundLabel = "  [Round " & (iRound + 1).ToString & "]"

                If debug Then
                    rDebug.WriteLine("Model ---- iShockedRounds=" & iShock.ToString & "  Model ---- iRound=" & iRound.ToString)
                    rDebug.WriteLine(roundLabel)
                    rDebug.WriteLine("==========")
                    rDebug.WriteArray("Data Loop Beginning" & roundLabel, data, playerNames, ProjectData.columnNames)
                End If

                ' The round works on these values. currentFlexibility is changed by the
                ' flexibility update and written back into data near the end of the round.
                currentPosition = MathUtility.GetColumn(data, iPos)
                currentFlexibility = MathUtility.GetColumn(data, iFlex)
                Dim salienceCol As Double() = MathUtility.GetColumn(data, iSal)
                Dim influenceCol As Double() = MathUtility.GetColumn(data, iRes)
                Dim weightedSalience As Double()
                Dim power As Double()

                ' Power is salience times influence, rescaled so the column sums to 100. Influence
                ' is rescaled the same way for the report. Example: influence 60 and 40 with
                ' salience 50 and 100 give products 30 and 40, then power 42.86 and 57.14. The
                ' first division by totalSum cancels out in the second rescale.
                totalSum = MathUtility.Sum(influenceCol) / 100
                weightedSalience = MathUtility.DoFunction(salienceCol, "/", 100)
                power = MathUtility.DoFunction(weightedSalience, "*", influenceCol)
                power = MathUtility.DoFunction(power, "/", totalSum)
                totalSum = MathUtility.Sum(power) / 100
                power = MathUtility.DoFunction(power, "/", totalSum)
                totalSum = MathUtility.Sum(influenceCol) / 100
                influenceCol = MathUtility.DoFunction(influenceCol, "/", totalSum)
                MathUtility.SetColumn(rbrInfluence, iRound, influenceCol)
                MathUtility.SetColumn(rbrPosition, iRound, MathUtility.GetColumn(data, iPos))
                MathUtility.SetColumn(rbrSalience, iRound, salienceCol)
                MathUtility.SetColumn(rbrFlexibility, iRound, MathUtility.GetColumn(data, iFlex))
                MathUtility.SetColumn(rbrPower, iRound, power)

                ' This round's position bounds, used to clamp proposals and opportunities. They
                ' can be narrower than maxPosition and minPosition, which are fixed from the base
                ' data.
                tempVector = MathUtility.GetColumn(data, iPos)
                Dim currentMaxPosition As Double = MathUtility.Max(tempVector)
                Dim currentMinPosition As Double = MathUtility.Min(tempVector)

                ' scale the salience matrix
                If iRound.Equals(0) Then
                    For i = 0 To nm1
                        For j = 0 To nm1
                            salient(i, j) = data(i, iSal) / 100
                            salient(i, j) = Min(Max(salient(i, j), minProbabilityPer(iSal) / 100), maxProbabilityPer(iSal) / 100)
                        Next
                    Next
                End If

                If debug Then
                    rDebug.WriteLine("==========")
                    rDebug.WriteArray("Salient Loop Beginning" & roundLabel, salient, playerNames, ProjectData.columnNames)
                End If

                ' range of the positions
                Dim range As Double = MathUtility.Max(currentPosition) - MathUtility.Min(currentPosition)

                Dim x1(,) As Double
                Dim x2(,) As Double

                ' Outer with "-" pairs every actor's value with every other's. Positions are
                ' scaled by the range and flexibilities by 100, so each pair's gap is a fraction,
                ' and the squaring below makes the sign irrelevant.
                x1 = MathUtility.Outer(MathUtility.DoFunction(currentPosition, "/", range), MathUtility.DoFunction(currentPosition, "/", range), "-")
                x2 = MathUtility.Outer(MathUtility.DoFunction(currentFlexibility, "/", 100), MathUtility.DoFunction(currentFlexibility, "/", 100), "-")

                For i = 0 To nm1
                    For j = 0 To nm1
                        x1(i, j) = Max(1 - x1(i, j) ^ 2, 0)
                        x2(i, j) = Max(1 - x2(i, j) ^ 2, 0)

                        ' relationship between the parties
                        cdUtility(i, j) = x1(i, j) ^ 0.5 * x2(i, j) ^ 0.5
                    Next
                Next

                ' Network.Networker receives this round's compatibility and data and fills the
                ' four result arrays. coalitionAssessment and coalitionMembership build up across
                ' the rounds of the run, while the pivotal and adjacency tables are new each
                ' round.
                If ProjectData.Networker Then
                    Dim pivotalSolution(nm1, 9) As Double
                    Dim adjacencyMatrix(nm1, nm1) As Double
                    Network.Networker(cdUtility, data, playerNames, iRound, nRoundsM1, rDebug, debug, pivotalSolution, adjacencyMatrix, coalitionAssessment, coalitionMembership)

                    ' headings used in network output
                    Dim pivotalHeader As String() = New String() {"Network", "Links", "NetCohesion", "NetPermeability", "IndvlCohesion", "IndvlPermeability", "Influence", "Position", "Salience", "Resolve"}

                    ' Network tables are written for the base run only, and only when r4 was
                    ' opened.
                    If iShock = 0 AndAlso r4 IsNot Nothing Then
                        r4.WriteLine("==========")
                        r4.WriteArray("Networks" & roundLabel, pivotalSolution, playerNames, pivotalHeader)
                        r4.WriteLine("==========")
                        r4.WriteArray("Individual  Linkages in Networks" & roundLabel, adjacencyMatrix, playerNames, playerNames)
                    End If
                End If

                If debug Then
                    rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 2==========================")
                    rDebug.WriteArray("data", data)
                    rDebug.WriteArray("Salient", salient)
                    rDebug.WriteArray("position", currentPosition)
                    rDebug.WriteLine("Range " & range.ToString)
                    rDebug.WriteArray("X1", x1)
                    rDebug.WriteArray("X2", x2)
                    rDebug.WriteArray("Salient", salient)
                    rDebug.WriteArray("CDUtility", cdUtility)
                End If
                ' clean up the arrays
                x1 = Nothing
                x2 = Nothing

                ' share of the total resources
                tempVector = MathUtility.GetColumn(data, iRes)
                totalSum = MathUtility.Sum(tempVector)
                Dim resourceShare As Double() = MathUtility.DoFunction(tempVector, "/", totalSum / 100)

                ' weight based on salience * influence
                Dim influenceScaled As Double() = MathUtility.DoFunction(MathUtility.GetColumn(data, iRes), "/", 100)
                Dim powerProduct As Double() = MathUtility.DoFunction(influenceScaled, "*", MathUtility.DoFunction(MathUtility.GetColumn(data, iSal), "/", 100))
                Dim ressal As Double() = MathUtility.DoFunction(powerProduct, "/", MathUtility.Sum(powerProduct) / 100)

                If debug Then
                    rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 3==========================")
                    rDebug.WriteArray("rres", resourceShare)
                    rDebug.WriteArray("ressal", ressal)
                End If

                Dim nego(nm1, nm1) As Double
                Dim acqAA(nm1, nm1) As Double
                Dim acqBB(nm1, nm1) As Double
                Dim acqAB(nm1, nm1) As Double
                Dim acqBA(nm1, nm1) As Double
                Dim warAA(nm1, nm1) As Double
                Dim warAB(nm1, nm1) As Double
                Dim warBA(nm1, nm1) As Double
                Dim warBB(nm1, nm1) As Double
                Dim capAA(nm1, nm1) As Double
                Dim capAB(nm1, nm1) As Double
                Dim capBA(nm1, nm1) As Double
                Dim capBB(nm1, nm1) As Double
                Dim costDifference(nm1, nm1) As Double
                Dim numerator(nm1, nm1) As Double
                Dim denominator(nm1, nm1) As Double
                Dim uGainB(nm1, nm1) As Double
                Dim uGainA(nm1, nm1) As Double

                ' utility gains
                For i = 0 To nm1
                    For j = 0 To nm1
                        uGainB(i, j) = 1 - cdUtility(i, j)
                        uGainA(i, j) = 1 - cdUtility(i, j)
                    Next
                Next

                ' probability of prevailing
                For i = 0 To nm1
                    For j = 0 To nm1
                        For k = 0 To nm1
                            If uGainB(k, i) >= uGainB(k, j) Then
                                numerator(i, j) = numerator(i, j) + resourceShare(k) * salient(k, i) * (uGainB(k, i) - uGainB(k, j))
                            End If
                            ' When i and j share a position, every difference term is zero. The
                            ' sums are then replaced by i's share and by the pair's combined
                            ' share. Because the replacement is made on every k, it is what
                            ' remains after the last k.
                            If data(i, iPos).Equals(data(j, iPos)) Then
                                numerator(i, j) = resourceShare(i)
                            End If
                            denominator(i, j) = denominator(i, j) + Abs(resourceShare(k) * salient(k, i) * (uGainB(k, i) - uGainB(k, j)))
                            If data(i, iPos).Equals(data(j, iPos)) Then
                                denominator(i, j) = resourceShare(i) + resourceShare(j)
                            End If
                            ' The floor keeps the division below finite when all weighted
                            ' differences cancel to zero.
                            denominator(i, j) = Max(denominator(i, j), 0.001)
                        Next
                    Next
                Next

                Dim probability(nm1, nm1) As Double
                For i = 0 To nm1
                    For j = 0 To nm1
                        ' The ratio is clamped to 0.001..0.999 so that neither p nor 1 - p is ever
                        ' zero in the cost and belief formulas. Example: numerator 30 over
                        ' denominator 40 gives 0.75, and a ratio of 1 becomes 0.999.
                        workValue = numerator(i, j) / denominator(i, j)
                        workValue = Max(0.001, workValue)
                        probability(i, j) = Min(workValue, 0.999)
                    Next
                Next

                If debug Then
                    rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 4==========================")
                    rDebug.WriteArray("UGainA", uGainA)
                    rDebug.WriteArray("UGainB", uGainB)
                    rDebug.WriteArray("numerator", numerator)
                    rDebug.WriteArray("denominator", denominator)
                    rDebug.WriteArray("probability", probability)
                    rDebug.WriteArray("data", data)
                    rDebug.WriteArray("AcqBA", acqBA)
                    rDebug.WriteArray("ressal", ressal)
                End If

                ' weighted median of the positions
                Dim sortedData(,) As Double = MathUtility.Sort(data, iPos, "ASC")
                influenceCol = MathUtility.GetColumn(sortedData, iRes)
                Dim sortedTotal As Double = MathUtility.Sum(influenceCol)
                Dim cumulative As Double() = MathUtility.CumSum(influenceCol)
                Dim cumulativePct As Double() = MathUtility.DoFunction(cumulative, "/", sortedTotal / 100)

                Dim nA As Double = Double.MaxValue
                Dim pA As Double = 100
                Dim nB As Double = 0
                Dim pB As Double = Double.MinValue
                For i = 0 To nm1
                    If cumulativePct(i) >= 50 And sortedData(i, iPos) < nA Then
                        nA = sortedData(i, iPos)
                        pA = cumulativePct(i)
                    End If
                    If cumulativePct(i) <= 50 And sortedData(i, iPos) > pB Then
                        pB = sortedData(i, iPos)
                        nB = cumulativePct(i)
                    End If
                Next

                Dim medianPos As Double
                ' Example: positions 10, 40, 90 with influence 30, 20, 50 give running shares 30,
                ' 50, 100. That makes nA 40 with pA exactly 50, and pB 40, so the median is the
                ' average, 40. With influence 30, 30, 40, pA is 60 and the median is nA, 40.
                If pA > 50 Then
                    medianPos = nA
                Else
                    medianPos = 0.5 * (nA + pB)
                End If

                ' Mean position weighted by ressal. It serves as the status quo point for the loss
                ' below and fills forecast rows 0 and 1.
                Dim meanPos As Double = MathUtility.GetWeightedMean(MathUtility.GetColumn(data, iPos), ressal)

                ' clean up arrays
                resourceShare = Nothing
                ressal = Nothing
                numerator = Nothing
                denominator = Nothing

                ' status quo utility
                Dim statusQuoLoss(nm1) As Double
                For i = 0 To nm1
                    termA = ((meanPos - data(i, iPos)) / range) ^ 2
                    termB = data(i, iSal) / 100
                    statusQuoLoss(i) = termA ^ termB
                Next

                ' If a gain falls below one minus the actor's flexibility fraction, the
                ' acquiescence value is raised to the midpoint of the two. Example: a gain of 0.15
                ' with flexibility 30 gives a threshold of 0.7 and a value of (0.7 + 0.15) / 2 =
                ' 0.425. A gain of 0.8 is kept as it is.
                For i = 0 To nm1
                    For j = 0 To nm1
                        If uGainB(i, j) < 1 - data(i, iFlex) / 100 Then
                            acqBA(i, j) = (1 - data(i, iFlex) / 100 + uGainB(i, j)) / 2
                        Else
                            acqBA(i, j) = uGainB(i, j)
                        End If
                        If uGainA(j, i) < 1 - data(j, iFlex) / 100 Then
                            acqAB(j, i) = (1 - data(j, iFlex) / 100 + uGainA(j, i)) / 2
                        Else
                            acqAB(j, i) = uGainA(j, i)
                        End If

                        ' Expected value of negotiating, p times the gain minus (1 - p) times the
                        ' gain, which equals (2p - 1) times the gain. Example: p 0.75 and gain 0.2
                        ' give 0.1, and p 0.5 gives 0.
                        nego(i, j) = probability(i, j) * uGainB(i, j) + (1 - probability(i, j)) * (-1 * uGainB(i, j))
                    Next
                Next

                If debug Then
                    rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 5==========================")
                    rDebug.WriteLine("MeanWt " & meanPos.ToString)
                    rDebug.WriteLine("MedianWt " & medianPos.ToString)
                    rDebug.WriteArray("USQmd1u", statusQuoLoss)
                    rDebug.WriteArray("AcqAB", acqAB)
                    rDebug.WriteArray("Nego", nego)
                    rDebug.WriteArray("p", cumulativePct)
                    rDebug.WriteArray("sortedArray", sortedData)
                End If

                Dim alpha(nm1, nm1) As Double
                Dim gamma(nm1, nm1) As Double
                Dim tau(nm1, nm1) As Double
                Dim force(nm1, nm1) As Double

                ' Cost terms per pair. Example: p 0.75, acquiescence 0.4 and salience 0.5 give tau
                ' 0.25 * 0.4 = 0.1, alpha 0.05, gamma 0.1 / 1.75 = 0.057 and force 0.05 * 0.75 =
                ' 0.0375.
                For i = 0 To nm1
                    For j = 0 To nm1
                        tau(i, j) = (1 - probability(i, j)) * Abs(acqBA(j, i))
                        alpha(i, j) = salient(i, j) * tau(i, j)
                        gamma(i, j) = tau(i, j) / (1 + probability(i, j))
                        force(i, j) = alpha(i, j) * probability(i, j)
                    Next
                Next

                ' utilities of war, capitulation and acquiescence
                For i = 0 To nm1
                    For j = 0 To nm1
                        warAA(i, j) = nego(i, j) - alpha(i, j) - force(i, j)
                        warAB(j, i) = nego(j, i) - tau(j, i) - force(j, i)
                        warBA(i, j) = nego(i, j) - tau(i, j) - force(i, j)
                        warBB(j, i) = nego(j, i) - alpha(j, i) - force(j, i)
                        capAA(i, j) = -1 * uGainB(i, j) - gamma(i, j)
                        capAB(j, i) = uGainA(j, i) - force(j, i)
                        capBA(i, j) = uGainB(i, j) - force(i, j)
                        capBB(j, i) = -1 * uGainA(j, i) - gamma(j, i)
                        acqAA(i, j) = -1 * acqBA(i, j)
                        acqBB(j, i) = -1 * acqAB(j, i)
                    Next
                Next

                If debug Then
                    rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 6==========================")
                    rDebug.WriteArray("tau", tau)
                    rDebug.WriteArray("alpha", alpha)
                    rDebug.WriteArray("gamma", gamma)
                    rDebug.WriteArray("force", force)
                    rDebug.WriteArray("WarAA", warAA)
                    rDebug.WriteArray("WarAB", warAB)
                    rDebug.WriteArray("WarBA", warBA)
                    rDebug.WriteArray("WarBB", warBB)
                    rDebug.WriteArray("CapBA", capBA)
                    rDebug.WriteArray("CapBB", capBB)
                    rDebug.WriteArray("AcqAA", acqAA)
                    rDebug.WriteArray("AcqBB", acqBB)
                End If

                Dim warACapB(nm1, nm1) As Double
                Dim warBCapA(nm1, nm1) As Double
                Dim negoBChoice(nm1, nm1) As Double
                Dim negoAChoice(nm1, nm1) As Double
                Dim choiceA(nm1, nm1) As Double
                Dim sqA(nm1, nm1) As Double
                Dim sqB(nm1, nm1) As Double
                Dim rPayoff(nm1, nm1) As Double
                Dim cPayoff(nm1, nm1) As Double
                Dim vetoPayoff(nm1, nm1) As Double
                Dim equilibrium(nm1, nm1) As Integer
                Dim crisisEquilibrium(nm1, nm1) As Integer

                ' Self-pairs get -1000 for war and capitulation, so any later maximum over these
                ' options picks the other branch or the status quo.
                For i = 0 To nm1
                    For j = 0 To nm1
                        If i.Equals(j) Then
                            ' an actor does not interact with itself
                            warAB(i, j) = -1000
                            capBB(i, j) = -1000
                            warBA(i, j) = -1000
                            capAA(i, j) = -1000
                        End If
                        If warAB(j, i) > capBB(j, i) Then
                            warACapB(j, i) = warAB(j, i)
                        Else
                            warACapB(j, i) = capBB(j, i)
                        End If
                        If warBA(i, j) > capAA(i, j) Then
                            warBCapA(i, j) = warBA(i, j)
                        Else
                            warBCapA(i, j) = capAA(i, j)
                        End If
                    Next
                Next

                For i = 0 To nm1
                    For j = 0 To nm1
                        ' sqA(i, j) and sqB(i, j) both end up as -statusQuoLoss(i), so either one
                        ' can be used to detect the status quo outcome.
                        sqA(i, j) = -1 * statusQuoLoss(i)
                        sqB(j, i) = -1 * statusQuoLoss(j)

                        ' a looped division may cause a divide by zero
                        If Double.IsNaN(retaliateA(i, j)) Then
                            retaliateA(i, j) = 0.5
                        End If
                    Next
                Next

                Dim bestChoice(nm1, nm1) As Double
                Dim choiceBranchA(nm1, nm1) As Double
                Dim choiceBranchB(nm1, nm1) As Double
                Dim warABOrCapBB(nm1, nm1) As Double
                Dim negoOrLotRetA(nm1, nm1) As Double
                Dim warBAOrCapAA(nm1, nm1) As Double
                Dim branchSQ(nm1, nm1) As Double
                Dim branchAcq(nm1, nm1) As Double
                Dim branchLotRetA(nm1, nm1) As Double
                Dim warBAOrCapAA2(nm1, nm1) As Double
                Dim negoOrLotRetB(nm1, nm1) As Double
                Dim warABOrCapBB2(nm1, nm1) As Double
                Dim lotRetAWarBBCapAB(nm1, nm1) As Double
                Dim lotRetBWarAACapBA(nm1, nm1) As Double

                ' Expected value of a lottery over whether the opponent retaliates, weighted by
                ' the retaliation belief: war payoff with that probability, capitulation payoff
                ' otherwise. Self-pairs get -1000 so they never win a comparison.
                For i = 0 To nm1
                    For j = 0 To nm1
                        If i.Equals(j) Then
                            lotRetAWarBBCapAB(i, j) = -1000
                            lotRetBWarAACapBA(i, j) = -1000
                        Else
                            lotRetAWarBBCapAB(i, j) = retaliateA(i, j) * warBB(i, j) + (1 - retaliateA(i, j)) * capAB(i, j)
                            lotRetBWarAACapBA(i, j) = retaliateB(i, j) * warAA(i, j) + (1 - retaliateB(i, j)) * capBA(i, j)
                        End If
                    Next
                Next

                ' work back through the game tree
                For i = 0 To nm1
                    For j = 0 To nm1
                        If warAB(j, i) >= capBB(j, i) Then
                            warABOrCapBB(j, i) = warAB(j, i)
                        Else
                            warABOrCapBB(j, i) = capBB(j, i)
                        End If
                        If warAB(i, j) >= capBB(i, j) Then
                            warABOrCapBB(i, j) = warAB(i, j)
                        Else
                            warABOrCapBB(i, j) = capBB(i, j)
                        End If
                        If warBA(i, j) >= capAA(i, j) Then
                            warBAOrCapAA(i, j) = warBA(i, j)
                        Else
                            warBAOrCapAA(i, j) = capAA(i, j)
                        End If
                        If warBA(j, i) >= capAA(j, i) Then
                            warBAOrCapAA(j, i) = warBA(j, i)
                        Else
                            warBAOrCapAA(j, i) = capAA(j, i)
                        End If
                        If nego(j, i) >= lotRetAWarBBCapAB(j, i) Then
                            negoOrLotRetA(j, i) = nego(j, i)
                        Else
                            negoOrLotRetA(j, i) = lotRetAWarBBCapAB(j, i)
                        End If
                        If nego(i, j) >= lotRetAWarBBCapAB(i, j) Then
                            negoOrLotRetA(i, j) = nego(i, j)
                        Else
                            negoOrLotRetA(i, j) = lotRetAWarBBCapAB(i, j)
                        End If

                        workValue = doveB(i, j) * nego(i, j) + (1 - doveB(i, j)) * (retaliateA(j, i) * nego(i, j) + (1 - retaliateA(j, i)) * warBAOrCapAA(i, j))
                        ' The B-side branch takes the retaliation lottery when it beats
                        ' negotiation mixed over the dove and retaliation beliefs. The later
                        ' crisis and belief code recognizes which branch was taken by exact
                        ' equality with the stored operand.
                        If lotRetBWarAACapBA(i, j) > workValue Then
                            choiceBranchB(i, j) = lotRetBWarAACapBA(i, j)
                        Else
                            choiceBranchB(i, j) = workValue
                        End If

                        workValue = doveB(j, i) * nego(j, i) + (1 - doveB(j, i)) * (retaliateA(i, j) * nego(j, i) + (1 - retaliateA(i, j)) * warBAOrCapAA(j, i))
                        If lotRetBWarAACapBA(j, i) > workValue Then
                            choiceBranchB(j, i) = lotRetBWarAACapBA(j, i)
                        Else
                            choiceBranchB(j, i) = workValue
                        End If

                        workValue = doveA(j, i) * negoOrLotRetA(j, i) + (1 - doveA(j, i)) * warABOrCapBB(j, i)
                        If workValue >= acqBB(j, i) Then
                            choiceBranchA(j, i) = workValue
                        Else
                            choiceBranchA(j, i) = acqBB(j, i)
                        End If

                        workValue = doveA(i, j) * negoOrLotRetA(i, j) + (1 - doveA(i, j)) * warABOrCapBB(i, j)
                        If workValue >= acqBB(i, j) Then
                            choiceBranchA(i, j) = doveA(i, j) * negoOrLotRetA(i, j) + (1 - doveA(i, j)) * warABOrCapBB(i, j)
                        Else
                            choiceBranchA(i, j) = acqBB(i, j)
                        End If

                        If warAB(j, i) >= capBB(j, i) Then
                            warABOrCapBB2(j, i) = warAB(j, i)
                        Else
                            warABOrCapBB2(j, i) = capBB(j, i)
                        End If
                        If warBA(i, j) >= capAA(i, j) Then
                            warBAOrCapAA2(i, j) = warBA(i, j)
                        Else
                            warBAOrCapAA2(i, j) = capAA(i, j)
                        End If
                        If nego(i, j) > lotRetBWarAACapBA(i, j) Then
                            negoOrLotRetB(i, j) = nego(i, j)
                        Else
                            negoOrLotRetB(i, j) = lotRetBWarAACapBA(i, j)
                        End If
                        If nego(j, i) > lotRetBWarAACapBA(j, i) Then
                            negoOrLotRetB(j, i) = nego(j, i)
                        Else
                            negoOrLotRetB(j, i) = lotRetBWarAACapBA(j, i)
                        End If

                        workValue = doveA(i, j) * nego(i, j) + (1 - doveA(i, j)) * (retaliateB(j, i) * nego(i, j) + (1 - retaliateB(j, i)) * warABOrCapBB2(i, j))
                        If lotRetAWarBBCapAB(i, j) > workValue Then
                            branchLotRetA(i, j) = lotRetAWarBBCapAB(i, j)
                        Else
                            branchLotRetA(i, j) = workValue
                        End If

                        workValue = doveA(j, i) * nego(j, i) + (1 - doveA(j, i)) * (retaliateB(i, j) * nego(j, i) + (1 - retaliateB(i, j)) * warABOrCapBB2(j, i))
                        If lotRetAWarBBCapAB(j, i) > workValue Then
                            branchLotRetA(j, i) = lotRetAWarBBCapAB(j, i)
                        Else
                            branchLotRetA(j, i) = workValue
                        End If

                        ' The A-side lottery is compared with acquiescence, and the winner with
                        ' the status quo. bestChoice then keeps whichever of the two A branches is
                        ' larger, with ties going to choiceBranchA.
                        If branchLotRetA(j, i) >= acqAA(j, i) Then
                            branchAcq(j, i) = branchLotRetA(j, i)
                        Else
                            branchAcq(j, i) = acqAA(j, i)
                        End If
                        If branchLotRetA(i, j) >= acqAA(i, j) Then
                            branchAcq(i, j) = branchLotRetA(i, j)
                        Else
                            branchAcq(i, j) = acqAA(i, j)
                        End If
                        If branchAcq(i, j) >= sqB(i, j) Then
                            branchSQ(i, j) = branchAcq(i, j)
                        Else
                            branchSQ(i, j) = sqB(i, j)
                        End If
                        If branchAcq(j, i) >= sqB(j, i) Then
                            branchSQ(j, i) = branchAcq(j, i)
                        Else
                            branchSQ(j, i) = sqB(j, i)
                        End If
                        If choiceBranchA(i, j) >= branchSQ(i, j) Then
                            bestChoice(i, j) = choiceBranchA(i, j)
                        Else
                            bestChoice(i, j) = branchSQ(i, j)
                        End If
                        If choiceBranchA(j, i) >= branchSQ(j, i) Then
                            bestChoice(j, i) = choiceBranchA(j, i)
                        Else
                            bestChoice(j, i) = branchSQ(j, i)
                        End If
                    Next
                Next

                ' crisis equilibria
                For i = 0 To nm1
                    For j = 0 To nm1
                        If choiceBranchB(i, j).Equals(lotRetBWarAACapBA(i, j)) And warABOrCapBB(j, i).Equals(warAB(j, i)) Then
                            crisisEquilibrium(i, j) = 2
                        End If
                        If choiceBranchB(j, i).Equals(lotRetBWarAACapBA(j, i)) And warABOrCapBB(i, j).Equals(warAB(i, j)) Then
                            crisisEquilibrium(j, i) = 2
                        End If
                        If choiceBranchB(i, j).Equals(lotRetBWarAACapBA(i, j)) And warABOrCapBB(j, i).Equals(capBB(j, i)) Then
                            crisisEquilibrium(i, j) = 3
                        End If
                        If choiceBranchB(j, i).Equals(lotRetBWarAACapBA(j, i)) And warABOrCapBB(i, j).Equals(capBB(i, j)) Then
                            crisisEquilibrium(j, i) = 3
                        End If

                        ' The branch value is recomputed with exactly the same expression used to
                        ' build choiceBranchB. That is what lets the exact Equals test match the
                        ' stored value.
                        workValue = doveB(i, j) * nego(i, j) + (1 - doveB(i, j)) * (retaliateA(j, i) * nego(i, j) + (1 - retaliateA(j, i)) * warBAOrCapAA(i, j))
                        If choiceBranchB(i, j).Equals(workValue) Then
                            If negoOrLotRetA(j, i).Equals(nego(j, i)) Then
                                crisisEquilibrium(i, j) = 6
                            ElseIf Not negoOrLotRetA(j, i).Equals(nego(j, i)) And capAA(i, j) > warBA(i, j) Then
                                crisisEquilibrium(i, j) = 5
                            ElseIf Not negoOrLotRetA(j, i).Equals(nego(j, i)) And capAA(i, j) <= warBA(i, j) Then
                                crisisEquilibrium(i, j) = 4
                            End If
                        End If

                        workValue = doveB(j, i) * nego(j, i) + (1 - doveB(j, i)) * (retaliateA(i, j) * nego(j, i) + (1 - retaliateA(i, j)) * warBAOrCapAA(j, i))
                        If choiceBranchB(j, i).Equals(workValue) Then
                            If negoOrLotRetA(i, j).Equals(nego(i, j)) Then
                                crisisEquilibrium(j, i) = 6
                            ElseIf Not negoOrLotRetA(i, j).Equals(nego(i, j)) And capAA(j, i) > warBA(j, i) Then
                                crisisEquilibrium(j, i) = 5
                            ElseIf Not negoOrLotRetA(i, j).Equals(nego(i, j)) And capAA(j, i) <= warBA(j, i) Then
                                crisisEquilibrium(j, i) = 4
                            End If
                        End If
                    Next
                Next

                If debug Then
                    rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 7==========================")
                    rDebug.WriteArray("WarAB", warAB)
                    rDebug.WriteArray("CapBB", capBB)
                    rDebug.WriteArray("WarBA", warBA)
                    rDebug.WriteArray("CapAA", capAA)
                    rDebug.WriteArray("SQA", sqA)
                    rDebug.WriteArray("SQB", sqB)
                    rDebug.WriteArray("lotRetAWarBBCapAB", lotRetAWarBBCapAB)
                    rDebug.WriteArray("lotRetBWarAACapBA", lotRetBWarAACapBA)
                    rDebug.WriteArray("WarACapB", warACapB)
                    rDebug.WriteArray("WarBCapA", warBCapA)
                    rDebug.WriteArray("NegoBChoice", negoBChoice)
                    rDebug.WriteArray("NegoAChoice", negoAChoice)
                    rDebug.WriteArray("ChoiceA", choiceA)
                    rDebug.WriteArray("rpayoff", rPayoff)
                    rDebug.WriteArray("cpayoff", cPayoff)
                    rDebug.WriteArray("CrisisEquilibrium", crisisEquilibrium)
                End If

                Dim distanceA(nm1, nm1) As Double
                Dim distanceB(nm1, nm1) As Double
                Dim opportunity(nm1, nm1) As Double
                Dim countClash As Double = 0
                Dim countCoerce As Double = 0
                Dim countCompromise As Double = 0
                Dim countNoDispute As Double = 0
                Dim countStatusQuo As Double = 0
                ' Reset every round, so opportunities and proposals from the previous round do not
                ' carry over.
                MathUtility.Fill(-1000, opportunity)
                MathUtility.Fill(-1000, credibleProposal)
                MathUtility.Fill(-1000, proposal)

                ' bestChoice is matched against acquiescence (code 1), A-side acquiescence (8) and
                ' the status quo (7), in that order, so a later match wins a tie. Otherwise the
                ' crisis code is used, and self-pairs are forced to 0. Exact matches work because
                ' bestChoice holds a copy of whichever operand won.
                For i = 0 To nm1
                    For j = 0 To nm1
                        If bestChoice(i, j).Equals(acqBA(i, j)) Then
                            equilibrium(i, j) = 1
                        End If
                        If bestChoice(i, j).Equals(acqAA(i, j)) Then
                            equilibrium(i, j) = 8
                        End If
                        If bestChoice(i, j).Equals(sqA(i, j)) Then
                            equilibrium(i, j) = 7
                        End If
                        If equilibrium(i, j).Equals(0) Then
                            equilibrium(i, j) = crisisEquilibrium(i, j)
                        End If
                        If i.Equals(j) Then
                            equilibrium(i, j) = 0
                        End If

                        ' count the kinds of relationships
                        If Not data(i, iPos).Equals(data(j, iPos)) And (equilibrium(i, j).Equals(2) Or equilibrium(i, j).Equals(4)) And Not i.Equals(j) Then
                            countClash = countClash + 1
                        End If
                        If Not data(i, iPos).Equals(data(j, iPos)) And (equilibrium(i, j).Equals(3) Or equilibrium(i, j).Equals(5) Or equilibrium(i, j).Equals(1) Or equilibrium(i, j).Equals(8)) And Not i.Equals(j) Then
                            countCoerce = countCoerce + 1
                        End If
                        If Not data(i, iPos).Equals(data(j, iPos)) And equilibrium(i, j).Equals(6) And Not i.Equals(j) Then
                            countCompromise = countCompromise + 1
                        End If
                        If data(i, iPos).Equals(data(j, iPos)) And Not i.Equals(j) Then
                            countNoDispute = countNoDispute + 1
                        End If
                        If Not data(i, iPos).Equals(data(j, iPos)) And equilibrium(i, j).Equals(7) And Not i.Equals(j) Then
                            countStatusQuo = countStatusQuo + 1
                        End If

                        ' Picks the row and column actors' payoffs for the outcome code. Code 0,
                        ' as on the diagonal, leaves both at their default of zero.
                        If equilibrium(i, j).Equals(1) Then
                            rPayoff(i, j) = acqBA(i, j)
                            cPayoff(i, j) = acqBB(i, j)
                        ElseIf equilibrium(i, j).Equals(2) Then
                            rPayoff(i, j) = warAA(i, j)
                            cPayoff(i, j) = warAB(i, j)
                        ElseIf equilibrium(i, j).Equals(3) Then
                            rPayoff(i, j) = capBA(i, j)
                            cPayoff(i, j) = capBB(i, j)
                        ElseIf equilibrium(i, j).Equals(4) Then
                            rPayoff(i, j) = warBA(i, j)
                            cPayoff(i, j) = warBB(i, j)
                        ElseIf equilibrium(i, j).Equals(5) Then
                            rPayoff(i, j) = capAA(i, j)
                            cPayoff(i, j) = capAB(i, j)
                        ElseIf equilibrium(i, j).Equals(6) Then
                            rPayoff(i, j) = nego(i, j)
                            cPayoff(i, j) = nego(j, i)
                        ElseIf equilibrium(i, j).Equals(7) Then
                            rPayoff(i, j) = sqA(i, j)
                            cPayoff(i, j) = sqB(i, j)
                        ElseIf equilibrium(i, j).Equals(8) Then
                            rPayoff(i, j) = acqAA(i, j)
                            cPayoff(i, j) = acqAB(i, j)
                        ElseIf equilibrium(i, j).Equals(9) Then
                            rPayoff(i, j) = 0
                            cPayoff(i, j) = 0
                        End If

                        ' Only actors whose veto flag is exactly 1 get a payoff here. The whole
                        ' matrix is summed into forecast row 3.
                        If data(i, iVeto).Equals(1) Then
                            If equilibrium(i, j).Equals(1) Then
                                vetoPayoff(i, j) = acqBA(i, j)
                            ElseIf equilibrium(i, j).Equals(2) Then
                                vetoPayoff(i, j) = warAA(i, j)
                            ElseIf equilibrium(i, j).Equals(3) Then
                                vetoPayoff(i, j) = capBA(i, j)
                            ElseIf equilibrium(i, j).Equals(4) Then
                                vetoPayoff(i, j) = warBA(i, j)
                            ElseIf equilibrium(i, j).Equals(5) Then
                                vetoPayoff(i, j) = capAA(i, j)
                            ElseIf equilibrium(i, j).Equals(6) Then
                                vetoPayoff(i, j) = nego(i, j)
                            ElseIf equilibrium(i, j).Equals(7) Then
                                vetoPayoff(i, j) = sqA(i, j)
                            ElseIf equilibrium(i, j).Equals(8) Then
                                vetoPayoff(i, j) = acqAA(i, j)
                            ElseIf equilibrium(i, j).Equals(9) Then
                                vetoPayoff(i, j) = 0
                            End If
                        End If
                    Next
                Next

                Dim aggressor(nm1, nm1) As Double
                Dim defender(nm1, nm1) As Double
                For i = 0 To nm1
                    For j = 0 To nm1
                        ' Built from the beliefs before this round's update further down. Example:
                        ' doveA 0.5 and doveB 0.3 give an aggressor value of (0.5 + 0.7) / 2 =
                        ' 0.6. defender is the plain average of the two retaliation beliefs.
                        aggressor(i, j) = (1 - doveA(i, j) + (1 - doveB(i, j))) / 2
                        defender(i, j) = (retaliateA(i, j) + retaliateB(i, j)) / 2
                    Next
                Next

                ' Tallies become percentages of all counted ordered pairs. For example, 6 clashes
                ' among 20 counted pairs gives 30. The rows follow relationHeader order.
                Dim totalCount As Double = countClash + countCoerce + countNoDispute + countStatusQuo + countCompromise
                countCompromise = countCompromise / totalCount * 100
                countClash = countClash / totalCount * 100
                countStatusQuo = countStatusQuo / totalCount * 100
                countCoerce = countCoerce / totalCount * 100
                countNoDispute = countNoDispute / totalCount * 100
                relations(0, iRound) = countNoDispute
                relations(1, iRound) = countStatusQuo
                relations(2, iRound) = countCompromise
                relations(3, iRound) = countCoerce
                relations(4, iRound) = countClash

                Dim equilibriumText(nm1, nm1) As String
                ' Code n maps to entry n - 1, so 6 prints as "Bargains". Anything outside 1 to 9,
                ' such as the 0 on the diagonal, prints as its number.
                Dim equilibriumNames As String() = New String() {"Gains", "Provokes", "Coerces", "Retaliates", "Is Coerced", "Bargains", "Silent", "Gives In", "Agree"}
                For i = 0 To nm1
                    For j = 0 To nm1
                        Select Case equilibrium(i, j)
                            Case 1 To 9
                                equilibriumText(i, j) = equilibriumNames(equilibrium(i, j) - 1)
                            Case Else
                                equilibriumText(i, j) = equilibrium(i, j).ToString
                        End Select
                    Next
                Next

                If debug Then
                    rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 8==========================")
                    rDebug.WriteArray("Equilibrium", equilibrium)
                    rDebug.WriteArray("rpayoff", rPayoff)
                    rDebug.WriteArray("cpayoff", cPayoff)
                    rDebug.WriteArray("Aggressor", aggressor)
                    rDebug.WriteArray("Defender", defender)
                    rDebug.WriteArray("Relations", relations)
                    rDebug.WriteArray("EquilibriumText", equilibriumText)
                    rDebug.WriteLine("Checking bargaining Ronud - before loop starts")
                    rDebug.WriteArray("Nego", nego)
                    rDebug.WriteArray("data", data)
                    rDebug.WriteArray("force", force)
                    rDebug.WriteArray("tau", tau)
                    rDebug.WriteArray("RetaliateA", retaliateA)
                    rDebug.WriteArray("RetaliateB", retaliateB)
                    rDebug.WriteArray("probability", probability)
                    rDebug.WriteArray("alpha", alpha)
                    rDebug.WriteArray("proposal", proposal)
                End If

                ' Round tables in r2 and r3 are written for the base run only, so the shocked runs
                ' affect only the r5 comparison and, optionally, r1.
                If iShock = 0 Then
                    r2.WriteLine("==========")
                    r2.WriteArray("Equilibrium" & roundLabel, equilibriumText, playerNames, playerNames)
                End If

                If iShock = 0 AndAlso r3 IsNot Nothing Then
                    r3.WriteLine("==========")
                    r3.WriteArray("Row's Belief that Column Player Favors Aggression over Negotiation" & roundLabel, aggressor, playerNames, playerNames)
                    r3.WriteLine("==========")
                    r3.WriteArray("Row's Belief that Column Player will  Defend itself if Necessary" & roundLabel, defender, playerNames, playerNames)
                End If

                Dim doveADecision(nm1, nm1) As Integer
                Dim doveBDecision(nm1, nm1) As Integer
                Dim proposalCase(nm1, nm1) As Integer

                ' proposals and belief updates
                For i = 0 To nm1
                    For j = 0 To nm1
                        distanceA(i, j) = Abs(data(i, iPos) - data(j, iPos)) * Abs(nego(j, i))
                        distanceB(i, j) = Abs(data(i, iPos) - data(j, iPos)) * Abs(nego(i, j))

                        If equilibrium(i, j).Equals(1) Then
                            proposal(i, j) = data(i, iPos)
                            proposalCase(i, j) = 1
                        End If

                        If equilibrium(i, j).Equals(3) And Not retaliateB(i, j).Equals(1) And data(i, iPos) > data(j, iPos) Then
                            ' j moves toward i by salience times (1 - p) times p of the gap.
                            ' Example: i at 80, j at 20, salience 0.5 and p 0.4 give 20 + 0.5 *
                            ' 0.6 * 0.4 * 60 = 27.2.
                            proposal(i, j) = data(j, iPos) + salient(j, i) * (1 - probability(j, i)) * probability(j, i) * Abs(data(j, iPos) - data(i, iPos))
                            proposalCase(i, j) = 2
                        End If

                        If equilibrium(i, j).Equals(3) And Not retaliateB(i, j).Equals(1) And data(i, iPos) < data(j, iPos) Then
                            proposal(i, j) = data(j, iPos) - salient(j, i) * (1 - probability(j, i)) * probability(j, i) * Abs(data(j, iPos) - data(i, iPos))
                            proposalCase(i, j) = 3
                        End If

                        If equilibrium(i, j).Equals(3) And retaliateB(i, j).Equals(1) Then
                            ' With a certain retaliator the proposal is the p-weighted average of
                            ' the two positions. For example, p 0.75 with positions 80 and 20
                            ' gives 65.
                            proposal(i, j) = probability(i, j) * data(i, iPos) + (1 - probability(i, j)) * data(j, iPos)
                            proposalCase(i, j) = 4
                        End If

                        If equilibrium(i, j).Equals(3) And data(i, iPos).Equals(data(j, iPos)) Then
                            proposal(i, j) = data(j, iPos)
                            proposalCase(i, j) = 5
                        End If

                        If equilibrium(i, j).Equals(5) And Not retaliateA(j, i).Equals(1) And data(i, iPos) > data(j, iPos) Then
                            proposal(i, j) = data(j, iPos) + (salient(j, i) * (1 - probability(j, i)) * probability(j, i) * Abs(data(j, iPos) - data(i, iPos)) + retaliateA(j, i) * salient(j, i) * probability(j, i) * Abs(data(j, iPos) - data(i, iPos)))
                            proposalCase(i, j) = 6
                        End If

                        If equilibrium(i, j).Equals(5) And Not retaliateA(j, i).Equals(1) And data(i, iPos) < data(j, iPos) Then
                            proposal(i, j) = data(j, iPos) - (salient(j, i) * (1 - probability(j, i)) * probability(j, i) * Abs(data(j, iPos) - data(i, iPos)) + retaliateA(j, i) * salient(j, i) * probability(j, i) * Abs(data(j, iPos) - data(i, iPos)))
                            proposalCase(i, j) = 7
                        End If

                        If equilibrium(i, j).Equals(5) And retaliateA(j, i).Equals(1) Then
                            proposal(i, j) = probability(i, j) * data(i, iPos) + (1 - probability(i, j)) * data(j, iPos)
                            proposalCase(i, j) = 8
                        End If

                        If equilibrium(i, j).Equals(5) And data(i, iPos).Equals(data(j, iPos)) Then
                            proposal(i, j) = data(j, iPos)
                            proposalCase(i, j) = 9
                        End If

                        If equilibrium(i, j).Equals(6) And Not retaliateA(j, i).Equals(1) And data(i, iPos) > data(j, iPos) Then
                            proposal(i, j) = data(j, iPos) + (salient(j, i) * probability(j, i) * Abs(data(j, iPos) - data(i, iPos)) + salient(j, i) * (1 - probability(j, i)) * Abs(data(j, iPos) - data(i, iPos)) * retaliateA(j, i))
                            proposalCase(i, j) = 10
                        End If

                        If equilibrium(i, j).Equals(6) And Not retaliateA(j, i).Equals(1) And data(i, iPos) < data(j, iPos) Then
                            proposal(i, j) = data(j, iPos) - (salient(j, i) * probability(j, i) * Abs(data(j, iPos) - data(i, iPos)) + salient(j, i) * (1 - probability(j, i)) * Abs(data(j, iPos) - data(i, iPos)) * retaliateA(j, i))
                            proposalCase(i, j) = 11
                        End If

                        If equilibrium(i, j).Equals(6) And retaliateA(j, i).Equals(1) Then
                            proposal(i, j) = probability(i, j) * data(i, iPos) + (1 - probability(i, j)) * data(j, iPos)
                            proposalCase(i, j) = 12
                        End If

                        If equilibrium(i, j).Equals(6) And data(i, iPos).Equals(data(j, iPos)) Then
                            proposal(i, j) = data(j, iPos)
                            proposalCase(i, j) = 13
                        End If

                        If equilibrium(i, j).Equals(7) Then
                            proposal(i, j) = -1000
                            proposalCase(i, j) = 14
                        End If

                        If equilibrium(i, j).Equals(2) And Not i.Equals(j) And data(i, iPos) > data(j, iPos) Then
                            ' The war payoff shifted by 1 and halved sets the fraction of the gap
                            ' j concedes. Example: warAA 0.2 with i at 80 and j at 20 gives 20 +
                            ' 60 * 0.6 = 56.
                            proposal(i, j) = data(j, iPos) + (data(i, iPos) - data(j, iPos)) * ((warAA(i, j) + 1) / 2)
                            proposalCase(i, j) = 15
                        End If

                        If equilibrium(i, j).Equals(2) And Not i.Equals(j) And data(i, iPos) < data(j, iPos) Then
                            proposal(i, j) = data(j, iPos) - (data(j, iPos) - data(i, iPos)) * ((warAA(i, j) + 1) / 2)
                            proposalCase(i, j) = 16
                        End If

                        If equilibrium(i, j).Equals(2) And data(i, iPos).Equals(data(j, iPos)) Then
                            proposal(i, j) = data(i, iPos)
                            proposalCase(i, j) = 17
                        End If

                        If equilibrium(i, j).Equals(4) And Not i.Equals(j) And data(i, iPos) > data(j, iPos) Then
                            proposal(i, j) = data(j, iPos) + (data(i, iPos) - data(j, iPos)) * ((warBA(i, j) + 1) / 2)
                            proposalCase(i, j) = 18
                        End If

                        If equilibrium(i, j).Equals(4) And Not i.Equals(j) And data(i, iPos) < data(j, iPos) Then
                            proposal(i, j) = data(j, iPos) - (data(j, iPos) - data(i, iPos)) * ((warBA(i, j) + 1) / 2)
                            proposalCase(i, j) = 19
                        End If

                        If equilibrium(i, j).Equals(4) And data(i, iPos).Equals(data(j, iPos)) Then
                            proposal(i, j) = data(j, iPos)
                            proposalCase(i, j) = 20
                        End If

                        If equilibrium(i, j).Equals(8) Then
                            proposal(i, j) = data(j, iPos)
                            proposalCase(i, j) = 21
                        End If

                        ' Proposals are clamped into this round's span. Afterwards, codes 0 and 9
                        ' are set to j's own position, so they bypass the clamp. Status-quo
                        ' proposals are caught again by their code in the credibility step.
                        proposal(i, j) = Min(proposal(i, j), currentMaxPosition)
                        proposal(i, j) = Max(proposal(i, j), currentMinPosition)

                        If equilibrium(i, j).Equals(0) Or equilibrium(i, j).Equals(9) Then
                            proposal(i, j) = data(j, iPos)
                            proposalCase(i, j) = 22
                        End If

                        ' update beliefs from the crisis outcome
                        If crisisEquilibrium(i, j).Equals(2) Then
                            retaliateB(i, j) = 1
                        End If
                        If crisisEquilibrium(i, j).Equals(3) Then
                            retaliateB(i, j) = 0
                        End If
                        If crisisEquilibrium(i, j).Equals(4) Then
                            retaliateA(j, i) = 1
                        End If
                        If crisisEquilibrium(i, j).Equals(5) Then
                            retaliateA(j, i) = 0
                        End If
                        If crisisEquilibrium(i, j).Equals(6) And (Not retaliateA(j, i).Equals(0) Or Not doveB(i, j).Equals(0)) Then
                            retaliateA(j, i) = retaliateA(j, i) / (retaliateA(j, i) + doveB(i, j) * (1 - retaliateA(j, i)))
                        End If

                        ' Bayes-style revision of doveA. Example: doveB, retaliateA, doveA and
                        ' retaliateB all 0.5 give 0.125 / (0.125 + 0.25) = 0.333. The fixed
                        ' assignments for codes 4 and 5 come last, so they take precedence.
                        ' doveADecision records the rule used for the debug report.
                        If choiceBranchB(i, j).Equals(lotRetBWarAACapBA(i, j)) Then
                            doveADecision(j, i) = 1
                            doveA(j, i) = (1 - doveB(i, j)) * (1 - retaliateA(j, i)) * doveA(j, i) / ((1 - doveB(i, j)) * (1 - retaliateA(j, i)) * doveA(j, i) + (1 - retaliateB(i, j)) * (1 - doveA(j, i)))
                        End If
                        ' Double.Equals, unlike the = operator, treats NaN as equal to NaN, so
                        ' this test does detect a NaN belief.
                        If choiceBranchB(i, j).Equals(nego(i, j)) And doveA(j, i).Equals(Double.NaN) Then
                            doveADecision(j, i) = 101
                            doveA(j, i) = 0.5
                        End If
                        If crisisEquilibrium(i, j).Equals(2) Or crisisEquilibrium(i, j).Equals(3) Then
                            doveADecision(j, i) = 2
                            doveA(j, i) = (1 - doveB(i, j)) * (1 - retaliateA(j, i)) * doveA(j, i) / ((1 - doveB(i, j)) * (1 - retaliateA(j, i)) * doveA(j, i) + (1 - retaliateB(i, j)) * (1 - doveA(j, i)))
                        End If
                        If crisisEquilibrium(i, j).Equals(4) Then
                            doveADecision(j, i) = 3
                            doveA(j, i) = 1
                        ElseIf crisisEquilibrium(i, j).Equals(5) Then
                            doveADecision(j, i) = 4
                            doveA(j, i) = 1
                        End If

                        If branchLotRetA(j, i).Equals(nego(j, i)) Then
                            ' Example: doveA, retaliateB, doveB and retaliateA all 0.5 give 0.375
                            ' / (0.375 + 0.375) = 0.5, so an even prior stays even.
                            doveB(i, j) = (doveA(j, i) + (1 - doveA(j, i)) * retaliateB(i, j)) * doveB(i, j) / ((doveA(j, i) + (1 - doveA(j, i)) * retaliateB(i, j)) * doveB(i, j) + (retaliateA(j, i) + (1 - doveA(j, i)) * retaliateB(i, j)) * (1 - doveB(i, j)))
                            doveBDecision(i, j) = 1
                        End If
                        ' Codes 2, 4 or 5 on the reverse pair set doveB to 0. Code 3 only records
                        ' the case and leaves the belief as it is.
                        If crisisEquilibrium(j, i).Equals(5) Or crisisEquilibrium(j, i).Equals(4) Or crisisEquilibrium(j, i).Equals(2) Then
                            doveB(i, j) = 0
                            doveBDecision(i, j) = 2
                        End If
                        If crisisEquilibrium(j, i).Equals(3) Then
                            doveBDecision(i, j) = 3
                        End If
                    Next
                Next

                If debug Then
                    rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 8a==========================")
                    rDebug.WriteLine("Checking bargaining Ronud - after loop")
                    rDebug.WriteArray("Nego", nego)
                    rDebug.WriteArray("data", data)
                    rDebug.WriteArray("force", force)
                    rDebug.WriteArray("tau", tau)
                    rDebug.WriteArray("RetaliateA", retaliateA)
                    rDebug.WriteArray("RetaliateB", retaliateB)
                    rDebug.WriteArray("probability", probability)
                    rDebug.WriteArray("alpha", alpha)
                    rDebug.WriteArray("proposal", proposal)
                End If

                ' Any belief turned NaN by a zero denominator above is reset to 0.5 and tagged 104
                ' or 105. This keeps NaN out of next round's lotteries and branch values.
                For i = 0 To nm1
                    For j = 0 To nm1
                        If Double.IsNaN(doveA(i, j)) Then
                            doveA(i, j) = 0.5
                            doveADecision(i, j) = 104
                        End If
                        If Double.IsNaN(doveB(i, j)) Then
                            doveB(i, j) = 0.5
                            doveBDecision(i, j) = 105
                        End If
                    Next
                Next

                ' clean up arrays
                bestChoice = Nothing
                choiceBranchA = Nothing
                choiceBranchB = Nothing
                warABOrCapBB = Nothing
                negoOrLotRetA = Nothing
                warBAOrCapAA = Nothing
                branchSQ = Nothing
                branchAcq = Nothing
                branchLotRetA = Nothing
                warBAOrCapAA2 = Nothing
                negoOrLotRetB = Nothing
                warABOrCapBB2 = Nothing

                ' opportunities
                For i = 0 To nm1
                    For j = 0 To nm1
                        If data(j, iPos) < data(i, iPos) And currentFlexibility(i) + currentFlexibility(j) > 0 Then
                            opportunity(j, i) = data(i, iPos) - currentFlexibility(i) / (currentFlexibility(i) + currentFlexibility(j)) * Abs(data(i, iPos) - data(j, iPos))
                        End If
                        If data(j, iPos) > data(i, iPos) And currentFlexibility(i) + currentFlexibility(j) > 0 Then
                            opportunity(j, i) = data(i, iPos) + currentFlexibility(i) / (currentFlexibility(i) + currentFlexibility(j)) * Abs(data(j, iPos) - data(i, iPos))
                        End If
                        If data(j, iPos) < data(i, iPos) And (currentFlexibility(i) + currentFlexibility(j)).Equals(0) Then
                            opportunity(j, i) = data(i, iPos) - currentFlexibility(i) / 1 * Abs(data(i, iPos) - data(j, iPos))
                        End If
                        If data(j, iPos) > data(i, iPos) And (currentFlexibility(i) + currentFlexibility(j)).Equals(0) Then
                            opportunity(j, i) = data(i, iPos) + currentFlexibility(i) / 1 * Abs(data(j, iPos) - data(i, iPos))
                        End If
                        ' Status-quo pairs get the coercion-style point instead, and equal
                        ' positions give i's position. The checks that follow send any point
                        ' outside this round's span, or past j's own position, back to j's
                        ' position. The -1000 tests leave the sentinel untouched.
                        If equilibrium(j, i).Equals(7) And Not retaliateB(j, i).Equals(1) And data(j, iPos) > data(i, iPos) Then
                            opportunity(j, i) = data(i, iPos) + salient(i, j) * (1 - probability(i, j)) * probability(i, j) * Abs(data(i, iPos) - data(j, iPos))
                        End If
                        If equilibrium(j, i).Equals(7) And Not retaliateB(j, i).Equals(1) And data(j, iPos) < data(i, iPos) Then
                            opportunity(j, i) = data(i, iPos) - salient(i, j) * (1 - probability(i, j)) * probability(i, j) * Abs(data(i, iPos) - data(j, iPos))
                        End If
                        If data(j, iPos) = data(i, iPos) Then
                            opportunity(j, i) = data(i, iPos)
                        End If
                        If opportunity(j, i) < currentMinPosition And opportunity(j, i) > -1000 Then
                            opportunity(j, i) = data(j, iPos)
                        End If
                        If opportunity(j, i) > currentMaxPosition Then
                            opportunity(j, i) = data(j, iPos)
                        End If
                        If data(j, iPos) > data(i, iPos) And opportunity(j, i) > data(j, iPos) Then
                            opportunity(j, i) = data(j, iPos)
                        End If
                        If data(j, iPos) < data(i, iPos) And opportunity(j, i) < data(j, iPos) Then
                            opportunity(j, i) = data(j, iPos)
                        End If
                        If opportunity(j, i) < currentMinPosition And opportunity(j, i) > -1000 Then
                            opportunity(j, i) = data(j, iPos)
                        End If
                    Next
                Next

                If debug Then
                    rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 8b==========================")
                    rDebug.WriteArray("opportunity", opportunity)
                    rDebug.WriteArray("proposal", proposal)
                    rDebug.WriteArray("CredibleProposal", credibleProposal)
                End If

                ' credible proposals
                Dim accepted(nm1, nm1) As Double
                Dim proposalDistance(nm1, nm1) As Double
                For i = 0 To nm1
                    For j = 0 To nm1
                        proposalDistance(j, i) = Abs(proposal(j, i) - data(i, iPos)) / range * 100
                        If (proposalDistance(j, i) <= data(i, iFlex) Or equilibrium(j, i).Equals(3)) And Not equilibrium(j, i).Equals(7) Then
                            accepted(j, i) = 1
                            credibleProposal(j, i) = proposal(j, i)
                        ElseIf accepted(j, i) = 0 Then
                            credibleProposal(j, i) = -1000
                        End If
                        ' A -1000 proposal or a status-quo outcome ends up not accepted, and the
                        ' sentinel is set in all three matrices, so it carries no weight in the
                        ' position average.
                        If proposal(j, i).Equals(-1000) Or equilibrium(j, i).Equals(7) Then
                            accepted(j, i) = 0
                            credibleProposal(j, i) = -1000
                            proposal(j, i) = -1000
                        End If
                        ' From the optimization start round on, an actor flagged optimize swaps in
                        ' its opportunity when that lies closer to its own position than the
                        ' credible proposal. A -1000 credible value is far from any real position,
                        ' so a real opportunity wins there. The accepted flag is not changed.
                        If optimizationStartBargainingRound - 1 <= iRound And optimize(j).Equals(1) AndAlso Abs(opportunity(j, i) - data(j, iPos)) < Abs(credibleProposal(j, i) - data(j, iPos)) Then
                            credibleProposal(j, i) = opportunity(j, i)
                        End If
                    Next
                Next

                If debug Then
                    rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 9==========================")
                    rDebug.WriteLine("MeanWt " & meanPos.ToString & " range " & range.ToString)
                    rDebug.WriteArray("Equilibrium", equilibrium)
                    rDebug.WriteArray("CrisisEquilibrium", crisisEquilibrium)
                    rDebug.WriteArray("RetaliateA", retaliateA)
                    rDebug.WriteArray("RetaliateB", retaliateB)
                    rDebug.WriteArray("a", distanceA)
                    rDebug.WriteArray("b", distanceB)
                    rDebug.WriteArray("Proposal Decision Case", proposalCase)
                    rDebug.WriteArray("proposal", proposal)
                    rDebug.WriteArray("DoveA Decision Case", doveADecision)
                    rDebug.WriteArray("DoveA", doveA)
                    rDebug.WriteArray("DoveB Decision Case", doveBDecision)
                    rDebug.WriteArray("DoveB", doveB)
                    rDebug.WriteArray("opportunity", opportunity, , , -1000)
                    rDebug.WriteLine("Range " & range.ToString)
                    rDebug.WriteArray("data", data)
                    rDebug.WriteArray("temphold1", proposalDistance)
                    rDebug.WriteArray("temphold", accepted)
                    rDebug.WriteArray("CredibleProposal", credibleProposal)
                End If

                If iShock = 0 Then
                    r2.WriteLine("==========")
                    ' The current positions are appended as an extra row and column labelled
                    ' "Position", so each proposal can be read against both actors' positions.
                    r2.WriteArray("Credible Proposals" & roundLabel, MathUtility.ExtendMatrix(credibleProposal, MathUtility.GetColumn(data, iPos)), MathUtility.ExtendVector(playerNames, "Position"), MathUtility.ExtendVector(playerNames, "Position"), -1000)
                    If mainForm.license.isAccessLevel(Helper.EnumAccessLevel.ADVANCED) Then
                        r2.WriteLine("==========")
                        r2.WriteArray("Opportunities" & roundLabel, MathUtility.ExtendMatrix(opportunity, MathUtility.GetColumn(data, iPos)), MathUtility.ExtendVector(playerNames, "Position"), MathUtility.ExtendVector(playerNames, "Position"), -1000)
                    End If
                End If

                ' costs borne and inflicted
                totalSum = 0
                Dim costs(nm1) As Double
                Dim costly(nm1, nm1) As Double
                Dim uGainTotal As Double = 0
                For i = 0 To nm1
                    For j = 0 To nm1
                        Select Case equilibrium(j, i)
                            Case 3
                                costs(i) = costs(i) + gamma(i, j)
                                costly(i, j) = costly(i, j) + gamma(i, j)
                            Case 2
                                costs(i) = costs(i) + tau(i, j)
                                costly(i, j) = costly(i, j) + tau(i, j)
                            Case 4
                                costs(i) = costs(i) + alpha(i, j) + force(i, j)
                                costly(i, j) = costly(i, j) + alpha(i, j) + force(i, j)
                            Case 5
                                costs(i) = costs(i) + force(i, j)
                                costly(i, j) = costly(i, j) + force(i, j)
                        End Select
                        Select Case equilibrium(i, j)
                            Case 3
                                costs(i) = costs(i) + force(i, j)
                                costly(i, j) = costly(i, j) + force(i, j)
                            Case 2
                                costs(i) = costs(i) + alpha(i, j) + force(i, j)
                                costly(i, j) = costly(i, j) + alpha(i, j) + force(i, j)
                            Case 4
                                costs(i) = costs(i) + tau(i, j)
                                costly(i, j) = costly(i, j) + tau(i, j)
                            Case 5
                                costs(i) = costs(i) + gamma(i, j)
                                costly(i, j) = costly(i, j) + gamma(i, j)
                        End Select
                        totalSum = totalSum + costly(i, j)
                        uGainTotal = uGainTotal + uGainB(i, j)
                    Next
                Next

                ' Net utility gain for the round: the sum of all pairwise gains minus the sum of
                ' all costs borne.
                weightedUtilityGain(iRound) = uGainTotal - totalSum
                forecast(0, iRound) = meanPos
                forecast(1, iRound) = meanPos
                forecast(2, iRound) = medianPos

                ' veto players
                Dim vetoPositions As Double() = MathUtility.GetColumn(data, iPos)
                Dim vetoMin As Double = MathUtility.Min(vetoPositions)
                Dim vetoMax As Double = MathUtility.Max(vetoPositions)
                totalSum = MathUtility.Sum(MathUtility.GetColumn(data, iVeto))
                For i = 0 To nm1
                    If data(i, iVeto).Equals(1) Then
                        vetoPositions(i) = data(i, iPos)
                    Else
                        vetoPositions(i) = vetoMin
                    End If
                Next
                If totalSum > 0 Then
                    forecast(6, iRound) = MathUtility.Max(vetoPositions)
                Else
                    forecast(6, iRound) = 999
                End If
                For i = 0 To nm1
                    If data(i, iVeto).Equals(0) Then
                        vetoPositions(i) = vetoMax
                    End If
                Next
                If totalSum > 0 Then
                    forecast(5, iRound) = MathUtility.Min(vetoPositions)
                Else
                    forecast(5, iRound) = 999
                End If
                forecast(3, iRound) = MathUtility.Sum(vetoPayoff)
                forecast(4, iRound) = weightedUtilityGain(iRound)

                If debug Then
                    rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 10==========================")
                    rDebug.WriteArray("Costs", costs)
                    rDebug.WriteArray("Costly", costly)
                    rDebug.WriteArray("wtUGain", weightedUtilityGain)
                    rDebug.WriteArray("rpayoff", rPayoff)
                    rDebug.WriteArray("Forecast", forecast)
                End If

                ' flexibility update
                Dim limit(nm1) As Double
                Dim limit2(nm1) As Double
                For i = 0 To nm1
                    For j = 0 To nm1
                        Select Case equilibrium(j, i)
                            Case 2 To 5
                                limit(j) = limit(j) + 1
                            Case 6
                                limit2(j) = limit2(j) + 1
                        End Select
                    Next
                Next

                ' The new flexibility averages a cut by the crisis share and a rise by the
                ' negotiation share. Example: flexibility 40, nm1 4, 2 crises and 1 negotiation
                ' give termA 20 and termB 50, so 35. termA cannot go below zero because limit
                ' counts at most nm1 opponents.
                For i = 0 To nm1
                    ' FIXTYPE_FLEXIBILITY or FIXTYPE_BOTH lets flexibility move, and
                    ' FIXTYPE_POSITION or FIXTYPE_BOTH lets positions move. Actors with a fixed
                    ' position keep both.
                    If fixedPosition(i).Equals(0) AndAlso (ProjectData.fixedPositionOption = FixType.FIXTYPE_FLEXIBILITY Or ProjectData.fixedPositionOption = FixType.FIXTYPE_BOTH) Then
                        termA = currentFlexibility(i) - currentFlexibility(i) * (limit(i) / nm1)
                        termB = currentFlexibility(i) + currentFlexibility(i) * (limit2(i) / nm1)
                        currentFlexibility(i) = (termA + termB) / 2
                        currentFlexibility(i) = Min(currentFlexibility(i), maxProbabilityPer(iFlex))
                    End If
                    If debug Then
                        rDebug.WriteLine("i_flexibility," & i.ToString & "," & fixedPosition(i).ToString & "," & currentFlexibility(i).ToString)
                    End If
                Next

                ' The updated flexibility and this round's costs are stored. The next round reads
                ' flexibility back from data.
                MathUtility.SetColumn(data, iFlex, currentFlexibility)
                MathUtility.SetColumn(rbrCost, iRound, costs)

                ' influence update
                Dim totalCost As Double = MathUtility.Sum(costs)
                If totalCost.Equals(0) Then
                    totalCost = 1
                End If
                If ProjectData.ToggleInfluence Then
                    tempVector = MathUtility.DoFunction(costs, "/", totalCost)
                    For i = 0 To nm1
                        data(i, iRes) = data(i, iRes) * (1 - tempVector(i))
                    Next
                Else
                    MathUtility.SetColumn(data, iRes, influence)
                End If
                ' The floor keeps influence positive so later divisions by influence totals remain
                ' defined.
                For i = 0 To nm1
                    data(i, iRes) = Max(data(i, iRes), 0.001)
                Next

                ' salience update
                For i = 0 To nm1
                    For j = 0 To nm1
                        If i.Equals(j) Then
                            costDifference(i, j) = 0
                        Else
                            costDifference(i, j) = costly(i, j) - costly(j, i)
                        End If
                    Next
                Next

                ' A positive difference raises salience by that share of the remaining headroom,
                ' and a negative one shrinks it proportionally. Example: 0.4 with +0.1 becomes
                ' 0.46, and with -0.1 it becomes 0.36. The clamp keeps the result between 1.0E-34
                ' and 1.
                For i = 0 To nm1
                    For j = 0 To nm1
                        If costDifference(i, j) > 0 Then
                            salient(i, j) = salient(i, j) + (1 - salient(i, j)) * costDifference(i, j)
                        ElseIf costDifference(i, j) < 0 Then
                            salient(i, j) = salient(i, j) - salient(i, j) * Abs(costDifference(i, j))
                        End If
                        salient(i, j) = Max(Min(salient(i, j), maxProbabilityPer(iSal) / 100), minProbabilityPer(iSal) / 100)
                    Next
                Next

                ' With ToggleSalience on, each actor's salience becomes 100 times the mean of its
                ' row. Example: a row of 0.4, 0.46 and 0.36 gives 40.67. With it off, the base
                ' salience is restored every round.
                If ProjectData.ToggleSalience Then
                    For i = 0 To nm1
                        totalSum = MathUtility.Sum(MathUtility.GetRow(salient, i))
                        data(i, iSal) = 100 * totalSum / size
                    Next
                Else
                    MathUtility.SetColumn(data, iSal, salience)
                End If

                If debug Then
                    rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 11==========================")
                    rDebug.WriteArray("limit", limit)
                    rDebug.WriteArray("limit2", limit2)
                    rDebug.WriteArray("rptCost", rbrCost)
                    rDebug.WriteArray("flexibility", currentFlexibility)
                    rDebug.WriteLine("green " & totalCost.ToString)
                    rDebug.WriteArray("yellow", costDifference)
                    rDebug.WriteArray("Salient", salient)
                    rDebug.WriteArray("data", data)
                End If

                ' Tiny costs are zeroed only for the report that follows. Influence and salience
                ' have already been updated from the unrounded values.
                For i = 0 To nm1
                    For j = 0 To nm1
                        If costly(i, j) < 0.00001 Then
                            costly(i, j) = 0
                        End If
                    Next
                Next

                If iShock = 0 AndAlso mainForm.license.isAccessLevel(Helper.EnumAccessLevel.ADVANCED) Then
                    r2.WriteLine("==========")
                    r2.WriteArray("Salience" & roundLabel, salient, playerNames, playerNames)
                    r2.WriteLine("==========")
                    r2.WriteArray("Costs Borne by and Inflicted by Stakeholders" & roundLabel, costly, playerNames, playerNames)
                End If

                ' The positions this round was computed from are recorded before they are moved,
                ' so the shocked-actor tables show them round by round.
                For i = 0 To nm1
                    roundPositions(i, iRound) = data(i, iPos)
                Next

                ' The last round stops here. Positions are not moved and no shock is applied after
                ' the final round's results are recorded.
                If iRound.Equals(nRoundsM1) Then
                    Exit For
                End If

                ' Snapshot written to the debug report, so the data before the proposal adjustment
                ' can be compared with the adjusted data.
                Dim dataCopy(nm1, data.GetUpperBound(1)) As Double
                For i = 0 To nm1
                    For j = 0 To data.GetUpperBound(1)
                        dataCopy(i, j) = data(i, j)
                    Next
                Next

                If debug Then
                    rDebug.WriteLine("==========")
                    rDebug.WriteArray("Data before credible prop. adjustment" & roundLabel, dataCopy, playerNames, ProjectData.columnNames)
                End If

                ' new positions from the credible proposals
                Dim newPosition(nm1) As Double
                For j = 0 To nm1
                    If fixedPosition(j).Equals(0) AndAlso (ProjectData.fixedPositionOption = FixType.FIXTYPE_POSITION Or ProjectData.fixedPositionOption = FixType.FIXTYPE_BOTH) Then
                        newPosition(j) = MathUtility.GetWeightedMean(MathUtility.GetColumn(credibleProposal, j), MathUtility.GetColumn(accepted, j))
                        data(j, iPos) = Max(minPosition, Min(maxPosition, newPosition(j)))
                    End If
                Next

                If debug Then
                    rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 12==========================")
                    rDebug.WriteArray("CredibleProposal", credibleProposal)
                    rDebug.WriteArray("temphold", accepted)
                    rDebug.WriteArray("tempArray", newPosition)
                    rDebug.WriteArray("Data after credible prop. adjustment" & roundLabel, data, playerNames, ProjectData.columnNames)
                End If

                ' random shocks
                If iShock > 0 Then
                    Dim shockProb As Double
                    Dim shockMagnitude As Double

                    If debug Then
                        rDebug.WriteLine("Model ---- Shocking Influence")
                    End If
                    shockProb = ProjectData.probabilityShocks(ProjectData.INFLUENCE) * 0.01
                    shockMagnitude = ProjectData.probabilityShocksMagnitude(ProjectData.INFLUENCE) * 0.01
                    DoShocksNew(data, shockProb, shockMagnitude, iRes)

                    If debug Then
                        rDebug.WriteLine("Model ---- Shocking Position")
                    End If
                    shockProb = ProjectData.probabilityShocks(ProjectData.POSITION) * 0.01
                    shockMagnitude = ProjectData.probabilityShocksMagnitude(ProjectData.POSITION) * 0.01
                    DoShocksNew(data, shockProb, shockMagnitude, iPos)
                    ' The position bounds used inside DoShocksNew are the extremes of Double, so
                    ' shocked positions are clamped again here to the base span.
                    For i = 0 To nm1
                        data(i, iPos) = Max(minPosition, Min(maxPosition, data(i, iPos)))
                    Next

                    If debug Then
                        rDebug.WriteLine("Model ---- Shocking Salience")
                    End If
                    shockProb = ProjectData.probabilityShocks(ProjectData.SALIENCE) * 0.01
                    shockMagnitude = ProjectData.probabilityShocksMagnitude(ProjectData.SALIENCE) * 0.01
                    DoShocksNew(data, shockProb, shockMagnitude, iSal)

                    If debug Then
                        rDebug.WriteLine("Model ---- Shocking Flexibility")
                    End If
                    shockProb = ProjectData.probabilityShocks(ProjectData.FLEXIBILITY) * 0.01
                    shockMagnitude = ProjectData.probabilityShocksMagnitude(ProjectData.FLEXIBILITY) * 0.01
                    DoShocksNew(data, shockProb, shockMagnitude, iFlex)
                End If

                If debug Then
                    rDebug.WriteArray("Data after random shocks" & roundLabel, data, playerNames, ProjectData.columnNames)
                End If
            Next

            ' smoothed mean and end rule
            Dim forecastMean As Double() = MathUtility.GetRow(forecast, 0)
            forecast(0, 0) = (forecastMean(0) + forecastMean(1)) / 2
            For i = 1 To nRoundsM1 - 1
                forecast(0, i) = (forecastMean(i - 1) + forecastMean(i) + forecastMean(i + 1)) / 3
            Next
            ' The flag is 1 when the veto payoff sum falls from one round to the next with both
            ' values non-zero, or when the net gain falls. And binds tighter than Or, so the zero
            ' checks apply only to the veto comparison. The last round copies the previous round's
            ' flag.
            For i = 0 To nRoundsM1 - 1
                If forecast(3, i) > forecast(3, i + 1) And (forecast(3, i) <> 0 And forecast(3, i + 1) <> 0) Or forecast(4, i) > forecast(4, i + 1) Then
                    forecast(7, i) = 1
                Else
                    forecast(7, i) = 0
                End If
            Next
            forecast(0, nRoundsM1) = (forecastMean(nRoundsM1 - 1) + forecastMean(nRoundsM1)) / 2
            forecast(7, nRoundsM1) = forecast(7, nRoundsM1 - 1)

            If debug Then
                rDebug.WriteLine("Round " & (iRound + 1).ToString & " Checkpoint 99==========================")
                rDebug.WriteArray("Forecast", forecast)
            End If

            ' Full round-by-round tables for the base run, and for every run when
            ' fullShockRunReport is set. The coalition tables also need ADMIN access and the
            ' Networker option.
            If iShock = 0 Or ProjectData.fullShockRunReport Then
                If ProjectData.fullShockRunReport Then
                    r1.WriteLine("--------- Shocked Run pass " & iShock.ToString & "------------------------------")
                End If
                r1.WriteLine("==========")
                r1.WriteArray("Round by Round Positions", rbrPosition, playerNames)
                r1.WriteLine("==========")
                r1.WriteArray("Round by Round Forecasts", forecast, forecastHeader)
                r1.WriteLine("==========")
                r1.WriteArray("Round by Round Summary of Actor Relationships", relations, relationHeader)
                If mainForm.license.isAccessLevel(Helper.EnumAccessLevel.ADMIN) AndAlso ProjectData.Networker Then
                    r1.WriteLine("==========")
                    r1.WriteArray("Round by Round Coalition and Selectorate Assessment", coalitionAssessment, , coalitionHeader)
                    r1.WriteLine("==========")
                    r1.WriteArray("Round by Round Pivotal Coalition Membership", coalitionMembership)
                End If
                r1.WriteLine("==========")
                r1.WriteArray("Round by Round Salience", rbrSalience, playerNames)
                r1.WriteLine("==========")
                r1.WriteArray("Round by Round Influence", rbrInfluence, playerNames)
                r1.WriteLine("==========")
                r1.WriteArray("Round by Round Power", rbrPower, playerNames)
                r1.WriteLine("==========")
                r1.WriteArray("Resolve (--> 0) or Flexibility (--> 100)", rbrFlexibility, playerNames)
            End If

            ' costs as a share of each round's total
            Dim costColumn As Double()
            For j = 0 To nRoundsM1
                costColumn = MathUtility.GetColumn(rbrCost, j)
                totalSum = MathUtility.Sum(costColumn)
                If totalSum <> 0 Then MathUtility.SetColumn(rbrCost, j, MathUtility.DoFunction(costColumn, "/", totalSum))
            Next
            For i = 0 To nm1
                For j = 0 To nRoundsM1
                    rbrCost(i, j) = rbrCost(i, j) * 100
                Next
            Next

            If iShock = 0 Then
                r1.WriteLine("==========")
                r1.WriteArray("Round by Round Costs", rbrCost, playerNames)
            End If

            ' keep the positions of the shocked actors and the smoothed mean
            For k = 0 To shockedCount - 1
                j = shockedAgents(k)
                For iRound = 0 To nRoundsM1
                    shockResults(iShock, iRound, k + 1) = roundPositions(j, iRound)
                Next
            Next
            For iRound = 0 To nRoundsM1
                shockResults(iShock, iRound, 0) = forecast(0, iRound)
            Next
        Next

        ' One table per column of shockResults, with runs as rows (Base Case first) and rounds as
        ' columns. The first table is the smoothed mean, and each further table is one flagged
        ' actor, labelled with its trimmed name and, if present, its group.
        If nShockedRounds > 0 Then
            Dim shockTable(nShockedRounds, nRoundsM1) As Double
            Dim shockRowNames(nShockedRounds) As String
            For i = 0 To nShockedRounds
                If i = 0 Then
                    shockRowNames(i) = "Base Case"
                Else
                    shockRowNames(i) = "Shock " & i.ToString
                End If
            Next
            For k = 0 To shockedCount
                For i = 0 To nShockedRounds
                    For j = 0 To nRoundsM1
                        shockTable(i, j) = shockResults(i, j, k)
                    Next
                Next
                r5.WriteLine("==========")
                If k = 0 Then
                    r5.WriteArray("Smoothed Mean", shockTable, shockRowNames)
                Else
                    Dim groupName As String = groupNames(shockedAgents(k - 1)).Trim
                    Dim stakeholderName As String = playerNames(shockedAgents(k - 1)).Trim
                    If groupName.Length > 0 Then
                        stakeholderName = stakeholderName & " (" & groupName & ")"
                    End If
                    r5.WriteArray("Stakeholder: " & stakeholderName, shockTable, shockRowNames)
                End If
            Next
        End If

        CloseReports()
    End Sub

    ''' <summary>
    ''' Closes r1, r2 and whichever optional writers were opened, clears r1 to r5 and hides the
    ''' progress bar. rDebug is closed but keeps its reference. process calls this after writing the
    ''' last report.
    ''' </summary>
    Public Sub CloseReports()
        r1.CloseOutput()
        r2.CloseOutput()
        If r3 IsNot Nothing Then
            r3.CloseOutput()
        End If
        If r4 IsNot Nothing Then
            r4.CloseOutput()
        End If
        If r5 IsNot Nothing Then
            r5.CloseOutput()
        End If
        If rDebug IsNot Nothing Then
            rDebug.CloseOutput()
        End If
        r1 = Nothing
        r2 = Nothing
        r3 = Nothing
        r4 = Nothing
        r5 = Nothing
        mainForm.ProgressBar.Visible = False
    End Sub

    ''' <summary>
    ''' Variant of DoShocksNew in which the magnitude is the raw uniform draw, up to 100% of the
    ''' value, and only Rnd is used. process calls DoShocksNew, not this routine.
    ''' </summary>
    Public Sub DoShocksObsolete(ByRef data(,) As Double, shockProb As Double, column As Integer)
        If shockProb > 0 Then
            Dim i As Integer
            For i = 0 To data.GetUpperBound(0)
                Dim magnitude As Double = Rnd()
                Dim direction As Double = Rnd()
                If Rnd() <= shockProb Then
                    If direction >= 0.5 Then
                        data(i, column) = data(i, column) + data(i, column) * magnitude
                    ElseIf direction < 0.5 Then
                        data(i, column) = data(i, column) - data(i, column) * magnitude
                    End If
                End If
                data(i, column) = Max(minProbabilityPer(column), Min(maxProbabilityPer(column), data(i, column)))
            Next
        End If
    End Sub

    ''' <summary>
    ''' For each actor, with probability shockProb, the column value is scaled up or down by a
    ''' random fraction of shockMagnitude and then clamped to the column bounds. column must be 0 to
    ''' 3, because the bound arrays have four entries. When shockProb is 0 or less, nothing is drawn
    ''' and nothing changes.
    ''' </summary>
    Public Sub DoShocksNew(ByRef data(,) As Double, shockProb As Double, shockMagnitude As Double, column As Integer)
        If shockProb > 0 Then
            Dim i As Integer
            For i = 0 To data.GetUpperBound(0)
                Dim magnitude As Double
                Dim direction As Double
                Dim draw As Double
                Dim randomValue As Double
                ' Three draws are taken for every actor, whether or not a shock applies, so the
                ' random sequence advances the same way for every actor.
                If testRandomNumberRepeatable Then
                    randomValue = MathUtility.RandomGenerator(rDebug)
                    direction = MathUtility.RandomGenerator(rDebug)
                    draw = MathUtility.RandomGenerator(rDebug)
                Else
                    randomValue = Rnd()
                    direction = Rnd()
                    draw = Rnd()
                End If
                ' Example: a magnitude setting of 20% (0.2) with a draw of 0.5 gives 0.1, so a
                ' value of 40 becomes 44 or 36 depending on the direction draw.
                magnitude = randomValue * shockMagnitude
                If draw <= shockProb Then
                    If direction >= 0.5 Then
                        data(i, column) = data(i, column) + data(i, column) * magnitude
                    ElseIf direction < 0.5 Then
                        data(i, column) = data(i, column) - data(i, column) * magnitude
                    End If
                End If
                ' The clamp runs for every actor, shocked or not. For influence it also restores
                ' the positive floor after a downward shock.
                data(i, column) = Max(minProbabilityPer(column), Min(maxProbabilityPer(column), data(i, column)))
            Next
        End If
    End Sub

End Class
