Imports System.IO
Imports System.Runtime.Serialization.Json
Imports System.Text

''' <summary>
''' Defines the data holders for license, invoice and machine records, plus the license life cycle
''' around them. A license travels as a comma-separated line built by ToString and parsed by
''' fromString. That line is encrypted through Web and stored per user, either in the registry or,
''' under Mono, through the external defaults command. License adds a shared Result object that most
''' of its steps write status and message into. validationFlow drives the sequence: read the stored
''' license, prompt until one loads, check it on the server when reachable or fall back to local
''' checks, then save and report.
''' </summary>
Public Class LanveRelResult
    ''' <summary>
    ''' Defaults to success, so a result created without arguments counts as passed until some step
    ''' sets it False.
    ''' </summary>
    Public Status As Boolean = True
    Public Message As String = ""
    Sub New()
    End Sub
    Sub New(stat As Boolean, Optional mes As String = "")
        Status = stat
        Message = mes
    End Sub
    Public Sub displayMessage()
        ' The dialog appears only when a message is set, so an empty message stays silent even on
        ' failure; a failure with text beeps before showing.
        If Message.Length > 0 Then
            If Not Status Then Beep()
            MsgBox(Message, , "Predictioneer's Game Information")
        End If
    End Sub

End Class
''' <summary>
''' Initial values mark an unsaved record: ID and UserID are -1, both dates are the construction
''' time in Helper.df format, the status is CREATED and the machine id is the current computer's.
''' </summary>
Public Class Invoice
    Public ID As Integer = -1
    Public UserID As Integer = -1
    Public PaymentPlan As String = ""
    Public Amount As String = "0.0"
    Public SecurityCode As String = ""
    Public DateCreated As String = Now.ToString(Helper.df)
    Public DateConfirmed As String = Now.ToString(Helper.df)
    Public TransactionStatus As String = Helper.EnumInvoiceStatus.CREATED.ToString
    Public PaymentConfirmationInfo As String = ""
    Public GatewayReferenceNumber As String = ""
    Public MachineID As String = Helper.SystemSerialNumber
    ''' <summary>
    ''' Copies all eleven fields from other, so this instance ends up with other's values including
    ''' its ID and MachineID.
    ''' </summary>
    Public Sub copyOf(other As Invoice)
        ID = other.ID
        UserID = other.UserID
        PaymentPlan = other.PaymentPlan
        Amount = other.Amount
        SecurityCode = other.SecurityCode
        DateCreated = other.DateCreated
        DateConfirmed = other.DateConfirmed
        TransactionStatus = other.TransactionStatus
        PaymentConfirmationInfo = other.PaymentConfirmationInfo
        GatewayReferenceNumber = other.GatewayReferenceNumber
        MachineID = other.MachineID
    End Sub

End Class
Public Class InvoiceViewEntry : Inherits Invoice
    Public Email As String
    ''' <summary>
    ''' Returns twelve cells for a display row: Email stands where UserID would be, the gateway
    ''' reference comes before the confirmation info, and the final Nothing leaves the last cell
    ''' empty.
    ''' </summary>
    Public Function toStrings() As String()
        Return {ID.ToString, Email, PaymentPlan, Amount, SecurityCode, DateCreated, DateConfirmed, TransactionStatus, GatewayReferenceNumber, PaymentConfirmationInfo, MachineID, Nothing}
    End Function
