Imports System.IO.IsolatedStorage

Public Class myLogging

    ''' <summary>
    ''' Each member is turned into text with CStr for both audit queries, so these values are part
    ''' of what is checked and stored.
    ''' </summary>
    Public Enum AuditValues As Integer
        Start_application = 1
        Exit_application = 2
        Enable_Active_Directory_security = 3
        Disable_Active_Directory_security = 4
        License_installed = 5
        Workstation_removed_from_the_license_list = 6
        Backup_created = 7
        System_restored_from_a_backup_file = 8
        Cabinet_created = 9
        Cabinet_deleted = 10
        Cabinet_amended = 11
        Folder_created = 12
        Folder_deleted = 13
        Folder_moved = 14
        Folder_amended = 15
        Sub_Folder_created = 16
        Sub_Folder_deleted = 17
        Sub_Folder_moved = 18
        Sub_Folder_amended = 19
        Document_added = 20
        Document_deleted = 21
        Document_amended = 22
        Document_moved = 23
        Document_emailed = 24
        Document_copied = 25
        Document_printed = 26
        Search_performed = 27
    End Enum

    ''' <summary>
    ''' Logs an exception to the application log, then optionally shows a message box
    ''' </summary>
    Public Shared Sub LogError(ByVal inboundEX As Exception, _
                               ByVal traceLevel As TraceEventType, _
                               Optional ByVal errorCaption As String = "", _
                               Optional ByVal errorType As System.Windows.Forms.MessageBoxIcon = MessageBoxIcon.Error, _
                               Optional ByVal errorButtons As System.Windows.Forms.MessageBoxButtons = MessageBoxButtons.OK, _
                               Optional ByVal ShowMessageBox As Boolean = True, _
                               Optional ByVal ShowDebugInfo As Boolean = False)

        ' Information and Warning are never written to the application log, while every other
        ' level is. The message boxes below depend only on the two flags, not on the level.
        Try
            If Not (traceLevel = TraceEventType.Information) And Not (traceLevel = TraceEventType.Warning) Then
                My.Application.Log.WriteException(inboundEX, traceLevel, inboundEX.Message)
            End If

            If ShowMessageBox Then
                MessageBox.Show(inboundEX.Message, errorCaption, errorButtons, errorType)
            End If

            ' With both flags set the user sees two boxes in turn: first the short message, then
            ' the full exception text with its stack trace.
            If ShowDebugInfo Then
                MessageBox.Show(inboundEX.ToString, errorCaption, errorButtons, errorType)
            End If
        Catch ex As Exception
            ' A failure while logging or showing a box is written once more at Critical level
            ' instead of being passed to the caller.
            My.Application.Log.WriteException(ex, TraceEventType.Critical, "Errorlogging Failed with " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Takes two round trips. A scalar keyed by the event value decides through CBool whether this
    ''' event is audited, and only then is the record written. Its fields follow in order as event,
    ''' time, user, machine and extra text, e.g. the event value followed by
    ''' &lt;time&gt;&lt;user&gt;&lt;machine&gt;&lt;x&gt; for AddInfo "x".
    ''' </summary>
    Public Shared Sub AuditEvent(ByVal EventId As AuditValues, _
                                Optional ByVal AddInfo As String = "")

        'First check the audit trail is enabled
        If CBool(ExecScalar(mcQ + "515" + CStr(EventId) + String.Empty)) Then
            'Write the log record
            ExecNonQuery(mcQ + "502" + _
                         CStr(EventId) + _
                         "<" + Now.ToString(mcDateTimeString) + _
                         "><" + System.Environment.UserName + _
                         "><" + System.Environment.MachineName + _
                         "><" + AddInfo + _
                         ">" + mcEndCommand)
        End If

    End Sub

End Class
