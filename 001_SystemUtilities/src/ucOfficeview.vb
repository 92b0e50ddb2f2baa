' Hosts an Office document inside the embedded DSOFramer control officeView and wraps opening,
' printing and closing it. Display opens a file, switches off the framer's New, Open, Save As and
' Close commands, and turns on control events. If opening fails, a password-protected .doc error
' leads to an offer to open the file externally, and any other error is logged. When the control
' reports a finished save, the document is closed and officeDocSaved is raised.
Imports DSOFramer
Imports System.IO

Public Class ucOfficeview

#Region "Delegates"
    ''' <summary>
    ''' Raised only after a save completes, and the document has already been closed by then.
    ''' </summary>
    Delegate Sub officeDocSavedEventHandler()
    Public Event officeDocSaved As officeDocSavedEventHandler
#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns True on success; on failure no Return runs, so the Boolean result is False.
    ''' </summary>
    Public Function Display(ByVal FileName As String) As Boolean
        Try

            Me.officeView.Open(FileName)

            disableOfficeCommands()

            ' OnSaveCompleted, and with it officeDocSaved, depends on events being enabled here.
            Me.officeView.EventsEnabled = True
            Me.officeView.Select()
            Return True

        Catch ex As Exception

            ' A handled password case is not logged.
            If Not HandleWordPasswordProtected(FileName, ex) Then
                myLogging.LogError(ex, TraceEventType.Error, "An error occured while trying to open this document", MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
            End If

        End Try

    End Function
    Public Function PrintDocument() As Boolean
        Try
            ' Returns True whenever showing the print dialog does not throw.
            Me.officeView.ShowDialog(DSOFramer.dsoShowDialogType.dsoDialogPrint)

            Return True
        Catch ex As Exception

            myLogging.LogError(ex, TraceEventType.Error, "An error occured while trying to print this document.", MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)

            Return False
        End Try

    End Function
    Public Sub closeDocument()
        Me.officeView.Close()
    End Sub

#End Region

#Region "Functions"
    ''' <summary>
    ''' "Report.DOC" gives ".doc" and can match, while ".docx" ends with "docx" and cannot. Returns
    ''' True for the exact password message whatever the user answers.
    ''' </summary>
    Private Function HandleWordPasswordProtected(ByVal e As String, ByVal ex As Exception) As Boolean
        Dim fileNamer As New IO.FileInfo(e)

        If fileNamer.Extension.ToLower.EndsWith("doc") And ex.Message = "Document was open with a null or an incorrect password." Then

            If MessageBox.Show("Your document has some concerns. MS Word is complaining that you document is password protected." & vbNewLine &
                               "This format is not supported in our DMS. Do you want to open this document with MS Word?", "Document Access Issue",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' Opens the file with its associated shell application, outside the framer.
                Process.Start(e) 'open document in word
                disableOfficeCommands()
            End If
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub disableOfficeCommands()
        Me.officeView.set_EnableFileCommand(dsoFileCommandType.dsoFileNew, False)
        Me.officeView.set_EnableFileCommand(dsoFileCommandType.dsoFileOpen, False)
        Me.officeView.set_EnableFileCommand(dsoFileCommandType.dsoFileSaveAs, False)
        Me.officeView.set_EnableFileCommand(dsoFileCommandType.dsoFileClose, False)
    End Sub
#End Region

#Region "Events"
    ''' <summary>
    ''' Closing comes before the event, so handlers find no open document.
    ''' </summary>
    Private Sub officeView_OnSaveCompleted(ByVal sender As Object, ByVal e As AxDSOFramer._DFramerCtlEvents_OnSaveCompletedEvent) Handles officeView.OnSaveCompleted
        closeDocument()
        RaiseEvent officeDocSaved()
    End Sub
#End Region
End Class
