<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminGroups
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainerAdminGroups = New System.Windows.Forms.SplitContainer()
        Me.btnExport2Excel = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gbSearchCriteria = New System.Windows.Forms.GroupBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbStatus = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgGrid = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Institution = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Course = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SecurityCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Access = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DateExpire = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.MaxUsers = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CurrentUserCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrimaryUserEmail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrimaryUserName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrimaryUserID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateCreated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.SplitContainerAdminGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerAdminGroups.Panel1.SuspendLayout()
        Me.SplitContainerAdminGroups.Panel2.SuspendLayout()
        Me.SplitContainerAdminGroups.SuspendLayout()
        Me.gbSearchCriteria.SuspendLayout()
        CType(Me.dgGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainerAdminGroups
        '
        Me.SplitContainerAdminGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAdminGroups.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerAdminGroups.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerAdminGroups.Name = "SplitContainerAdminGroups"
        Me.SplitContainerAdminGroups.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerAdminGroups.Panel1
        '
        Me.SplitContainerAdminGroups.Panel1.Controls.Add(Me.btnExport2Excel)
        Me.SplitContainerAdminGroups.Panel1.Controls.Add(Me.btnCancel)
        Me.SplitContainerAdminGroups.Panel1.Controls.Add(Me.gbSearchCriteria)
        '
        'SplitContainerAdminGroups.Panel2
        '
        Me.SplitContainerAdminGroups.Panel2.Controls.Add(Me.dgGrid)
        Me.SplitContainerAdminGroups.Size = New System.Drawing.Size(1057, 561)
        Me.SplitContainerAdminGroups.SplitterDistance = 84
        Me.SplitContainerAdminGroups.TabIndex = 0
        '
        'btnExport2Excel
        '
        Me.btnExport2Excel.Enabled = False
        Me.btnExport2Excel.Location = New System.Drawing.Point(652, 29)
        Me.btnExport2Excel.Name = "btnExport2Excel"
        Me.btnExport2Excel.Size = New System.Drawing.Size(104, 27)
        Me.btnExport2Excel.TabIndex = 8
        Me.btnExport2Excel.Text = "Export to Excel"
        Me.btnExport2Excel.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(964, 33)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Exit"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'gbSearchCriteria
        '
        Me.gbSearchCriteria.Controls.Add(Me.btnRefresh)
        Me.gbSearchCriteria.Controls.Add(Me.txtEmail)
        Me.gbSearchCriteria.Controls.Add(Me.Label2)
        Me.gbSearchCriteria.Controls.Add(Me.cbStatus)
        Me.gbSearchCriteria.Controls.Add(Me.Label1)
        Me.gbSearchCriteria.Location = New System.Drawing.Point(13, 13)
        Me.gbSearchCriteria.Name = "gbSearchCriteria"
        Me.gbSearchCriteria.Size = New System.Drawing.Size(615, 50)
        Me.gbSearchCriteria.TabIndex = 0
        Me.gbSearchCriteria.TabStop = False
        Me.gbSearchCriteria.Text = "Search Criteria"
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(529, 16)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(72, 23)
        Me.btnRefresh.TabIndex = 4
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(360, 18)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(153, 20)
        Me.txtEmail.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(204, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Professor's Email or Group ID"
        '
        'cbStatus
        '
        Me.cbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStatus.FormattingEnabled = True
        Me.cbStatus.Location = New System.Drawing.Point(57, 17)
        Me.cbStatus.Name = "cbStatus"
        Me.cbStatus.Size = New System.Drawing.Size(128, 21)
        Me.cbStatus.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Status"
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
        Me.dgGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.Institution, Me.Course, Me.SecurityCode, Me.Access, Me.DateExpire, Me.Status, Me.MaxUsers, Me.CurrentUserCount, Me.PrimaryUserEmail, Me.PrimaryUserName, Me.PrimaryUserID, Me.DateCreated})
        Me.dgGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGrid.Location = New System.Drawing.Point(0, 0)
        Me.dgGrid.MultiSelect = False
        Me.dgGrid.Name = "dgGrid"
        Me.dgGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgGrid.Size = New System.Drawing.Size(1057, 473)
        Me.dgGrid.TabIndex = 0
        '
        'ID
        '
        Me.ID.HeaderText = "Group ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        '
        'Institution
        '
        Me.Institution.HeaderText = "Institution"
        Me.Institution.Name = "Institution"
        Me.Institution.ReadOnly = True
        '
        'Course
        '
        Me.Course.HeaderText = "Course"
        Me.Course.Name = "Course"
        Me.Course.ReadOnly = True
        '
        'SecurityCode
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SecurityCode.DefaultCellStyle = DataGridViewCellStyle1
        Me.SecurityCode.HeaderText = "Security Code"
        Me.SecurityCode.MaxInputLength = 50
        Me.SecurityCode.Name = "SecurityCode"
        '
        'Access
        '
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Access.DefaultCellStyle = DataGridViewCellStyle2
        Me.Access.HeaderText = "Access"
        Me.Access.Name = "Access"
        Me.Access.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Access.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DateExpire
        '
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DateExpire.DefaultCellStyle = DataGridViewCellStyle3
        Me.DateExpire.HeaderText = "Date Expire"
        Me.DateExpire.Name = "DateExpire"
        '
        'Status
        '
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Status.DefaultCellStyle = DataGridViewCellStyle4
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Status.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'MaxUsers
        '
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.MaxUsers.DefaultCellStyle = DataGridViewCellStyle5
        Me.MaxUsers.HeaderText = "Max Users"
        Me.MaxUsers.MaxInputLength = 5
        Me.MaxUsers.Name = "MaxUsers"
        Me.MaxUsers.Visible = False
        '
        'CurrentUserCount
        '
        Me.CurrentUserCount.HeaderText = "Current Users"
        Me.CurrentUserCount.Name = "CurrentUserCount"
        Me.CurrentUserCount.ReadOnly = True
        '
        'PrimaryUserEmail
        '
        Me.PrimaryUserEmail.HeaderText = "Professor's Email"
        Me.PrimaryUserEmail.Name = "PrimaryUserEmail"
        Me.PrimaryUserEmail.ReadOnly = True
        '
        'PrimaryUserName
        '
        Me.PrimaryUserName.HeaderText = "Professor's Name"
        Me.PrimaryUserName.Name = "PrimaryUserName"
        Me.PrimaryUserName.ReadOnly = True
        '
        'PrimaryUserID
        '
        Me.PrimaryUserID.HeaderText = "Professor's ID"
        Me.PrimaryUserID.Name = "PrimaryUserID"
        Me.PrimaryUserID.ReadOnly = True
        '
        'DateCreated
        '
        Me.DateCreated.HeaderText = "Date Created"
        Me.DateCreated.Name = "DateCreated"
        Me.DateCreated.ReadOnly = True
        '
        'frmAdminGroups
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(1057, 561)
        Me.Controls.Add(Me.SplitContainerAdminGroups)
        Me.Name = "frmAdminGroups"
        Me.Text = "Predictioneers's Game Group Administration"
        Me.SplitContainerAdminGroups.Panel1.ResumeLayout(False)
        Me.SplitContainerAdminGroups.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerAdminGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerAdminGroups.ResumeLayout(False)
        Me.gbSearchCriteria.ResumeLayout(False)
        Me.gbSearchCriteria.PerformLayout()
        CType(Me.dgGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainerAdminGroups As System.Windows.Forms.SplitContainer
    Friend WithEvents gbSearchCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgGrid As System.Windows.Forms.DataGridView
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnExport2Excel As System.Windows.Forms.Button
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Institution As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Course As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SecurityCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Access As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DateExpire As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents MaxUsers As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CurrentUserCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrimaryUserEmail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrimaryUserName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrimaryUserID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateCreated As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
