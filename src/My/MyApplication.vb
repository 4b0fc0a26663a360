' Sends a repeated launch of the single-instance application to the global module's main-window
' routine, in the running instance.
Namespace My
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Runs in the first instance; the new launch's command line in e goes unused.
        ''' </summary>
        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            Call Global.QQ飞车登录器.GlobalModule.ShowMainWindow()
        End Sub
    End Class
End Namespace
