Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.AppVolumes_Toolbox.Form1
        End Sub

    End Class

End Namespace
