''' <summary>
''' Lets a user look up invoices by status, email, invoice ID and date range, show them in a grid,
''' and export the grid to Excel. Load fills the status list and a default 30-day range. Refresh
''' checks both dates, clears the grid, sends one GET_INVOICES web request and, only on success,
''' fills the grid. The export button's state follows the rows that the last refresh loaded.
''' </summary>
Public Class frmAdminInvoices
    '---------------------------------------------------------------------------------
    Private Sub frmAdminInvoices_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToParent()

        ' The status list gets "ALL" at index 0, then each enum member's name, so each item can be
        ' sent as plain text.
        Dim ar As Array = [Enum].GetValues(GetType(Helper.EnumInvoiceStatus))

        Me.cbInvoiceStatus.Items.Add("ALL")
        For Each v As Helper.EnumInvoiceStatus In ar
            Me.cbInvoiceStatus.Items.Add(v.ToString)
        Next v
        Me.cbInvoiceStatus.SelectedIndex = 0

        ' Default range runs from 30 days ago to today, in the same yyyy-MM-dd form that
        ' checkDateFormat requires.
        Me.txtToDate.Text = Now.ToString("yyyy-MM-dd")
        Me.txtFromDate.Text = Now.AddDays(-30).ToString("yyyy-MM-dd")
    End Sub
    '---------------------------------------------------------------------------------
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim status As String = cbInvoiceStatus.SelectedItem
        If (status = "ALL") Then
            ' "ALL" is sent as an empty status string rather than as a member name.
            status = ""
        End If
        Dim email As String = txtEmail.Text
        Dim dateFrom As String = txtFromDate.Text
        If (Not checkDateFormat(dateFrom)) Then
            MsgBox("Date From is in a wrong format.")
            Return
        End If
        Dim dateTo As String = txtToDate.Text
        If (Not checkDateFormat(dateTo)) Then
            MsgBox("Date To is in a wrong format.")
            Return
        End If
        Dim invoiceID As String = txtInvoiceID.Text
        ' Clearing first means a failed request leaves the grid empty, since fillGrid only appends
        ' rows.
        Me.dgGrid.Rows.Clear()

        Dim req As New Web.LanveRelRequestGetInvoices(Web.EnumWebRequestAction.GET_INVOICES.ToString, invoiceID, status, email, dateFrom, dateTo)
        Dim rsp As New Web.LanveRelResponseGetInvoices
        Web.SendRequest(req, rsp)
        If (rsp.Result.Status) Then
            fillGrid(rsp.InvoiceList)
        End If
        ' The result message is shown on success and on failure alike.
        rsp.Result.displayMessage()

    End Sub
    '---------------------------------------------------------------------------------
    Private Function checkDateFormat(ByVal s As String) As Boolean

        ' An empty field counts as valid and is sent as an empty string.
        If (s.Length <= 0) Then
            Return True
        End If

        Try
            ' The parse only validates; the format must match exactly, so "2024-1-5" fails for
            ' lacking zero padding.
            Date.ParseExact(s, "yyyy-MM-dd", Nothing)
            Return True
        Catch ex As FormatException
            Return False
        End Try
    End Function
    '---------------------------------------------------------------------------------
    Private gridLockedForUpdate As Boolean = False
    '---------------------------------------------------------------------------------

    Private Sub fillGrid(ByVal list As List(Of InvoiceViewEntry))
        For Each iv As InvoiceViewEntry In list
            Dim s As String() = iv.toStrings

            Me.dgGrid.Rows.Add(s)
        Next
        ' The grid was cleared before filling, so export is enabled only when this request
        ' returned at least one invoice.
        If (Me.dgGrid.Rows.Count > 0) Then
            Me.btnExport2Excel.Enabled = True
        Else
            Me.btnExport2Excel.Enabled = False
        End If
    End Sub
    '---------------------------------------------------------------------------------
    Private Sub btnExport2Excel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport2Excel.Click
        Helper.toExcel(dgGrid)
    End Sub
End Class
