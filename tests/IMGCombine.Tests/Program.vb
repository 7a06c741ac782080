<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Starts the program's main window the way the program does, from the state each test sets up.
Public Module Program

    Public ReadOnly Folder As String = My.Application.Info.DirectoryPath
    Public Const Hidden = BindingFlags.Instance Or BindingFlags.NonPublic

    ' A fresh install: default settings, no counter file, no licence file.
    Public Sub FreshInstall()
        ' Mono resets only settings already read from the user's file, so read them first.
        Dim unused = IMG_Combine.My.MySettings.Default.leftnum
        IMG_Combine.My.MySettings.Default.Reset()
        File.Delete(Path.Combine(Folder, "ic.lic"))
        File.Delete(Path.Combine(Folder, "img_combine.lc"))
    End Sub

    ' The main form that the program's application object creates, shown.
    Public Function Start() As IMG_Combine.Form1
        Dim app As New IMG_Combine.My.MyApplication
        GetType(IMG_Combine.My.MyApplication).GetMethod("OnCreateMainForm", Hidden).Invoke(app, Nothing)
        Dim form = CType(GetType(ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", Hidden).GetValue(app), IMG_Combine.Form1)
        form.Show()
        Return form
    End Function

    ' Clicks a toolbar button with the mouse: the toolbar raises ItemClicked on the mouse's release.
    Public Sub Click(item As ToolStripItem)
        Dim mouse As New MouseEventArgs(MouseButtons.Left, 1, item.Bounds.X + item.Bounds.Width \ 2, item.Bounds.Y + item.Bounds.Height \ 2, 0)
        For Each name In {"OnMouseMove", "OnMouseDown", "OnMouseUp"}
            GetType(ToolStrip).GetMethod(name, Hidden).Invoke(item.Owner, {mouse})
        Next
    End Sub

    ' A new empty folder for a test's images and output.
    Public Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    Public Function Jpeg(dir As String, name As String, width As Integer, height As Integer, color As Color) As String
        Dim file As String = Path.Combine(dir, name)
        Using bmp As New Bitmap(width, height), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(color)
            bmp.Save(file, Imaging.ImageFormat.Jpeg)
        End Using
        Return file
    End Function
End Module
