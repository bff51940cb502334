Option Strict On
Option Explicit On

Namespace My
    ''' <summary>
    ''' The program starts through My.Application with LanveRel as its main form.
    ''' </summary>
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ZalviTor.LanveRel
        End Sub
    End Class
End Namespace
