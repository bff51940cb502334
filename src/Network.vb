''' <summary>
''' Builds networks of players from a square utility matrix, scores players and networks for
''' cohesion and permeability, and records the network whose members' column-1 values lie closest to
''' a weighted forecast for round iRound. Each player's highest-utility partner forms a bond. Linked
''' players are labeled with the largest 1-based index among them and their partners, and players
''' sharing a label fill one block of cluster4. Cohesion and permeability sum CDUtility inside and
''' outside those blocks. Results go into the caller's Networks (ten columns), Bonds, W (six
''' columns) and coalition arrays, and CDUtility's diagonal is left at 1.
''' </summary>
Module Network

    Sub Networker(ByRef CDUtility As Double(,), ByRef data As Double(,), playerNames As String(), ByVal iRound As Integer, Rounds As Integer, ByRef rDebug As Reporter, Debug As Boolean, ByRef Networks As Double(,), ByRef Bonds As Double(,), ByRef W As Double(,), ByRef coalition As String(,))
        ' c is the highest index, so there are c + 1 players and every square array below runs 0
        ' to c.
        Dim c As Integer = CDUtility.GetUpperBound(0)
        Dim i, n, m As Integer
        Dim topChoice(c, c) As Integer
        Dim Bonds2(c, c) As Integer
        Dim cluster(c, c) As Integer
        Dim cluster2(c, c) As Integer
        Dim cluster3(c, c) As Integer
        Dim cluster4(c, c) As Integer
        Dim individualCohesion(c), networkCohesion(c), y(c), c1b(c), networkPermeability(c), individualPermeability(c), links(c) As Double
        Dim ww(c) As Integer
        Dim C1 As Integer
        Dim t1, t2 As Double

        For i = 0 To c
            ' ww holds 1-based labels, so label i + 1 stands for network i in the cohesion and
            ' permeability loops.
            ww(i) = i + 1
        Next

        Dim maxi As Double

        For i = 0 To c
            For n = 0 To c
                CDUtility(i, i) = 0
                maxi = Max(GetRow(CDUtility, n))
                ' A tie for the row maximum gives a player several top choices.
                If maxi.Equals(CDUtility(n, i)) Then
                    topChoice(n, i) = 1
                Else
                    topChoice(n, i) = 0
                End If
                ' topChoice(i, n) is written only when the outer loop reaches n, so for n greater
                ' than i it still holds 0 here and only n's choice of i counts.
                If Not topChoice(n, i).Equals(0) Or Not topChoice(i, n).Equals(0) Then
                    Bonds2(i, n) = n + 1
                End If
                ' Bonds2 holds either 0 or n + 1, so this fires for each bonded pair and stores
                ' both 1-based indices.
                If Bonds2(i, n).Equals(i + 1) Or Bonds2(i, n).Equals(n + 1) Then
                    cluster(i, n) = n + 1       'This is where two objects link to each other.
                    cluster2(i, n) = i + 1
                End If
            Next
        Next

        Dim colum(c), c0(c), colum2(c), c02(c) As Integer

        ' colum and c02 get the largest 1-based partner index from the row and the column side,
        ' while c0 and colum2 get the player's own index plus one if it has any link, else 0.
        For i = 0 To c
            colum(i) = Max(GetRow(cluster, i))
            c0(i) = Max(GetRow(cluster2, i))
            colum2(i) = Max(GetColumn(cluster, i))
            c02(i) = Max(GetColumn(cluster2, i))
        Next

        For i = 0 To c
            For n = 0 To c
                If Not cluster(i, n).Equals(0) Or Not cluster(n, i).Equals(0) Or Not cluster2(i, n).Equals(0) Or Not cluster2(n, i).Equals(0) Then
                    ' Each linked pair gets the largest 1-based index among both players and their
                    ' partners; with players 0 and 2 linked and 2 also linked to 4, the label is
                    ' 5.
                    C1 = Math.Max(colum(i), c0(i))
                    C1 = Math.Max(C1, colum2(n))
                    cluster3(i, n) = Math.Max(C1, c02(n))
                End If
            Next
        Next

        For n = 0 To c
            For m = 0 To c
                If Not cluster3(m, n).Equals(0) Or Not cluster3(n, m).Equals(0) Then
                    ' The diagonal keeps the label of the last linked partner m, so a player
                    ' touching links with different labels keeps only one.
                    cluster4(n, n) = Math.Max(cluster3(m, n), cluster3(n, m))
                End If
                If Not cluster3(m, n).Equals(0) Then
                    cluster4(m, n) = cluster3(m, n)
                End If
            Next
        Next

        For n = 0 To c
            For m = 0 To c
                ' Players with equal diagonal labels are joined, filling the network's whole block
                ' with its label; unlinked players have diagonal 0, which the > 0 tests exclude.
                If cluster4(m, m) > 0 And cluster4(n, n) > 0 And cluster4(n, n).Equals(cluster4(m, m)) Then
                    cluster4(m, n) = cluster4(m, m)
                End If
            Next
            ' Because the diagonal is 1 from here on, the later row sums subtract 1.
            CDUtility(n, n) = 1
        Next

        ''This 3 loop section finds cohesion.
        For i = 0 To c
            For n = 0 To c
                For m = 0 To c
                    ' For label i + 1 this sums CDUtility over the network's cells, counts them in
                    ' y(i), and adds each cell to its row player's individualCohesion, diagonal 1
                    ' included.
                    If cluster4(m, n).Equals(ww(i)) Then
                        networkCohesion(i) = networkCohesion(i) + CDUtility(m, n)
                        y(i) = y(i) + 1
                        individualCohesion(m) = CDUtility(m, n) + individualCohesion(m)
                    End If
                Next
            Next
        Next

        Dim ysum(c) As Double
        Dim y0(c), B0(c) As Integer

        For i = 0 To c
            ysum(i) = Sum(GetRow(CDUtility, i))
            ' When every nonzero cell in a row carries the label B0, y0 / B0 is the network size;
            ' label 3 on three cells gives 9 / 3 = 3.
            y0(i) = Sum(GetRow(cluster4, i))
            B0(i) = Max(GetRow(cluster4, i))
        Next i

        ''Permeability measures.
        For i = 0 To c
            ' With c = 4, ysum 3.0, individualCohesion 1.6, y0 9 and B0 3: t1 = 0.4 and t2 = 4 - 2
            ' = 2, giving 0.2; unlinked players use (ysum - 1) / c.
            If Not y0(i).Equals(0) Then
                t1 = ysum(i) - individualCohesion(i) - 1
                t2 = c - (y0(i) / B0(i) - 1)
                individualPermeability(i) = t1 / t2
            Else
                t1 = ysum(i) - 1
                t2 = c
            End If
            individualPermeability(i) = t1 / t2
            ' A 0 / 0 gives NaN, stored as 0; a zero t2 with nonzero t1 gives an infinity, which
            ' is kept.
            If Double.IsNaN(individualPermeability(i)) Then
                individualPermeability(i) = 0
            End If
        Next i

        For i = 0 To c
            For n = 0 To c
                ' c1b(i) sums the utility other rows give player i in cells outside any network
                ' block.
                If cluster4(n, i).Equals(0) Then
                    c1b(i) = c1b(i) + CDUtility(n, i)
                End If
            Next
        Next

        For i = 0 To c
            For n = 0 To c
                For m = 0 To c
                    ' Each member m of network i + 1 adds its c1b once per other member n, so in a
                    ' three-member network every c1b counts twice.
                    If Not m.Equals(n) And B0(m).Equals(B0(n)) And B0(m).Equals(ww(i)) Then
                        networkPermeability(i) = networkPermeability(i) + c1b(m)
                    End If
                Next m
            Next n
        Next i

        For i = 0 To c
            If Not networkCohesion(i).Equals(0) Then
                ' Network cohesion becomes the mean utility per labeled cell.
                networkCohesion(i) = networkCohesion(i) / y(i)
            Else
                networkCohesion(i) = 0
            End If
            If Not individualCohesion(i).Equals(0) Then
                ' Subtracting 1 drops the player's own diagonal, and dividing by size - 1 averages
                ' over the other members; 1.8 with size 3 gives 0.4.
                individualCohesion(i) = (individualCohesion(i) - 1) / (y0(i) / B0(i) - 1)
            Else
                individualCohesion(i) = 0
            End If
            If Not y0(i).Equals(0) Then
                ' The divisor is (c + 1) * sqrt(y) - y; for a three-member network among five
                ' players y = 9, giving 5 * 3 - 9 = 6.
                networkPermeability(i) = networkPermeability(i) / ((c + 1) * y(i) ^ 0.5 - y(i))
            Else
                networkPermeability(i) = (ysum(i) - 1) / c
            End If
            ' Any NaN left by a 0 / 0 above ends as 0.
            If Double.IsNaN(networkCohesion(i)) Then
                networkCohesion(i) = 0
            End If
            If Double.IsNaN(networkPermeability(i)) Then
                networkPermeability(i) = 0
            End If
            If Double.IsNaN(individualCohesion(i)) Then
                individualCohesion(i) = 0
            End If
        Next

        If Debug Then
            rDebug.WriteLine("Checkpoint 21 (Network) ==========================")
            ' The debug labels "abcd" and "y" show topChoice and c1b.
            rDebug.WriteArray("Bonds2", Bonds2, Nothing, Nothing, Integer.MinValue)
            rDebug.WriteArray("abcd", topChoice, Nothing, Nothing, Integer.MinValue)
            rDebug.WriteArray("cluster", cluster, Nothing, Nothing, Integer.MinValue)
            rDebug.WriteArray("cluster2", cluster2, Nothing, Nothing, Integer.MinValue)
            rDebug.WriteArray("cluster3", cluster3, Nothing, Nothing, Integer.MinValue)
            rDebug.WriteArray("CDUtility", CDUtility, Nothing, Nothing, Double.MinValue, "None")
            rDebug.WriteArray("cluster4", cluster4, Nothing, Nothing, Integer.MinValue)
            rDebug.WriteArray("y", c1b, Nothing, Nothing)
            rDebug.WriteArray("networkcohesion", networkCohesion, Nothing, Nothing)
            rDebug.WriteArray("individualcohesion", individualCohesion, Nothing, Nothing)
            rDebug.WriteArray("individualpermeability", individualPermeability, Nothing, Nothing)
            rDebug.WriteArray("networkpermeability", networkPermeability, Nothing, Nothing)
        End If

        For i = 0 To c
            ' Column 0 of Networks holds each player's network label, 0 when unlinked.
            Networks(i, 0) = B0(i)
        Next

        For i = 0 To c
            For n = 0 To c
                ' A pair is bonded when either chose the other; cells are only set to 1, never
                ' cleared, so earlier values in the passed array remain.
                If topChoice(n, i).Equals(1) Then
                    Bonds(i, n) = 1
                End If
                If topChoice(i, n).Equals(1) Then
                    Bonds(i, n) = 1
                End If
            Next
        Next

        For i = 0 To c
            links(i) = Sum(GetRow(Bonds, i))
        Next

        For i = 0 To c
            Networks(i, 1) = links(i)
            Networks(i, 2) = networkCohesion(i)
            Networks(i, 3) = networkPermeability(i)
            Networks(i, 4) = individualCohesion(i)
            Networks(i, 5) = individualPermeability(i)
            Networks(i, 6) = data(i, 0)
            Networks(i, 7) = data(i, 1)
            Networks(i, 8) = data(i, 2)
            Networks(i, 9) = data(i, 3)
        Next

        ' newnet reorders columns as label, data columns 1, 0, 2 and 3; column 4 is overwritten
        ' later with a distance.
        Dim newnet(c, 4) As Double
        For i = 0 To c
            newnet(i, 0) = Networks(i, 0)
            newnet(i, 1) = Networks(i, 7)
            newnet(i, 2) = Networks(i, 6)
            newnet(i, 3) = Networks(i, 8)
            newnet(i, 4) = Networks(i, 9)
        Next

        Dim newnetSorted(,) As Double = Sort(newnet, 0, "ASC")
        Dim tforecast As Double
        For i = 0 To c
            ' tforecast is column 1 weighted by column 2 times column 3; values 10 and 20 with
            ' weights 1 and 3 sum to 70, and the division below by the weight total 4 gives 17.5.
            tforecast = tforecast + newnetSorted(i, 1) * newnetSorted(i, 2) * newnetSorted(i, 3)
        Next

        Dim s3() As Double = GetColumn(newnetSorted, 2)
        Dim s4() As Double = GetColumn(newnetSorted, 3)
        Dim s2t() As Double = DoFunction(s3, "*", s4)
        tforecast = tforecast / Sum(s2t)

        Dim mxforecast As Double
        For i = 0 To c
            ' Column 4 becomes each row's distance from tforecast.
            newnetSorted(i, 4) = Math.Abs(newnetSorted(i, 1) - tforecast)
        Next i
        For i = 0 To c
            If newnetSorted(i, 4).Equals(Min(GetColumn(newnetSorted, 4))) Then
                mxforecast = newnetSorted(i, 0)
            End If
            ' A label-0 row reached while mxforecast is still 0 gets distance 1000, so the minimum
            ' is taken again without it; among equal minima the later row wins.
            If newnetSorted(i, 0).Equals(0) And mxforecast.Equals(0) Then
                newnetSorted(i, 4) = 1000
            End If
            If newnetSorted(i, 4).Equals(Min(GetColumn(newnetSorted, 4))) Then
                mxforecast = newnetSorted(i, 0)
            End If
        Next i

        For i = 0 To c
            If mxforecast.Equals(newnetSorted(i, 0)) Then
                ' For the chosen label, W counts members and sums their column 2, their weighted
                ' column 1 and their weights.
                W(iRound, 0) = W(iRound, 0) + 1
                W(iRound, 1) = W(iRound, 1) + newnetSorted(i, 2)
                W(iRound, 3) = W(iRound, 3) + newnetSorted(i, 1) * newnetSorted(i, 2) * newnetSorted(i, 3)
                W(iRound, 4) = W(iRound, 4) + newnetSorted(i, 2) * newnetSorted(i, 3)
            End If
        Next i

        ' Columns 1 and 3 become the members' share of all column 2 and their weighted mean of
        ' column 1; column 5 keeps tforecast.
        W(iRound, 1) = W(iRound, 1) / Sum(GetColumn(newnetSorted, 2))
        W(iRound, 3) = W(iRound, 3) / W(iRound, 4)
        W(iRound, 5) = tforecast

        ' Two members among five players give 0.4; column 4 is then reused for the plain mean of
        ' column 1 over members.
        W(iRound, 2) = W(iRound, 0) / (c + 1)
        W(iRound, 4) = 0
        For i = 0 To c
            If mxforecast.Equals(newnetSorted(i, 0)) Then
                W(iRound, 4) = W(iRound, 4) + newnetSorted(i, 1)
            End If
        Next i

        W(iRound, 4) = W(iRound, 4) / W(iRound, 0)
        For n = 0 To W(iRound, 0) - 1
            For i = 0 To c
                ' Networks keeps the original row order, so index i matches playerNames; coalition
                ' entries must be non-Nothing strings because Length is read. Once a slot holds
                ' player i and room remains, n moves to the next slot, so one inner pass fills
                ' several slots.
                If Networks(i, 0).Equals(mxforecast) And coalition(n, iRound).Length.Equals(0) Then
                    coalition(n, iRound) = playerNames(i)
                End If
                If n + 2 <= W(iRound, 0) And coalition(n, iRound).Equals(playerNames(i)) Then
                    n = n + 1
                End If
            Next
        Next

        If Debug Then
            rDebug.WriteLine("Checkpoint 22 (Network) ==========================")
            rDebug.WriteArray("Bonds", Bonds, Nothing, Nothing, Double.MinValue, "None")
            rDebug.WriteArray("links", links, Nothing, Nothing)
            rDebug.WriteArray("Networks", Networks, Nothing, Nothing, Double.MinValue, "None")
            rDebug.WriteArray("newnet", newnet, Nothing, Nothing, Double.MinValue, "None")
            rDebug.WriteArray("newnetSorted", newnetSorted, Nothing, Nothing, Double.MinValue, "None")
            rDebug.WriteLine("tforecast " & tforecast.ToString)
            ' The line labeled "W=" prints mxforecast, the chosen label.
            rDebug.WriteLine("W=" & mxforecast.ToString)
            rDebug.WriteArray("W", W, Nothing, Nothing, Double.MinValue, "None")
            rDebug.WriteArray("coalition", coalition, Nothing, Nothing)
        End If
    End Sub

End Module
