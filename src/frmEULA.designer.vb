<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEULA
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
        Me.btnReject = New System.Windows.Forms.Button()
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.txtEULA = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnReject
        '
        Me.btnReject.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnReject.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnReject.Location = New System.Drawing.Point(472, 483)
        Me.btnReject.Name = "btnReject"
        Me.btnReject.Size = New System.Drawing.Size(108, 28)
        Me.btnReject.TabIndex = 2
        Me.btnReject.Text = "Reject"
        Me.btnReject.UseVisualStyleBackColor = False
        '
        'btnAccept
        '
        Me.btnAccept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAccept.Location = New System.Drawing.Point(371, 483)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(85, 28)
        Me.btnAccept.TabIndex = 1
        Me.btnAccept.Text = "Accept EULA"
        Me.btnAccept.UseVisualStyleBackColor = True
        '
        'txtEULA
        '
        Me.txtEULA.Location = New System.Drawing.Point(3, 0)
        Me.txtEULA.Multiline = True
        Me.txtEULA.Name = "txtEULA"
        Me.txtEULA.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEULA.Size = New System.Drawing.Size(577, 477)
        Me.txtEULA.TabIndex = 4
        '
        'frmEULA
        '
        Me.AcceptButton = Me.btnAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnReject
        Me.ClientSize = New System.Drawing.Size(587, 519)
        Me.Controls.Add(Me.txtEULA)
        Me.Controls.Add(Me.btnReject)
        Me.Controls.Add(Me.btnAccept)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEULA"
        Me.Text = "Predictioneer's Game EULA"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnReject As System.Windows.Forms.Button
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents txtEULA As System.Windows.Forms.TextBox
End Class
