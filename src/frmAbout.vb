Imports System.Data.OleDb
Imports System.ComponentModel

Public Class frmAbout
    Public isFading As Boolean = False
    ''' <summary>
    '''   The timer is used to signal the fade effect.
    ''' </summary>
    Private timer As Timer = Nothing
    ''' <summary>
    '''   iCount/100 is the opacity of the form while it fades out.
    '''   100/100 = Form fully visible, 60/100 means an opacity of 60%.
    '''   So iCount controls the opacity.
    ''' </summary>
    Private iCount As Integer = 0
    ''' <summary>
    ''' Rereads the licence from the registry on every call, so a licence changed meanwhile shows on
    ''' the next activation.
    ''' </summary>
    Public Sub updateText()
        Dim lic As New License
        lic.readFromRegistry()
        Dim l_isLicensed As Boolean = False
        If Not lic Is Nothing Then  '--> We reread the license from registry (not from memory!)
            l_isLicensed = lic.hasLicense()
        End If

        If l_isLicensed Then
            Dim plicense As ZalviTor.Helper.EnumAccessLevel = lic.AccessLevel
            ' Shows the enum member name plus " Version", so renaming a member changes the
            ' displayed text.
            Me.lbVersionText.Text = plicense.ToString() + " Version"
        Else
            Me.lbVersionText.Text = "Unlicensed Version"
        End If
    End Sub
    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        updateText()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Public Sub CenterMeToParent()
        Try

            Me.CenterToParent()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToParent()
        Me.Opacity = 0.99
    End Sub


    ''' <summary>
    '''   Starts the timer after which the form fades out and closes.
    ''' </summary>
    Public Sub startTimer()
        isFading = True

        If isFading Then
            timer = New Timer
            ' The form stays at its current opacity for 3000 ms before the fade starts.
            timer.Interval = 3000
            AddHandler timer.Tick, AddressOf HandleTimerTick
            timer.Start()

        End If
    End Sub

    ''' <summary>
    ''' The whole fade runs within one tick: 19 steps of 50 ms block the UI thread for about a
    ''' second.
    ''' </summary>
    Private Sub HandleTimerTick(ByVal sender As Object, ByVal e As EventArgs)
        '' Lower the opacity step by step and close the form
        '' once it is almost transparent.
        For iCount = 95 To 5 Step -5

            Me.Opacity = iCount / 100

            ''Strictly not required; but this is the only way to
            ''repaint this form from all of the transparent form
            ''of all of the other windows of this application sitting
            ''underneath this form.
            Me.Refresh()
            Threading.Thread.Sleep(50)
            If iCount = 5 Then
                ' Stopped before closing so no further tick runs against the closed form.
                timer.Stop()
                Me.Close()

            End If
        Next

    End Sub
End Class
