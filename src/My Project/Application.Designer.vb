Namespace My

    ' The program's start: the compiler's My template supplies Sub Main, which runs this application.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.IMG_Combine.Form1
        End Sub
    End Class
End Namespace
