' Jobs 8 and 9: the licence file at start, and the activation dialog against the licence database.
Public Class LicenceTests
    Private ReadOnly licenceFile As String = Path.Combine(Folder, "img_combine.lc")

    Public Sub New()
        FreshInstall()
    End Sub

    ' Clicks the 授權 link, which opens the activation dialog.
    Private Shared Sub ClickActivationLink(form As IMG_Combine.Form1)
        GetType(LinkLabel).GetMethod("OnLinkClicked", Hidden).
            Invoke(form.LinkLabel1, {New LinkLabelLinkClickedEventArgs(form.LinkLabel1.Links(0))})
    End Sub

    <Fact>
    Public Sub LicenceFileThatDoesNotMatchLeavesMergeDisabled()
        File.WriteAllText(licenceFile, "00-11-22")
        Using dialogs As New Dialogs()
            Dim form = Start()
            Assert.Empty(dialogs.Messages)
            Assert.False(form.ToolStripButton3.Enabled)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ActivationRefusesUnknownAndEmptyCodes()
        ' The dialog is modal: the codes are typed and 啟用 clicked once its own message loop runs.
        Dim failure As Exception = Nothing
        Dim activate As Action(Of Form) =
            Sub(dialog) dialog.BeginInvoke(Sub()
                                               Dim act = CType(dialog, IMG_Combine.FormAct)
                                               act.TextBox1.Text = "no-such-code"
                                               act.Button1.PerformClick()
                                               act.TextBox1.Text = ""
                                               act.Button1.PerformClick()
                                               ' The server drops the idle connection: its error is shown, and the dialog stays.
                                               IMG_Combine.Module1.SqlqueryAmazonInsertUpdate("set session wait_timeout = 1")
                                               Threading.Thread.Sleep(2500)
                                               Try
                                                   act.Button1.PerformClick()
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                               act.Close()
                                           End Sub)
        Using dialogs As New Dialogs(activate)
            Dim form = Start()
            ClickActivationLink(form)
            Assert.Equal({"還可試用 10 次", "序號錯誤", "序號錯誤"}, dialogs.Messages.Take(3))
            Assert.Equal(4, dialogs.Messages.Count)
            Assert.Null(failure)
            Assert.False(File.Exists(licenceFile))
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ActivationDialogOpensWhenTheServerDoesNotAnswer()
        ' A program just started, whose licence server refuses the connection.
        Dim server = IMG_Combine.My.MySettings.Default.dbserver
        IMG_Combine.Module1.cnAmazon = New MySql.Data.MySqlClient.MySqlConnection
        IMG_Combine.My.MySettings.Default("dbserver") = "127.0.0.2"
        Dim opened As Boolean
        ' The dialog's connection error is shown while it loads; it is closed once it is shown.
        Using dialogs As New Dialogs(New Action(Of Form)(Sub(dialog) AddHandler dialog.Shown, Sub()
                                                                                              opened = True
                                                                                              dialog.BeginInvoke(Sub() dialog.Close())
                                                                                          End Sub))
            Dim form = Start()
            Try
                ClickActivationLink(form)
            Finally
                IMG_Combine.My.MySettings.Default("dbserver") = server
                form.Close()
            End Try
            Assert.True(opened)
            Assert.Equal(2, dialogs.Messages.Count)
        End Using
    End Sub
End Class
