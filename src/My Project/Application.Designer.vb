Namespace My
    Partial Friend Class MyApplication
        ' Runs the default instance of MiriDex as the main form.
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.PanoExif.MiriDex
        End Sub
    End Class
End Namespace