End Class
''' <summary>
''' ID -1 and AccessLevel 0 mean no license has been loaded into this object.
''' </summary>
Public Class LicenseBase
    Public ID As Integer = -1
    Public AccessLevel As Integer = 0
    Public MachineID As String = ""
    Public ExpiryDate As String = "1970-01-01"
    Public MaxOfflineRuns As Integer = 0
    Public OfflineRunsCounter As Integer = 0
    ''' <summary>
    ''' Non-Nothing only when running on Mono; the registry methods use this to choose the external
    ''' defaults command over the Windows registry.
    ''' </summary>
    Private runtime As Type = Type.GetType("Mono.Runtime")
    Public Function isAccessLevel(level As Helper.EnumAccessLevel) As Boolean
        ' Levels are ordered numerically, so a higher level also satisfies any lower requirement.
        Return AccessLevel >= level
    End Function
    ''' <summary>
    ''' Parses the layout ToString writes, e.g. "5,2,ABC,2030-01-01,10,3" gives ID 5, level 2,
    ''' machine ABC, expiry 2030-01-01, 10 allowed offline runs and 3 used. The sixth field is
    ''' optional and the counter becomes 0 without it. Fewer than five fields or a non-numeric
    ''' number returns False, and fields assigned before the failure keep their new values.
    ''' </summary>
    Public Overridable Function fromString(s As String) As Boolean
        Dim retValue As Boolean = False
        Try
            Dim parts() As String = s.Split(",")
            ID = Integer.Parse(parts(0))
            AccessLevel = Integer.Parse(parts(1))
            MachineID = parts(2)
            ExpiryDate = parts(3)
            MaxOfflineRuns = Integer.Parse(parts(4))
            If parts.Length > 5 Then
                OfflineRunsCounter = Integer.Parse(parts(5))
            Else
                OfflineRunsCounter = 0
            End If
            retValue = True
        Catch ex As Exception
            ' just default - not valid license
        End Try
        Return retValue
    End Function

    ''' <summary>
    ''' Writes the six fields in the order fromString reads them; MachineID and ExpiryDate are not
    ''' escaped, so a comma inside them would break the round trip.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim builder As StringBuilder = New StringBuilder
        Try
            builder.Append(ID.ToString) : builder.Append(",")
            builder.Append(AccessLevel.ToString) : builder.Append(",")
            builder.Append(MachineID) : builder.Append(",")
            builder.Append(ExpiryDate) : builder.Append(",")
            builder.Append(MaxOfflineRuns.ToString) : builder.Append(",")
            builder.Append(OfflineRunsCounter.ToString)
        Catch ex As Exception
            Return Nothing
        End Try
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Encrypts the serialized line and stores it under Web.RegistryKey for the current user. On
    ''' Mono it runs the defaults command with the key in single quotes and the value in double
    ''' quotes, waiting for the process to exit before returning.
    ''' </summary>
    Public Sub writeToRegistry()
        Dim encVal As String = Web.encrypt(ToString())
        If runtime IsNot Nothing Then
            Dim defaults As Process = New Process()
            defaults.StartInfo.FileName = "defaults"
            defaults.StartInfo.UseShellExecute = False
            defaults.StartInfo.Arguments = "write com.selsalio.zalvitor '" + Web.RegistryKey + "' " + Chr(34) + encVal + Chr(34)
            defaults.StartInfo.RedirectStandardOutput = True
            defaults.StartInfo.RedirectStandardInput = True
            defaults.Start()
            defaults.WaitForExit()
            defaults.Close()
        Else
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER", Web.RegistryKey, encVal)
        End If
    End Sub
    ''' <summary>
    ''' Uses the same storage choice and key as writeToRegistry, decrypts the value and loads it
    ''' through the overridable fromString, so License records parse errors in its own Result. The
    ''' fromString outcome is not checked here. The returned result fails only when reading or
    ''' decrypting throws, and an empty decrypted string leaves the fields untouched while still
    ''' reporting success.
    ''' </summary>
    Public Function readFromRegistry() As LanveRelResult
        Dim retVal As LanveRelResult = New LanveRelResult()
        Try
            Dim str As String = ""
            If runtime IsNot Nothing Then
                Dim defaults As Process = New Process()
                defaults.StartInfo.FileName = "defaults"
                defaults.StartInfo.UseShellExecute = False
                defaults.StartInfo.Arguments = "read com.selsalio.zalvitor '" + Web.RegistryKey + "'"
                defaults.StartInfo.RedirectStandardOutput = True
                defaults.StartInfo.RedirectStandardInput = True
                defaults.Start()
                ' Output is read to the end before WaitForExit, so the child cannot stall on a
                ' full output pipe while this side waits.
                str = Web.decrypt(defaults.StandardOutput.ReadToEnd())
                defaults.WaitForExit()
                defaults.Close()

            Else
                str = Web.decrypt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER", Web.RegistryKey, Nothing))
            End If

            If str IsNot Nothing AndAlso str.Length > 0 Then
                fromString(str)
            End If
        Catch ex As Exception
            retVal = New LanveRelResult(False, "We cannot find license - it is in a wrong format or doesn't exist. Please register, load license from the server or contact application support.")
        End Try
        Return retVal
    End Function

    Public Function hasLicense() As Boolean
        If isAccessLevel(Helper.EnumAccessLevel.ACADEMIC) Then
            Return True
        End If
        Return False
    End Function
