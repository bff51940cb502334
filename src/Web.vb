Imports ZalviTor.Helper
Imports System
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Runtime.Serialization.Json
''' <summary>
''' Holds the JSON request and response classes for the license server and the shared methods that
''' send them and copy the results back.
''' </summary>
Public Class Web
    ''' <summary>
    ''' Each action travels as its member name through ToString, so renaming a member changes what
    ''' the server receives.
    ''' </summary>
    Public Enum EnumWebRequestAction
        USAGE_UPDATE
        LICENSE_VALIDATE ' check if current license from the registry already exists and valid on the server
        LICENSE_GET
        REGISTER
        GET_GROUPS
        GET_GROUP
        GET_USERS
        GET_USER
        GET_MACHINES
        GET_INVOICES
        GET_INVOICE
        UPSERT_INVOICE
        GET_REPORTS
        UPDATE_USER_SHORT
        UPDATE_GROUP_SHORT
        EXECUTE_FUNCTION
        LICENSE_PAY
    End Enum
    ''' <summary>
    ''' The chosen member's name is sent in LanveRelRequestExecuteFunction.FunctionName.
    ''' </summary>
    Public Enum EnumWebFunctions ' for  EXECUTE_FUNCTION request
        MAIL_USAGE_REPORT_TO_LICENSEE
        MAIL_PASSWORD
        UPDATE_USER
    End Enum
    ''' <summary>
    ''' Every request carries the client version, read from Helper when the object is built, and an
    ''' Action string that the subclass constructors set.
    ''' </summary>
    Public Class LanveRelRequestBase
        Public ClientVersion As String = Helper.ClientVersion
        Public Action As String
        ''' <summary>
        ''' Serializes with the runtime type, so a subclass's own fields are written along with
        ''' ClientVersion and Action, and the bytes are returned as a UTF-8 string.
        ''' </summary>
        Public Function toJsonString() As String
            Dim m As New MemoryStream()
            Dim ser As New DataContractJsonSerializer(Me.GetType())
            ser.WriteObject(m, Me)
            Dim a() As Byte = m.ToArray()
            m.Close()
            Return Encoding.UTF8.GetString(a, 0, a.Length)
        End Function
    End Class
    ''' <summary>
    ''' Carries a license to the server and serves both the LICENSE_VALIDATE and USAGE_UPDATE
    ''' actions.
    ''' </summary>
    Public Class LanveRelRequestValidateLicense
        Inherits LanveRelRequestBase
        Public Data As LicenseBase ' send License it to the server 
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, lic As LicenseBase)
            MyBase.New()
            Action = a
            Data = lic
        End Sub
    End Class
    ''' <summary>
    ''' Asks the server to run one of the EnumWebFunctions, sending the license and user that the
    ''' function works on.
    ''' </summary>
    Public Class LanveRelRequestExecuteFunction
        Inherits LanveRelRequestBase
        Public Data As LicenseBase ' send License it to the server 
        Public User As User
        Public FunctionName As String
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, lic As LicenseBase, u As User, f As String)
            MyBase.New()
            Action = a
            Data = lic
            User = u
            FunctionName = f
        End Sub
    End Class
    ''' <summary>
    ''' Sends a new user together with an optional group and machine for REGISTER.
    ''' </summary>
    Public Class LanveRelRequestRegister
        Inherits LanveRelRequestBase
        Public User As User
        Public Group As Group
        Public Machine As MachineBase.Machine ' Studenst or Professional may not have group and do not have machine
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, u As User, g As Group, m As MachineBase)
            MyBase.New()
            Action = a
            User = u
            Group = g
            Machine = m
        End Sub
    End Class
    ''' <summary>
    ''' Has the same fields as LanveRelRequestLicensePay; the two differ only in their class and in
    ''' the action the caller passes in.
    ''' </summary>
    Public Class LanveRelRequestLicenseGet
        Inherits LanveRelRequestBase
        Public Email As String
        Public SecurityCode As String
        Public Password As String
        Public Machine As MachineBase.Machine
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, e As String, pass As String, sc As String, m As MachineBase.Machine)
            MyBase.New()
            Action = a
            Email = e
            Password = pass
            SecurityCode = sc
            Machine = m
        End Sub
    End Class
    Public Class LanveRelRequestLicensePay
        Inherits LanveRelRequestBase
        Public Email As String
        Public SecurityCode As String
        Public Password As String
        Public Machine As MachineBase.Machine
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, e As String, pass As String, sc As String, m As MachineBase.Machine)
            MyBase.New()
            Action = a
            Email = e
            Password = pass
            SecurityCode = sc
            Machine = m
        End Sub
    End Class
    ''' <summary>
    ''' Status is sent as a string filter together with the email.
    ''' </summary>
    Public Class LanveRelRequestGetGroups
        Inherits LanveRelRequestBase
        Public Email As String
        Public Status As String
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, st As String, e As String)
            MyBase.New()
            Action = a
            Email = e
            Status = st
        End Sub
    End Class
    Public Class LanveRelRequestGetGroup
        Inherits LanveRelRequestBase
        Public SecurityCode As String
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, s As String)
            MyBase.New()
            Action = a
            SecurityCode = s
        End Sub
    End Class
    Public Class LanveRelRequestGetUsers
        Inherits LanveRelRequestBase
        Public Email As String
        Public Status As String
        Public RegistrationType As String
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, st As String, e As String, p As String)
            MyBase.New()
            Action = a
            Email = e
            Status = st
            RegistrationType = p
        End Sub
    End Class
    Public Class LanveRelRequestGetUser
        Inherits LanveRelRequestBase
        Public Email As String
        Public RegistrationType As String
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, e As String, r As String)
            MyBase.New()
            Action = a
            Email = e
            RegistrationType = r
        End Sub
    End Class
    Public Class LanveRelRequestGetMachines
        Inherits LanveRelRequestBase
        Public Email As String
        Public GroupStatus As String
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, e As String, gs As String)
            MyBase.New()
            Action = a
            Email = e
            GroupStatus = gs
        End Sub
    End Class
    ''' <summary>
    ''' Every filter is sent as a string, including the two dates.
    ''' </summary>
    Public Class LanveRelRequestGetInvoices
        Inherits LanveRelRequestBase
        Public InvoiceID As String
        Public Status As String
        Public Email As String
        Public FromDate As String
        Public ToDate As String
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, ID As String, s As String, e As String, fDate As String, tDate As String)
            MyBase.New()
            Action = a
            InvoiceID = ID
            Status = s
            Email = e
            FromDate = fDate
            ToDate = tDate
        End Sub
    End Class
    ''' <summary>
    ''' Sends a whole invoice; the server's stored copy comes back in LanveRelResponseUpsertInvoice.
    ''' </summary>
    Public Class LanveRelRequestUpsertInvoice
        Inherits LanveRelRequestBase
        Public Invoice As Invoice
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, i As Invoice)
            MyBase.New()
            Action = a
            Me.Invoice = i
        End Sub
    End Class

    Public Class LanveRelRequestGetInvoice
        Inherits LanveRelRequestBase
        Public InvoiceID As String
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, ID As String)
            MyBase.New()
            Action = a
            InvoiceID = ID
        End Sub
    End Class

    Public Class LanveRelRequestGetReports
        Inherits LanveRelRequestBase
        Public ReportType As String
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, t As String)
            MyBase.New()
            Action = a
            ReportType = t
        End Sub
    End Class
    Public Class LanveRelRequestUpdateUserShort
        Inherits LanveRelRequestBase
        Public User As User
        Public Group As Group
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, g As Group, u As User)
            MyBase.New()
            Action = a
            Me.User = u
            Me.Group = g
        End Sub
    End Class
    ''' <summary>
    ''' PrimaryUserID travels with the group as a plain integer.
    ''' </summary>
    Public Class LanveRelRequestUpdateGroupShort
        Inherits LanveRelRequestBase
        Public Group As Group
        Public PrimaryUserID As Integer
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(a As String, g As Group, p As Integer)
            MyBase.New()
            Action = a
            Me.Group = g
            PrimaryUserID = p
        End Sub
    End Class
    ' == RESPONSES =====================================================
    Public Class LanveRelResponseBase
        Public Result As LanveRelResult
        Public Sub New()
            Result = New LanveRelResult(False, "Undetermined local message")
        End Sub
    End Class
    Public Class LanveRelResponseValidateLicense
        Inherits LanveRelResponseBase
        ''' <summary>
        ''' Holds the license in string form. The methods below pass it to fromString and then write
        ''' the license to the registry.
        ''' </summary>
        Public LicenseKey As String ' License.ToString
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseExecuteFunction
        Inherits LanveRelResponseBase
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseRegister
        Inherits LanveRelResponseBase
        Public User As User ' mostly need this
        Public Group As Group
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseLicenseGet
        Inherits LanveRelResponseBase
        Public LicenseKey As String ' License.ToString
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseLicensePay
        Inherits LanveRelResponseBase
        Public LicenseKey As String ' License.ToString
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseGetGroups
        Inherits LanveRelResponseBase
        ''' <summary>
        ''' The server fills this list; it stays Nothing in a failed response, because SendRequest
        ''' then copies only Result.
        ''' </summary>
        Public GroupList As List(Of GroupViewEntry)
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseGetGroup
        Inherits LanveRelResponseBase
        Public Group As Group ' mostly need this
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseGetUsers
        Inherits LanveRelResponseBase
        Public UserList As List(Of UserViewEntry)
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseGetUser
        Inherits LanveRelResponseBase
        Public User As User ' mostly need this
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseGetMachines
        Inherits LanveRelResponseBase
        Public MachineList As List(Of MachineViewEntry)
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseGetInvoices
        Inherits LanveRelResponseBase
        Public InvoiceList As List(Of InvoiceViewEntry)
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseGetInvoice
        Inherits LanveRelResponseBase
        Public Invoice As Invoice ' mostly need this
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseUpsertInvoice
        Inherits LanveRelResponseBase
        Public Invoice As Invoice ' mostly need this
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseGetReports
        Inherits LanveRelResponseBase
        Public Report As String
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseUpdateUserShort
        Inherits LanveRelResponseBase
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class LanveRelResponseUpdateGroupShort
        Inherits LanveRelResponseBase
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    ''' <summary>
    ''' Settings are read once from My.Settings when the class is first used. Changing these fields
    ''' at run time redirects every later request.
    ''' </summary>
    Public Shared RegistryKey As String = My.Settings.RegistryKey
    Public Shared LicenseServer As String = My.Settings.LicenseServer
    Public Shared HelpServer As String = My.Settings.HelpServer
    Public Shared ConnectionCheckHost As String = My.Settings.ConnectionCheckHost
    Public Shared encryptionOn As Boolean = True
    ''' <summary>
    ''' Passed to WebRequest.Timeout in SendRequest; 15000 means 15 seconds.
    ''' </summary>
    Public Shared Timeout As Integer = 15000 ' milliseconds
    ''' <summary>
    ''' Any exception from Ping, such as an unknown host or a network failure, gives False.
    ''' </summary>
    Public Shared Function checkConnection() As Boolean
        Try
            My.Computer.Network.Ping(ConnectionCheckHost)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sends the license stored in the registry, not the parameter. On success it loads the
    ''' server's LicenseKey into the given license and writes that back to the registry. It returns
    ''' the server's result, or a failure that carries the exception message.
    ''' </summary>
    Public Shared Function validateLicenseOnServer(license As LicenseBase) As LanveRelResult
        Dim currentLicense As New LicenseBase
        currentLicense.readFromRegistry()
        Try
            Dim reqVal As New LanveRelRequestValidateLicense(EnumWebRequestAction.LICENSE_VALIDATE.ToString, currentLicense)
            Dim res As New LanveRelResponseValidateLicense
            SendRequest(reqVal, res)
            If res.Result.Status Then ' replace the local license with one in json format from the registry
                license.fromString(res.LicenseKey)
                license.writeToRegistry()
            Else
                ' Matches on the server's message text, so a change in that wording on the server
                ' disables this branch.
                If res.Result.Message.Contains("Machine does not exist") Then
                    ' Writes a newly constructed License to the registry in place of the stored
                    ' one, and adds a hint to reload it.
                    license = New License
                    license.writeToRegistry()
                    res.Result.Message += vbCrLf & "Try to reload the license if you are a valid user."
                End If
            End If
            Return res.Result
        Catch ex As Exception
            Return New LanveRelResult(False, "=== Problem accessing the server - " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Sends USAGE_UPDATE with the license stored in the registry and shows the server's message.
    ''' The returned result is created locally and only carries an exception message; the server's
    ''' outcome is only displayed.
    ''' </summary>
    Public Shared Function usageUpdateOnServer(license As LicenseBase) As LanveRelResult
        Dim res As New LanveRelResult
        Dim currentLicense As New LicenseBase
        currentLicense.readFromRegistry()
        Try
            Dim reqUpdate As New LanveRelRequestValidateLicense(EnumWebRequestAction.USAGE_UPDATE.ToString, currentLicense)
            Dim resUpdate As New LanveRelResponseValidateLicense
            SendRequest(reqUpdate, resUpdate)
            resUpdate.Result.displayMessage()
        Catch ex As Exception
            res.Message = ex.Message
            res.Status = False
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Sends LICENSE_PAY. On success it stores the server's new license in the registry, shows two
    ''' messages and returns the server's result. On failure it returns the server's message
    ''' followed by a contact hint.
    ''' </summary>
    Public Shared Function DoPayment(Email As String, Password As String, SecurityCode As String,
                                     Machine As MachineBase.Machine) As LanveRelResult
        ' The default failure stays in place if no branch below replaces it.
        Dim res As New LanveRelResult(False, "Web.DoPayment - unknown error")
        Try
            Dim reqLicenseGet As New LanveRelRequestLicensePay(EnumWebRequestAction.LICENSE_PAY.ToString,
                                                           Email, Password, SecurityCode, Machine)
            Dim resLicenseGet As New LanveRelResponseLicensePay
            SendRequest(reqLicenseGet, resLicenseGet)
            If resLicenseGet.Result.Status Then
                ' license retrieved from the server and results converted to JSON string in LicenseKey
                Dim oldLicense As New License
                resLicenseGet.Result.displayMessage()
                oldLicense.readFromRegistry()
                Dim licenseKey As String = resLicenseGet.LicenseKey
                Dim newLicense As New License
                ' The whole license is rebuilt from the server's string before it is written, so
                ' the stored license becomes whatever the server returned.
                newLicense.fromString(licenseKey)
                newLicense.writeToRegistry()
                Dim x As New LanveRelResult(True, "Congratulation! Your payment has been processed. Please check your email for confirmation info.")
                x.displayMessage()
                res = resLicenseGet.Result
            Else
                res.Message = resLicenseGet.Result.Message & vbCrLf &
                        "Please contact professor / group leader or application administrator."
            End If
        Catch ex As Exception
            res.Message = "Web.DoPayment failed: " & ex.Message
        End Try
        Return res
    End Function
    ''' <summary>
    ''' POSTs the request's JSON to LicenseServer plus "/LanveRelServlet" and deserializes the
    ''' reply. It never throws: every outcome ends up in response.Result.
    ''' </summary>
    Public Shared Sub SendRequest(request As LanveRelRequestBase, ByRef response As LanveRelResponseBase)
        Try
            ' The server URL is fixed apart from the LicenseServer setting.
            Dim HttpWReq As WebRequest = WebRequest.Create(LicenseServer & "/LanveRelServlet")
            HttpWReq.Method = "POST"
            HttpWReq.ContentType = "application/x-www-form-urlencoded"
            HttpWReq.Timeout = Timeout

            ' ContentLength must match the UTF-8 byte count, not the character count, because the
            ' body is sent as those bytes.
            Dim ByteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(request.toJsonString)
            HttpWReq.ContentLength = ByteArray.Length
            Dim RequestStream As Stream = HttpWReq.GetRequestStream()
            RequestStream.Write(ByteArray, 0, ByteArray.Length)
            RequestStream.Close()

            ' GetResponse reports an HTTP error status by throwing, so such replies reach the
            ' Catch below.
            Dim HttpWResp As WebResponse = HttpWReq.GetResponse()
            Dim ResponseStream As Stream = HttpWResp.GetResponseStream()
            Dim ResponseStreamReader As New StreamReader(ResponseStream)
            Dim ResponseString As String = ResponseStreamReader.ReadToEnd()
            ResponseStreamReader.Close()
            HttpWResp.Close()
            Dim res As New LanveRelResponseBase
            ' The reply is first read as the base type, so only its Result member is needed to
            ' decide whether the call succeeded, whatever the caller's type.
            res = CType(Web.fromJsonString(ResponseString, res.GetType()), LanveRelResponseBase)
            If Not res.Result.Status Then
                ' On failure the caller's object keeps its type and its other fields; only Result
                ' is replaced.
                response.Result = res.Result
                response.Result.Message = res.Result.Message
            Else
                ' On success the reply is read again as the caller's runtime type and assigned
                ' through ByRef, so the caller's variable now points to a new object and the one
                ' passed in is discarded.
                response = CType(Web.fromJsonString(ResponseString, response.GetType()), LanveRelResponseBase)
            End If
        Catch ex As Exception
            ' Network, HTTP and JSON errors all become a failed Result with a prefixed message.
            response.Result.Status = False
            response.Result.Message = "Web.SendRequest failed: " & ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Works like LanveRelRequestBase.toJsonString but for any object, using its runtime type.
    ''' </summary>
    Public Shared Function toJsonString(o As Object) As String
        Dim ser As New DataContractJsonSerializer(o.GetType())
        Dim m As New MemoryStream()
        ser.WriteObject(m, o)
        Dim a() As Byte = m.ToArray()
        m.Close()
        Return Encoding.UTF8.GetString(a, 0, a.Length)
    End Function
    ''' <summary>
    ''' ReadObject throws on malformed JSON or on JSON that does not fit the type; SendRequest
    ''' catches that.
    ''' </summary>
    Public Shared Function fromJsonString(jsonString As String, type As Type) As Object
        Dim ms As New MemoryStream(Encoding.UTF8.GetBytes(jsonString))
        Dim obj As Object = New DataContractJsonSerializer(type).ReadObject(ms)
        ms.Close()
        Return obj
    End Function
    ''' <summary>
    ''' When encryptionOn is False, encrypt and decrypt both return the input unchanged.
    ''' </summary>
    Public Shared Function encrypt(s As String) As String
        If encryptionOn Then
            Return EncryptAES(s)
        Else
            Return s
        End If
    End Function
    Public Shared Function decrypt(s As String) As String
        If encryptionOn Then
            Return DecryptAES(s)
        Else
            Return s
        End If
    End Function
#Region "Client direct access on the server"
    ''' <summary>
    ''' Sends the function name together with the license and user, and returns only the server's
    ''' result.
    ''' </summary>
    Public Shared Function executeFunction(funct As EnumWebFunctions, license As LicenseBase, user As User) As LanveRelResult
        Dim req As New LanveRelRequestExecuteFunction(EnumWebRequestAction.EXECUTE_FUNCTION.ToString, license, user, funct.ToString)
        Dim res As New LanveRelResponseExecuteFunction
        SendRequest(req, res)
        Return res.Result
    End Function
    ''' <summary>
    ''' Sends an empty RegistrationType. On success the server's user is copied into the caller's
    ''' instance, which must not be Nothing; on failure that instance is left unchanged.
    ''' </summary>
    Public Shared Function getUser(email As String, user As User) As LanveRelResult
        Dim req As New LanveRelRequestGetUser(EnumWebRequestAction.GET_USER.ToString, email, "")
        Dim res As New LanveRelResponseGetUser
        SendRequest(req, res)
        If res.Result.Status Then
            user.copyOf(res.User)
        End If
        Return res.Result
    End Function
    ''' <summary>
    ''' Looks up a group by security code and fills the caller's instance only when the call
    ''' succeeds.
    ''' </summary>
    Public Shared Function getGroup(securityCode As String, group As Group) As LanveRelResult
        Dim req As New LanveRelRequestGetGroup(EnumWebRequestAction.GET_GROUP.ToString, securityCode)
        Dim res As New LanveRelResponseGetGroup
        SendRequest(req, res)
        If res.Result.Status Then
            group.copyOf(res.Group)
        End If
        Return res.Result
    End Function
    ''' <summary>
    ''' Same pattern as getGroup, keyed by the invoice ID string.
    ''' </summary>
    Public Shared Function getInvoice(ID As String, invoice As Invoice) As LanveRelResult
        Dim req As New LanveRelRequestGetInvoice(EnumWebRequestAction.GET_INVOICE.ToString, ID)
        Dim res As New LanveRelResponseGetInvoice
        SendRequest(req, res)
        If res.Result.Status Then
            invoice.copyOf(res.Invoice)
        End If
        Return res.Result
    End Function
    ''' <summary>
    ''' On success the caller's invoice is overwritten with the copy the server returned, so it
    ''' holds whatever values the server stored.
    ''' </summary>
    Public Shared Function upsertInvoice(invoice As Invoice) As LanveRelResult
        Dim req As New LanveRelRequestUpsertInvoice(EnumWebRequestAction.UPSERT_INVOICE.ToString, invoice)
        Dim res As New LanveRelResponseUpsertInvoice
        SendRequest(req, res)
        If res.Result.Status Then
            invoice.copyOf(res.Invoice)
        End If
        Return res.Result
    End Function
#End Region
End Class
