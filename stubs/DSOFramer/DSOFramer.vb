' Stand-in for the DSO Framer ActiveX control (AxDSOFramer, DSOFramer), which hosts Office, a host
' program that is not here. Only the members the project calls exist.
Imports System.ComponentModel

Namespace DSOFramer
    Public Enum dsoFileCommandType
        dsoFileNew = 0
        dsoFileOpen = 1
        dsoFileClose = 2
        dsoFileSave = 3
        dsoFileSaveAs = 4
        dsoFilePrint = 5
    End Enum

    Public Enum dsoShowDialogType
        dsoDialogNew = 0
        dsoDialogOpen = 1
        dsoDialogSave = 2
        dsoDialogSaveCopy = 3
        dsoDialogPrint = 4
        dsoDialogPageSetup = 5
        dsoDialogProperties = 6
    End Enum
End Namespace

Namespace AxDSOFramer
    Public Class _DFramerCtlEvents_OnSaveCompletedEvent
        Public ReadOnly docName As String
        Public ReadOnly location As String

        Public Sub New(ByVal docName As String, ByVal location As String)
            Me.docName = docName
            Me.location = location
        End Sub
    End Class

    Public Delegate Sub _DFramerCtlEvents_OnSaveCompletedEventHandler(ByVal sender As Object, ByVal e As _DFramerCtlEvents_OnSaveCompletedEvent)

    ''' <summary>Holds one open document.</summary>
    Public Class AxFramerControl
        Inherits Control
        Implements ISupportInitialize

        Public Property OcxState As AxHost.State
        Public Property EventsEnabled As Boolean
        Public Event OnSaveCompleted As _DFramerCtlEvents_OnSaveCompletedEventHandler
        Private _fileName As String
        Private ReadOnly _commands As New Dictionary(Of DSOFramer.dsoFileCommandType, Boolean)

        Public Sub Open(ByVal document As Object)
            _fileName = CStr(document)
            Text = System.IO.Path.GetFileName(_fileName)
        End Sub

        Public Sub Close()
            _fileName = Nothing
            Text = String.Empty
        End Sub

        Public Sub ShowDialog(ByVal dialog As DSOFramer.dsoShowDialogType)
        End Sub

        Public Sub set_EnableFileCommand(ByVal item As DSOFramer.dsoFileCommandType, ByVal value As Boolean)
            _commands(item) = value
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
