<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminMachines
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
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gbSearchCriteria = New System.Windows.Forms.GroupBox()
        Me.cbGroupCourseStatus = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SplitContainerAdminMachines = New System.Windows.Forms.SplitContainer()
        Me.btnExport2Excel = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.dgGrid = New System.Windows.Forms.DataGridView()
        Me.UserID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UserEmail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RowID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MachineID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MachineName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LicenseKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateCreated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbSearchCriteria.SuspendLayout()
        CType(Me.SplitContainerAdminMachines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerAdminMachines.Panel1.SuspendLayout()
        Me.SplitContainerAdminMachines.Panel2.SuspendLayout()
        Me.SplitContainerAdminMachines.SuspendLayout()
        CType(Me.dgGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(538, 16)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(72, 23)
        Me.btnRefresh.TabIndex = 4
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(110, 18)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(153, 20)
        Me.txtEmail.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "User Email or  ID"
        '
        'gbSearchCriteria
        '
        Me.gbSearchCriteria.Controls.Add(Me.cbGroupCourseStatus)
        Me.gbSearchCriteria.Controls.Add(Me.Label1)
        Me.gbSearchCriteria.Controls.Add(Me.btnRefresh)
        Me.gbSearchCriteria.Controls.Add(Me.txtEmail)
        Me.gbSearchCriteria.Controls.Add(Me.Label2)
        Me.gbSearchCriteria.Location = New System.Drawing.Point(13, 13)
        Me.gbSearchCriteria.Name = "gbSearchCriteria"
        Me.gbSearchCriteria.Size = New System.Drawing.Size(623, 50)
        Me.gbSearchCriteria.TabIndex = 0
        Me.gbSearchCriteria.TabStop = False
        Me.gbSearchCriteria.Text = "Search Criteria"
        '
        'cbGroupCourseStatus
        '
        Me.cbGroupCourseStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGroupCourseStatus.FormattingEnabled = True
        Me.cbGroupCourseStatus.Location = New System.Drawing.Point(399, 17)
        Me.cbGroupCourseStatus.Name = "cbGroupCourseStatus"
        Me.cbGroupCourseStatus.Size = New System.Drawing.Size(121, 21)
        Me.cbGroupCourseStatus.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(279, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Group / Course Status"
        '
        'SplitContainerAdminMachines
        '
        Me.SplitContainerAdminMachines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAdminMachines.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerAdminMachines.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerAdminMachines.Name = "SplitContainerAdminMachines"
        Me.SplitContainerAdminMachines.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerAdminMachines.Panel1
        '
        Me.SplitContainerAdminMachines.Panel1.Controls.Add(Me.btnExport2Excel)
        Me.SplitContainerAdminMachines.Panel1.Controls.Add(Me.btnCancel)
        Me.SplitContainerAdminMachines.Panel1.Controls.Add(Me.gbSearchCriteria)
        '
        'SplitContainerAdminMachines.Panel2
        '
        Me.SplitContainerAdminMachines.Panel2.Controls.Add(Me.dgGrid)
        Me.SplitContainerAdminMachines.Size = New System.Drawing.Size(997, 475)
        Me.SplitContainerAdminMachines.SplitterDistance = 71
        Me.SplitContainerAdminMachines.TabIndex = 1
        '
        'btnExport2Excel
        '
        Me.btnExport2Excel.Enabled = False
        Me.btnExport2Excel.Location = New System.Drawing.Point(678, 29)
        Me.btnExport2Excel.Name = "btnExport2Excel"
        Me.btnExport2Excel.Size = New System.Drawing.Size(104, 25)
        Me.btnExport2Excel.TabIndex = 9
        Me.btnExport2Excel.Text = "Export to Excel"
        Me.btnExport2Excel.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(902, 29)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Exit"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'dgGrid
        '
        Me.dgGrid.AllowUserToAddRows = False
        Me.dgGrid.AllowUserToDeleteRows = False
        Me.dgGrid.AllowUserToResizeRows = False
        Me.dgGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgGrid.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.UserID, Me.UserEmail, Me.RowID, Me.MachineID, Me.MachineName, Me.OS, Me.LicenseKey, Me.DateCreated})
        Me.dgGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGrid.Location = New System.Drawing.Point(0, 0)
        Me.dgGrid.MultiSelect = False
        Me.dgGrid.Name = "dgGrid"
        Me.dgGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgGrid.Size = New System.Drawing.Size(997, 400)
        Me.dgGrid.TabIndex = 0
        '
        'UserID
        '
        Me.UserID.HeaderText = "User ID"
        Me.UserID.Name = "UserID"
        Me.UserID.ReadOnly = True
        '
        'UserEmail
        '
        Me.UserEmail.HeaderText = "User Email"
        Me.UserEmail.Name = "UserEmail"
        Me.UserEmail.ReadOnly = True
        '
        'RowID
        '
        Me.RowID.HeaderText = "Row ID"
        Me.RowID.Name = "RowID"
        Me.RowID.ReadOnly = True
        '
        'MachineID
        '
        Me.MachineID.HeaderText = "Machine ID"
        Me.MachineID.Name = "MachineID"
        Me.MachineID.ReadOnly = True
        '
        'MachineName
        '
        Me.MachineName.HeaderText = "Machine Name"
        Me.MachineName.Name = "MachineName"
        Me.MachineName.ReadOnly = True
        '
        'OS
        '
        Me.OS.HeaderText = "OS"
        Me.OS.Name = "OS"
        Me.OS.ReadOnly = True
        '
        'LicenseKey
        '
        Me.LicenseKey.HeaderText = "License Key"
        Me.LicenseKey.Name = "LicenseKey"
        '
        'DateCreated
        '
        Me.DateCreated.HeaderText = "Date Created"
        Me.DateCreated.Name = "DateCreated"
        Me.DateCreated.ReadOnly = True
        '
        'frmAdminMachines
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(997, 475)
        Me.Controls.Add(Me.SplitContainerAdminMachines)
        Me.Name = "frmAdminMachines"
        Me.Text = "Predictioneer's Game Machine Administration"
        Me.gbSearchCriteria.ResumeLayout(False)
        Me.gbSearchCriteria.PerformLayout()
        Me.SplitContainerAdminMachines.Panel1.ResumeLayout(False)
        Me.SplitContainerAdminMachines.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerAdminMachines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerAdminMachines.ResumeLayout(False)
        CType(Me.dgGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gbSearchCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainerAdminMachines As System.Windows.Forms.SplitContainer
    Friend WithEvents dgGrid As System.Windows.Forms.DataGridView
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnExport2Excel As System.Windows.Forms.Button
    Friend WithEvents cbGroupCourseStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UserID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserEmail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RowID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MachineID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MachineName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LicenseKey As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateCreated As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
