Namespace My

    Partial Friend Class MyApplication
        ' The licence window comes first; Form1 opens only once reg.main.register accepts the key.
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            e.Cancel = Not reg.main.register("http://www.elrirel.example/purchase.php", "Date Reminder", My.Application.Info.Version.ToString)
        End Sub
    End Class
End Namespace
