Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.EasyTBS.Form1
        End Sub
    End Class
End Namespace
