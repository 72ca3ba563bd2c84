Namespace My
    Partial Friend Class MyApplication
        ' The data layer's services, its event manager and its database registry are made before
        ' the main form, whose controls reach the desktop as they are built.
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Global.Velvotro.modVelvotro.Main()
        End Sub
    End Class
End Namespace
