Namespace My

    Partial Friend Class MyApplication
        ' Form1_Load ends with Application.Exit, which disposes the form inside its own Load; on
        ' Mono, Application.Run then throws ObjectDisposedException. Letting the application exit
        ' here ends the run normally, so the registry keeps the thresholds that were written.
        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            e.ExitApplication = True
        End Sub
    End Class
End Namespace
