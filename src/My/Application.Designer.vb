Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.GoogleApi.frmMain
        End Sub
    End Class
End Namespace