End Class
''' <summary>
''' Methods here report through the shared Result rather than return values, so callers read
''' Result.Status and Result.Message after each call.
''' </summary>
Public Class License : Inherits LicenseBase
#Region "Propeties"
    Public Result As LanveRelResult = New LanveRelResult()
#End Region
#Region "Methods"
    Public Sub view()
        ' Reset first so the message shown comes from this call, either the viewing text or a
        ' parse error recorded by fromString during readFromRegistry.
        Result = New LanveRelResult()
        readFromRegistry()
        If Result.Status Then
            Result.Message = toString4Viewing()
        End If
        Result.displayMessage()
    End Sub
    ''' <summary>
    ''' Formats this instance's details but displays them through lic's Result, so the text and the
    ''' dialog can belong to different objects.
    ''' </summary>
    Public Sub view(lic As License)
        lic.Result.Message = toString4Viewing()
        lic.Result.displayMessage()
    End Sub
    ''' <summary>
    ''' Decrypts and parses the pasted string into this instance; cancelling or entering nothing
    ''' replaces Result with a failure.
    ''' </summary>
    Private Sub loadFromUser()
        Dim frm As frmLicenseLoadFromUser = New frmLicenseLoadFromUser
        Dim dr As DialogResult = frm.ShowDialog()
        Dim str As String = frm.txtLicense.Text
        If dr = Windows.Forms.DialogResult.OK And str.Length > 0 Then
            Try
                Result.Status = fromString(Web.decrypt(str))
                If Not Result.Status Then
                    Result.Message = "Error decriptyng string " + str
                End If
            Catch ex As Exception
                Result = New LanveRelResult(False, "Entry is not a valid license.")
            End Try
        Else
            Result = New LanveRelResult(False, "License was invalid.")
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Checks in order: offline runs left, expiry, minimum access level, matching machine. It stops
    ''' at the first failure and prefixes its message with a common text. Example: 10 runs allowed
    ''' and 10 counted fails as too many local runs before the date is looked at.
    ''' </summary>
    Private Sub validate()
        Result.Status = False
        If OfflineRunsCounter < MaxOfflineRuns Then
            If ExpiryDate > DateTime.Now Then
                If AccessLevel.CompareTo(Helper.EnumAccessLevel.ACADEMIC) >= 0 Then
                    Dim currentMachineId As String = Helper.SystemSerialNumber()
                    If MachineID <> Helper.SystemSerialNumber() Then
                        Result.Message = "Not for this computer"
                    Else
                        Result.Status = True
                    End If
                Else
                    Result.Message = "Invalid access level"
                End If
            Else
                Result.Message = "Expired"
            End If
        Else
            Result.Message = "Too many local runs. Please connect to the Internet to validate usage."
        End If
        If Not Result.Status Then Result.Message = "Failed to validate licence: " + Result.Message
    End Sub
    ''' <summary>
    ''' Changes the count in memory only; it persists only when writeToRegistry is called
    ''' afterwards.
    ''' </summary>
    Public Function incrementOfflineCounter() As Boolean
        OfflineRunsCounter += 1
    End Function
    ''' <summary>
    ''' Same parsing as the base, but a failure is also recorded in Result together with the raw
    ''' input so the caller can show it.
    ''' </summary>
    Public Overrides Function fromString(s As String) As Boolean
        Dim retValue As Boolean = False
        Try
            Dim parts() As String = s.Split(",")
            ID = Integer.Parse(parts(0))
            AccessLevel = Integer.Parse(parts(1))
            MachineID = parts(2)
            ExpiryDate = parts(3)
            MaxOfflineRuns = Integer.Parse(parts(4))
            If parts.Length > 5 Then
                OfflineRunsCounter = Integer.Parse(parts(5))
            Else
                OfflineRunsCounter = 0
            End If
            retValue = True
        Catch ex As Exception
            Result.Status = False
            Result.Message = "Error decoding licence key: " + s
        End Try
        Return retValue
    End Function

    ''' <summary>
    ''' Sets Result.Status to False before delegating and leaves it so even when the base text is
    ''' returned, so callers that rely on Status must set it again afterwards.
    ''' </summary>
    Public Overrides Function ToString() As String
        Result.Status = False
        Dim builder As StringBuilder = New StringBuilder
        Try
            Return MyBase.ToString()
        Catch ex As Exception
            Result.Message = "Error serializing licence key"
        End Try
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' An ID of 0 or less counts as no license. Otherwise validate runs first and any failure
    ''' message heads the details. ExpiryDate must begin with a ten-character date in Helper.dfshort
    ''' format; a shorter value throws, leaving the text built so far and an error in Result.
    ''' </summary>
    Public Function toString4Viewing() As String
        Result.Status = False
        Dim builder As StringBuilder = New StringBuilder
        Try
            If ID <= 0 Then
                builder.Append("This computer does not have a license.").Append(vbCrLf)
            Else
                validate()
                If Not Result.Status Then
                    builder.Append(Result.Message).Append(vbCrLf)
                End If
                builder.Append("Current License Details: ")
                builder.Append(vbCrLf)
                builder.Append("Record #: ")
                builder.Append(ID.ToString())
                builder.Append(vbCrLf)
                builder.Append("Access Level: ")
                Dim tmp As Helper.EnumAccessLevel = CType(AccessLevel, Helper.EnumAccessLevel)
                builder.Append(tmp.ToString)
                builder.Append(vbCrLf)
                builder.Append("Machine: ")
                builder.Append(MachineID)
                builder.Append(vbCrLf)
                builder.Append("Expiry Date: ")
                builder.Append(ExpiryDate.Substring(0, 10))
                builder.Append(vbCrLf)
                builder.Append("Days Remaining: ")
                Dim dt As DateTime = Date.ParseExact(ExpiryDate.Substring(0, 10), Helper.dfshort, Nothing)
                ' Day count from now to the start of the expiry date, negative once it has passed.
                builder.Append(DateDiff(DateInterval.Day, DateTime.Now, dt).ToString())
                builder.Append(vbCrLf)
                builder.Append("Max. Offline Runs: ")
                builder.Append(MaxOfflineRuns.ToString())
                builder.Append(vbCrLf)
                builder.Append("Offline Runs Available: ")
                ' Example: 10 allowed and 3 used shows 7.
                builder.Append((MaxOfflineRuns - OfflineRunsCounter).ToString())
                builder.Append(vbCrLf)
            End If
        Catch ex As Exception
            Result.Message = "Error serializing licence key for View"
        End Try

        Return builder.ToString()
    End Function
    ''' <summary>
    ''' Serializes this object with the data contract JSON serializer for its runtime type and
    ''' returns the bytes as UTF-8 text.
    ''' </summary>
    Public Function toJsonString() As String
        Dim stream As MemoryStream = New MemoryStream()
        Dim settings As DataContractJsonSerializerSettings = New DataContractJsonSerializerSettings()
        Dim serializer As DataContractJsonSerializer = New DataContractJsonSerializer(Me.GetType())
        serializer.WriteObject(stream, Me)
        Dim content() As Byte = stream.ToArray()
        stream.Close()
        Return Encoding.UTF8.GetString(content, 0, content.Length)
    End Function
    ''' <summary>
    ''' On failure the error is shown through this instance's Result and a fresh License is returned
    ''' instead.
    ''' </summary>
    Public Function fromJsonString(json As String) As License
        Dim retValue As License = New License()
        Try
            Dim stream As MemoryStream = New MemoryStream(Encoding.UTF8.GetBytes(json))
            Dim serializer As DataContractJsonSerializer = New DataContractJsonSerializer(Me.GetType())
            retValue = serializer.ReadObject(stream)
            stream.Close()
        Catch ex As Exception
            Result.Status = False
            Result.Message = ex.Message
            Result.displayMessage()
        End Try
        Return retValue
    End Function
    ''' <summary>
    ''' Writes the encrypted license line as PG.txt in the chosen folder, the same encrypted form
    ''' loadFromUser decrypts and parses back.
    ''' </summary>
    Public Sub export()
        Try
            Dim folder As FolderBrowserDialog = New FolderBrowserDialog()
            folder.ShowNewFolderButton = True
            folder.SelectedPath = "C:\"
            folder.Description = "Select directory where export file will be created"
            Dim dr As DialogResult = folder.ShowDialog()
            If folder.SelectedPath.Length > 0 Then
                Dim fileName As String = folder.SelectedPath + "\PG.txt"
                Dim content As String = ToString()
                System.IO.File.WriteAllText(fileName, Web.encrypt(content))
                Result.Message = "Exported license file is: " + fileName
            End If
        Catch ex As Exception
            Result.Status = False
            Result.Message = ex.Message
        End Try
        Result.displayMessage()
    End Sub
    ''' <summary>
    ''' Loads and validates a license from the user, then takes the offline run count from a freshly
    ''' read stored license before saving. This means replacing a license carries the existing count
    ''' over; if nothing is stored, the count is 0.
    ''' </summary>
    Public Function loadFlow() As Boolean
        loadFromUser()
        If Result.Status Then
            validate()
            If Result.Status Then
                Dim lic As License = New License
                lic.readFromRegistry()
                If lic.Result.Status Then
                    OfflineRunsCounter = lic.OfflineRunsCounter
                End If
                OfflineRunsCounter = lic.OfflineRunsCounter
                writeToRegistry()
                Result.Message = "Congratulation! New license has been succesfully loaded."
                Result.Status = True
            End If
        End If
        Result.displayMessage()
        Return Result.Status
    End Function
    ''' <summary>
    ''' Loops until a stored or user-loaded license parses, then checks online when a connection
    ''' exists. Online success resets the offline counter and saves.
    ''' </summary>
    Public Function validationFlow() As Boolean
        Result = New LanveRelResult()
        readFromRegistry()
        While Not Result.Status
            loadFlow()
        End While
        '*** verify that license string is matching current hardware to allow offline runs
        Dim w As Web = New Web()
        Dim serverFailure As Boolean = False
        If Web.checkConnection() Then
            Result = Web.validateLicenseOnServer(Me)
            If Result.Status Then
                'ResetOfflineRunsCounter
                OfflineRunsCounter = 0
                writeToRegistry()
                Result.Status = True
            ElseIf Result.Message.StartsWith("=== Problem") Then
                If (MaxOfflineRuns <= OfflineRunsCounter) Then
                    MaxOfflineRuns += 5
                End If
                serverFailure = True
                ' Cleared so that a successful local check below displays nothing.
                Result.Message = ""
            End If
        Else
            ' Without a connection the allowance is not raised, so an exhausted counter fails
            ' validate.
            serverFailure = True
        End If
        If serverFailure Then
            validate()
            If Result.Status Then
                writeToRegistry()
                Result.Status = True
            End If
        End If
        Result.displayMessage()
        Return Result.Status
    End Function
#End Region
End Class

''' <summary>
''' Constructing one immediately fills it from the local computer, including the stored license line
''' when reading it succeeds.
''' </summary>
Public Class MachineBase
    Public ID As Integer = -1
    Public UserID As Integer = -1
    Public MachineID As String = ""
    Public Name As String = ""
    Public OS As String = ""
    Public LicenseKey As String = ""
    Public DateCreated As String = Now.ToString(Helper.df)
    Public Sub New()
        saveFromLocalmachine()
    End Sub
    Public Sub saveFromLocalmachine()
        MachineID = Helper.SystemSerialNumber()
        Name = System.Net.Dns.GetHostName()
        OS = Helper.getOSName()
        Dim lic As LicenseBase = New LicenseBase()
        Dim res As LanveRelResult = lic.readFromRegistry()
        If res.Status Then
            LicenseKey = lic.toString()
        End If
    End Sub

    ''' <summary>
    ''' The empty constructor still runs the base constructor implicitly, so a Machine is also
    ''' filled from the local computer.
    ''' </summary>
    Public Class Machine : Inherits MachineBase
        Public Sub New()
        End Sub

    End Class
End Class
''' <summary>
''' Flat listing row; toStrings returns the eight cells in declaration order, and DateCreated uses a
''' fixed year-month-day format rather than Helper.df.
''' </summary>
Public Class MachineViewEntry
    Public UserID As Integer = -1
    Public Email As String = ""
    Public RowID As Integer = -1
    Public MachineID As String = ""
    Public Name As String = ""
    Public OS As String = ""
    Public LicenseKey As String = ""
    Public DateCreated As String = Now.ToString("yyyy-MM-dd")
    Public Sub New()
    End Sub
    Public Function toStrings() As String()
        Return {UserID.ToString, Email, RowID.ToString, MachineID, Name, OS, LicenseKey, DateCreated}
    End Function
End Class
