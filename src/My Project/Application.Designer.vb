Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MaxiTesterExar.MaxiTesterExar
        End Sub
    End Class
End Namespace
