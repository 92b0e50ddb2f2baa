''' <summary>
''' An administration dialog that shows only the tabs the environment and the current user qualify
''' for, and guards the form while a backup or restore is running. The constructor removes tabs
''' based on a file's presence next to the executable, on database scalar queries, and, when the
''' query result is 1, on a directory-group check of the Windows user. Backup and restore panels
''' raise progress events that set two flags. These flags block tab switching and closing. RepChange
''' collects repository-change signals from the license, restore and repository panels, and callers
''' read it through RepositoryChanged after the dialog ends.
''' </summary>
Public Class frmSysAdmin

#Region "Private Variables"

  Private RepChange As Boolean = False
  Private blnBackupActive As Boolean = False
  Private blnRestoreActive As Boolean = False
#End Region

#Region "Constructor"
  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    If Not System.IO.File.Exists(System.IO.Path.Combine(Application.StartupPath, ResourceStrings.GetString(1182946430))) Then
      Me.MainTabControl.TabPages.Remove(BackupTab)
      Me.MainTabControl.TabPages.Remove(RestoreTab)
    End If
    Me.MainTabControl.TabPages.Remove(PermissionsTab)

    ' A result of 0 keeps every remaining tab. A result of 1 applies the user check below. Any
    ' other value also leaves the tabs as they are.
    Dim _SetUE As Long = CInt(DBTools.ExecScalar(ResourceStrings.GetString(1182948959)))

    If _SetUE = 0 Then
      Exit Sub
    ElseIf _SetUE = 1 AndAlso mGetUserLocal() = 0 Then
      Me.MainTabControl.TabPages.Remove(PermissionsTab)
      Me.MainTabControl.TabPages.Remove(AuditTab)
      Me.MainTabControl.TabPages.Remove(LicenseTab)
      Me.MainTabControl.TabPages.Remove(RepositoryTab)

      ' And evaluates both sides, so the query always runs. The removal happens only when the file
      ' exists, because otherwise the constructor has already removed this tab.
      If CInt(DBTools.ExecScalar(ResourceStrings.GetString(1182946414))) = 0 And System.IO.File.Exists(System.IO.Path.Combine(Application.StartupPath, ResourceStrings.GetString(1182946430))) Then
        Me.MainTabControl.TabPages.Remove(BackupTab)
      End If

      If CInt(DBTools.ExecScalar(ResourceStrings.GetString(1182946356))) = 0 And System.IO.File.Exists(System.IO.Path.Combine(Application.StartupPath, ResourceStrings.GetString(1182946430))) Then
        Me.MainTabControl.TabPages.Remove(RestoreTab)
      End If

      If CInt(DBTools.ExecScalar(ResourceStrings.GetString(1182946497))) = 0 Then
        Me.MainTabControl.TabPages.Remove(NotificationsTab)
      End If
    End If

  End Sub


    ''' <summary>
    ''' Gathers the group entries of the current Windows user from the directory into a quoted,
    ''' de-duplicated list and returns the integer that a database query over that list yields. If
    ''' anything throws, it shows the message and ends without a Return, so the caller gets 0.
    ''' </summary>
    Private Function mGetUserLocal() As Integer

        Dim strUsers As String

        Try
            strUsers = String.Empty

            '// Return Value
            Dim RtnVal As Integer

            '// Strings
            Dim strUser As String = System.Environment.UserName

            '// Search For Current User
            Dim Searcher As New DirectoryServices.DirectorySearcher
            Searcher.Filter = ResourceStrings.GetString(1182946543) & strUser
            Searcher.PropertiesToLoad.Add(ResourceStrings.GetString(1182946433))

            Dim objResult As DirectoryServices.SearchResult = Searcher.FindOne

            '// Iterate Through Search Properties
            For Each strProp As String In objResult.Properties.PropertyNames
                For i As Integer = 0 To objResult.Properties(strProp).Count - 1
                    '// If Is Group Get List Of Groups
                    If strProp.ToLower.StartsWith(ResourceStrings.GetString(1182946482)) Then
                        ' Each value is split on commas, and only the parts with the expected
                        ' prefix are kept. Single quotes are doubled so that each name stays
                        ' inside its quotes when it is embedded in the query text.
                        For Each GrpProp As String In objResult.Properties(strProp)(i).ToString.Split(","c)
                            If GrpProp.ToLower.StartsWith(ResourceStrings.GetString(1182946493)) Then
                                '// Build String
                                If Not strUsers.Contains(ResourceStrings.GetString(1182955688) & GrpProp.Replace(ResourceStrings.GetString(1182946468), String.Empty).Replace("'", "''") & ResourceStrings.GetString(1182944082)) Then
                                    strUsers += ResourceStrings.GetString(1182955688) & GrpProp.Replace(ResourceStrings.GetString(1182946468), String.Empty).Replace("'", "''") & ResourceStrings.GetString(1182944082)
                                End If

                            End If
                        Next

                    End If
                Next
            Next

            '// Check If Member Is Indeed Member Of The
            RtnVal = CInt(DBTools.ExecScalar(ResourceStrings.GetString(1182944089) & strUsers.Substring(0, strUsers.Length - 1) & ResourceStrings.GetString(1182956704)))

            '// Return Value
            Return RtnVal
        Catch ex As Exception
            MessageBox.Show(ex.Message, ResourceStrings.GetString(1182944004), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' True once a license change, a repository restore, or a pending repository edit seen at close
    ''' time has been signalled.
    ''' </summary>
    Public ReadOnly Property RepositoryChanged() As Boolean
    Get
      Return RepChange
    End Get
  End Property

  Private Sub SetRepositoryChanged(ByVal bol As Boolean) Handles LicenseManager.LicenseChanged
    RepChange = bol
  End Sub

  Private Sub frmSysAdmin_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    ' Only an active backup blocks closing. An active restore does not stop the form from closing
    ' here.
    e.Cancel = blnBackupActive
  End Sub

  Private Sub frmSysAdmin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' If the constructor removed every tab, the form is hidden and an error is shown. Setting the
    ' DialogResult to Abort then ends the modal dialog.
    If MainTabControl.TabPages.Count = 0 Then
      Me.Visible = False
      MessageBox.Show(ResourceStrings.GetString(1182944213), ResourceStrings.GetString(1182944140), MessageBoxButtons.OK, MessageBoxIcon.Error)
      Me.DialogResult = DialogResult.Abort
    End If
  End Sub

  Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
    ' The message is only informational. DialogResult is still set below, but the Closing handler
    ' cancels that close while the backup flag is set.
    If blnBackupActive Then
      MessageBox.Show(ResourceStrings.GetString(1182944165), ResourceStrings.GetString(1182943851), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End If
    If Me.RepositoryManager.IsChanged Then
      RepChange = True
    End If

    BackupPanel.ReleaseDevices()
    Me.DialogResult = DialogResult.OK
  End Sub

  Private Sub MainTabControl_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles MainTabControl.Selecting
    ' While either operation runs, the user cannot leave the current tab.
    If blnBackupActive = True Or blnRestoreActive = True Then
      e.Cancel = True
    End If
  End Sub

  Private Sub ProcessRepRestored() Handles RestorePanel.RepRestored

    Me.RepChange = True

  End Sub

  ''' <summary>
  ''' The flag is set from the panel's event. It gates both tab selection and form closing.
  ''' </summary>
  Private Sub BackupInProgess(ByVal blnActive As Boolean) Handles BackupPanel.BackupInProgess
    Me.blnBackupActive = blnActive
  End Sub

  Private Sub RestoreInProgess(ByVal blnActive As Boolean) Handles RestorePanel.RestoreInProgess
    Me.blnRestoreActive = blnActive
  End Sub

#End Region

End Class
