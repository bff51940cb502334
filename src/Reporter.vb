' Writes labelled tables of numbers or strings to one text file opened at construction, one row
' per line, with cells joined by listSeparator. Each titled WriteArray overload writes its title
' line and hands off to the matching untitled overload, which writes a header from GetHeaderLine
' and then the rows. When isDebug is set, the numeric overloads write only a sum line instead of
' the table. Callers must construct with a file name, write, and finish with CloseOutput, which
' closes the file.
Imports System.Globalization

Public NotInheritable Class Reporter
    ' used to write a file

    Dim oWrite As System.IO.StreamWriter = Nothing
    ''' <summary>
    ''' Fixed-point with two decimals in the current culture, used only for Double cells.
    ''' </summary>
    Dim frmt As String = "f2"
    Public Property isDebug As Boolean = False
    Public Property listSeparator As String = CultureInfo.CurrentCulture.TextInfo.ListSeparator
    ''' <summary>
    ''' Keeps the class from being built without a file, so every instance has oWrite set.
    ''' </summary>
    Private Sub New() 'private constuctor prevents use of defaul
    End Sub
    ''' <summary>
    ''' Creates fileName, or overwrites it if it already exists.
    ''' </summary>
    Public Sub New(ByVal fileName As String)
        oWrite = System.IO.File.CreateText(fileName)
    End Sub
    Public Sub CloseOutput()
        oWrite.Close()
    End Sub
    Public Sub WriteLine(ByVal line As String)
        oWrite.WriteLine(line)
    End Sub
    Public Sub WriteArray(ByVal title As String, ByRef array As Double(,), Optional ByRef rowNames As String() = Nothing, Optional ByRef colNames As String() = Nothing, Optional ByVal NA As Double = Double.MinValue, Optional ByVal textForNaN As String = "None")
        If (title IsNot Nothing) AndAlso title.Length > 0 Then
            oWrite.WriteLine(title)
        End If
        WriteArray(array, rowNames, colNames, NA, textForNaN)
    End Sub
    ''' <summary>
    ''' Cells are tested in a fixed order: NaN prints textForNaN, a value equal to NA prints "NA", a
    ''' negative value prints its magnitude in brackets, and anything else prints plain. NA must be
    ''' tested before the sign because its default, Double.MinValue, is negative and would otherwise
    ''' print in brackets. For example, -3.456 prints "[3.46]" and 2 prints "2.00".
    ''' </summary>
    Public Sub WriteArray(ByRef array As Double(,), ByRef rowNames As String(), ByRef colNames As String(), Optional ByVal NA As Double = Double.MinValue, Optional ByVal textForNaN As String = "None")
        If isDebug Then
            oWrite.WriteLine("Sum=" & MathUtility.Sum(array).ToString())
            Return
        End If
        ' These are upper bounds, not lengths, so rowNames must hold at least nr + 1 entries;
        ' without rowNames, rows are labelled "Rd 1", "Rd 2" and so on.
        Dim nr As Integer = array.GetUpperBound(0)
        Dim nc As Integer = array.GetUpperBound(1)

        Dim prnString As String
        oWrite.WriteLine(GetHeaderLine(colNames, nc + 1))
        For i As Integer = 0 To nr
            Dim rowName As String
            If IsNothing(rowNames) Then
                rowName = "Rd " & (i + 1).ToString
            Else
                rowName = rowNames(i)
            End If
            prnString = rowName
            For j As Integer = 0 To nc
                If Double.IsNaN(array(i, j)) Then
                    prnString += listSeparator & textForNaN
                ElseIf array(i, j).Equals(NA) Then
                    prnString += listSeparator & "NA"
                ElseIf array(i, j) < 0 Then
                    Dim v As Double = Math.Abs(array(i, j))
                    prnString += listSeparator & "[" & v.ToString(frmt) & "]"
                Else
                    prnString += listSeparator & array(i, j).ToString(frmt)
                End If
            Next
            oWrite.WriteLine(prnString)
            oWrite.Flush()
        Next
    End Sub
    Public Sub WriteArray(ByVal title As String, ByRef array As Integer(,), Optional ByRef rowNames As String() = Nothing, Optional ByRef colNames As String() = Nothing, Optional ByVal NA As Integer = Integer.MinValue)
        If (title IsNot Nothing) AndAlso title.Length > 0 Then
            oWrite.WriteLine(title)
        End If
        WriteArray(array, rowNames, colNames, NA)
    End Sub
    ''' <summary>
    ''' Same layout as the Double version but without NaN handling or brackets; negative integers
    ''' keep their sign and print in the default format.
    ''' </summary>
    Public Sub WriteArray(ByRef array As Integer(,), ByRef rowNames As String(), ByRef colNames As String(), Optional ByVal NA As Integer = Integer.MinValue)
        If isDebug Then
            oWrite.WriteLine("Sum=" & MathUtility.Sum(array).ToString())
            Return
        End If
        Dim prnString As String
        Dim nr As Integer = array.GetUpperBound(0)
        Dim nc As Integer = array.GetUpperBound(1)
        oWrite.WriteLine(GetHeaderLine(colNames, nc + 1))
        For i As Integer = 0 To nr
            Dim rowName As String
            If IsNothing(rowNames) Then
                rowName = "Rd " & (i + 1).ToString
            Else
                rowName = rowNames(i)
            End If
            prnString = rowName
            For j As Integer = 0 To nc
                If array(i, j).Equals(NA) Then
                    prnString += listSeparator & "NA"
                Else
                    prnString += listSeparator & array(i, j).ToString
                End If
            Next
            oWrite.WriteLine(prnString)
            oWrite.Flush()
        Next
    End Sub
    '
    '
    Public Sub WriteArray(ByVal title As String, ByRef array As Double(), Optional ByRef rowNames As String() = Nothing, Optional ByRef colNames As String() = Nothing)
        If (title IsNot Nothing) AndAlso title.Length > 0 Then
            oWrite.WriteLine(title)
        End If
        WriteArray(array, rowNames, colNames)
    End Sub
    ''' <summary>
    ''' Writes one value per row under a single header column, labelling rows the same way as the 2D
    ''' versions.
    ''' </summary>
    Public Sub WriteArray(ByRef array As Double(), ByRef rowNames As String(), ByRef colNames As String())
        If isDebug Then
            oWrite.WriteLine("Sum=" & MathUtility.Sum(array).ToString())
            Return
        End If
        Dim nc As Integer = array.GetUpperBound(0)
        Dim prnString As String
        oWrite.WriteLine(GetHeaderLine(colNames, 1))
        For i = 0 To nc
            Dim rowName As String
            If IsNothing(rowNames) Then
                rowName = "Rd " & (i + 1).ToString
            Else
                rowName = rowNames(i)
            End If
            prnString = rowName & listSeparator & array(i).ToString(frmt)
            oWrite.WriteLine(prnString)
            oWrite.Flush()
        Next
    End Sub
    '
    Public Sub WriteArray(ByVal title As String, ByRef array As Integer(), Optional ByRef rowNames As String() = Nothing, Optional ByRef colNames As String() = Nothing)
        If (title IsNot Nothing) AndAlso title.Length > 0 Then
            oWrite.WriteLine(title)
        End If
        WriteArray(array, rowNames, colNames)
    End Sub
    Public Sub WriteArray(ByRef array As Integer(), ByRef rowNames As String(), ByRef colNames As String())
        If isDebug Then
            oWrite.WriteLine("Sum=" & MathUtility.Sum(array).ToString())
            Return
        End If
        Dim nc As Integer = array.GetUpperBound(0)
        Dim prnString As String
        oWrite.WriteLine(GetHeaderLine(colNames, 1))
        For i = 0 To nc
            Dim rowName As String
            If IsNothing(rowNames) Then
                rowName = "Rd " & (i + 1).ToString
            Else
                rowName = rowNames(i)
            End If
            prnString = rowName & listSeparator & array(i).ToString
            oWrite.WriteLine(prnString)
        Next
        ' The flush runs once after all rows here, where the Double versions flush after each row.
        oWrite.Flush()
    End Sub
    '
    Public Sub WriteArray(ByVal title As String, ByRef array As String(), Optional ByRef rowNames As String() = Nothing, Optional ByRef colNames As String() = Nothing)
        If (title IsNot Nothing) AndAlso title.Length > 0 Then
            oWrite.WriteLine(title)
        End If
        WriteArray(array, rowNames, colNames)
    End Sub
    ''' <summary>
    ''' String tables skip the debug shortcut and write cells verbatim, labelling unnamed rows "row
    ''' n" rather than "Rd n".
    ''' </summary>
    Public Sub WriteArray(ByRef array As String(), ByRef rowNames As String(), ByRef colNames As String())
        Dim nc As Integer = array.GetUpperBound(0)

        oWrite.WriteLine(GetHeaderLine(colNames, 1))
        For i = 0 To nc
            Dim rowName As String
            If IsNothing(rowNames) Then
                rowName = "row " & (i + 1).ToString
            Else
                rowName = rowNames(i)
            End If
            Dim prnString As String = rowName & listSeparator & array(i)
            oWrite.WriteLine(prnString)
        Next
        oWrite.Flush()
    End Sub
    '
    Public Sub WriteArray(ByVal title As String, ByRef array As String(,), Optional ByRef rowNames As String() = Nothing, Optional ByRef colNames As String() = Nothing)
        If (title IsNot Nothing) AndAlso title.Length > 0 Then
            oWrite.WriteLine(title)
        End If
        WriteArray(array, rowNames, colNames)
    End Sub
    Public Sub WriteArray(ByRef array As String(,), ByRef rowNames As String(), ByRef colNames As String())
        Dim nr As Integer = array.GetUpperBound(0)
        Dim nc As Integer = array.GetUpperBound(1)
        oWrite.WriteLine(GetHeaderLine(colNames, nc + 1))
        For i = 0 To nr
            Dim rowName As String
            If IsNothing(rowNames) Then
                rowName = "row " & (i + 1).ToString
            Else
                rowName = rowNames(i)
            End If
            Dim prnString As String = rowName
            For j = 0 To nc
                prnString += (listSeparator & array(i, j))
            Next
            oWrite.WriteLine(prnString)
        Next
        oWrite.Flush()
    End Sub
    ''' <summary>
    ''' Starts every label with the separator, leaving the first cell empty above the row-name
    ''' column. A supplied headerArray sets the column count by its own length and ignores length;
    ''' otherwise, labels "Rd 1" through "Rd n" are generated. For example, no headers, length 3 and
    ''' "," give ",Rd 1,Rd 2,Rd 3".
    ''' </summary>
    Private Function GetHeaderLine(ByVal headerArray As String(), ByVal length As Integer) As String
        Dim line As String = ""
        Dim temp As Integer
        If Not IsNothing(headerArray) Then
            temp = headerArray.Length
        Else
            temp = length
        End If
        ' Declared with upper bound temp, which gives one slot more than the loops use; only
        ' indices 0 to temp - 1 are filled and read.
        Dim hArray(temp) As String
        If Not IsNothing(headerArray) Then
            Array.Copy(headerArray, hArray, temp)
        Else
            For i = 0 To temp - 1
                hArray(i) = "Rd " & (i + 1).ToString
            Next
        End If
        For t = 0 To temp - 1
            line += (listSeparator & hArray(t))
        Next
        Return line
    End Function
End Class
