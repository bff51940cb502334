Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.Net.Mail
Imports System.Reflection

''' <summary>
''' Shared state and helpers used across the client: the current user and group, timestamp formats,
''' error-text building, machine identification, AES string encryption and export of a grid to
''' Excel.
''' </summary>
Public Class Helper
    Public Shared ClientVersion As String = "3.2.1"
    Public Shared user As New User
    Public Shared group As New Group
    ''' <summary>
    ''' Full timestamp format used for the date fields of Group and GroupViewEntry;
    ''' GroupViewEntry.toStrings depends on its first 10 characters being the "yyyy-MM-dd" date
    ''' part.
    ''' </summary>
    Public Shared df As String = "yyyy-MM-dd HH:mm:ss"
    Public Shared dfshort As String = "yyyy-MM-dd"
    Public Shared PROFESSIONALSTRING As String = "Professional"
    Public Shared keyString As String = "AES_KEY_16_CHARS"
    ''' <summary>
    ''' Both the key and the IV are produced by UTF-8 encoding these strings in initAES and
    ''' DecryptAES; with a 128-bit block size the IV must encode to exactly 16 bytes, so replacing
    ''' the string changes both values together.
    ''' </summary>
    Public Shared IVString As String = keyString
    Public Shared blockSize As Integer = 24
    ''' <summary>
    ''' Shared provider that initAES rebuilds on each EncryptAES or DecryptAES call and that those
    ''' calls clear before returning, so no provider state is kept between calls.
    ''' </summary>
    Public Shared aes As AesCryptoServiceProvider
    ''' <summary>
    ''' Values are kept as plain integers in Group.AccessLevel and GroupViewEntry.GroupAccessLevel
    ''' and turned back into names by casting; Group.validate treats a value below 0 as missing.
    ''' </summary>
    Public Enum EnumAccessLevel
        NONE = 0
        ACADEMIC = 1
        ADVANCED = 2
        ADMIN = 3
    End Enum
    Public Enum EnumInvoiceStatus
        CREATED = 0
        SUBMITTED = 1
        SUBMITTAL_ERROR = 2
        COMPLETED = 3
        CANCELLED = 4
    End Enum
    Public Enum EnumWorkflowType
        NONE = 0
        LOGON = 1
        CHANGE_PASSWORD = 2
        CHANGE_EMAIL = 3
        BUY_LICENSE = 4
        REGISTER = 5
    End Enum
    Enum EnumRegistrationType
        PROFESSOR = 0
        STUDENT = 1
        PROFESSIONAL = 2
    End Enum
    Enum EnumStatus
        WAITING = 0
        ACTIVE = 1
        EXPIRED = 2
        BLOCKED = 3
        ALL = 4
    End Enum
    ''' <summary>
    ''' Appends a message to accumulated error text, adding a newline only when text already exists,
    ''' so "" then "A" then "B" gives "A", newline, "B" with no leading blank line. Group.validate
    ''' passes LanveRelResult.Message here and later tests its length to decide success; baseString
    ''' must not be Nothing because its Length is read.
    ''' </summary>
    Public Shared Sub addError(ByRef baseString As String, appendix As String)
        If baseString.Length > 0 Then
            baseString = baseString & vbNewLine
        End If
        baseString = baseString & appendix
    End Sub

    ''' <summary>
    ''' Returns a hardware serial: under Mono it runs ioreg through bash and reads
    ''' IOPlatformSerialNumber, otherwise it queries WMI for Win32_BaseBoard and joins the serial of
    ''' each board.
    ''' </summary>
    Public Shared Function SystemSerialNumber() As String
        Dim result As String = ""
        ' Mono is detected by whether the Mono.Runtime type can be loaded.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then ' Not supported (no WMI) by Mono
            Dim proc As New Process With { _
                    .StartInfo = New ProcessStartInfo() With { _
                     .FileName = "/bin/bash", _
                     .UseShellExecute = False, _
                     .Arguments = "-c ""ioreg -l | grep IOPlatformSerialNumber | cut -d '=' -f2""", _
                     .RedirectStandardOutput = True, _
                     .RedirectStandardInput = True _
                    } _
            }
            proc.Start()
            result = proc.StandardOutput.ReadToEnd
            ' cut keeps the text after '=', which still carries the value's quotes and spaces, so
            ' both are removed here.
            result = result.Replace("""", "").Trim
            ' Standard output is read to its end before WaitForExit, so a full redirected buffer
            ' cannot stall the child process.
            proc.WaitForExit()
            proc.Close()
        Else
            Dim objs As Object = GetObject("WinMgmts:").InstancesOf("Win32_BaseBoard")
            For Each obj As Object In objs
                ' Each serial is prefixed with ", ", so two boards give ", A, B"; the two leading
                ' characters are dropped below to leave "A, B".
                result &= ", " & obj.SerialNumber
            Next
            If result.Length > 0 Then
                result = result.Substring(2)
            End If
            ' Only the WMI result is cut to 35 characters; the Mono branch returns the trimmed
            ' ioreg value at full length.
            Dim SERIALMAXLENGTH As Integer = 35
            If result.Length > SERIALMAXLENGTH Then result = result.Substring(0, SERIALMAXLENGTH)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns the Environment.OSVersion text cut to at most 35 characters.
    ''' </summary>
    Public Shared Function getOSName() As String
        Dim OSNAMEMAX As Integer = 35
        Dim str As String = Environment.OSVersion.ToString
        If str.Length > OSNAMEMAX Then
            str = str.Substring(0, OSNAMEMAX)
        End If
        Return str
    End Function

    ''' <summary>
    ''' An address counts as valid when MailAddress can parse it; any exception, including the one
    ''' raised for Nothing or an empty string, gives False.
    ''' </summary>
    Public Shared Function validateEmail(ByVal s As String) As Boolean
        Try
            Dim address As New MailAddress(s)
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Builds a fresh AES-128 provider in CBC mode with PKCS7 padding, using key and IV bytes from
    ''' keyString and IVString.
    ''' </summary>
    Public Shared Sub initAES()
        aes = New AesCryptoServiceProvider
        aes.KeySize = 128
        aes.BlockSize = 128
        aes.Key = Encoding.UTF8.GetBytes(keyString)
        aes.IV = Encoding.UTF8.GetBytes(IVString)
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7
    End Sub

    ''' <summary>
    ''' Encrypts the UTF-8 bytes of text and returns Base64. For example, a 5-byte input is padded
    ''' to one 16-byte block, which becomes 24 Base64 characters.
    ''' </summary>
    Public Shared Function EncryptAES(text As String) As String
        initAES()
        Dim Encryptor As ICryptoTransform
        Encryptor = aes.CreateEncryptor
        Dim MStream As New MemoryStream
        Dim CryptStream As New CryptoStream(MStream, Encryptor, CryptoStreamMode.Write)
        Dim inData As Byte() = Encoding.UTF8.GetBytes(text)
        CryptStream.Write(inData, 0, inData.Length)
        ' FlushFinalBlock writes the padded last block; reading MStream before it would leave out
        ' up to 16 bytes.
        CryptStream.FlushFinalBlock()
        Dim result As String = Convert.ToBase64String(MStream.ToArray)
        ' Clear releases the provider's key material, so the shared field cannot be used again
        ' until the next initAES.
        aes.Clear()
        CryptStream.Dispose()
        MStream.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' Reverses EncryptAES by Base64-decoding the text, decrypting it with the same key and IV
    ''' strings and UTF-8 decoding the bytes read. Text that is not valid Base64 makes
    ''' Convert.FromBase64String throw.
    ''' </summary>
    Public Shared Function DecryptAES(text As String) As String
        ' initialize aes for decryption
        initAES()
        Dim Decryptor As ICryptoTransform = aes.CreateEncryptor()

        ' The provider is replaced by a default one, whose CBC mode and PKCS7 padding match
        ' initAES; the key and IV are passed explicitly to CreateDecryptor below.
        aes = New AesCryptoServiceProvider()
        Dim ciphertext As Byte() = Convert.FromBase64String(text)
        Decryptor = aes.CreateDecryptor(Encoding.UTF8.GetBytes(keyString), Encoding.UTF8.GetBytes(IVString))
        Dim blocks As Integer = Decryptor.OutputBlockSize
        Dim MStream As New System.IO.MemoryStream(ciphertext)
        Dim Crypt As New CryptoStream(MStream, Decryptor, CryptoStreamMode.Read)
        ' The array has ciphertext.Length + 1 bytes because of VB upper-bound sizing, and
        ' plaintext is never longer than its padded ciphertext; ptlength limits decoding to the
        ' bytes Read actually returned.
        Dim pt(ciphertext.Length) As Byte
        Dim ptlength As Integer = Crypt.Read(pt, 0, pt.Length)
        Dim result As String = System.Text.Encoding.UTF8.GetString(pt, 0, ptlength)

        aes.Clear()
        Crypt.Dispose()
        MStream.Dispose()

        Return result
    End Function
    ''' <summary>
    ''' Asks for a file name, then writes the grid through Excel automation: headers go to sheet row
    ''' 1, and grid cell (column j, row i) goes to sheet row i + 2, column j + 1, so cell (0, 0)
    ''' lands in A2. Cancelling the dialog returns before Excel is started.
    ''' </summary>
    Public Shared Sub toExcel(grid As DataGridView)
        Dim file As String
        Dim fdlg As New SaveFileDialog
        With fdlg
            .CheckFileExists = False
            .Title = "Export File Name"
            .ValidateNames = False
            .OverwritePrompt = False
            .Filter = "Excel export files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
            .FilterIndex = 1
            .RestoreDirectory = True
        End With
        Dim result As DialogResult = fdlg.ShowDialog
        file = fdlg.FileName
        fdlg.Dispose()
        If result = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Dim misValue As Object = System.Reflection.Missing.Value
        Dim excelApp As New Excel.Application
        Dim excelBook As Excel.Workbook = excelApp.Workbooks.Add(misValue)
        ' Relies on the new workbook having a sheet named "sheet1".
        Dim excelSheet As Excel.Worksheet = excelBook.Sheets("sheet1")
        Dim colCount As Integer = grid.ColumnCount
        For Each column As DataGridViewColumn In grid.Columns
            excelSheet.Cells(1, column.Index + 1).value = column.HeaderText
        Next
        For i As Integer = 0 To grid.Rows.Count - 1
            For j As Integer = 0 To colCount - 1
                ' Convert.ToString turns a Nothing cell value into an empty string rather than
                ' failing.
                excelSheet.Cells(i + 2, j + 1).Value = Convert.ToString(grid(j, i).Value)
            Next
        Next
        excelSheet.Columns.AutoFit()
        ' The success message is created first and replaced only if SaveAs throws; the workbook is
        ' closed and Excel released in either case before the message is shown.
        Dim ires As New LanveRelResult(True, "Grid View was exported to file " & file)
        Try
            excelBook.SaveAs(file, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Excel.XlSaveAsAccessMode.xlNoChange, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value)
        Catch ex As Exception
            ires = New LanveRelResult(False, "Grid View was not exported to file " & file & vbNewLine & ex.Message)
        End Try

        ' Closing the book, quitting Excel and releasing each COM reference lets the Excel process
        ' end after the export.
        excelBook.Close(Missing.Value, Missing.Value, Missing.Value)
        excelApp.Quit()
        releaseObject(excelApp)
        releaseObject(excelBook)
        releaseObject(excelSheet)

        ires.displayMessage()
    End Sub
    ''' <summary>
    ''' Releases one COM reference and forces a garbage collection; any exception is swallowed, and
    ''' setting obj to Nothing affects only this local parameter.
    ''' </summary>
    Private Shared Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub
End Class

Public Class Group
    ''' <summary>
    ''' Returns the access-level names offered for a registration type: ACADEMIC for students and
    ''' professors, ADVANCED for every other type, always as a one-element array.
    ''' </summary>
    Shared Function getAccessLevelStrings(registrationType As Helper.EnumRegistrationType) As String()
        Dim ar() As String
        If registrationType = Helper.EnumRegistrationType.STUDENT Then
            ReDim ar(0)
            ar(0) = Helper.EnumAccessLevel.ACADEMIC.ToString
        Else
            Select Case registrationType
                Case Helper.EnumRegistrationType.PROFESSOR
                    ReDim ar(0)
                    ar(0) = Helper.EnumAccessLevel.ACADEMIC.ToString
                Case Else
                    ReDim ar(0)
                    ar(0) = Helper.EnumAccessLevel.ADVANCED.ToString
            End Select
        End If
        Return ar
    End Function
    Public ID As Integer = -1
    Public Institution As String = ""
    Public Course As String = ""
    Public SecurityCode As String = ""
    Public AccessLevel As Integer = 0
    ''' <summary>
    ''' Dates are kept as strings in Helper.df format and default to the time the object is created.
    ''' </summary>
    Public DateExpire As String = Now.ToString(Helper.df)
    Public MaxRuns As Integer = 999
    Public MaxOfflineRuns As Integer = 0
    Public MaxUsers As Integer = 999
    Public Status As Integer = 0
    Public DateCreated As String = Now.ToString(Helper.df)
    ''' <summary>
    ''' Copies each field of other into this instance one by one; a field added to Group has to be
    ''' added here as well.
    ''' </summary>
    Public Sub copyOf(other As Group)
        ID = other.ID
        Institution = other.Institution
        Course = other.Course
        SecurityCode = other.SecurityCode
        AccessLevel = other.AccessLevel
        DateExpire = other.DateExpire
        MaxRuns = other.MaxRuns
        MaxOfflineRuns = other.MaxOfflineRuns
        MaxUsers = other.MaxUsers
        Status = other.Status
        DateCreated = other.DateCreated
    End Sub

    ''' <summary>
    ''' Fills the group from the registration form. Students set only the security code and access
    ''' level, professors also set institution and course, and professionals get the fixed
    ''' PROFESSIONALSTRING values and a single user.
    ''' </summary>
    Public Sub saveFromRegistrationUI(frm As frmRegistration)
        Me.SecurityCode = frm.txtSecurityCode.Text
        ' Expects the selected combo item to be an EnumAccessLevel name, such as those returned by
        ' getAccessLevelStrings.
        Me.AccessLevel = [Enum].Parse(GetType(Helper.EnumAccessLevel), frm.cbAccessLevel.SelectedItem)
        If frm.registrationType <> Helper.EnumRegistrationType.STUDENT Then
            Select Case frm.registrationType
                Case Helper.EnumRegistrationType.PROFESSOR
                    Me.Institution = frm.txtInstitution.Text
                    Me.Course = frm.txtCourse.Text

                Case Helper.EnumRegistrationType.PROFESSIONAL
                    Me.Institution = Helper.PROFESSIONALSTRING
                    Me.Course = Helper.PROFESSIONALSTRING
                    Me.SecurityCode = Helper.PROFESSIONALSTRING
                    Me.MaxUsers = 1
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Collects every failing rule instead of stopping at the first one, and sets Status to True
    ''' only when no message was added. For example, "ab c" gives both the length message and the
    ''' blank-character message.
    ''' </summary>
    Public Function validate(registrationType As Helper.EnumRegistrationType) As LanveRelResult
        Dim ires As New LanveRelResult(False, "")
        If Me.SecurityCode.Length = 0 Then
            Helper.addError(ires.Message, "Course Code is required")
        Else
            If Me.SecurityCode.Length < 8 Then
                Helper.addError(ires.Message, "Course Code must be at least 8 character long")
            End If
        End If
        If Me.SecurityCode.Contains("'") Or Me.SecurityCode.Contains(" ") Then
            Helper.addError(ires.Message, "Course Code can not contain characters ' or blank")
        End If
        Select Case registrationType
            Case Helper.EnumRegistrationType.STUDENT
                ' do not validate the rest
            Case Helper.EnumRegistrationType.PROFESSOR, Helper.EnumRegistrationType.PROFESSIONAL
                If Me.AccessLevel < 0 Then
                    Helper.addError(ires.Message, "Access Level is required")
                End If
                If Me.Institution.Length = 0 Then
                    Helper.addError(ires.Message, "Institution is required")
                End If
                If Me.Course.Length = 0 Then
                    Helper.addError(ires.Message, "Course is required")
                End If
                ' Professionals pass this check because saveFromRegistrationUI sets MaxUsers to 1.
                If Me.MaxUsers < 1 Then
                    Helper.addError(ires.Message, "Number of Users is required")
                End If
            Case Else
                ' everything OK
        End Select
        If ires.Message.Length = 0 Then ires.Status = True
        Return ires
    End Function

End Class
''' <summary>
''' Flat row describing a group together with its primary user and current user count.
''' </summary>
Public Class GroupViewEntry
    Public IDofGroup As Integer = -1
    Public Institution As String = ""
    Public Course As String = ""
    Public SecurityCode As String = ""
    Public GroupAccessLevel As Integer = 0
    Public DateExpire As String = Now.ToString(Helper.df)
    Public Status As Integer = 0
    Public MaxUsers As Integer = 999
    Public CurrentUserCount As Integer = -1
    Public Email As String = ""
    Public PrimaryUserName As String = ""
    Public PrimaryUserID As Integer = -1
    Public DateCreated As String = Now.ToString(Helper.df)
    ''' <summary>
    ''' Returns 13 values in a fixed column order (str(12) sets the upper bound). Enum columns are
    ''' rendered by name, and DateExpire is cut to its first 10 characters, so it must hold at least
    ''' that many.
    ''' </summary>
    Public Function toStrings() As String()
        Dim str(12) As String
        str(0) = IDofGroup.ToString
        str(1) = Institution
        str(2) = Course
        str(3) = SecurityCode
        str(4) = CType(GroupAccessLevel, Helper.EnumAccessLevel).ToString
        str(5) = DateExpire.Substring(0, 10)
        str(6) = CType(Status, Helper.EnumStatus).ToString
        str(7) = MaxUsers.ToString
        str(8) = CurrentUserCount.ToString
        str(9) = Email
        str(10) = PrimaryUserName
        str(11) = PrimaryUserID.ToString
        str(12) = DateCreated
        Return str
    End Function

End Class
