Namespace My
    Partial Friend Class MyApplication
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' OrElse skips the password prompt once the trial has expired; either failure cancels
            ' startup.
            e.Cancel = MyClsDetermineRegister.DetermineRegistered() = "Expired" OrElse Not DeterminePassword.DeterminePWD()
        End Sub
    End Class
End Namespace
