''' <summary>
''' Lets the user list JPEG files in a grid, reorder them, and stack them top to bottom into one
''' JPEG saved in a chosen export folder. The toolbar dispatches by button caption to the
''' grid-editing methods and to RunComBine. Each grid row holds the thumbnail Image loaded from its
''' file, so the paths that remove rows dispose those images first. Form1_Load and CheckCOPY gate
''' use: without the lcFile file, a trial count kept both in My.Settings.leftnum and in ic.lic
''' enables ToolStripButton3 while above zero and drops by one per combine. With lcFile,
''' ToolStripButton3 is enabled only when its ACTIVECODE entry equals the machine code.
''' </summary>
Public Class Form1
    Dim icFILE As String

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lcFile = My.Application.Info.DirectoryPath & "\img_combine.lc"
        icFILE = My.Application.Info.DirectoryPath & "\ic.lic"

        If My.Computer.FileSystem.FileExists(icFILE) = False Then
            My.Computer.FileSystem.WriteAllText(icFILE, My.Settings.leftnum, False)
        End If

        ' Settings and ic.lic each hold the trial count, and the lower one wins: a file value of 3
        ' against a setting of 5 lowers the setting to 3, while a file value of 7 is overwritten
        ' with 5.
        Dim tmpi As Integer = Int(My.Computer.FileSystem.ReadAllText(icFILE))
        If tmpi < My.Settings.leftnum Then
            My.Settings.leftnum = tmpi
        Else
            My.Computer.FileSystem.WriteAllText(icFILE, My.Settings.leftnum, False)
        End If

        TextBox1.Text = My.Settings.exportfolder
        SetDGV1()

        CheckCOPY()

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from nothing, so it also serves as the reset for DataAllDel; callers must
    ''' dispose row images before calling it.
    ''' </summary>
    Private Sub SetDGV1()
        Dim IC As New DataGridViewImageColumn

        DGV1.Rows.Clear()
        DGV1.Columns.Clear()

        DGV1.Columns.Add("filename", "檔案名稱")
        DGV1.Columns.Add(IC)
        DGV1.Columns(DGV1.Columns.Count - 1).Name = "bimg"
        DGV1.Columns("bimg").HeaderText = "圖片"

        DGV1.Columns.Add("fsize", "容量 k")

        DGV1.Columns("filename").Width = 900
        DGV1.Columns("bimg").Width = 128
        ' The size column is kept for data only and never shown.
        DGV1.Columns("fsize").Visible = False
        ' Rows are 128 pixels high to match the 128-pixel image column, giving square Zoom
        ' thumbnails.
        DGV1.RowTemplate.Height = 128

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim fb As New FolderBrowserDialog

        fb.ShowDialog()
        If fb.SelectedPath <> "" Then
            TextBox1.Text = fb.SelectedPath
            ' Saving at once means the next Form1_Load restores this folder into TextBox1.
            My.Settings.exportfolder = TextBox1.Text
            My.Settings.Save()
        End If
    End Sub
    Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked
        Dim itemname As String
        itemname = e.ClickedItem.Text

        ' Dispatch is by the clicked item's caption text, so renaming a button's caption breaks
        ' its action.
        Select Case itemname
            Case "加圖片"
                DataOpenImg()
            Case "刪除"
                DataDel()
            Case "全部清除"
                DataAllDel()
            Case "上移"
                DataUp()
            Case "下移"
                DataDown()
            Case "執行合併"
                RunComBine()
            Case Else

        End Select
    End Sub
    Private Sub DataAllDel()
        ' Images are disposed before the rows are cleared, releasing the files that Image.FromFile
        ' keeps open.
        For Each r As DataGridViewRow In DGV1.Rows
            r.Cells("bimg").Value.Dispose()
        Next
        SetDGV1()
    End Sub
    Private Sub RunComBine()
        Dim im1 As Image
        Dim fn, fn2 As String
        Dim lastheight As Integer
        Dim maxwidth As Integer

        If DGV1.Rows.Count <= 0 Then Exit Sub

        If DGV1.Rows.Count = 1 Then
            MsgBox("請選取至少 2張圖片以上", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        fn = Trim(TextBox1.Text)
        If fn = "" Then
            MsgBox("產出路徑尚未設定", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If My.Computer.FileSystem.DirectoryExists(fn) = False Then
            MsgBox("產出路徑設定錯誤", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The output name is the current time formatted as yyyyMMddHHmmss with a .jpg extension,
        ' so two runs in the same second produce the same name.
        fn = IO.Path.Combine(fn, Format(Now(), "yyyyMMddHHmmss") & ".jpg")

        ' First pass only measures: the canvas is as wide as the widest image and as tall as all
        ' heights plus 100 per image, e.g. 800x600 and 1000x400 give 1000 by 1200, including a
        ' 100-pixel gap after the last image.
        For rw As Integer = 0 To DGV1.Rows.Count - 1
            fn2 = DGV1("filename", rw).Value
            im1 = Image.FromFile(fn2)
            If im1.Width > maxwidth Then
                maxwidth = im1.Width
            End If
            lastheight = lastheight + im1.Height + 100
            im1.Dispose()
        Next

        Dim newBitmap As New Bitmap(maxwidth, lastheight)
        Dim g As Graphics = Graphics.FromImage(newBitmap)
        g.FillRectangle(Brushes.White, 0, 0, maxwidth, lastheight)

        lastheight = 0
        ' Second pass re-reads each file and draws it left-aligned at the running offset, then the
        ' white resource image at the start of the 100-pixel gap below it.
        For rw As Integer = 0 To DGV1.Rows.Count - 1
            fn2 = DGV1("filename", rw).Value
            im1 = Image.FromFile(fn2)
            g.DrawImage(im1, 0, lastheight)

            lastheight = lastheight + im1.Height
            g.DrawImage(My.Resources.white, 0, lastheight)
            lastheight = lastheight + 100
            im1.Dispose()
        Next
        g.Dispose()

        'save image to temp file 
        Dim tmpFN As String = My.Computer.FileSystem.GetTempFileName

        Try
            My.Computer.FileSystem.DeleteFile(tmpFN)
        Catch ex As Exception

        End Try

        tmpFN = tmpFN & ".jpg"
        newBitmap.Save(tmpFN, Imaging.ImageFormat.Jpeg)
        ' The trial save measures the real JPEG size for the prompt; CInt rounds half to even, so
        ' 1536 bytes shows as 2 k.
        Dim tsize As Long = My.Computer.FileSystem.GetFileInfo(tmpFN).Length
        If tsize <> 0 Then
            tsize = CInt(tsize / 1024)
        End If

        Try
            My.Computer.FileSystem.DeleteFile(tmpFN)
        Catch ex As Exception

        End Try


        If MsgBox("產出檔案：" & fn & vbCrLf &
                  "檔案大小：" & tsize & " k" & vbCrLf & vbCrLf &
                  "確定產出嗎？", vbQuestion + vbYesNo) = vbYes Then

            newBitmap.Save(fn, Imaging.ImageFormat.Jpeg)
            Try
                Diagnostics.Process.Start(fn)
            Catch ex As Exception

            End Try
        End If
        newBitmap.Dispose()

        ' The trial count drops after every combine that reaches this point, whether or not the
        ' user chose to save.
        If My.Computer.FileSystem.FileExists(lcFile) = False Then
            My.Settings.leftnum = My.Settings.leftnum - 1
            My.Settings.Save()
            CheckCOPY()
        End If


    End Sub

    Private Sub DataUp()
        Dim ridx As Integer
        Dim dgr As DataGridViewRow
        If DGV1.Rows.Count <= 1 Then Exit Sub
        ' The first row cannot move up.
        If DGV1.CurrentRow.Index < 1 Then Exit Sub
        ridx = DGV1.CurrentRow.Index
        dgr = DGV1.CurrentRow
        DGV1.Rows.RemoveAt(ridx)
        ' Re-selecting the moved row keeps CurrentRow on it, so repeated clicks keep moving the
        ' same image.
        DGV1.Rows.Insert(ridx - 1, dgr)
        DGV1.CurrentCell = DGV1("filename", ridx - 1)
    End Sub
    Private Sub DataDown()
        Dim ridx As Integer
        Dim dgr As DataGridViewRow
        If DGV1.Rows.Count <= 1 Then Exit Sub
        ' The last row cannot move down.
        If DGV1.CurrentRow.Index >= DGV1.Rows.Count - 1 Then Exit Sub
        ridx = DGV1.CurrentRow.Index
        dgr = DGV1.CurrentRow


        DGV1.Rows.RemoveAt(ridx)
        DGV1.Rows.Insert(ridx + 1, dgr)
        DGV1.CurrentCell = DGV1("filename", ridx + 1)
    End Sub

    Private Sub DataDel()
        If DGV1.Rows.Count <= 0 Then Exit Sub

        ' The image is taken before its row is removed so it can still be disposed afterwards.
        Dim img As Image = DGV1("bimg", DGV1.CurrentRow.Index).Value
        DGV1.Rows.RemoveAt(DGV1.CurrentRow.Index)
        img.Dispose()
    End Sub
    Private Sub DataOpenImg()
        Dim OpenFile As New OpenFileDialog
        Dim fn As String
        Dim isListed As Boolean
        Dim newicell As DataGridViewImageCell
        Dim newsize As Long

        With OpenFile
            ' Only .jpg files are offered, and several can be chosen at once; a cancelled dialog
            ' leaves FileNames empty and nothing is added.
            .Filter = "*.jpg|*.jpg"
            .Multiselect = True
            .ShowDialog()

            If (.FileNames.Count > 0) Then
                For i As Integer = 0 To .FileNames.Count - 1
                    isListed = False
                    fn = .FileNames(i)
                    For c As Integer = 0 To DGV1.Rows.Count - 1
                        ' Duplicates are detected by exact full-path match, so an already-listed
                        ' file is skipped silently.
                        If DGV1("filename", c).Value = fn Then
                            isListed = True
                            Exit For
                        End If
                    Next
                    If isListed = False Then
                        DGV1.Rows.Add()
                        DGV1("filename", DGV1.Rows.Count - 1).Value = fn

                        newicell = DGV1("bimg", DGV1.Rows.Count - 1)
                        newicell.ImageLayout = DataGridViewImageCellLayout.Zoom
                        newicell.Value = Image.FromFile(fn)

                        newsize = My.Computer.FileSystem.GetFileInfo(fn).Length
                        If newsize <> 0 Then
                            ' Stored in KB with half-to-even rounding, e.g. 2560 bytes becomes 2.
                            newsize = CLng(newsize / 1024)
                        End If
                        DGV1("fsize", DGV1.Rows.Count - 1).Value = newsize

                    End If
                Next
            End If
        End With
    End Sub

    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        FormAct.ShowDialog()
    End Sub

    Private Sub CheckCOPY()
        ' ToolStripButton3 starts disabled and is enabled only by a trial count above zero or a
        ' matching activation code.
        ToolStripButton3.Enabled = False

        If My.Computer.FileSystem.FileExists(lcFile) = False Then
            If My.Settings.leftnum <= 0 Then Exit Sub
            MsgBox("還可試用 " & My.Settings.leftnum & " 次", vbInformation)
            ' Rewriting ic.lic keeps the file copy of the trial count in step with the setting.
            My.Computer.FileSystem.WriteAllText(icFILE, My.Settings.leftnum, False)

            ToolStripButton3.Enabled = True
            Exit Sub
        End If

        Dim fc As String = ""
        Dim TmpData As String
        Dim machineCode As String = ""
        Dim activeCode As String = ""
        Dim actvieType As String

        TmpAry = Split(DecodeString(My.Computer.FileSystem.ReadAllText(lcFile)), vbCrLf)
        For i As Integer = 0 To TmpAry.Count - 1
            ' Lines are upper-cased before matching, so key names and the code compare without
            ' regard to case.
            TmpData = UCase(TmpAry(i))
            If Microsoft.VisualBasic.Left(TmpData, 10) = "CREATEDAT=" Then
                Continue For
            End If

            If Microsoft.VisualBasic.Left(TmpData, 11) = "ACTIVECODE=" Then
                ' Only the text between the first and second '=' is kept, and a later ACTIVECODE
                ' line replaces an earlier one.
                activeCode = Split(TmpData, "=")(1)
            End If

        Next

        If activeCode = "" Then
        Else
            ' The machine code is the three function results joined and upper-cased; it must equal
            ' the stored code exactly.
            machineCode = GetMotherBoardCode() & GetCpuNo2() & GetHardDiskSerialNumber(0)
            machineCode = UCase(machineCode)
            If activeCode <> machineCode Then
                MsgBox("授權有問題 或 本電腦有變更硬體設備造成授權失效", MsgBoxStyle.Exclamation)
            Else
                ToolStripButton3.Enabled = True
                actvieType = "正式版本"
            End If
        End If

        ' actvieType is set only on a match, so otherwise nothing visible is added after the
        ' title's spaces.
        Me.Text = Me.Text & "   " & actvieType
    End Sub

End Class
