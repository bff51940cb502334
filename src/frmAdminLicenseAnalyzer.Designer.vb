<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminLicenseAnalyzer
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
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtProcessorID = New System.Windows.Forms.TextBox()
        Me.txtLicenseID = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDecryptedKey = New System.Windows.Forms.TextBox()
        Me.lbDataFromKey = New System.Windows.Forms.Label()
        Me.txtEncryptedKey = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lbGeneratedKey = New System.Windows.Forms.Label()
        Me.lbUserName = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.lbExpiryDate = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMaxLocalRuns = New System.Windows.Forms.TextBox()
        Me.txtCurrentLocalRuns = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbAccessLevel = New System.Windows.Forms.ComboBox()
        Me.btnSaveToFile = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(19, 265)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 13)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = "Max. Local Runs"
        '
        'txtProcessorID
        '
        Me.txtProcessorID.Enabled = False
        Me.txtProcessorID.Location = New System.Drawing.Point(167, 204)
        Me.txtProcessorID.Name = "txtProcessorID"
        Me.txtProcessorID.Size = New System.Drawing.Size(199, 20)
        Me.txtProcessorID.TabIndex = 48
        '
        'txtLicenseID
        '
        Me.txtLicenseID.Enabled = False
        Me.txtLicenseID.Location = New System.Drawing.Point(166, 144)
        Me.txtLicenseID.Name = "txtLicenseID"
        Me.txtLicenseID.Size = New System.Drawing.Size(199, 20)
        Me.txtLicenseID.TabIndex = 47
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 207)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "Machine ID"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 145)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "License ID"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(92, -29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Key to decipher"
        '
        'txtDecryptedKey
        '
        Me.txtDecryptedKey.Location = New System.Drawing.Point(21, 344)
        Me.txtDecryptedKey.Multiline = True
        Me.txtDecryptedKey.Name = "txtDecryptedKey"
        Me.txtDecryptedKey.ReadOnly = True
        Me.txtDecryptedKey.Size = New System.Drawing.Size(345, 88)
        Me.txtDecryptedKey.TabIndex = 39
        '
        'lbDataFromKey
        '
        Me.lbDataFromKey.AutoSize = True
        Me.lbDataFromKey.Location = New System.Drawing.Point(21, 324)
        Me.lbDataFromKey.Name = "lbDataFromKey"
        Me.lbDataFromKey.Size = New System.Drawing.Size(77, 13)
        Me.lbDataFromKey.TabIndex = 38
        Me.lbDataFromKey.Text = "Decrypted Key"
        '
        'txtEncryptedKey
        '
        Me.txtEncryptedKey.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtEncryptedKey.Location = New System.Drawing.Point(21, 33)
        Me.txtEncryptedKey.Multiline = True
        Me.txtEncryptedKey.Name = "txtEncryptedKey"
        Me.txtEncryptedKey.Size = New System.Drawing.Size(345, 88)
        Me.txtEncryptedKey.TabIndex = 37
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(290, 448)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 36
        Me.btnCancel.Text = "Exit"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lbGeneratedKey
        '
        Me.lbGeneratedKey.AutoSize = True
        Me.lbGeneratedKey.Location = New System.Drawing.Point(18, 15)
        Me.lbGeneratedKey.Name = "lbGeneratedKey"
        Me.lbGeneratedKey.Size = New System.Drawing.Size(76, 13)
        Me.lbGeneratedKey.TabIndex = 34
        Me.lbGeneratedKey.Text = "Encrypted Key"
        '
        'lbUserName
        '
        Me.lbUserName.AutoSize = True
        Me.lbUserName.Location = New System.Drawing.Point(77, -26)
        Me.lbUserName.Name = "lbUserName"
        Me.lbUserName.Size = New System.Drawing.Size(79, 13)
        Me.lbUserName.TabIndex = 31
        Me.lbUserName.Text = "User Full Name"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Enabled = False
        Me.DateTimePicker1.Location = New System.Drawing.Point(167, 232)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(199, 20)
        Me.DateTimePicker1.TabIndex = 32
        '
        'lbExpiryDate
        '
        Me.lbExpiryDate.AutoSize = True
        Me.lbExpiryDate.Location = New System.Drawing.Point(19, 236)
        Me.lbExpiryDate.Name = "lbExpiryDate"
        Me.lbExpiryDate.Size = New System.Drawing.Size(138, 13)
        Me.lbExpiryDate.TabIndex = 28
        Me.lbExpiryDate.Text = "Expiry Date (YYYY-MM-DD)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(19, 296)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 13)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "Current Local Runs"
        '
        'txtMaxLocalRuns
        '
        Me.txtMaxLocalRuns.Enabled = False
        Me.txtMaxLocalRuns.Location = New System.Drawing.Point(166, 261)
        Me.txtMaxLocalRuns.Name = "txtMaxLocalRuns"
        Me.txtMaxLocalRuns.Size = New System.Drawing.Size(199, 20)
        Me.txtMaxLocalRuns.TabIndex = 54
        '
        'txtCurrentLocalRuns
        '
        Me.txtCurrentLocalRuns.Enabled = False
        Me.txtCurrentLocalRuns.Location = New System.Drawing.Point(166, 291)
        Me.txtCurrentLocalRuns.Name = "txtCurrentLocalRuns"
        Me.txtCurrentLocalRuns.Size = New System.Drawing.Size(199, 20)
        Me.txtCurrentLocalRuns.TabIndex = 55
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 56
        Me.Label6.Text = "Access Level"
        '
        'cbAccessLevel
        '
        Me.cbAccessLevel.Enabled = False
        Me.cbAccessLevel.FormattingEnabled = True
        Me.cbAccessLevel.Items.AddRange(New Object() {"5", "10", "20", "30", "40", "50", "100", "999999"})
        Me.cbAccessLevel.Location = New System.Drawing.Point(166, 173)
        Me.cbAccessLevel.Name = "cbAccessLevel"
        Me.cbAccessLevel.Size = New System.Drawing.Size(200, 21)
        Me.cbAccessLevel.TabIndex = 57
        '
        'btnSaveToFile
        '
        Me.btnSaveToFile.Location = New System.Drawing.Point(19, 448)
        Me.btnSaveToFile.Name = "btnSaveToFile"
        Me.btnSaveToFile.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveToFile.TabIndex = 43
        Me.btnSaveToFile.Text = "Save to File"
        Me.btnSaveToFile.UseVisualStyleBackColor = True
        Me.btnSaveToFile.Visible = False
        '
        'frmAdminLicenseAnalyzer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(398, 494)
        Me.Controls.Add(Me.cbAccessLevel)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtCurrentLocalRuns)
        Me.Controls.Add(Me.txtMaxLocalRuns)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtProcessorID)
        Me.Controls.Add(Me.txtLicenseID)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnSaveToFile)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDecryptedKey)
        Me.Controls.Add(Me.lbDataFromKey)
        Me.Controls.Add(Me.txtEncryptedKey)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lbGeneratedKey)
        Me.Controls.Add(Me.lbUserName)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.lbExpiryDate)
        Me.Name = "frmAdminLicenseAnalyzer"
        Me.Text = "Predictioneer's Game License Analyzer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtProcessorID As System.Windows.Forms.TextBox
    Friend WithEvents txtLicenseID As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDecryptedKey As System.Windows.Forms.TextBox
    Friend WithEvents lbDataFromKey As System.Windows.Forms.Label
    Friend WithEvents txtEncryptedKey As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lbGeneratedKey As System.Windows.Forms.Label
    Friend WithEvents lbUserName As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbExpiryDate As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMaxLocalRuns As System.Windows.Forms.TextBox
    Friend WithEvents txtCurrentLocalRuns As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbAccessLevel As System.Windows.Forms.ComboBox
    Friend WithEvents btnSaveToFile As System.Windows.Forms.Button
End Class
