Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.PrintSetup.MainForm
        End Sub
    End Class
End Namespace
