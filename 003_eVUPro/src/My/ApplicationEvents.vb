Namespace My
    ' The application's events: Startup runs before the main form is created.
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Prepares the desktop, the database server and the licence check; a failed check ends the start.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            SystemUtilities.mySystem.InitDesktop()
            If SystemUtilities.mySystem.StartUpError Then
                e.Cancel = True
            End If
        End Sub
    End Class
End Namespace
