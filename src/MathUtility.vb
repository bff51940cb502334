''' <summary>
''' Vector and matrix helpers for the model, the network analysis and the reports. Vectors are
''' 0-based arrays; a matrix is indexed (row, column). Every member is Shared, so Network.vb
''' reaches them unqualified through the project-level import without hiding System.Math's
''' scalar Max and Min in Model.vb.
''' </summary>
Public Class MathUtility
    ''' <summary>
    ''' When set, RandomGenerator writes every number it draws to the reporter it is given.
    ''' </summary>
    Public Shared debug As Boolean = False
    Private Shared generator As New Random()

    Public Shared Function Sum(ByVal vector As Double()) As Double
        Return vector.Sum()
    End Function
    Public Shared Function Sum(ByVal vector As Integer()) As Integer
        Return vector.Sum()
    End Function
    Public Shared Function Sum(ByVal matrix As Double(,)) As Double
        Return matrix.Cast(Of Double).Sum()
    End Function
    Public Shared Function Sum(ByVal matrix As Integer(,)) As Integer
        Return matrix.Cast(Of Integer).Sum()
    End Function

    Public Shared Function Max(Of T)(ByVal vector As T()) As T
        Return vector.Max()
    End Function
    Public Shared Function Min(ByVal vector As Double()) As Double
        Return vector.Min()
    End Function

    Public Shared Function GetRow(Of T)(ByVal matrix As T(,), ByVal row As Integer) As T()
        Return Enumerable.Range(0, matrix.GetLength(1)).Select(Function(j) matrix(row, j)).ToArray()
    End Function
    Public Shared Function GetColumn(Of T)(ByVal matrix As T(,), ByVal column As Integer) As T()
        Return Enumerable.Range(0, matrix.GetLength(0)).Select(Function(i) matrix(i, column)).ToArray()
    End Function
    Public Shared Sub SetColumn(ByRef matrix As Double(,), ByVal column As Integer, ByVal vector As Double())
        For i As Integer = 0 To matrix.GetUpperBound(0)
            matrix(i, column) = vector(i)
        Next
    End Sub

    Public Shared Sub Fill(ByVal value As Double, ByRef vector As Double())
        For i As Integer = 0 To vector.GetUpperBound(0)
            vector(i) = value
        Next
    End Sub
    Public Shared Sub Fill(Of T)(ByVal value As T, ByRef matrix As T(,))
        For i As Integer = 0 To matrix.GetUpperBound(0)
            For j As Integer = 0 To matrix.GetUpperBound(1)
                matrix(i, j) = value
            Next
        Next
    End Sub

    ''' <summary>
    ''' Applies "/" or "*" element by element, with the same scalar for every element.
    ''' </summary>
    Public Shared Function DoFunction(ByVal vector As Double(), ByVal operation As String, ByVal scalar As Double) As Double()
        Dim other(vector.GetUpperBound(0)) As Double
        Fill(scalar, other)
        Return DoFunction(vector, operation, other)
    End Function
    ''' <summary>
    ''' Applies "/" or "*" to the elements at the same index of two vectors of equal length.
    ''' </summary>
    Public Shared Function DoFunction(ByVal vector As Double(), ByVal operation As String, ByVal other As Double()) As Double()
        Dim result(vector.GetUpperBound(0)) As Double
        For i As Integer = 0 To result.GetUpperBound(0)
            Select Case operation
                Case "/"
                    result(i) = vector(i) / other(i)
                Case "*"
                    result(i) = vector(i) * other(i)
                Case Else
                    Throw New ArgumentException("Unknown operation " & operation)
            End Select
        Next
        Return result
    End Function
    ''' <summary>
    ''' The outer difference: cell (i, j) holds rows(i) - columns(j).
    ''' </summary>
    Public Shared Function Outer(ByVal rows As Double(), ByVal columns As Double(), ByVal operation As String) As Double(,)
        If operation <> "-" Then Throw New ArgumentException("Unknown operation " & operation)
        Dim result(rows.GetUpperBound(0), columns.GetUpperBound(0)) As Double
        For i As Integer = 0 To rows.GetUpperBound(0)
            For j As Integer = 0 To columns.GetUpperBound(0)
                result(i, j) = rows(i) - columns(j)
            Next
        Next
        Return result
    End Function

    ''' <summary>
    ''' Returns a copy of the matrix with whole rows ordered by one column, "ASC" for ascending
    ''' and "DESC" for descending. Rows with equal keys keep their order.
    ''' </summary>
    Public Shared Function Sort(ByVal matrix As Double(,), ByVal column As Integer, ByVal order As String) As Double(,)
        Dim rowOrder As IEnumerable(Of Integer) = Enumerable.Range(0, matrix.GetLength(0))
        If order = "DESC" Then
            rowOrder = rowOrder.OrderByDescending(Function(r) matrix(r, column)).ToList()
        Else
            rowOrder = rowOrder.OrderBy(Function(r) matrix(r, column)).ToList()
        End If
        Dim result(matrix.GetUpperBound(0), matrix.GetUpperBound(1)) As Double
        Dim i As Integer = 0
        For Each r As Integer In rowOrder
            For j As Integer = 0 To matrix.GetUpperBound(1)
                result(i, j) = matrix(r, j)
            Next
            i += 1
        Next
        Return result
    End Function
    ''' <summary>
    ''' Running totals: element i is the sum of elements 0 to i.
    ''' </summary>
    Public Shared Function CumSum(ByVal vector As Double()) As Double()
        Dim result(vector.GetUpperBound(0)) As Double
        Dim total As Double = 0
        For i As Integer = 0 To vector.GetUpperBound(0)
            total += vector(i)
            result(i) = total
        Next
        Return result
    End Function
    ''' <summary>
    ''' Sum of values times weights over the sum of the weights.
    ''' </summary>
    Public Shared Function GetWeightedMean(ByVal values As Double(), ByVal weights As Double()) As Double
        Return Sum(DoFunction(values, "*", weights)) / Sum(weights)
    End Function

    ''' <summary>
    ''' Adds the vector as a last column and as a last row of a square matrix, so row i ends with
    ''' vector(i) and column j ends with vector(j). The new corner cell holds NaN.
    ''' </summary>
    Public Shared Function ExtendMatrix(ByVal matrix As Double(,), ByVal vector As Double()) As Double(,)
        Dim n As Integer = vector.Length
        Dim result(n, n) As Double
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To n - 1
                result(i, j) = matrix(i, j)
            Next
            result(i, n) = vector(i)
            result(n, i) = vector(i)
        Next
        result(n, n) = Double.NaN
        Return result
    End Function
    Public Shared Function ExtendVector(ByVal vector As String(), ByVal value As String) As String()
        Dim result(vector.Length) As String
        vector.CopyTo(result, 0)
        result(vector.Length) = value
        Return result
    End Function

    ''' <summary>
    ''' Starts a fixed sequence, so every run after this call draws the same numbers.
    ''' </summary>
    Public Shared Sub RandomGeneratorInitialize()
        generator = New Random(1)
    End Sub
    ''' <summary>
    ''' Draws a number in [0, 1) from the current sequence.
    ''' </summary>
    Public Shared Function RandomGenerator(ByVal reporter As Reporter) As Double
        Dim value As Double = generator.NextDouble()
        If debug AndAlso reporter IsNot Nothing Then
            reporter.WriteLine("Random number " & value.ToString)
        End If
        Return value
    End Function
End Class
