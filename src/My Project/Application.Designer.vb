Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ObveVex.FenPrincipal
        End Sub
    End Class
End Namespace
