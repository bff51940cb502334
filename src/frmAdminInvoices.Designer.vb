<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminInvoices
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
        Me.dgGrid = New System.Windows.Forms.DataGridView()
        Me.btnExport2Excel = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SplitContainerAdminInvoices = New System.Windows.Forms.SplitContainer()
        Me.gbSearchCriteria = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtToDate = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFromDate = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtInvoiceID = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbInvoiceStatus = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Email = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PaymentPlan = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Amount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SecurityCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateCreated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateConfirmed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TransactionStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GatewayReferenceNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PaymentConfirmationInfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerAdminInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerAdminInvoices.Panel1.SuspendLayout()
        Me.SplitContainerAdminInvoices.Panel2.SuspendLayout()
        Me.SplitContainerAdminInvoices.SuspendLayout()
        Me.gbSearchCriteria.SuspendLayout()
        Me.SuspendLayout()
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
        Me.dgGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.Email, Me.PaymentPlan, Me.Amount, Me.SecurityCode, Me.DateCreated, Me.DateConfirmed, Me.TransactionStatus, Me.GatewayReferenceNumber, Me.PaymentConfirmationInfo})
        Me.dgGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGrid.Location = New System.Drawing.Point(0, 0)
        Me.dgGrid.MultiSelect = False
        Me.dgGrid.Name = "dgGrid"
        Me.dgGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgGrid.Size = New System.Drawing.Size(1057, 460)
        Me.dgGrid.TabIndex = 0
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
        'SplitContainerAdminInvoices
        '
        Me.SplitContainerAdminInvoices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAdminInvoices.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerAdminInvoices.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerAdminInvoices.Name = "SplitContainerAdminInvoices"
        Me.SplitContainerAdminInvoices.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerAdminInvoices.Panel1
        '
        Me.SplitContainerAdminInvoices.Panel1.Controls.Add(Me.btnExport2Excel)
        Me.SplitContainerAdminInvoices.Panel1.Controls.Add(Me.btnCancel)
        Me.SplitContainerAdminInvoices.Panel1.Controls.Add(Me.gbSearchCriteria)
        '
        'SplitContainerAdminInvoices.Panel2
        '
        Me.SplitContainerAdminInvoices.Panel2.Controls.Add(Me.dgGrid)
        Me.SplitContainerAdminInvoices.Size = New System.Drawing.Size(1057, 561)
        Me.SplitContainerAdminInvoices.SplitterDistance = 97
        Me.SplitContainerAdminInvoices.TabIndex = 2
        '
        'gbSearchCriteria
        '
        Me.gbSearchCriteria.Controls.Add(Me.Label6)
        Me.gbSearchCriteria.Controls.Add(Me.txtToDate)
        Me.gbSearchCriteria.Controls.Add(Me.Label5)
        Me.gbSearchCriteria.Controls.Add(Me.txtFromDate)
        Me.gbSearchCriteria.Controls.Add(Me.Label4)
        Me.gbSearchCriteria.Controls.Add(Me.txtInvoiceID)
        Me.gbSearchCriteria.Controls.Add(Me.Label3)
        Me.gbSearchCriteria.Controls.Add(Me.btnRefresh)
        Me.gbSearchCriteria.Controls.Add(Me.txtEmail)
        Me.gbSearchCriteria.Controls.Add(Me.Label2)
        Me.gbSearchCriteria.Controls.Add(Me.cbInvoiceStatus)
        Me.gbSearchCriteria.Controls.Add(Me.Label1)
        Me.gbSearchCriteria.Location = New System.Drawing.Point(13, 13)
        Me.gbSearchCriteria.Name = "gbSearchCriteria"
        Me.gbSearchCriteria.Size = New System.Drawing.Size(730, 81)
        Me.gbSearchCriteria.TabIndex = 0
        Me.gbSearchCriteria.TabStop = False
        Me.gbSearchCriteria.Text = "Search Criteria"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(348, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(152, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "(Enter dates as YYYY-MM-DD)"
        '
        'txtToDate
        '
        Me.txtToDate.Location = New System.Drawing.Point(243, 47)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.Size = New System.Drawing.Size(87, 20)
        Me.txtToDate.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(191, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "To Date"
        '
        'txtFromDate
        '
        Me.txtFromDate.Location = New System.Drawing.Point(71, 46)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.Size = New System.Drawing.Size(87, 20)
        Me.txtFromDate.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "From Date"
        '
        'txtInvoiceID
        '
        Me.txtInvoiceID.Location = New System.Drawing.Point(71, 20)
        Me.txtInvoiceID.Name = "txtInvoiceID"
        Me.txtInvoiceID.Size = New System.Drawing.Size(87, 20)
        Me.txtInvoiceID.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Invoice ID"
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
        Me.txtEmail.Location = New System.Drawing.Point(468, 20)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(153, 20)
        Me.txtEmail.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(375, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Email or User ID"
        '
        'cbInvoiceStatus
        '
        Me.cbInvoiceStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbInvoiceStatus.FormattingEnabled = True
        Me.cbInvoiceStatus.Location = New System.Drawing.Point(243, 19)
        Me.cbInvoiceStatus.Name = "cbInvoiceStatus"
        Me.cbInvoiceStatus.Size = New System.Drawing.Size(128, 21)
        Me.cbInvoiceStatus.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(164, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Invoice Status"
        '
        'ID
        '
        Me.ID.HeaderText = "Invoice ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        '
        'Email
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Email.DefaultCellStyle = DataGridViewCellStyle1
        Me.Email.HeaderText = "User Email"
        Me.Email.MaxInputLength = 50
        Me.Email.Name = "Email"
        Me.Email.ReadOnly = True
        '
        'PaymentPlan
        '
        Me.PaymentPlan.HeaderText = "Payment Plan"
        Me.PaymentPlan.Name = "PaymentPlan"
        Me.PaymentPlan.ReadOnly = True
        '
        'Amount
        '
        Me.Amount.HeaderText = "Amount"
        Me.Amount.Name = "Amount"
        Me.Amount.ReadOnly = True
        '
        'SecurityCode
        '
        Me.SecurityCode.HeaderText = "Course Code"
        Me.SecurityCode.Name = "SecurityCode"
        Me.SecurityCode.ReadOnly = True
        '
        'DateCreated
        '
        Me.DateCreated.HeaderText = "Date Created"
        Me.DateCreated.Name = "DateCreated"
        Me.DateCreated.ReadOnly = True
        '
        'DateConfirmed
        '
        Me.DateConfirmed.HeaderText = "Date Confirmed"
        Me.DateConfirmed.Name = "DateConfirmed"
        Me.DateConfirmed.ReadOnly = True
        '
        'TransactionStatus
        '
        Me.TransactionStatus.HeaderText = "Transaction Status"
        Me.TransactionStatus.Name = "TransactionStatus"
        Me.TransactionStatus.ReadOnly = True
        '
        'GatewayReferenceNumber
        '
        Me.GatewayReferenceNumber.HeaderText = "Gateway Ref. Number"
        Me.GatewayReferenceNumber.Name = "GatewayReferenceNumber"
        Me.GatewayReferenceNumber.ReadOnly = True
        Me.GatewayReferenceNumber.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'PaymentConfirmationInfo
        '
        Me.PaymentConfirmationInfo.HeaderText = "Payment Confirmation Info"
        Me.PaymentConfirmationInfo.Name = "PaymentConfirmationInfo"
        Me.PaymentConfirmationInfo.ReadOnly = True
        Me.PaymentConfirmationInfo.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'frmAdminInvoices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1057, 561)
        Me.Controls.Add(Me.SplitContainerAdminInvoices)
        Me.Name = "frmAdminInvoices"
        Me.Text = "Predictioneer's Game Invoice Administration"
        CType(Me.dgGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerAdminInvoices.Panel1.ResumeLayout(False)
        Me.SplitContainerAdminInvoices.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerAdminInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerAdminInvoices.ResumeLayout(False)
        Me.gbSearchCriteria.ResumeLayout(False)
        Me.gbSearchCriteria.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgGrid As System.Windows.Forms.DataGridView
    Friend WithEvents btnExport2Excel As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents SplitContainerAdminInvoices As System.Windows.Forms.SplitContainer
    Friend WithEvents gbSearchCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbInvoiceStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtInvoiceID As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtToDate As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtFromDate As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Email As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PaymentPlan As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Amount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SecurityCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateCreated As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateConfirmed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TransactionStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GatewayReferenceNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PaymentConfirmationInfo As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
