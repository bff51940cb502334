''' <summary>
''' Modal dialog that asks for a new password or email twice and hands the value back to the caller
''' through var1. The constructor picks the captions, labels and masking from the workflow type and
''' throws for any other type. Leaving each text box copies both boxes into var1 and var2 and turns
''' Next on or off, and clicking Next copies them again and revalidates. The dialog closes with OK
''' only when validation passes.
''' </summary>
Public Class frmNewDoubleEntry
    Public workflowType As EnumWorkflowType

    Private varType As String
    ''' <summary>
    ''' Holds the entered values. The caller reads var1 after an OK result, and var2 is kept only
    ''' for the confirmation comparison.
    ''' </summary>
    Public var1 As String = ""
    Public var2 As String = ""

    Private Sub frmNewDoubleEntry_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.CenterToParent()
    End Sub

    Sub New(wt As EnumWorkflowType)
        InitializeComponent()
        Me.workflowType = wt
        If Me.workflowType = EnumWorkflowType.CHANGE_PASSWORD Then
            Me.Text = Me.Text.Replace("xxx", "Change Password")
            btnNext.Text = "Change Password"
            varType = "Password"

            ' Populate the text boxes from  the saved value & set security
            txtVar1.PasswordChar = "*"c
            txtVar2.PasswordChar = "*"c
        ElseIf Me.workflowType = EnumWorkflowType.CHANGE_EMAIL Then
            Me.Text = Me.Text.Replace("xxx", "Change Email")
            btnNext.Text = "Change Email"
            ' validateLanveRel compares varType against this exact string to decide whether to
            ' check the email format.
            varType = "Email"
        Else
            Throw New System.Exception("frmNewDoubleEntry.New: Invalid flow type")
        End If

        txtVar1.Text = var1
        txtVar2.Text = var2
        ' varType feeds both labels and every error message, so "Password" gives "New Password*"
        ' and "Confirm Password*".
        lblVar1.Text = "New " + varType + "*"
        lblVar2.Text = "Confirm " + varType + "*"

        ' Next stays disabled until the first box has been filled and left.
        btnNext.Enabled = False
        lblErrorText.Text = ""
    End Sub

    Private Sub saveFromUI()
        var1 = txtVar1.Text
        var2 = txtVar2.Text
    End Sub

    Public Function validateLanveRel() As Boolean
        Dim txt As String = ""

        If var1.Length = 0 Then
            addError(txt, varType + " is required")
        ElseIf (varType = "Email") And (Not validateEmail(var1)) Then
            addError(txt, varType + " is not valid")
        ElseIf var1 <> var2 Then
            addError(txt, "Confirm " + varType + " is not identical to " + varType)
        End If

        If txt.Length > 0 Then
            lblErrorText.Text = ""
            Beep()
            lblErrorText.Text = txt
            btnNext.Enabled = False
            Return False
        End If

        btnNext.Enabled = True
        Return True
    End Function

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        saveFromUI()
        If validateLanveRel() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' None keeps the dialog open so the user can correct the entries.
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    ''' <summary>
    ''' Only checks that the first box is non-empty; matching is checked when leaving the second box
    ''' or clicking Next.
    ''' </summary>
    Private Sub txtVar1_Leave(sender As Object, e As EventArgs) Handles txtVar1.Leave
        saveFromUI()
        If var1.Length > 0 Then
            btnNext.Enabled = True
        Else
            btnNext.Enabled = False
        End If
    End Sub

    Private Sub txtVar2_Leave(sender As Object, e As EventArgs) Handles txtVar2.Leave
        saveFromUI()
        If validateLanveRel() Then
            btnNext.Enabled = True
        Else
            btnNext.Enabled = False
        End If
        ' Re-enables Next whenever the first box has text, even after a failed check, so the final
        ' decision rests on btnNext_Click.
        If var1.Length > 0 Then
            btnNext.Enabled = True
        End If
    End Sub
End Class
