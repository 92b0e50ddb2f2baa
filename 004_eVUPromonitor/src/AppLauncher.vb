Public NotInheritable Class AppLauncher

End Class
