Imports System.Reflection
Imports Microsoft.VisualBasic.Logging

''' <summary>
''' While a test makes the program log an error, points the program's log on this thread at a file
''' of its own. Under Mono each thread has its own log listener, which holds the shared log file
''' open, so a write from a second thread fails with a sharing violation. Dispose closes the file,
''' removes it and puts the listener back.
''' </summary>
Public NotInheritable Class ProgramLogGuard
    Implements IDisposable

    Private ReadOnly _listener As FileLogTraceListener
    Private ReadOnly _location As LogFileLocation
    Private ReadOnly _customLocation As String
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "log-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Dim app As ApplicationServices.ApplicationBase = CType(GetType(SystemUtilities.DBTools).Assembly.GetType("SystemUtilities.My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), ApplicationServices.ApplicationBase)
        _listener = app.Log.TraceSource.Listeners.OfType(Of FileLogTraceListener)().Single()
        _location = _listener.Location
        _customLocation = _listener.CustomLocation
        Directory.CreateDirectory(_folder)
        _listener.Location = LogFileLocation.Custom
        _listener.CustomLocation = _folder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Close()
        _listener.Location = _location
        _listener.CustomLocation = _customLocation
        Directory.Delete(_folder, True)
    End Sub
End Class
