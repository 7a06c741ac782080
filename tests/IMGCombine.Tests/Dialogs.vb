' Answers the program's modal message boxes and dialogs the way a user would, and keeps what the
' message boxes said. The answers are used in order: "Yes" or "No" for a Yes/No message box (boxes
' with OK alone need none), the file names to pick in a file dialog (Nothing cancels it), a
' DirectoryInfo to choose in a folder dialog, and an Action(Of Form) for any other modal form.
Public NotInheritable Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As Queue(Of Object)
    Private WithEvents poll As New Timer With {.Interval = 50}
    Private ReadOnly handled As New HashSet(Of Form)

    Public Sub New(ParamArray answers() As Object)
        Me.answers = New Queue(Of Object)(answers)
        poll.Start()
    End Sub

    Private Shared Function Field(target As Object, name As String) As Object
        Dim t As Type = target.GetType()
        Do
            Dim f As FieldInfo = t.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If f IsNot Nothing Then Return f.GetValue(target)
            t = t.BaseType
        Loop
    End Function

    Private Sub Poll_Tick(sender As Object, e As EventArgs) Handles poll.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse Not f.Modal OrElse handled.Contains(f) Then Continue For
            handled.Add(f)
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(Field(f, "msgbox_text")))
                Dim buttons = CType(Field(f, "buttons"), Button()).Where(Function(b) b IsNot Nothing).ToList()
                Dim answer As String = If(buttons.Count = 1, buttons(0).Text, CStr(answers.Dequeue()))
                buttons.First(Function(b) b.Text = answer).PerformClick()
            ElseIf f.GetType().Name = "DialogForm" Then
                Dim dialog As Object = Field(f, "owner")
                Dim answer As Object = answers.Dequeue()
                If TypeOf dialog Is FolderBrowserDialog Then
                    CType(dialog, FolderBrowserDialog).SelectedPath = CType(answer, DirectoryInfo).FullName
                    CType(Field(dialog, "okButton"), Button).PerformClick()
                ElseIf answer Is Nothing Then
                    CType(Field(dialog, "cancelButton"), Button).PerformClick()
                Else
                    CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = String.Join(" ", CType(answer, String()).Select(Function(n) """" & n & """"))
                    CType(Field(dialog, "openSaveButton"), Button).PerformClick()
                End If
            Else
                CType(answers.Dequeue(), Action(Of Form))(f)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        poll.Dispose()
    End Sub
End Class
