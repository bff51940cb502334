' Administrative form that turns license fields into a comma-separated record and back again. On
' load it sets the date format and fills the access-level list from the enum names. The save
' button builds the record from the fields and writes it to License.txt in a folder the user
' picks. Leaving the encrypted-key box decrypts its text with Helper.DecryptAES, splits it on
' commas and loads the six parts back into the same fields, so both directions depend on one field
' order.
Option Explicit On
Option Strict On
Imports System.Windows.Forms
Imports System.IO

Public Class frmAdminLicenseAnalyzer

    'generate string to encrypt based on values in GUI
    Private Function GetTextToEncrypt() As String
        Dim accessLevel As String = CStr(cbAccessLevel.SelectedItem)
        ' Fields are joined in the fixed order license ID, selected access-level item, processor
        ' ID, date, max runs, current runs. decryptKeyAndPopulateGUI reads them back by index 0 to
        ' 5, so the two must change together, and a comma inside any field would shift the later
        ' parts.
        Return Me.txtLicenseID.Text & "," & accessLevel & "," & Me.txtProcessorID.Text & "," & Me.DateTimePicker1.Text & "," & Me.txtMaxLocalRuns.Text & "," & Me.txtCurrentLocalRuns.Text
    End Function


    Private Sub frmAdminLicenseAnalyzer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToParent()
        Me.DateTimePicker1.Format = DateTimePickerFormat.Custom
        ' The custom format fixes the date text that goes into the record.
        Me.DateTimePicker1.CustomFormat = "yyyy-MM-dd"

        Me.cbAccessLevel.Items.Clear()
        ' Items are added in the order GetNames returns, so a list index is the position of that
        ' name, which decryptKeyAndPopulateGUI relies on when it sets SelectedIndex from a number.
        For Each accessLevel In System.Enum.GetNames(GetType(Helper.EnumAccessLevel))
            cbAccessLevel.Items.Add(accessLevel)
        Next
    End Sub

    Private Function getDirectory() As String
        Dim folderBrowserDialog1 As New FolderBrowserDialog
        folderBrowserDialog1.ShowNewFolderButton = True
        folderBrowserDialog1.Description = "Select directory where license file will be stored"
        Dim result As DialogResult = folderBrowserDialog1.ShowDialog()
        ' Any result other than Cancel counts as a choice; the empty string tells SaveToFile to
        ' skip writing.
        If result <> DialogResult.Cancel Then
            Return folderBrowserDialog1.SelectedPath
        End If

        Return ""
    End Function


    Private licenseKeyFileName As String = "License.txt"
    Public Function SaveToFile(ByVal key As String) As String

        Try
            Dim selectedPath As String = getDirectory()
            If selectedPath.Length > 0 Then

                Dim licenseFileWithPath As String = selectedPath & "\" & licenseKeyFileName
                ' FileMode.Create replaces any existing License.txt in that folder.
                Dim keyFile = New FileStream(licenseFileWithPath, FileMode.Create, FileAccess.Write)
                keyFile.Write(System.Text.Encoding.ASCII.GetBytes(key), 0, key.Length)
                keyFile.Close()

            End If
        Catch ex As Exception
            ' Failures from the dialog, the path or the write are shown here and not rethrown; the
            ' function returns an empty string either way.
            MsgBox("Cannot save key to a file." & System.Environment.NewLine & ex.Message, MsgBoxStyle.Exclamation, "Error saving license key")
        End Try
        Return ""
    End Function

    Private Sub txtEncryptedKey_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEncryptedKey.Leave
        'check if key string is properly encrypted and convert it into text
        Dim textKey As String = txtEncryptedKey.Text
        ' Only non-empty text is decrypted, so tabbing through an empty box shows no error.
        If (textKey.Length > 0) Then
            decryptKeyAndPopulateGUI(textKey)
        End If
    End Sub

    Private Sub decryptKeyAndPopulateGUI(ByVal encryptedKey As String)
        Try

            Dim decryptedString As String = Helper.DecryptAES(encryptedKey)
            Dim spl() As String = decryptedString.Split(","c)

            txtLicenseID.Text = spl(0)

            ' The second part is used as a list index, so "2" selects the third item; a
            ' non-numeric or out-of-range value, or fewer than six parts, throws and is reported
            ' by the catch below.
            Dim accessLevel As Integer = Integer.Parse(spl(1))
            cbAccessLevel.SelectedIndex = accessLevel
            txtProcessorID.Text = spl(2)
            DateTimePicker1.Text = spl(3)
            txtMaxLocalRuns.Text = spl(4)
            txtCurrentLocalRuns.Text = spl(5)
            txtDecryptedKey.Text = decryptedString
        Catch ex As Exception
            Dim res As New LanveRelResult(False, "Cannot decrypt the key - error: " & ex.Message)
            res.displayMessage()
        End Try
    End Sub

    Public Shared Function getAccessLevelStrings() As String()
        ' Unlike the load handler, which reads the names from the enum, this lists four names
        ' explicitly.
        Return New String() {Helper.EnumAccessLevel.NONE.ToString, _
        Helper.EnumAccessLevel.ACADEMIC.ToString, _
        Helper.EnumAccessLevel.ADVANCED.ToString, _
        Helper.EnumAccessLevel.ADMIN.ToString}
    End Function


    Private Sub btnSaveToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveToFile.Click
        SaveToFile(Me.GetTextToEncrypt())
    End Sub

End Class
