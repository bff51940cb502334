<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGetLicense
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
        Me.lblErrorText = New System.Windows.Forms.Label()
        Me.txtSecurityCode = New System.Windows.Forms.TextBox()
        Me.lblSecurityCode = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnGetLicense = New System.Windows.Forms.Button()
        Me.lblHere = New System.Windows.Forms.LinkLabel()
        Me.lblEULAAcceptance = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnCancelEmail = New System.Windows.Forms.Button()
        Me.groupNext = New System.Windows.Forms.Panel()
        Me.groupNext.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblErrorText
        '
        Me.lblErrorText.AllowDrop = True
        Me.lblErrorText.ForeColor = System.Drawing.Color.Red
        Me.lblErrorText.Location = New System.Drawing.Point(30, 184)
        Me.lblErrorText.Name = "lblErrorText"
        Me.lblErrorText.Size = New System.Drawing.Size(331, 67)
        Me.lblErrorText.TabIndex = 37
        Me.lblErrorText.Text = "Error Text"
        Me.lblErrorText.Visible = False
        '
        'txtSecurityCode
        '
        Me.txtSecurityCode.Location = New System.Drawing.Point(124, 9)
        Me.txtSecurityCode.MaxLength = 50
        Me.txtSecurityCode.Name = "txtSecurityCode"
        Me.txtSecurityCode.Size = New System.Drawing.Size(225, 20)
        Me.txtSecurityCode.TabIndex = 0
        '
        'lblSecurityCode
        '
        Me.lblSecurityCode.AllowDrop = True
        Me.lblSecurityCode.AutoSize = True
        Me.lblSecurityCode.Location = New System.Drawing.Point(9, 13)
        Me.lblSecurityCode.Name = "lblSecurityCode"
        Me.lblSecurityCode.Size = New System.Drawing.Size(78, 13)
        Me.lblSecurityCode.TabIndex = 41
        Me.lblSecurityCode.Text = "Course Code  *"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(136, 18)
        Me.txtEmail.MaxLength = 50
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(225, 20)
        Me.txtEmail.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AllowDrop = True
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Email *"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(190, 35)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(159, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnGetLicense
        '
        Me.btnGetLicense.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnGetLicense.Location = New System.Drawing.Point(12, 35)
        Me.btnGetLicense.Name = "btnGetLicense"
        Me.btnGetLicense.Size = New System.Drawing.Size(168, 23)
        Me.btnGetLicense.TabIndex = 1
        Me.btnGetLicense.Text = "Get License"
        Me.btnGetLicense.UseVisualStyleBackColor = True
        '
        'lblHere
        '
        Me.lblHere.AutoSize = True
        Me.lblHere.Location = New System.Drawing.Point(150, 162)
        Me.lblHere.Name = "lblHere"
        Me.lblHere.Size = New System.Drawing.Size(28, 13)
        Me.lblHere.TabIndex = 4
        Me.lblHere.TabStop = True
        Me.lblHere.Text = "here"
        '
        'lblEULAAcceptance
        '
        Me.lblEULAAcceptance.AllowDrop = True
        Me.lblEULAAcceptance.AutoSize = True
        Me.lblEULAAcceptance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEULAAcceptance.Location = New System.Drawing.Point(27, 162)
        Me.lblEULAAcceptance.Name = "lblEULAAcceptance"
        Me.lblEULAAcceptance.Size = New System.Drawing.Size(121, 13)
        Me.lblEULAAcceptance.TabIndex = 46
        Me.lblEULAAcceptance.Text = "Not registered? Register"
        Me.lblEULAAcceptance.UseMnemonic = False
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(136, 47)
        Me.txtPassword.MaxLength = 50
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(225, 20)
        Me.txtPassword.TabIndex = 1
        '
        'lblPassword
        '
        Me.lblPassword.AllowDrop = True
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(21, 53)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(60, 13)
        Me.lblPassword.TabIndex = 47
        Me.lblPassword.Text = "Password *"
        '
        'btnNext
        '
        Me.btnNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNext.Location = New System.Drawing.Point(24, 73)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(168, 23)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnCancelEmail
        '
        Me.btnCancelEmail.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnCancelEmail.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelEmail.Location = New System.Drawing.Point(202, 73)
        Me.btnCancelEmail.Name = "btnCancelEmail"
        Me.btnCancelEmail.Size = New System.Drawing.Size(159, 23)
        Me.btnCancelEmail.TabIndex = 3
        Me.btnCancelEmail.Text = "Cancel"
        Me.btnCancelEmail.UseVisualStyleBackColor = False
        '
        'groupNext
        '
        Me.groupNext.Controls.Add(Me.txtSecurityCode)
        Me.groupNext.Controls.Add(Me.lblSecurityCode)
        Me.groupNext.Controls.Add(Me.btnCancel)
        Me.groupNext.Controls.Add(Me.btnGetLicense)
        Me.groupNext.Location = New System.Drawing.Point(12, 84)
        Me.groupNext.Name = "groupNext"
        Me.groupNext.Size = New System.Drawing.Size(357, 74)
        Me.groupNext.TabIndex = 49
        Me.groupNext.Visible = False
        '
        'frmGetLicense
        '
        Me.AcceptButton = Me.btnGetLicense
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(376, 273)
        Me.Controls.Add(Me.groupNext)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.btnCancelEmail)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblHere)
        Me.Controls.Add(Me.lblEULAAcceptance)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblErrorText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGetLicense"
        Me.Text = "Predictioneer's Game Get License"
        Me.groupNext.ResumeLayout(False)
        Me.groupNext.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents lblErrorText As System.Windows.Forms.Label
    Friend WithEvents txtSecurityCode As System.Windows.Forms.TextBox
    Friend WithEvents lblSecurityCode As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnGetLicense As System.Windows.Forms.Button
    Friend WithEvents lblHere As System.Windows.Forms.LinkLabel
    Friend WithEvents lblEULAAcceptance As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnCancelEmail As System.Windows.Forms.Button
    Friend WithEvents groupNext As System.Windows.Forms.Panel
End Class
