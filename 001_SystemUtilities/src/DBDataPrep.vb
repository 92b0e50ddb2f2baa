Imports System.IO
Imports System.IO.Path
Imports Ionic.Zip

Public Class DBDataPrep

    ''' <summary>
    ''' Path of the dump file that mysqldump writes and that Zipper adds to the archive; set it
    ''' through EXFileName before calling Build.
    ''' </summary>
    Private _exportdb As String = String.Empty
    Private _zipFile As String = String.Empty
    ''' <summary>
    ''' Starts True and only Build ever changes it, to False, so after one failed run it stays False
    ''' for the life of this instance.
    ''' </summary>
    Private _complete As Boolean = True

    Public WriteOnly Property ZIPFileName() As String
        Set(ByVal value As String)
            _zipFile = value
        End Set
    End Property
    Public WriteOnly Property EXFileName() As String
        Set(ByVal value As String)
            _exportdb = value
        End Set
    End Property
    Public ReadOnly Property StatusComplete() As Boolean
        Get
            Return _complete
        End Get
    End Property

    ''' <summary>
    ''' Runs the dump and then the archive step. A failed dump skips Zipper, and either failure
    ''' clears StatusComplete instead of throwing.
    ''' </summary>
    Public Sub Build()
        If Not mysqlDump() Then
            _complete = False
            Exit Sub
        End If
        If Not Zipper() Then
            _complete = False
            Exit Sub
        End If
    End Sub

    Private Function mysqlDump() As Boolean
        Dim proc As New Process
        ' With the values below this expands to --defaults-extra-file="my.cnf"
        ' --result-file=<export path wrapped in DQ> --compact --skip-extended-insert --opt
        ' --user="root"; my.cnf is given without a folder.
        Dim myFormat As String = "--defaults-extra-file=""{0}"" --result-file={1} {2} --user=""{3}"""
        Dim cmdline As String = String.Format(myFormat, "my.cnf", DQ & _exportdb & DQ, "--compact --skip-extended-insert --opt", "root")
        Dim batchfile As String = Combine(mySystem.ApplicationWorkingDir, "temp.bat")

        Try
            ' When isMysql5 reports True, the full command is written to temp.bat in the working
            ' folder and the batch is run; otherwise mysqldump.exe is started directly with the
            ' same arguments.
            If isMysql5() Then 'do this if we are using mysql5.x.x
                Dim batchline As String = """" & mySystem.GetMySQLPATH() & "mysqldump.exe"" " & cmdline
                If File.Exists(batchfile) Then File.Delete(batchfile)
                Using myfile As New StreamWriter(batchfile)
                    myfile.WriteLine(batchline)
                End Using
                proc.StartInfo.FileName = batchfile
            Else
                proc.StartInfo.FileName = mySystem.GetMySQLPATH() & "mysqldump.exe"
                proc.StartInfo.Arguments = cmdline
            End If
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            proc.Start()
            ' Blocks until the dump ends, and only exit code 0 counts as success.
            proc.WaitForExit()
            Dim exitCode As Integer = proc.ExitCode
            proc.Close()

            Return exitCode = 0
        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Error, "Error export database", MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
            ' Nothing in a Boolean function returns False, so a thrown error looks the same to
            ' Build as a nonzero exit code.
            Return Nothing
        End Try
    End Function

    Private Function isMysql5() As Boolean
        Dim myini As New INIFile(Combine(mySystem.ApplicationDBPath, "my.cnf"))
        Dim val As String = String.Empty
        Try
            ' Returns True only when this [mysqld] key holds a nonzero integer. An empty value
            ' gives False, and a non-numeric value throws in CInt and returns Nothing, which is
            ' False.
            val = myini.GetValue("mysqld", "log_slow_admin_statements")
            If val.Length <> 0 Then
                If CInt(val) <> 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    Private Function Zipper() As Boolean
        Try


            Using zip1 As ZipFile = New ZipFile()
                zip1.Password = "ZIP_PASSWORD_PLACEHOLDER"
                zip1.Encryption = EncryptionAlgorithm.WinZipAes256
                ' An empty directory path puts the dump at the root of the archive, which is
                ' encrypted with WinZip AES-256 under the password set above.
                zip1.AddFile(_exportdb, String.Empty)

                zip1.Comment = "Archived on: " & Date.Now.ToString("dd/MMM/yyyy HH:mm:ss")
                zip1.Save(_zipFile)
            End Using
            Return True
        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Error, "Error archive database", MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
            Return Nothing
        End Try

    End Function
End Class
