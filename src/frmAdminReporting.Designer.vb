<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminReporting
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
        Me.gbSearchCriteria = New System.Windows.Forms.GroupBox()
        Me.cbReportType = New System.Windows.Forms.ComboBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SplitContainerAdminReporting = New System.Windows.Forms.SplitContainer()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.RichTextBox = New System.Windows.Forms.RichTextBox()
        Me.btnEmailToMe = New System.Windows.Forms.Button()
        Me.gbSearchCriteria.SuspendLayout()
        CType(Me.SplitContainerAdminReporting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerAdminReporting.Panel1.SuspendLayout()
        Me.SplitContainerAdminReporting.Panel2.SuspendLayout()
        Me.SplitContainerAdminReporting.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbSearchCriteria
        '
        Me.gbSearchCriteria.Controls.Add(Me.cbReportType)
        Me.gbSearchCriteria.Controls.Add(Me.btnRefresh)
        Me.gbSearchCriteria.Controls.Add(Me.Label2)
        Me.gbSearchCriteria.Location = New System.Drawing.Point(13, 13)
        Me.gbSearchCriteria.Name = "gbSearchCriteria"
        Me.gbSearchCriteria.Size = New System.Drawing.Size(418, 50)
        Me.gbSearchCriteria.TabIndex = 0
        Me.gbSearchCriteria.TabStop = False
        Me.gbSearchCriteria.Text = "Search Criteria"
        '
        'cbReportType
        '
        Me.cbReportType.FormattingEnabled = True
        Me.cbReportType.Location = New System.Drawing.Point(82, 17)
        Me.cbReportType.Name = "cbReportType"
        Me.cbReportType.Size = New System.Drawing.Size(231, 21)
        Me.cbReportType.TabIndex = 5
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(326, 16)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(72, 23)
        Me.btnRefresh.TabIndex = 4
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Report type"
        '
        'SplitContainerAdminReporting
        '
        Me.SplitContainerAdminReporting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAdminReporting.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerAdminReporting.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerAdminReporting.Name = "SplitContainerAdminReporting"
        Me.SplitContainerAdminReporting.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerAdminReporting.Panel1
        '
        Me.SplitContainerAdminReporting.Panel1.Controls.Add(Me.btnEmailToMe)
        Me.SplitContainerAdminReporting.Panel1.Controls.Add(Me.btnCancel)
        Me.SplitContainerAdminReporting.Panel1.Controls.Add(Me.gbSearchCriteria)
        '
        'SplitContainerAdminReporting.Panel2
        '
        Me.SplitContainerAdminReporting.Panel2.Controls.Add(Me.RichTextBox)
        Me.SplitContainerAdminReporting.Size = New System.Drawing.Size(756, 484)
        Me.SplitContainerAdminReporting.SplitterDistance = 72
        Me.SplitContainerAdminReporting.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(660, 30)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'RichTextBox
        '
        Me.RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox.Name = "RichTextBox"
        Me.RichTextBox.Size = New System.Drawing.Size(756, 408)
        Me.RichTextBox.TabIndex = 0
        Me.RichTextBox.Text = ""
        '
        'btnEmailToMe
        '
        Me.btnEmailToMe.Location = New System.Drawing.Point(452, 30)
        Me.btnEmailToMe.Name = "btnEmailToMe"
        Me.btnEmailToMe.Size = New System.Drawing.Size(75, 23)
        Me.btnEmailToMe.TabIndex = 9
        Me.btnEmailToMe.Text = "Email to Me"
        Me.btnEmailToMe.UseVisualStyleBackColor = True
        '
        'frmAdminReporting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(756, 484)
        Me.Controls.Add(Me.SplitContainerAdminReporting)
        Me.Name = "frmAdminReporting"
        Me.Text = "Predictioneer's Game  Report Administration"
        Me.gbSearchCriteria.ResumeLayout(False)
        Me.gbSearchCriteria.PerformLayout()
        Me.SplitContainerAdminReporting.Panel1.ResumeLayout(False)
        Me.SplitContainerAdminReporting.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerAdminReporting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerAdminReporting.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbSearchCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SplitContainerAdminReporting As System.Windows.Forms.SplitContainer
    Friend WithEvents RichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents cbReportType As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnEmailToMe As System.Windows.Forms.Button
End Class
