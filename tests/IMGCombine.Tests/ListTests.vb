' Jobs 2 to 6: the export folder, and adding, deleting, clearing and moving rows.
Public Class ListTests
    ''' <summary>
    ''' Each test instance gets its own empty temp folder, so the JPEGs it writes never clash with
    ''' another test's files.
    ''' </summary>
    Private ReadOnly images As String = NewFolder()

    Public Sub New()
        ' Resets settings and deletes the counter and licence files, so every test starts from the
        ' same single trial message and default export folder.
        FreshInstall()
    End Sub

    Private Shared Function Rows(form As IMG_Combine.Form1) As String()
        ' Reduces each row to the file name in its filename cell, so order checks compare short
        ' names; a row holding a full path ending in a.jpg gives "a.jpg".
        Return form.DGV1.Rows.Cast(Of DataGridViewRow).Select(Function(r) Path.GetFileName(CStr(r.Cells("filename").Value))).ToArray()
    End Function

    <Fact>
    Public Sub FolderDialogFillsTheBoxAndSavesTheSetting()
        ' The one DirectoryInfo answers the folder dialog from Button1; the trial box at start has
        ' OK alone and takes no answer.
        Using dialogs As New Dialogs(New DirectoryInfo(images))
            Dim form = Start()
            form.Button1.PerformClick()
            Assert.Equal(images, form.TextBox1.Text)
            ' Reload re-reads the stored settings, so the check proves exportfolder was saved and
            ' not only held in memory.
            IMG_Combine.My.MySettings.Default.Reload()
            Assert.Equal(images, IMG_Combine.My.MySettings.Default.exportfolder)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AddSkipsListedFilesAndCancelAddsNothing()
        Dim a = Jpeg(images, "a.jpg", 20, 20, Color.Red)
        Dim b = Jpeg(images, "b.jpg", 20, 20, Color.Blue)
        ' One answer per click: a and b, then a again, then Nothing to cancel; two rows prove a
        ' listed file is skipped and a cancel adds nothing.
        Using dialogs As New Dialogs({a, b}, {a}, Nothing)
            Dim form = Start()
            For i As Integer = 1 To 3
                Click(form.ToolStripButton1)
            Next
            Assert.Equal({"a.jpg", "b.jpg"}, Rows(form))
            ' The cell keeps the full path, which Rows strips.
            Assert.Equal(a, form.DGV1("filename", 0).Value)
            Assert.IsAssignableFrom(Of Image)(form.DGV1("bimg", 0).Value)
            Assert.False(form.DGV1.Columns("fsize").Visible)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub MoveDeleteAndClear()
        Dim names = {"a.jpg", "b.jpg", "c.jpg"}.Select(Function(n) Jpeg(images, n, 20, 20, Color.Red)).ToArray()
        ' CObj keeps the array as one answer for one file dialog; passed bare, the ParamArray
        ' would take the String() itself as the answer list.
        Using dialogs As New Dialogs(CObj(names))
            Dim form = Start()
            Click(form.ToolStripButton1)
            form.DGV1.CurrentCell = form.DGV1("filename", 0)
            ' Moving up from row 0 changes nothing.
            Click(form.ToolStripButton4)
            Assert.Equal({"a.jpg", "b.jpg", "c.jpg"}, Rows(form))
            Click(form.ToolStripButton5)
            Click(form.ToolStripButton5)
            ' Two presses carry a from index 0 to 2 and the current row follows it; the third
            ' press at the last row is a no-op.
            Assert.Equal({"b.jpg", "c.jpg", "a.jpg"}, Rows(form))
            Assert.Equal(2, form.DGV1.CurrentRow.Index)
            Click(form.ToolStripButton5)
            Assert.Equal({"b.jpg", "c.jpg", "a.jpg"}, Rows(form))
            Click(form.ToolStripButton4)
            Assert.Equal({"b.jpg", "a.jpg", "c.jpg"}, Rows(form))
            Assert.Equal(1, form.DGV1.CurrentRow.Index)
            ' Deletes the current row, a at index 1; ToolStripButton6 then clears the rest.
            Click(form.ToolStripButton2)
            Assert.Equal({"b.jpg", "c.jpg"}, Rows(form))
            Click(form.ToolStripButton6)
            Assert.Empty(Rows(form))
            form.Close()
        End Using
    End Sub
End Class
