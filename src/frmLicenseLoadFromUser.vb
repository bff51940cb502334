''' <summary>
''' Collects license text in a dialog that the OK button closes with an OK result, and adds a paste
''' path for Mono. Under Mono, Control+V or Alt+V reads the output of the pbpaste command into the
''' active TextBox's selection, and a lone-Alt 'v' keystroke is swallowed so it is not typed as
''' well.
''' </summary>
Public Class frmLicenseLoadFromUser

    ''' <summary>
    ''' Nothing unless running on Mono; every Mono-specific step tests this field.
    ''' </summary>
    Dim runtime As Type = Type.GetType("Mono.Runtime")

    Public Sub New()

        InitializeComponent()
        ' Lets the form's KeyPress handler see keystrokes before the focused control does.
        Me.KeyPreview = True
        If runtime IsNot Nothing Then txtPasteInfo.Text = "Tip: To paste using keyboard use Command+V"

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmLicenseLoadFromUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToParent()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If runtime IsNot Nothing Then
            Dim ctrl = (System.Windows.Forms.Control.ModifierKeys And Windows.Forms.Keys.Control) > 0
            Dim cmd = (System.Windows.Forms.Control.ModifierKeys And Windows.Forms.Keys.Alt) > 0
            ' Masking with KeyCode strips the modifier bits, so V matches whatever modifiers are
            ' held, and then either Control or Alt must be down.
            If (keyData And Windows.Forms.Keys.KeyCode) = Windows.Forms.Keys.V AndAlso (ctrl Or cmd) Then
                Dim proc As New Process
                proc.StartInfo.FileName = "pbpaste"
                proc.StartInfo.UseShellExecute = False
                proc.StartInfo.RedirectStandardOutput = True
                proc.Start()
                ' Output is read to the end before WaitForExit so the process cannot block on a
                ' full output pipe.
                Dim result As String = proc.StandardOutput.ReadToEnd
                proc.WaitForExit()
                proc.Close()
                If TypeOf Me.ActiveControl Is TextBox Then
                    DirectCast(Me.ActiveControl, TextBox).SelectedText = result
                End If
            End If
        End If
        ' Always passes the key on, so default handling still runs after the pasted text is
        ' inserted.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub frmLicenseLoadFromUser_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If runtime IsNot Nothing Then
            ' Comparison binds tighter than And, so this needs exactly Alt alone with a lowercase
            ' v.
            If Control.ModifierKeys = Keys.Alt And e.KeyChar = "v"c Then
                e.Handled = True
            End If
        End If
    End Sub

End Class
