''' <summary>
''' Activates the program against a remote table of activation codes. On load it opens the shared
''' database connection. On the button click it looks for the entered code among rows whose
''' activedat is still empty. If found, it stamps that row with this computer's name, date and time,
''' then writes an encrypted file holding the date and a hardware fingerprint.
''' </summary>
Public Class FormAct
    Private Sub FormAct_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' An empty statement executes nothing; it only opens cnAmazon, which SqlQueryAmazon
            ' reuses on the click.
            SqlqueryAmazonInsertUpdate("")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub FormAct_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MyBase.Dispose()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim str As String
        str = Trim(TextBox1.Text)
        str = UCase(str)
        str = MySql.Data.MySqlClient.MySqlHelper.EscapeString(str)
        ' A code whose activedat is already filled matches no row, so reusing a code takes the
        ' error branch.
        Dim workRow = SqlQueryAmazon("select * from imgcombine_active where code='" & str & "' and activedat=''")
        ' Nothing means the query hit an error that SqlQueryAmazon already showed.
        If workRow Is Nothing Then Exit Sub
        If workRow.Rows.Count > 0 Then
            SqlqueryAmazonInsertUpdate("update imgcombine_active set computername='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(My.Computer.Name) & "',activedat='" & SysDat() & "',activetim='" & SysTim(6) & "' where code='" & str & "'")
            ' Any hardware lookup that fails contributes an empty string to the fingerprint.
            Dim mac = GetMotherBoardCode() & GetCpuNo2() & GetHardDiskSerialNumber(0)
            mac = UCase(mac)
            Dim StrQn = ""
            StrQn = StrQn + "CREATEDAT=" & SysDat() + vbCrLf
            StrQn = StrQn + "ACTIVECODE=" & mac + vbCrLf
            StrQn = EncodeString(StrQn)
            My.Computer.FileSystem.WriteAllText(Module1.lcFile, StrQn, False)
            MsgBox("啟動成功", vbInformation)
        Else
            MsgBox("序號錯誤", vbExclamation)
        End If

    End Sub
End Class
