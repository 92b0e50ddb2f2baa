Imports SystemUtilities

''' <summary>
''' Keeps the program's DB folder (mySystem.ApplicationDBPath, with system.ini and my.cnf) out of a
''' test's reach: the folder found there is moved aside when the test begins, and when it ends,
''' pass or fail, what the test left is removed and the folder found is moved back.
''' </summary>
Public NotInheritable Class DBFolderGuard
    Implements IDisposable

    Private ReadOnly _aside As String = mySystem.ApplicationDBPath & ".test-" & Guid.NewGuid().ToString("N")

    Public Sub New()
        If Directory.Exists(mySystem.ApplicationDBPath) Then Directory.Move(mySystem.ApplicationDBPath, _aside)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(mySystem.ApplicationDBPath) Then Directory.Delete(mySystem.ApplicationDBPath, True)
        If Directory.Exists(_aside) Then Directory.Move(_aside, mySystem.ApplicationDBPath)
    End Sub
End Class
