<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Lets a test run the program's forms without a person: every message box the code opens is
''' recorded and closed by a timer on the forms' own thread, so no test blocks on one.
''' </summary>
Public Class FormDriver
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly timer As New Timer With {.Interval = 50}

    Public Sub New()
        AddHandler timer.Tick, AddressOf CloseMessageBoxes
        timer.Start()
    End Sub

    Private Sub CloseMessageBoxes(sender As Object, e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            If form.GetType().Name.Contains("MessageBox") Then
                Dim text = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(If(text Is Nothing, form.Text, CStr(text.GetValue(form))))
                form.DialogResult = DialogResult.Yes
                form.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
