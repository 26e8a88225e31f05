Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Function_Generator_mkII.frmUSB
        End Sub
    End Class
End Namespace
