' Stand-in for the MAPI ActiveX wrappers (AxMSMAPI), the bridge to the mail client, which is a
' host program that is not here. The controls are plain Controls; only called members exist.
Imports System.ComponentModel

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

        Public Sub Send(ByVal showDialog As Boolean)
            Throw New InvalidOperationException("MAPI Error: no mail client")
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
