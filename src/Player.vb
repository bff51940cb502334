' Holds one player's data as public fields: two strings, group and name, and eight Double
' attributes.
Imports System
Public Class Player
    Public group As String
    Public name As String
    Public influence As Double
    Public position As Double
    Public salience As Double
    Public flexibility As Double
    Public veto As Double
    Public fixedPosition As Double
    Public randomShocks As Double
    Public optimize As Double
End Class
