<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewDoubleEntry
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
        Me.txtVar2 = New System.Windows.Forms.TextBox()
        Me.txtVar1 = New System.Windows.Forms.TextBox()
        Me.lblVar2 = New System.Windows.Forms.Label()
        Me.lblVar1 = New System.Windows.Forms.Label()
        Me.lblErrorText = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtVar2
        '
        Me.txtVar2.Location = New System.Drawing.Point(138, 40)
        Me.txtVar2.MaxLength = 50
        Me.txtVar2.Name = "txtVar2"
        Me.txtVar2.Size = New System.Drawing.Size(235, 20)
        Me.txtVar2.TabIndex = 1
        '
        'txtVar1
        '
        Me.txtVar1.Location = New System.Drawing.Point(138, 12)
        Me.txtVar1.MaxLength = 50
        Me.txtVar1.Name = "txtVar1"
        Me.txtVar1.Size = New System.Drawing.Size(235, 20)
        Me.txtVar1.TabIndex = 0
        '
        'lblVar2
        '
        Me.lblVar2.AllowDrop = True
        Me.lblVar2.AutoSize = True
        Me.lblVar2.Location = New System.Drawing.Point(23, 44)
        Me.lblVar2.Name = "lblVar2"
        Me.lblVar2.Size = New System.Drawing.Size(33, 13)
        Me.lblVar2.TabIndex = 1
        Me.lblVar2.Text = "Var2*"
        '
        'lblVar1
        '
        Me.lblVar1.AllowDrop = True
        Me.lblVar1.AutoSize = True
        Me.lblVar1.Location = New System.Drawing.Point(23, 18)
        Me.lblVar1.Name = "lblVar1"
        Me.lblVar1.Size = New System.Drawing.Size(33, 13)
        Me.lblVar1.TabIndex = 0
        Me.lblVar1.Text = "Var1*"
        '
        'lblErrorText
        '
        Me.lblErrorText.ForeColor = System.Drawing.Color.Red
        Me.lblErrorText.Location = New System.Drawing.Point(22, 110)
        Me.lblErrorText.Name = "lblErrorText"
        Me.lblErrorText.Size = New System.Drawing.Size(351, 78)
        Me.lblErrorText.TabIndex = 2
        Me.lblErrorText.Text = "ErrorText"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(193, 70)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(180, 28)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNext.Location = New System.Drawing.Point(25, 70)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(183, 28)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'frmNewDoubleEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(388, 200)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.txtVar2)
        Me.Controls.Add(Me.txtVar1)
        Me.Controls.Add(Me.lblVar2)
        Me.Controls.Add(Me.lblVar1)
        Me.Controls.Add(Me.lblErrorText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewDoubleEntry"
        Me.Text = "Predictioneer's Game xxx"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtVar2 As System.Windows.Forms.TextBox
    Friend WithEvents txtVar1 As System.Windows.Forms.TextBox
    Friend WithEvents lblVar2 As System.Windows.Forms.Label
    Friend WithEvents lblVar1 As System.Windows.Forms.Label
    Friend WithEvents lblErrorText As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
End Class
