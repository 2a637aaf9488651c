Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.T100_PC_Host.T100PCHost
        End Sub
    End Class
End Namespace
