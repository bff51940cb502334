' Shows a license dialog that downloads the EULA page from the help server, strips its paragraph
' and heading tags for a text box, and returns OK on accept.
Imports System.IO
Imports System.Net

Public Class frmEULA

    Private Sub btnAccept_Click(sender As Object, e As EventArgs) Handles btnAccept.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub frmEULA_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.CenterToParent()
        Dim wc As New WebClient()
        Dim rawText As String = New StreamReader(wc.OpenRead(Web.HelpServer & "/EULA.html")).ReadToEnd
        ' Only p and h1 tags are removed; any other markup stays in the shown text.
        Me.txtEULA.Text = rawText.Replace("</p>", "").Replace("<p>", "").Replace("<h1>", "").Replace("</h1>", "")
    End Sub
End Class
