' A user control that restores the system from a chosen backup file. Browsing stores the file in
' mBackupFile, and the two password boxes must match before Restore is enabled. RestoreBackup
' first calls DBTools.TestRestoreC. It then runs ImportBackup.Create on a worker thread and keeps
' the UI pumping until that thread finishes. RestoreInProgess brackets the whole attempt, and
' RepRestored is raised only after a successful restore.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.Threading
Public Class ucRestore
    Private mBackupFile As FileInfo
    Public Event RestoreInProgess(ByVal InProgress As Boolean)
    Public Event RepRestored()

    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK AndAlso OpenFileDialog.FileName <> String.Empty Then
            Dim oBackupFile As New FileInfo(OpenFileDialog.FileName)
            BackupFileTextBox.Text = oBackupFile.FullName
            ' This drops the last five characters of the file name, so "Daily.abcd" becomes
            ' "Daily". A name shorter than five characters throws.
            DescriptionLabel.Text = oBackupFile.Name.Substring(0, oBackupFile.Name.Length - 5)
            CreatedOnLabel.Text = CStr(oBackupFile.CreationTime)
            mBackupFile = oBackupFile
            Password0Box.Focus()
        End If
    End Sub

    Private Sub RestoreButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreButton.Click
        BrowseButton.Enabled = False
        RestoreButton.Enabled = False
        ' Browse and Restore stay disabled while the restore runs, so DoEvents cannot start a
        ' second restore. If the restore fails, only Restore is re-enabled, because the entered
        ' fields are kept.
        If Me.RestoreBackup Then
            myLogging.AuditEvent(myLogging.AuditValues.System_restored_from_a_backup_file, String.Empty)
            BackupFileTextBox.Clear()
            Password0Box.Clear()
            Password1Box.Clear()
            Password1Box.Enabled = False
            StatusLabel.Text = "Ready..."
            BrowseButton.Select()
            MessageBox.Show("System restored sucessfully", "Restore completed", MessageBoxButtons.OK, MessageBoxIcon.Information)
            RaiseEvent RepRestored()
        Else
            RestoreButton.Enabled = True
        End If
        BrowseButton.Enabled = True
    End Sub

    Private Function RestoreBackup() As Boolean
        Try
            RaiseEvent RestoreInProgess(True)
            Dim ImportBackup As New ImportBackup
            Dim restoreThread As Thread
            Dim success As Boolean = True
            Try
                ' Password1Box can be used here because Restore is enabled only when it equals
                ' Password0Box.
                success = DBTools.TestRestoreC(Password1Box.Text)
            Catch ex As Exception
                MessageBox.Show("The restore has failed" & vbNewLine & _
                                "gSTAR may not be configured correctly.", "gSTAR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            If Not success Then Return False

            ' The thread is created first, but the properties below must be set before Start.
            restoreThread = New Thread(New ThreadStart(AddressOf ImportBackup.Create))

            ImportBackup.BackupFile = mBackupFile
            ImportBackup.Password = Password0Box.Text

            StatusLabel.Text = "Restoring selected backup"
            Cursor.Current = Cursors.WaitCursor
            restoreThread.Start()
            ' Join returns False once per second while the thread is still running. The
            ' 25-character text gains one dot each time and is reset after 26 dots, when its
            ' length reaches 51.
            Do While Not restoreThread.Join(1000)
                StatusLabel.Text += "•"
                If StatusLabel.Text.Length > 50 Then StatusLabel.Text = "Restoring selected backup"
                Application.DoEvents()
            Loop
            Cursor.Current = Cursors.Default

            Return ImportBackup.StatusComplete
        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Error, "The restore has failed", MessageBoxIcon.Error, MessageBoxButtons.OK, True, True)
        Finally
            RaiseEvent RestoreInProgess(False)
        End Try
    End Function

    Private Sub Password0Box_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Password0Box.TextChanged
        If Password0Box.Text.Length > 0 Then
            Password1Box.Enabled = True
        Else
            Password1Box.Enabled = False
            ' Clearing this box raises its TextChanged handler, and there "" equals "", which
            ' enables Restore. The next line then disables it again.
            Password1Box.Text = String.Empty
            RestoreButton.Enabled = False
        End If
    End Sub

    Private Sub Password1Box_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Password1Box.TextChanged
        If Password1Box.Text <> Password0Box.Text Then
            MismatchLabel.Visible = True
            MismatchLabel.Text = "The password entered does not match."
            RestoreButton.Enabled = False
        Else
            ' The label stays visible but shows no text.
            MismatchLabel.Text = String.Empty
            RestoreButton.Enabled = True
        End If
    End Sub

End Class
