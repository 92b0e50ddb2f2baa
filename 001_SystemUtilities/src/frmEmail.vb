''' <summary>
''' Sends the file set through FileName as a mail attachment when the form loads. ComposeEmail signs
''' on a session, passes its SessionID to the message control, fills in the body and attachment,
''' sends with the compose dialog shown, then signs off; the form's result is then set to OK, even
''' after a caught failure.
''' </summary>
Public Class frmEmail


    Private _fileName As String = String.Empty
    Public WriteOnly Property FileName() As String
        Set(ByVal Value As String)
            _fileName = Value
        End Set
    End Property

    Public Sub ComposeEmail()
        Try

            Dim sMessage As String = "Greetings," & vbCrLf & "Please find attached, "
            ' Keeps only the text after the last backslash; with no backslash LastIndexOf gives
            ' -1, so the whole value is used, e.g. C:\docs\a.pdf gives a.pdf.
            sMessage &= _fileName.Substring(_fileName.LastIndexOf("\"c) + 1) & " for your viewing pleasure."
            sMessage &= vbCrLf & vbCrLf & "Have a Great Day!"


            AxMAPISession1.LogonUI = True
            AxMAPISession1.DownLoadMail = False 'Turn off the automatic download to the Inbox
            AxMAPISession1.SignOn()

            AxMAPIMessages1.SessionID = AxMAPISession1.SessionID
            AxMAPIMessages1.Compose()
            AxMAPIMessages1.MsgNoteText = sMessage
            AxMAPIMessages1.AttachmentIndex = 0
            AxMAPIMessages1.AttachmentPosition = 0
            AxMAPIMessages1.AttachmentPathName = _fileName
            AxMAPIMessages1.Send(True)
            AxMAPISession1.SignOff()
            myLogging.AuditEvent(myLogging.AuditValues.Document_emailed, String.Empty)
        Catch ex As Exception
            ' A user cancel is not logged as an error.
            If Not ex.Message = "MAPI Error: User Abort" Then
                myLogging.LogError(ex, TraceEventType.Information, "", MessageBoxIcon.Information, MessageBoxButtons.OK, True, False)
            End If
            ' Sign-off errors are ignored here so that the first failure is the one reported.
            Try
                AxMAPISession1.SignOff()
            Catch
            End Try


        End Try
    End Sub

    Private Sub frmEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComposeEmail()
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
