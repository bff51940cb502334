''' <summary>
''' Lets an administrator pick a report name and fetch its text from a web service, or ask the
''' service to email a usage report to the licensee. Load fills the combo box with each Period name
''' in declaration order and selects the first, so Refresh has a selection. Refresh sends that name
''' as the report identifier, shows the returned text only on success, and displays the result
''' message either way. The email handler reads license data from the registry before it builds its
''' request.
''' </summary>
Public Class frmAdminReporting

    Enum Period
        ActiveGroupsRunStatistics
        Today
        Days7
        Month
        Year
        All
        TopUserToday
        TopUserDays7
        TopUserMonth
        TopUserYear
        TopUserAll
        FullUsersToday
        FullUsersDays7
        FullUsersMonth
        FullUsersYear
        FullUsersAll
    End Enum

    Private Sub frmAdminReporting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterToParent()
        ' The enum member names themselves become the report identifiers that Refresh sends, so
        ' renaming a member changes the request.
        Dim periods As Array = System.Enum.GetValues(GetType(Period))
        For Each rPeriod As Period In periods
            Me.cbReportType.Items.Add(rPeriod.ToString)
        Next
        Me.cbReportType.SelectedIndex = 0
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim sReportName As String = Me.cbReportType.SelectedItem
        Me.RichTextBox.Clear()
        Dim Request As New Web.LanveRelRequestGetReports(Web.EnumWebRequestAction.GET_REPORTS.ToString, sReportName)
        Dim Response As New Web.LanveRelResponseGetReports
        Web.SendRequest(Request, Response)
        If Response.Result.Status Then
            Me.RichTextBox.AppendText(Response.Report)
        End If
        Response.Result.displayMessage()
    End Sub

    Private Sub btnEmailToMe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmailToMe.Click
        Me.Cursor = Cursors.WaitCursor
        Dim lb As New LicenseBase
        lb.readFromRegistry()

        Dim Request As New Web.LanveRelRequestExecuteFunction(Web.EnumWebRequestAction.EXECUTE_FUNCTION.ToString, lb, _
                                                                New User, Web.EnumWebFunctions.MAIL_USAGE_REPORT_TO_LICENSEE.ToString)
        Dim Response As New Web.LanveRelResponseExecuteFunction
        Web.SendRequest(Request, Response)
        ' On success the service's message is replaced. On failure it is kept after a prefix, so
        ' the cause still shows.
        If Response.Result.Status Then
            Response.Result.Message = "Email was sent to licensee."
        Else
            Response.Result.Message = "Failed to send email." + vbCrLf + Response.Result.Message
            Beep()
        End If
        Response.Result.displayMessage()
        Me.Cursor = Cursors.Default
    End Sub

End Class
