' Stand-in for the MAPI ActiveX wrappers (AxMSMAPI), the bridge to the mail client, which is a host
' program that is not here. A sent message is written as a MIME file (.eml) into the outbox folder
' that the environment variable MAPI_OUTBOX names; without it there is no mail client to sign on to.
Imports System.ComponentModel
Imports System.IO
Imports System.Text

Namespace AxMSMAPI
    ''' <summary>A mail session.</summary>
    Public Class AxMAPISession
        Inherits Control
        Implements ISupportInitialize

        Public Property OcxState As AxHost.State
        Public Property LogonUI As Boolean
        Public Property DownLoadMail As Boolean
        Public Property SessionID As Integer

        Public Sub SignOn()
            If String.IsNullOrEmpty(Environment.GetEnvironmentVariable("MAPI_OUTBOX")) Then
                Throw New InvalidOperationException("MAPI Error: no mail client (MAPI_OUTBOX is not set)")
            End If
            SessionID = 1
        End Sub

        Public Sub SignOff()
            SessionID = 0
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A message composed in a session.</summary>
    Public Class AxMAPIMessages
        Inherits Control
        Implements ISupportInitialize

        Public Property OcxState As AxHost.State
        Public Property SessionID As Integer
        Public Property MsgNoteText As String
        Public Property AttachmentIndex As Integer
        Public Property AttachmentPosition As Integer
        Public Property AttachmentPathName As String

        Public Sub Compose()
            MsgNoteText = String.Empty
            AttachmentPathName = String.Empty
        End Sub

        ''' <summary>Delivers the message with its attachment into the outbox.</summary>
        Public Sub Send(ByVal showDialog As Boolean)
            If SessionID = 0 Then Throw New InvalidOperationException("MAPI Error: not signed on")
            Dim outbox As String = Environment.GetEnvironmentVariable("MAPI_OUTBOX")
            Directory.CreateDirectory(outbox)
            Dim name As String = Path.GetFileName(AttachmentPathName)
            Dim mail As New StringBuilder
            mail.Append("From: " & Environment.UserName & vbCrLf)
            mail.Append("Subject: " & name & vbCrLf)
            mail.Append("Date: " & DateTime.Now.ToString("r") & vbCrLf)
            mail.Append("MIME-Version: 1.0" & vbCrLf)
            mail.Append("Content-Type: multipart/mixed; boundary=""part""" & vbCrLf & vbCrLf)
            mail.Append("--part" & vbCrLf & "Content-Type: text/plain; charset=utf-8" & vbCrLf & vbCrLf)
            mail.Append(MsgNoteText & vbCrLf)
            If Not String.IsNullOrEmpty(AttachmentPathName) Then
                mail.Append("--part" & vbCrLf & "Content-Type: application/octet-stream; name=""" & name & """" & vbCrLf)
                mail.Append("Content-Disposition: attachment; filename=""" & name & """" & vbCrLf)
                mail.Append("Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf)
                mail.Append(Convert.ToBase64String(File.ReadAllBytes(AttachmentPathName), Base64FormattingOptions.InsertLineBreaks) & vbCrLf)
            End If
            mail.Append("--part--" & vbCrLf)
            File.WriteAllText(Path.Combine(outbox, DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") & ".eml"), mail.ToString())
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
