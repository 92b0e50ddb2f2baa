Imports System.IO
Imports System.Linq

Public Class myAuthLib
    ''' <summary>
    ''' Holds the days-left value from the last trial start and is read through Info. It stays empty
    ''' unless StartUpLic took the trial branch, and nothing here resets it.
    ''' </summary>
    Private Shared myMsg As String = String.Empty
    Private Shared laUPath As String = Application.StartupPath

    Public Shared ReadOnly Property Info() As String
        Get
            Return myMsg
        End Get
    End Property

    Public Shared Function Startup() As StartupActions
        Dim iLs As Long
        ' The count from query code 999 picks the path. Above 1 ends with INIT_ERROR, 0 first
        ' seeds the list through SetLicenseList, and any other value goes straight to the seat
        ' check.
        iLs = ExecScalar(mcQ + "999") '++EVAL++

        If iLs > 1 Then
            Return StartupActions.INIT_ERROR
        ElseIf iLs = 0 Then
            If Not SetLicenseList Then
                Return StartupActions.INIT_ERROR
            End If
        End If

        ' The seat check runs only after the list step, so a freshly seeded list is in place
        ' before a seat is looked for.
        If Not DoTrialCheck Then
            Return StartupActions.NO_SPARE_LICENSE
        End If

        Return StartUpLic()
    End Function

    Private Shared Function StartUpLic() As StartupActions
        Dim myPlugin As New clsPlugin
        Dim DBContent As String
        ' Path.GetTempFileName creates an empty file at once. The Finally block deletes it on
        ' every exit from the Try, including the Return statements inside it.
        Dim tmpFile As String = Path.GetTempFileName

        Try

            ' The per-machine text is written to a file because the plugin is given a path through
            ' DBInfo, not the text itself.
            DBContent = ExecScalar(mcQ + "700" + Environment.MachineName + mcEndCommand)  '++GET++

            Using sw As IO.StreamWriter = New IO.StreamWriter(tmpFile)
                sw.AutoFlush = True
                sw.Write(DBContent)
            End Using

            ' The file's creation, write and access times are stamped from the database before the
            ' path is handed to the plugin.
            MatchPFileDateToDB(tmpFile)
            myPlugin.DBInfo = tmpFile

            If Not myPlugin.Init Then
                'Error initialising the class
                Return StartupActions.INIT_ERROR
            End If

            ' For trial data, any DaysLeft from 0 up gives EVAL_STARTUP, exactly -1 gives
            ' EVAL_EXPIRED, and a value below -1 falls through to LIC_STARTUP, as non-trial data
            ' does. For example, DaysLeft 12 makes Info return "12".
            If myPlugin.isTrial Then
                'Trial data, I should get a number which represents the Days left
                If myPlugin.DaysLeft > -1 Then
                    myMsg = myPlugin.DaysLeft
                    Return StartupActions.EVAL_STARTUP
                ElseIf myPlugin.DaysLeft = -1 Then
                    Return StartupActions.EVAL_EXPIRED
                End If
            End If

            Return StartupActions.LIC_STARTUP

        Catch ex As Exception
            LogError(ex, TraceEventType.Error, mcErrMsgBoxCaption, MessageBoxIcon.Error, MessageBoxButtons.OK)
            Return StartupActions.INIT_ERROR
        Finally
            If File.Exists(tmpFile) Then
                File.Delete(tmpFile)
            End If
        End Try
    End Function

    Private Shared Function DoTrialCheck() As Boolean
        Dim rTrialAvailablePostips As Boolean
        Dim licAval As Long

        Try

            licAval = 0

            ' ++HASLIC++
            licAval = ExecScalar(mcQ + "101" + Environment.MachineName + mcEndCommand)

            If licAval = 0 Then
                licAval = ExecScalar(mcQ + "998")
                If licAval = 0 Then
                    Return False
                End If
            End If

            ' I have a license available (taken or not)
            '++POST++
            rTrialAvailablePostips = ExecNonQuery(mcQ + "506" + "<" + Environment.MachineName + "><" + _
                Now.ToString(mcDateTimeString) + "><" + CStr(licAval) + String.Empty)

            Return rTrialAvailablePostips
        Catch ex As Exception
            LogError(ex, TraceEventType.Error, mcErrMsgBoxCaption, MessageBoxIcon.Error, MessageBoxButtons.OK)
            Return False
        End Try
    End Function

    Private Shared Function SetLicenseList() As Boolean
        Dim LicH As String = String.Empty

        Try
            If Not File.Exists(Path.Combine(Application.StartupPath, "Licfile.ifp")) Then
                MessageBox.Show("The system is not able to locate the required files to init the trial protocol. " & _
                    "If you are running from a CD drive, please visit www.zalrovia.example to download the latest Open Source version of the product.", _
                    "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' ++SETLL++
            ExecNonQuery(mcQ + "998" + mcEndCommand)

            Using sR As New StreamReader(Path.Combine(Application.StartupPath, "Licfile.ifp"))
                LicH = sR.ReadToEnd
            End Using

            ' The file's full content is sent unchanged in five identical commands; myNum only
            ' counts the passes.
            For myNum = 1 To 5
                ' ++SETLL++
                ExecNonQuery(mcQ + "102" + LicH + mcEndCommand)

            Next

            Return True
        Catch ex As Exception
            LogError(ex, TraceEventType.Error, mcErrMsgBoxCaption, MessageBoxIcon.Error, MessageBoxButtons.OK)
            Return False
        End Try
    End Function

    Private Shared Sub MatchPFileDateToDB(ByVal myFileName As String)
        If File.Exists(myFileName) Then
            Dim tmpRecDate As Date
            tmpRecDate = ExecScalar(mcQ + "702" + mcEndCommand)  '++VUP++
            File.SetCreationTime(myFileName, tmpRecDate)
            File.SetLastWriteTime(myFileName, tmpRecDate)
            File.SetLastAccessTime(myFileName, tmpRecDate)
        End If
    End Sub

#Region "LIC Agent"
    ''' <summary>
    ''' INIT_ERROR is -1 and the rest count up from 0. InitDesktop switches on these members, so a
    ''' new member needs a case there to have any effect.
    ''' </summary>
    Public Enum StartupActions As Integer
        INIT_ERROR = -1
        EVAL_STARTUP = 0
        EVAL_EXPIRED = 1
        NO_SPARE_LICENSE = 2
        LIC_STARTUP = 3
        LIC_STARTUP_ERROR = 4
    End Enum
#End Region
End Class
