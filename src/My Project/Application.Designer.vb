Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.geb.FrmTerm
        End Sub
    End Class
End Namespace
