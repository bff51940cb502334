<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Lets a test run the program's forms without a person: a timer on the forms' own thread records
''' and answers every message box and file or folder dialog the code opens, so no test blocks.
''' </summary>
Public Class FormDriver
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>What the next message box is answered with.</summary>
    Public MessageAnswer As DialogResult = DialogResult.Yes
    ''' <summary>
    ''' The path the next file or folder dialog is answered with; Nothing cancels it. A file dialog
    ''' takes it once, so a dialog that refuses the name is cancelled when it asks again.
    ''' </summary>
    Public DialogAnswer As String = Nothing
    ''' <summary>What the test does with a dialog of the program's own when it opens, by type.</summary>
    Public ReadOnly OnForm As New Dictionary(Of Type, Action(Of Form))
    Private ReadOnly handled As New HashSet(Of Form)
    Private ReadOnly timer As New Timer With {.Interval = 50}
    Private Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance

    Public Sub New()
        AddHandler timer.Tick, AddressOf AnswerDialogs
        timer.Start()
    End Sub

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            If form.GetType().Name.Contains("MessageBox") Then
                Messages.Add(CStr(form.GetType().GetField("msgbox_text", Hidden).GetValue(form)))
                form.DialogResult = MessageAnswer
            ElseIf form.GetType().Name = "DialogForm" Then
                Dim dialog = form.GetType().GetField("owner", Hidden).GetValue(form)
                If DialogAnswer Is Nothing Then
                    form.DialogResult = DialogResult.Cancel
                ElseIf TypeOf dialog Is FolderBrowserDialog Then
                    DirectCast(dialog, FolderBrowserDialog).SelectedPath = DialogAnswer
                    form.DialogResult = DialogResult.OK
                Else
                    ' A file dialog is answered as a person does: the name typed, then Open or Save.
                    GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog).Text = DialogAnswer
                    ' The click is posted, so a message box it opens is answered by a later tick.
                    Dim button = DirectCast(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog), Button)
                    form.BeginInvoke(Sub() button.PerformClick())
                    DialogAnswer = Nothing
                End If
            ElseIf OnForm.ContainsKey(form.GetType()) AndAlso form.Visible AndAlso handled.Add(form) Then
                Dim act = OnForm(form.GetType())
                form.BeginInvoke(Sub() act(form))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the main window as the start does; its no-licence message is answered.
    ''' </summary>
    Public Function OpenMainForm() As LanveRel
        Dim main As New LanveRel
        main.Show()
        Return main
    End Function

    ''' <summary>
    ''' Calls one of an object's private steps, as its own handlers do.
    ''' </summary>
    Public Shared Function Invoke(target As Object, method As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(method, Hidden).Invoke(target, args)
    End Function

    ''' <summary>
    ''' The steps of LanveRel.mnuRun_Click that follow License.validationFlow, which refuses here.
    ''' </summary>
    Public Shared Function RunBehindLicenceCheck(main As LanveRel) As Boolean
        Invoke(main, "DisableResults")
        Invoke(main, "PopulateProjectFromControls")
        If Not Invoke(main, "ValidateUserEntries") Then Return False
        ProjectData.getInstance().CreateFileNames(".txt")
        Dim model As New Model
        If Not model.init(main) Then Return False
        model.process()
        Invoke(main, "EnableResults")
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
