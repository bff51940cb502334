<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistration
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
        Me.cbRegistrationType = New System.Windows.Forms.ComboBox()
        Me.lblRegistrationType = New System.Windows.Forms.Label()
        Me.gbUserdata = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnEULA = New System.Windows.Forms.Button()
        Me.cbAccessLevel = New System.Windows.Forms.ComboBox()
        Me.txtCourse = New System.Windows.Forms.TextBox()
        Me.lblCourse = New System.Windows.Forms.Label()
        Me.txtInstitution = New System.Windows.Forms.TextBox()
        Me.lblInstitution = New System.Windows.Forms.Label()
        Me.lblAccessLevel = New System.Windows.Forms.Label()
        Me.txtSecurityCode = New System.Windows.Forms.TextBox()
        Me.lblSecurityCode = New System.Windows.Forms.Label()
        Me.txtLastName = New System.Windows.Forms.TextBox()
        Me.txtInitials = New System.Windows.Forms.TextBox()
        Me.txtFirstName = New System.Windows.Forms.TextBox()
        Me.lblLastName = New System.Windows.Forms.Label()
        Me.lblInitials = New System.Windows.Forms.Label()
        Me.lblFirstName = New System.Windows.Forms.Label()
        Me.gbEmail = New System.Windows.Forms.GroupBox()
        Me.txtConfirmEmail = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lblConfirmEmail = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnCancelEmail = New System.Windows.Forms.Button()
        Me.gbOther = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnRegister = New System.Windows.Forms.Button()
        Me.lblErrorText = New System.Windows.Forms.Label()
        Me.lblLinkFAQ = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gbUserdata.SuspendLayout()
        Me.gbEmail.SuspendLayout()
        Me.gbOther.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbRegistrationType
        '
        Me.cbRegistrationType.AllowDrop = True
        Me.cbRegistrationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRegistrationType.FormattingEnabled = True
        Me.cbRegistrationType.Location = New System.Drawing.Point(146, 117)
        Me.cbRegistrationType.Name = "cbRegistrationType"
        Me.cbRegistrationType.Size = New System.Drawing.Size(225, 21)
        Me.cbRegistrationType.TabIndex = 2
        '
        'lblRegistrationType
        '
        Me.lblRegistrationType.AllowDrop = True
        Me.lblRegistrationType.AutoSize = True
        Me.lblRegistrationType.Location = New System.Drawing.Point(28, 117)
        Me.lblRegistrationType.Name = "lblRegistrationType"
        Me.lblRegistrationType.Size = New System.Drawing.Size(97, 13)
        Me.lblRegistrationType.TabIndex = 1
        Me.lblRegistrationType.Text = "Registration Type *"
        '
        'gbUserdata
        '
        Me.gbUserdata.Controls.Add(Me.Label1)
        Me.gbUserdata.Controls.Add(Me.btnEULA)
        Me.gbUserdata.Controls.Add(Me.cbAccessLevel)
        Me.gbUserdata.Controls.Add(Me.txtCourse)
        Me.gbUserdata.Controls.Add(Me.lblCourse)
        Me.gbUserdata.Controls.Add(Me.txtInstitution)
        Me.gbUserdata.Controls.Add(Me.lblInstitution)
        Me.gbUserdata.Controls.Add(Me.lblAccessLevel)
        Me.gbUserdata.Controls.Add(Me.txtSecurityCode)
        Me.gbUserdata.Controls.Add(Me.lblSecurityCode)
        Me.gbUserdata.Controls.Add(Me.txtLastName)
        Me.gbUserdata.Controls.Add(Me.txtInitials)
        Me.gbUserdata.Controls.Add(Me.txtFirstName)
        Me.gbUserdata.Controls.Add(Me.lblLastName)
        Me.gbUserdata.Controls.Add(Me.lblInitials)
        Me.gbUserdata.Controls.Add(Me.lblFirstName)
        Me.gbUserdata.Location = New System.Drawing.Point(11, 152)
        Me.gbUserdata.Name = "gbUserdata"
        Me.gbUserdata.Size = New System.Drawing.Size(381, 240)
        Me.gbUserdata.TabIndex = 3
        Me.gbUserdata.TabStop = False
        Me.gbUserdata.Text = "User Data"
        Me.gbUserdata.Visible = False
        '
        'Label1
        '
        Me.Label1.AllowDrop = True
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 212)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "EULA  *"
        '
        'btnEULA
        '
        Me.btnEULA.Location = New System.Drawing.Point(136, 209)
        Me.btnEULA.Name = "btnEULA"
        Me.btnEULA.Size = New System.Drawing.Size(225, 23)
        Me.btnEULA.TabIndex = 15
        Me.btnEULA.Text = "Review EULA"
        Me.btnEULA.UseVisualStyleBackColor = True
        '
        'cbAccessLevel
        '
        Me.cbAccessLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAccessLevel.FormattingEnabled = True
        Me.cbAccessLevel.Location = New System.Drawing.Point(135, 102)
        Me.cbAccessLevel.Name = "cbAccessLevel"
        Me.cbAccessLevel.Size = New System.Drawing.Size(225, 21)
        Me.cbAccessLevel.TabIndex = 6
        '
        'txtCourse
        '
        Me.txtCourse.Location = New System.Drawing.Point(135, 156)
        Me.txtCourse.MaxLength = 50
        Me.txtCourse.Name = "txtCourse"
        Me.txtCourse.Size = New System.Drawing.Size(225, 20)
        Me.txtCourse.TabIndex = 8
        '
        'lblCourse
        '
        Me.lblCourse.AllowDrop = True
        Me.lblCourse.AutoSize = True
        Me.lblCourse.Location = New System.Drawing.Point(20, 160)
        Me.lblCourse.Name = "lblCourse"
        Me.lblCourse.Size = New System.Drawing.Size(75, 13)
        Me.lblCourse.TabIndex = 14
        Me.lblCourse.Text = "Course Name*"
        '
        'txtInstitution
        '
        Me.txtInstitution.Location = New System.Drawing.Point(135, 130)
        Me.txtInstitution.MaxLength = 50
        Me.txtInstitution.Name = "txtInstitution"
        Me.txtInstitution.Size = New System.Drawing.Size(225, 20)
        Me.txtInstitution.TabIndex = 7
        '
        'lblInstitution
        '
        Me.lblInstitution.AllowDrop = True
        Me.lblInstitution.AutoSize = True
        Me.lblInstitution.Location = New System.Drawing.Point(20, 133)
        Me.lblInstitution.Name = "lblInstitution"
        Me.lblInstitution.Size = New System.Drawing.Size(87, 13)
        Me.lblInstitution.TabIndex = 13
        Me.lblInstitution.Text = "Institution Name*"
        '
        'lblAccessLevel
        '
        Me.lblAccessLevel.AllowDrop = True
        Me.lblAccessLevel.AutoSize = True
        Me.lblAccessLevel.Location = New System.Drawing.Point(20, 105)
        Me.lblAccessLevel.Name = "lblAccessLevel"
        Me.lblAccessLevel.Size = New System.Drawing.Size(78, 13)
        Me.lblAccessLevel.TabIndex = 12
        Me.lblAccessLevel.Text = "Access Level *"
        '
        'txtSecurityCode
        '
        Me.txtSecurityCode.Location = New System.Drawing.Point(135, 182)
        Me.txtSecurityCode.MaxLength = 50
        Me.txtSecurityCode.Name = "txtSecurityCode"
        Me.txtSecurityCode.Size = New System.Drawing.Size(225, 20)
        Me.txtSecurityCode.TabIndex = 9
        '
        'lblSecurityCode
        '
        Me.lblSecurityCode.AllowDrop = True
        Me.lblSecurityCode.AutoSize = True
        Me.lblSecurityCode.Location = New System.Drawing.Point(18, 186)
        Me.lblSecurityCode.Name = "lblSecurityCode"
        Me.lblSecurityCode.Size = New System.Drawing.Size(81, 13)
        Me.lblSecurityCode.TabIndex = 11
        Me.lblSecurityCode.Text = " Course Code  *"
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(136, 75)
        Me.txtLastName.MaxLength = 50
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(225, 20)
        Me.txtLastName.TabIndex = 5
        '
        'txtInitials
        '
        Me.txtInitials.Location = New System.Drawing.Point(136, 48)
        Me.txtInitials.MaxLength = 50
        Me.txtInitials.Name = "txtInitials"
        Me.txtInitials.Size = New System.Drawing.Size(225, 20)
        Me.txtInitials.TabIndex = 4
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(136, 23)
        Me.txtFirstName.MaxLength = 50
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(225, 20)
        Me.txtFirstName.TabIndex = 3
        '
        'lblLastName
        '
        Me.lblLastName.AllowDrop = True
        Me.lblLastName.AutoSize = True
        Me.lblLastName.Location = New System.Drawing.Point(20, 80)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(65, 13)
        Me.lblLastName.TabIndex = 10
        Me.lblLastName.Text = "Last Name *"
        '
        'lblInitials
        '
        Me.lblInitials.AllowDrop = True
        Me.lblInitials.AutoSize = True
        Me.lblInitials.Location = New System.Drawing.Point(20, 53)
        Me.lblInitials.Name = "lblInitials"
        Me.lblInitials.Size = New System.Drawing.Size(36, 13)
        Me.lblInitials.TabIndex = 9
        Me.lblInitials.Text = "Initials"
        '
        'lblFirstName
        '
        Me.lblFirstName.AllowDrop = True
        Me.lblFirstName.AutoSize = True
        Me.lblFirstName.Location = New System.Drawing.Point(20, 25)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.Size = New System.Drawing.Size(64, 13)
        Me.lblFirstName.TabIndex = 8
        Me.lblFirstName.Text = "First Name *"
        '
        'gbEmail
        '
        Me.gbEmail.Controls.Add(Me.txtConfirmEmail)
        Me.gbEmail.Controls.Add(Me.txtEmail)
        Me.gbEmail.Controls.Add(Me.lblConfirmEmail)
        Me.gbEmail.Controls.Add(Me.lblEmail)
        Me.gbEmail.Location = New System.Drawing.Point(11, 35)
        Me.gbEmail.Name = "gbEmail"
        Me.gbEmail.Size = New System.Drawing.Size(375, 76)
        Me.gbEmail.TabIndex = 1
        Me.gbEmail.TabStop = False
        '
        'txtConfirmEmail
        '
        Me.txtConfirmEmail.Location = New System.Drawing.Point(133, 43)
        Me.txtConfirmEmail.MaxLength = 50
        Me.txtConfirmEmail.Name = "txtConfirmEmail"
        Me.txtConfirmEmail.Size = New System.Drawing.Size(225, 20)
        Me.txtConfirmEmail.TabIndex = 1
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(133, 15)
        Me.txtEmail.MaxLength = 50
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(225, 20)
        Me.txtEmail.TabIndex = 0
        '
        'lblConfirmEmail
        '
        Me.lblConfirmEmail.AllowDrop = True
        Me.lblConfirmEmail.AutoSize = True
        Me.lblConfirmEmail.Location = New System.Drawing.Point(18, 47)
        Me.lblConfirmEmail.Name = "lblConfirmEmail"
        Me.lblConfirmEmail.Size = New System.Drawing.Size(77, 13)
        Me.lblConfirmEmail.TabIndex = 14
        Me.lblConfirmEmail.Text = "Confirm Email *"
        '
        'lblEmail
        '
        Me.lblEmail.AllowDrop = True
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(18, 21)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(39, 13)
        Me.lblEmail.TabIndex = 13
        Me.lblEmail.Text = "Email *"
        '
        'btnNext
        '
        Me.btnNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNext.Location = New System.Drawing.Point(147, 144)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(119, 23)
        Me.btnNext.TabIndex = 3
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnCancelEmail
        '
        Me.btnCancelEmail.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnCancelEmail.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelEmail.Location = New System.Drawing.Point(272, 144)
        Me.btnCancelEmail.Name = "btnCancelEmail"
        Me.btnCancelEmail.Size = New System.Drawing.Size(100, 23)
        Me.btnCancelEmail.TabIndex = 4
        Me.btnCancelEmail.Text = "Cancel"
        Me.btnCancelEmail.UseVisualStyleBackColor = False
        '
        'gbOther
        '
        Me.gbOther.Controls.Add(Me.btnCancel)
        Me.gbOther.Controls.Add(Me.btnRegister)
        Me.gbOther.Location = New System.Drawing.Point(11, 398)
        Me.gbOther.Name = "gbOther"
        Me.gbOther.Size = New System.Drawing.Size(381, 43)
        Me.gbOther.TabIndex = 5
        Me.gbOther.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(197, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(174, 28)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnRegister
        '
        Me.btnRegister.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRegister.Location = New System.Drawing.Point(13, 8)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(187, 28)
        Me.btnRegister.TabIndex = 1
        Me.btnRegister.Text = "Register"
        Me.btnRegister.UseVisualStyleBackColor = True
        '
        'lblErrorText
        '
        Me.lblErrorText.AllowDrop = True
        Me.lblErrorText.ForeColor = System.Drawing.Color.Red
        Me.lblErrorText.Location = New System.Drawing.Point(12, 444)
        Me.lblErrorText.Name = "lblErrorText"
        Me.lblErrorText.Size = New System.Drawing.Size(380, 153)
        Me.lblErrorText.TabIndex = 28
        '
        'lblLinkFAQ
        '
        Me.lblLinkFAQ.AutoSize = True
        Me.lblLinkFAQ.Location = New System.Drawing.Point(187, 19)
        Me.lblLinkFAQ.Name = "lblLinkFAQ"
        Me.lblLinkFAQ.Size = New System.Drawing.Size(28, 13)
        Me.lblLinkFAQ.TabIndex = 36
        Me.lblLinkFAQ.TabStop = True
        Me.lblLinkFAQ.Text = "here"
        '
        'Label2
        '
        Me.Label2.AllowDrop = True
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(33, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(156, 13)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Review registration instructions "
        Me.Label2.UseMnemonic = False
        '
        'frmRegistration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(406, 605)
        Me.Controls.Add(Me.lblLinkFAQ)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.gbOther)
        Me.Controls.Add(Me.btnCancelEmail)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.gbEmail)
        Me.Controls.Add(Me.lblErrorText)
        Me.Controls.Add(Me.gbUserdata)
        Me.Controls.Add(Me.lblRegistrationType)
        Me.Controls.Add(Me.cbRegistrationType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmRegistration"
        Me.Text = "Predictioneer's Game Registration"
        Me.gbUserdata.ResumeLayout(False)
        Me.gbUserdata.PerformLayout()
        Me.gbEmail.ResumeLayout(False)
        Me.gbEmail.PerformLayout()
        Me.gbOther.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbRegistrationType As System.Windows.Forms.ComboBox
    Friend WithEvents lblRegistrationType As System.Windows.Forms.Label
    Friend WithEvents gbUserdata As System.Windows.Forms.GroupBox
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents txtInitials As System.Windows.Forms.TextBox
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents lblLastName As System.Windows.Forms.Label
    Friend WithEvents lblInitials As System.Windows.Forms.Label
    Friend WithEvents lblFirstName As System.Windows.Forms.Label
    Friend WithEvents cbAccessLevel As System.Windows.Forms.ComboBox
    Friend WithEvents txtCourse As System.Windows.Forms.TextBox
    Friend WithEvents lblCourse As System.Windows.Forms.Label
    Friend WithEvents txtInstitution As System.Windows.Forms.TextBox
    Friend WithEvents lblInstitution As System.Windows.Forms.Label
    Friend WithEvents lblAccessLevel As System.Windows.Forms.Label
    Friend WithEvents txtSecurityCode As System.Windows.Forms.TextBox
    Friend WithEvents lblSecurityCode As System.Windows.Forms.Label
    Friend WithEvents gbEmail As System.Windows.Forms.GroupBox
    Friend WithEvents txtConfirmEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblConfirmEmail As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnCancelEmail As System.Windows.Forms.Button
    Friend WithEvents gbOther As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents lblErrorText As System.Windows.Forms.Label
    Friend WithEvents lblLinkFAQ As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnEULA As System.Windows.Forms.Button
End Class
