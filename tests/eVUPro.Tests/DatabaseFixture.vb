''' <summary>
''' A fresh corruser (and iMonitor) database from db/schema.sql on the MariaDB that .ci/run starts,
''' with DBTools pointed at it. Used once per test class.
''' </summary>
Public Class DatabaseFixture
    Public Sub New()
        Dim psi As New ProcessStartInfo("mysql", "-uroot -h127.0.0.1 --password=") With {
            .RedirectStandardInput = True, .UseShellExecute = False}
        Using p As Process = Process.Start(psi)
            p.StandardInput.WriteLine("DROP DATABASE IF EXISTS corruser; DROP DATABASE IF EXISTS iMonitor;")
            p.StandardInput.Write(File.ReadAllText("schema.sql"))
            p.StandardInput.Close()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New InvalidOperationException("schema.sql did not load")
        End Using
        SystemUtilities.DBTools.ServerString = "localhost"
    End Sub

    Public Shared Function Scalar(ByVal sql As String) As Object
        Return SystemUtilities.DBTools.ExecScalar(sql)
    End Function
End Class
