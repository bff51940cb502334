<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminUsers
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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbStatus = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gbSearchCriteria = New System.Windows.Forms.GroupBox()
        Me.cbPrimaryUserFlag = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SplitContainerAdminUsers = New System.Windows.Forms.SplitContainer()
        Me.btnExport2Excel = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.dgGrid = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Institution = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Course = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RegistrationType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Email = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EmailConfirmed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Password = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FullName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DateExpire = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UserAccessLevel = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.GroupAccessLevel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MachineCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateCreated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbSearchCriteria.SuspendLayout()
        CType(Me.SplitContainerAdminUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerAdminUsers.Panel1.SuspendLayout()
        Me.SplitContainerAdminUsers.Panel2.SuspendLayout()
        Me.SplitContainerAdminUsers.SuspendLayout()
        CType(Me.dgGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(640, 18)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(78, 23)
        Me.btnRefresh.TabIndex = 4
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(279, 20)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(153, 20)
        Me.txtEmail.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(186, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Email or User ID"
        '
        'cbStatus
        '
        Me.cbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStatus.FormattingEnabled = True
        Me.cbStatus.Location = New System.Drawing.Point(50, 19)
        Me.cbStatus.Name = "cbStatus"
        Me.cbStatus.Size = New System.Drawing.Size(128, 21)
        Me.cbStatus.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Status"
        '
        'gbSearchCriteria
        '
        Me.gbSearchCriteria.Controls.Add(Me.cbPrimaryUserFlag)
        Me.gbSearchCriteria.Controls.Add(Me.Label3)
        Me.gbSearchCriteria.Controls.Add(Me.btnRefresh)
        Me.gbSearchCriteria.Controls.Add(Me.txtEmail)
        Me.gbSearchCriteria.Controls.Add(Me.Label2)
        Me.gbSearchCriteria.Controls.Add(Me.cbStatus)
        Me.gbSearchCriteria.Controls.Add(Me.Label1)
        Me.gbSearchCriteria.Location = New System.Drawing.Point(13, 13)
        Me.gbSearchCriteria.Name = "gbSearchCriteria"
        Me.gbSearchCriteria.Size = New System.Drawing.Size(730, 50)
        Me.gbSearchCriteria.TabIndex = 0
        Me.gbSearchCriteria.TabStop = False
        Me.gbSearchCriteria.Text = "Search Criteria"
        '
        'cbPrimaryUserFlag
        '
        Me.cbPrimaryUserFlag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPrimaryUserFlag.FormattingEnabled = True
        Me.cbPrimaryUserFlag.Location = New System.Drawing.Point(536, 19)
        Me.cbPrimaryUserFlag.Name = "cbPrimaryUserFlag"
        Me.cbPrimaryUserFlag.Size = New System.Drawing.Size(98, 21)
        Me.cbPrimaryUserFlag.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(444, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Registration Type"
        '
        'SplitContainerAdminUsers
        '
        Me.SplitContainerAdminUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAdminUsers.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerAdminUsers.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerAdminUsers.Name = "SplitContainerAdminUsers"
        Me.SplitContainerAdminUsers.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerAdminUsers.Panel1
        '
        Me.SplitContainerAdminUsers.Panel1.Controls.Add(Me.btnExport2Excel)
        Me.SplitContainerAdminUsers.Panel1.Controls.Add(Me.btnCancel)
        Me.SplitContainerAdminUsers.Panel1.Controls.Add(Me.gbSearchCriteria)
        '
        'SplitContainerAdminUsers.Panel2
        '
        Me.SplitContainerAdminUsers.Panel2.Controls.Add(Me.dgGrid)
        Me.SplitContainerAdminUsers.Size = New System.Drawing.Size(956, 561)
        Me.SplitContainerAdminUsers.SplitterDistance = 84
        Me.SplitContainerAdminUsers.TabIndex = 1
        '
        'btnExport2Excel
        '
        Me.btnExport2Excel.Enabled = False
        Me.btnExport2Excel.Location = New System.Drawing.Point(753, 30)
        Me.btnExport2Excel.Name = "btnExport2Excel"
        Me.btnExport2Excel.Size = New System.Drawing.Size(104, 24)
        Me.btnExport2Excel.TabIndex = 9
        Me.btnExport2Excel.Text = "Export to Excel"
        Me.btnExport2Excel.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(869, 30)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 23)
        Me.btnCancel.TabIndex = 6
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
        Me.dgGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.GroupID, Me.Institution, Me.Course, Me.RegistrationType, Me.Email, Me.EmailConfirmed, Me.Password, Me.FullName, Me.Status, Me.DateExpire, Me.UserAccessLevel, Me.GroupAccessLevel, Me.MachineCount, Me.DateCreated})
        Me.dgGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGrid.Location = New System.Drawing.Point(0, 0)
        Me.dgGrid.MultiSelect = False
        Me.dgGrid.Name = "dgGrid"
        Me.dgGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgGrid.Size = New System.Drawing.Size(956, 473)
        Me.dgGrid.TabIndex = 0
        '
        'ID
        '
        Me.ID.HeaderText = "User ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        '
        'GroupID
        '
        Me.GroupID.HeaderText = "Group ID"
        Me.GroupID.Name = "GroupID"
        Me.GroupID.ReadOnly = True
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
        'RegistrationType
        '
        Me.RegistrationType.HeaderText = "Registration Type"
        Me.RegistrationType.Name = "RegistrationType"
        Me.RegistrationType.ReadOnly = True
        '
        'Email
        '
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Email.DefaultCellStyle = DataGridViewCellStyle7
        Me.Email.HeaderText = "User Email"
        Me.Email.MaxInputLength = 50
        Me.Email.Name = "Email"
        '
        'EmailConfirmed
        '
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EmailConfirmed.DefaultCellStyle = DataGridViewCellStyle8
        Me.EmailConfirmed.HeaderText = "Email Confirmed"
        Me.EmailConfirmed.MaxInputLength = 1
        Me.EmailConfirmed.Name = "EmailConfirmed"
        '
        'Password
        '
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Password.DefaultCellStyle = DataGridViewCellStyle9
        Me.Password.HeaderText = "Password"
        Me.Password.Name = "Password"
        '
        'FullName
        '
        Me.FullName.HeaderText = "User Name"
        Me.FullName.Name = "FullName"
        Me.FullName.ReadOnly = True
        '
        'Status
        '
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Status.DefaultCellStyle = DataGridViewCellStyle10
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Status.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DateExpire
        '
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DateExpire.DefaultCellStyle = DataGridViewCellStyle11
        Me.DateExpire.HeaderText = "Date Expire"
        Me.DateExpire.Name = "DateExpire"
        '
        'UserAccessLevel
        '
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UserAccessLevel.DefaultCellStyle = DataGridViewCellStyle12
        Me.UserAccessLevel.HeaderText = "User Access"
        Me.UserAccessLevel.Name = "UserAccessLevel"
        Me.UserAccessLevel.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.UserAccessLevel.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.UserAccessLevel.Visible = False
        '
        'GroupAccessLevel
        '
        Me.GroupAccessLevel.HeaderText = "Group Access"
        Me.GroupAccessLevel.Name = "GroupAccessLevel"
        Me.GroupAccessLevel.ReadOnly = True
        Me.GroupAccessLevel.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'MachineCount
        '
        Me.MachineCount.HeaderText = "Machine Count"
        Me.MachineCount.Name = "MachineCount"
        '
        'DateCreated
        '
        Me.DateCreated.HeaderText = "Date Created"
        Me.DateCreated.Name = "DateCreated"
        Me.DateCreated.ReadOnly = True
        '
        'frmAdminUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(956, 561)
        Me.Controls.Add(Me.SplitContainerAdminUsers)
        Me.Name = "frmAdminUsers"
        Me.Text = "Predictioneer's Game  User Administration"
        Me.gbSearchCriteria.ResumeLayout(False)
        Me.gbSearchCriteria.PerformLayout()
        Me.SplitContainerAdminUsers.Panel1.ResumeLayout(False)
        Me.SplitContainerAdminUsers.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerAdminUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerAdminUsers.ResumeLayout(False)
        CType(Me.dgGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbSearchCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainerAdminUsers As System.Windows.Forms.SplitContainer
    Friend WithEvents dgGrid As System.Windows.Forms.DataGridView
    Friend WithEvents cbPrimaryUserFlag As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents PrimaryUserEmail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnExport2Excel As System.Windows.Forms.Button
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Institution As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Course As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RegistrationType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Email As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmailConfirmed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Password As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FullName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DateExpire As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserAccessLevel As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents GroupAccessLevel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MachineCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateCreated As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
