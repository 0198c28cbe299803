Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SAMPLE_24C02.Form1
        End Sub
    End Class
End Namespace
