''' <summary>
''' Declares a class with only an empty parameterless constructor.
''' </summary>
Public Class Flows
    Public Sub New()
    End Sub
End Class
