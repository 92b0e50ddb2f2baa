Public NotInheritable Class AppLauncher

    ''' <summary>
    ''' Starts the monitor: the desktop and licence check first, then the tray without a main form.
    ''' </summary>
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        SystemUtilities.mySystem.InitDesktop()
        If SystemUtilities.mySystem.StartUpError Then
            Exit Sub
        End If

        TrayComponents.Start()
        Application.Run()
    End Sub

End Class
