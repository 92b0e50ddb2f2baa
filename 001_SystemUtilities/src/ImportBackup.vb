Imports System.Windows.Forms

''' <summary>
''' Create drives the work. Set BackupFile first, and Password too, because the restore uses it.
''' After Create returns, read StatusComplete to see whether both the extraction and the restore
''' succeeded.
''' </summary>
Public Class ImportBackup
    Private m_ZipName As System.IO.FileInfo
    Private m_BackupFile As String = String.Empty
    ''' <summary>
    ''' Starts True and only Create changes it, and only to False. A reused instance therefore keeps
    ''' reporting failure after one failed run.
    ''' </summary>
    Private m_StatusComplete As Boolean = True
    Private m_PW As String = String.Empty
    Public ReadOnly Property StatusComplete As Boolean
        Get
            Return m_StatusComplete
        End Get
    End Property
    Public WriteOnly Property Password As String
        Set(value As String)
            m_PW = value
        End Set
    End Property
    Public WriteOnly Property BackupFile As System.IO.FileInfo
        Set(value As System.IO.FileInfo)
            m_ZipName = value
        End Set
    End Property

    ''' <summary>
    ''' Extraction must run before the restore because ImportBk reads m_BackupFile, which only
    ''' UnZipBk sets. Each step returns False after a failure, and that stops the sequence.
    ''' </summary>
    Public Sub Create()
        If Not UnZipBk() Then
            m_StatusComplete = False
            Exit Sub
        End If
        If Not ImportBk() Then
            m_StatusComplete = False
            Exit Sub
        End If
    End Sub

    Private Function ImportBk() As Boolean
        Dim proc As Process = New Process()
        Dim strFile As String
        'Save to File
        strFile = System.IO.Path.Combine(mySystem.ApplicationWorkingDir, "SQLRestore.bat")
        Try
            If System.IO.File.Exists(strFile) Then
                System.IO.File.Delete(strFile)
            End If
            Using myStr As New System.IO.StreamWriter(strFile)
                ' Writes a single command line into the script. The three format placeholders
                ' receive, in order, DB_Name, m_PW and the quoted path of the extracted file.
                myStr.Write(DQ & mySystem.GetMySQLPATH & "mysql" & DQ & " /u=root /p " & _
                    String.Format(My.Resources.MysqlRestoreArguments, DB_Name, m_PW, DQ & m_BackupFile & DQ))
            End Using
            proc.StartInfo.FileName = strFile
            ' Mono cannot run a batch file; sh runs the same command line.
            If Environment.OSVersion.Platform = PlatformID.Unix Then proc.StartInfo.FileName = "sh" : proc.StartInfo.Arguments = DQ & strFile & DQ : proc.StartInfo.UseShellExecute = False
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            proc.Start()
            proc.WaitForExit()
            ' ExitCode must be read before Close, because Close releases the process information
            ' and ExitCode then throws InvalidOperationException.
            Dim exitCode As Integer = proc.ExitCode
            proc.Close()
            System.IO.File.Delete(strFile)
            ' A nonzero exit code reports failure without logging anything, unlike the exception
            ' path below.
            If exitCode <> 0 Then Return False
        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Error, , MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Every entry is extracted into the working folder, overwriting existing files. m_BackupFile
    ''' ends up holding the path of the last entry. An empty archive leaves it unchanged and still
    ''' returns True.
    ''' </summary>
    Private Function UnZipBk() As Boolean
        Try
            Using input As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(m_ZipName.FullName)
                Dim e As Ionic.Zip.ZipEntry
                For Each e In input
                    Dim target As String = System.IO.Path.Combine(mySystem.ApplicationWorkingDir, e.FileName)
                    ' One entry that resolves outside the working folder aborts the whole loop
                    ' through the Catch below. Entries extracted before it stay on disk.
                    If Not IsWithinFolder(mySystem.ApplicationWorkingDir, target) Then
                        Throw New System.IO.InvalidDataException(e.FileName)
                    End If
                    e.Password = _BK_Enc_PW
                    e.Extract(mySystem.ApplicationWorkingDir, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                    m_BackupFile = target
                Next
            End Using
            Return True
        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Error, , MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Both paths are resolved to full paths; a null or empty argument counts as the current
    ''' directory. The trailing separator stops base "C:\work" from matching "C:\work2\x". The
    ''' comparison ignores case.
    ''' </summary>
    Private Shared Function IsWithinFolder(ByVal baseDir As String, ByVal target As String) As Boolean
        Dim basePath As String = System.IO.Path.GetFullPath(If(String.IsNullOrEmpty(baseDir), ".", baseDir))
        If Not basePath.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
            basePath &= System.IO.Path.DirectorySeparatorChar
        End If
        Return System.IO.Path.GetFullPath(If(String.IsNullOrEmpty(target), ".", target)).StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function

End Class
