<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogon
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnLogon = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblHere = New System.Windows.Forms.LinkLabel()
        Me.lblEULAAcceptance = New System.Windows.Forms.Label()
        Me.lblErrorText = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(132, 40)
        Me.txtPassword.MaxLength = 50
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(225, 20)
        Me.txtPassword.TabIndex = 49
        '
        'lblPassword
        '
        Me.lblPassword.AllowDrop = True
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(17, 46)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(60, 13)
        Me.lblPassword.TabIndex = 51
        Me.lblPassword.Text = "Password *"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(132, 11)
        Me.txtEmail.MaxLength = 50
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(225, 20)
        Me.txtEmail.TabIndex = 48
        '
        'Label3
        '
        Me.Label3.AllowDrop = True
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "Email *"
        '
        'btnLogon
        '
        Me.btnLogon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnLogon.Location = New System.Drawing.Point(20, 68)
        Me.btnLogon.Name = "btnLogon"
        Me.btnLogon.Size = New System.Drawing.Size(168, 23)
        Me.btnLogon.TabIndex = 52
        Me.btnLogon.Text = "Logon"
        Me.btnLogon.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(198, 68)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(159, 23)
        Me.btnCancel.TabIndex = 53
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblHere
        '
        Me.lblHere.AutoSize = True
        Me.lblHere.Location = New System.Drawing.Point(148, 101)
        Me.lblHere.Name = "lblHere"
        Me.lblHere.Size = New System.Drawing.Size(28, 13)
        Me.lblHere.TabIndex = 54
        Me.lblHere.TabStop = True
        Me.lblHere.Text = "here"
        '
        'lblEULAAcceptance
        '
        Me.lblEULAAcceptance.AllowDrop = True
        Me.lblEULAAcceptance.AutoSize = True
        Me.lblEULAAcceptance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEULAAcceptance.Location = New System.Drawing.Point(25, 101)
        Me.lblEULAAcceptance.Name = "lblEULAAcceptance"
        Me.lblEULAAcceptance.Size = New System.Drawing.Size(121, 13)
        Me.lblEULAAcceptance.TabIndex = 55
        Me.lblEULAAcceptance.Text = "Not registered? Register"
        Me.lblEULAAcceptance.UseMnemonic = False
        '
        'lblErrorText
        '
        Me.lblErrorText.AllowDrop = True
        Me.lblErrorText.ForeColor = System.Drawing.Color.Red
        Me.lblErrorText.Location = New System.Drawing.Point(20, 123)
        Me.lblErrorText.Name = "lblErrorText"
        Me.lblErrorText.Size = New System.Drawing.Size(331, 67)
        Me.lblErrorText.TabIndex = 56
        Me.lblErrorText.Text = "Error Text"
        Me.lblErrorText.Visible = False
        '
        'frmLogon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(370, 207)
        Me.Controls.Add(Me.lblErrorText)
        Me.Controls.Add(Me.lblHere)
        Me.Controls.Add(Me.lblEULAAcceptance)
        Me.Controls.Add(Me.btnLogon)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogon"
        Me.Text = "Predictioneer's Game Logon"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnLogon As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblHere As System.Windows.Forms.LinkLabel
    Friend WithEvents lblEULAAcceptance As System.Windows.Forms.Label
    Friend WithEvents lblErrorText As System.Windows.Forms.Label
End Class
