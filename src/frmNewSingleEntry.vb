''' <summary>
''' Modal dialog that collects a course code for the license-purchase workflow, and the constructor
''' throws for any other workflow type. Clicking Next copies the box into var1, checks that it is
''' non-empty, then calls getGroup with Helper.group. The dialog closes with OK only when the
''' result's Status is true and Helper.group.ID is positive. Otherwise it shows a message and stays
''' open.
''' </summary>
Public Class frmNewSingleEntry
    Public workflowType As EnumWorkflowType

    Private varType As String
    Public var1 As String = ""

    Private Sub frmNewSingleEntry_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.CenterToParent()
    End Sub

    Sub New(wt As EnumWorkflowType)
        InitializeComponent()
        Me.workflowType = wt
        If Me.workflowType = EnumWorkflowType.BUY_LICENSE Then
            Me.Text = Me.Text.Replace("xxx", "Course Code")
            btnNext.Text = "Next"
            ' Used as the label text and in the "CourseCode is required" message.
            varType = "CourseCode"
        Else
            Throw New System.Exception("frmNewDoubleEntry.New: Invalid flow type")
        End If

        txtVar1.Text = var1
        lblVar1.Text = varType

        ' Unlike the double-entry dialog, Next starts enabled, so an empty code is caught only
        ' when Next is clicked.
        btnNext.Enabled = True
        lblErrorText.Text = ""
    End Sub

    Private Sub saveFromUI()
        var1 = txtVar1.Text
    End Sub

    Public Function validateLanveRel() As Boolean
        Dim txt As String = ""

        If var1.Length = 0 Then
            addError(txt, varType + " is required")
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
        ' Set only on full success, so every failure path ends with DialogResult reset to None
        ' below.
        Dim returnOK As Boolean = False ' assume failure
        If validateLanveRel() Then
            Dim res As LanveRelResult
            res = getGroup(var1, Helper.group)
            If res.Status Then
                ' A true Status alone is not enough: a non-positive ID is treated as an unknown
                ' course code.
                If Helper.group.ID > 0 Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    returnOK = True
                    Me.Close()
                Else
                    Beep()
                    lblErrorText.Text = "Course code is invalid - no such course."
                End If
            Else
                Beep()
                lblErrorText.Text = res.Message
            End If
        End If
        If Not returnOK Then
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub txtVar1_Leave(sender As Object, e As EventArgs) Handles txtVar1.Leave
        saveFromUI()
        ' Leaving the box enables Next whatever its content, so validation happens on click.
        btnNext.Enabled = True
    End Sub
End Class
