Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.DalroVo.fm0SRHMMainMenu
        End Sub
    End Class
End Namespace
