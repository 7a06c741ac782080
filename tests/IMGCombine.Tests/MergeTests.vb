' Job 7: merging the listed images into one JPEG in the export folder, and what stops a merge.
Public Class MergeTests
    Private ReadOnly images As String = NewFolder()
    ''' <summary>
    ''' A folder of its own for output, so the only file there is the merge result and the emptiness
    ''' checks hold.
    ''' </summary>
    Private ReadOnly export As String = NewFolder()

    Public Sub New()
        FreshInstall()
    End Sub

    Private Function TwoImages() As String()
        ' Different sizes on purpose: a 200x400 red image and a 300x300 blue one.
        Return {Jpeg(images, "a.jpg", 200, 400, Color.Red), Jpeg(images, "b.jpg", 300, 300, Color.Blue)}
    End Function

    Private Shared Sub AssertColor(expected As Color, actual As Color)
        ' JPEG compression shifts colours, so the summed R, G and B difference may be up to 60
        ' instead of zero.
        Assert.InRange(Math.Abs(CInt(expected.R) - actual.R) + Math.Abs(CInt(expected.G) - actual.G) + Math.Abs(CInt(expected.B) - actual.B), 0, 60)
    End Sub

    <Fact>
    Public Sub MergeStacksTheImagesWithWhiteGaps()
        ' The file dialog picks both images, and "Yes" answers the Yes/No box the merge shows.
        Using dialogs As New Dialogs(TwoImages(), "Yes")
            Dim form = Start()
            form.TextBox1.Text = export
            Click(form.ToolStripButton1)
            Click(form.ToolStripButton3)
            Dim merged = Directory.GetFiles(export).Single()
            Assert.Matches("^\d{14}\.jpg$", Path.GetFileName(merged))
            ' Messages(0) is the trial message from start-up, so the output message is at index 1.
            Assert.StartsWith("產出檔案：" & merged, dialogs.Messages(1))
            Using bmp As New Bitmap(merged)
                ' The canvas is 300 wide, the wider image, and 900 high, more than 400+300; white
                ' shows beside the 200-wide red image at x=250, between the images at y=450 and
                ' below the blue one at y=850.
                Assert.Equal(New Size(300, 900), bmp.Size)
                AssertColor(Color.Red, bmp.GetPixel(5, 5))
                AssertColor(Color.White, bmp.GetPixel(250, 200))
                AssertColor(Color.White, bmp.GetPixel(5, 450))
                AssertColor(Color.Blue, bmp.GetPixel(295, 550))
                AssertColor(Color.White, bmp.GetPixel(295, 850))
            End Using
            ' One merge spends one use: 10 falls to 9 in the message and in ic.lic.
            Assert.Equal("還可試用 9 次", dialogs.Messages.Last())
            Assert.Equal("9", File.ReadAllText(Path.Combine(Folder, "ic.lic")))
            Assert.True(form.Visible)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub MergeRefusesOneRowAnEmptyPathOrAMissingFolder()
        Dim pair = TwoImages()
        ' One file answer per Add click: the first gives a single row so the merge is refused, the
        ' second makes two rows.
        Using dialogs As New Dialogs(New String() {pair(0)}, New String() {pair(1)})
            Dim form = Start()
            Click(form.ToolStripButton1)
            form.TextBox1.Text = export
            Click(form.ToolStripButton3)
            Click(form.ToolStripButton1)
            ' A blank path and a missing folder are each refused with their own message, before
            ' any Yes/No box, so no "Yes" is queued.
            form.TextBox1.Text = " "
            Click(form.ToolStripButton3)
            form.TextBox1.Text = Path.Combine(export, "missing")
            Click(form.ToolStripButton3)
            Assert.Equal({"還可試用 10 次", "請選取至少 2張圖片以上", "產出路徑尚未設定", "產出路徑設定錯誤"}, dialogs.Messages)
            Assert.Empty(Directory.GetFileSystemEntries(export))
            ' Refused merges spend no use: leftnum stays at 10.
            Assert.Equal(10, IMG_Combine.My.MySettings.Default.leftnum)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AnsweringNoStillSpendsTheLastUse()
        ' A counter of 1 leaves exactly one use.
        File.WriteAllText(Path.Combine(Folder, "ic.lic"), "1")
        Using dialogs As New Dialogs(TwoImages(), "No")
            Dim form = Start()
            form.TextBox1.Text = export
            Click(form.ToolStripButton1)
            Click(form.ToolStripButton3)
            Assert.Empty(Directory.GetFileSystemEntries(export))
            Assert.Equal(0, IMG_Combine.My.MySettings.Default.leftnum)
            Assert.False(form.ToolStripButton3.Enabled)
            ' Only two boxes: the start-up message and the Yes/No question.
            Assert.Equal(2, dialogs.Messages.Count)
            form.Close()
        End Using
    End Sub
End Class
