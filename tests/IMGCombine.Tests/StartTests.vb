''' <summary>
''' Checks what start-up shows and stores after FreshInstall: a fresh install reports 10 trial uses,
''' enables the merge button and writes "10" to ic.lic, while a lower count already in ic.lic wins
''' in both the message and the leftnum setting.
''' </summary>
Public Class StartTests
    Public Sub New()
        FreshInstall()
    End Sub

    <Fact>
    Public Sub FreshInstallOffersTheTrial()
        Using dialogs As New Dialogs()
            Dim form = Start()
            Assert.Equal({"還可試用 10 次"}, dialogs.Messages)
            Assert.True(form.ToolStripButton3.Enabled)
            Assert.Equal("10", File.ReadAllText(Path.Combine(Folder, "ic.lic")))
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub LowerCounterFileWins()
        File.WriteAllText(Path.Combine(Folder, "ic.lic"), "3")
        Using dialogs As New Dialogs()
            Dim form = Start()
            Assert.Equal({"還可試用 3 次"}, dialogs.Messages)
            Assert.Equal(3, IMG_Combine.My.MySettings.Default.leftnum)
            form.Close()
        End Using
    End Sub
End Class
