' Stand-in for Microsoft Excel's COM interop (Microsoft.Office.Interop.Excel), which cannot be had
' here. It holds only the members Helper.toExcel calls; SaveAs writes the cells it was given to
' the named file as plain text, one line per row, the cells separated by tabs.
Namespace Microsoft.Office.Interop.Excel
    Public Enum XlSaveAsAccessMode
        xlExclusive = 3
        xlNoChange = 1
        xlShared = 2
    End Enum

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Add(Optional ByVal template As Object = Nothing) As Workbook
            Return New Workbook
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly sheet As New Worksheet
        ''' <summary>
        ''' Whatever name or index is passed, this stub returns the workbook's one sheet, whereas
        ''' Excel throws for a sheet that does not exist.
        ''' </summary>
        Public ReadOnly Property Sheets(ByVal name As Object) As Worksheet
            Get
                Return sheet
            End Get
        End Property
        Public Sub SaveAs(ByVal Filename As Object, ByVal FileFormat As Object, ByVal Password As Object, ByVal WriteResPassword As Object, ByVal ReadOnlyRecommended As Object, ByVal CreateBackup As Object, ByVal AccessMode As XlSaveAsAccessMode, ByVal ConflictResolution As Object, ByVal AddToMru As Object, ByVal TextCodepage As Object, ByVal TextVisualLayout As Object, ByVal Local As Object)
            Dim lines As New List(Of String)
            For row As Integer = 1 To sheet.LastRow
                Dim cells As New List(Of String)
                For column As Integer = 1 To sheet.LastColumn
                    cells.Add(Convert.ToString(sheet.Cells(row, column).Value))
                Next
                lines.Add(String.Join(vbTab, cells))
            Next
            System.IO.File.WriteAllLines(CStr(Filename), lines)
        End Sub
        Public Sub Close(ByVal SaveChanges As Object, ByVal Filename As Object, ByVal RouteWorkbook As Object)
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly values As New Dictionary(Of String, Range)
        Public Property LastRow As Integer
        Public Property LastColumn As Integer
        Public ReadOnly Property Columns As New Range
        Public ReadOnly Property Cells(ByVal row As Integer, ByVal column As Integer) As Range
            Get
                Dim key As String = row & "," & column
                If Not values.ContainsKey(key) Then
                    values(key) = New Range
                    LastRow = Math.Max(LastRow, row)
                    LastColumn = Math.Max(LastColumn, column)
                End If
                Return values(key)
            End Get
        End Property
    End Class

    Public Class Range
        Public Property Value As Object
        ''' <summary>
        ''' This does nothing here, whereas Excel resizes the columns to fit their contents.
        ''' </summary>
        Public Sub AutoFit()
        End Sub
    End Class
End Namespace
