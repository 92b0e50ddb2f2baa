' Lists the domain's directory groups in the ADList checked list and keeps a database table in
' step with the checks: client_levels in CLIENT_ADMIN mode, or the grouprights rows of one
' subfolder in FOLDER_ADMIN mode. Set Mode first, then SubFolderNode, then call InitGroups, which
' fills the list and ticks the stored names. After that, each user check change deletes the stored
' rows and inserts one row per checked group. The am_Ignore flag keeps the code's own check
' changes from being saved.
Imports System.DirectoryServices

Public Class ucADNav

   ''' <summary>
   ''' Raised with True when the directory groups cannot be listed.
   ''' </summary>
   Public Delegate Sub ADErrorEventHandler(ByVal IsError As Boolean)

   Public Enum OperationMode
      CLIENT_ADMIN = 1
      FOLDER_ADMIN = 2
   End Enum


   Private m_Mode As OperationMode
   ''' <summary>
   ''' True while LoadChecks sets checks, so ADList_ItemCheck ignores those changes.
   ''' </summary>
   Private am_Ignore As Boolean = False

   Private m_FolderNode As SubfolderInfo

   Public Event ADError As ADErrorEventHandler

   Public WriteOnly Property EnableGrid As Boolean
      Set(ByVal value As Boolean)
         ADList.Enabled = value
      End Set
   End Property

   Public WriteOnly Property Mode As OperationMode
      Set(ByVal value As OperationMode)
         m_Mode = value
      End Set
   End Property

   ''' <summary>
   ''' The value is dropped unless Mode is already FOLDER_ADMIN.
   ''' </summary>
   Public WriteOnly Property SubFolderNode As SubfolderInfo
      Set(ByVal value As SubfolderInfo)
         If m_Mode = OperationMode.FOLDER_ADMIN Then
            m_FolderNode = value
         End If
      End Set
   End Property

   ''' <summary>
   ''' The groups must be listed before stored names can be matched against them.
   ''' </summary>
   Public Sub InitGroups()
      LoadADGroups()
      LoadChecks()
   End Sub

   Private Sub LoadADGroups()
      Dim olDEntry As DirectoryEntry
      Dim olDSearcher As DirectorySearcher
      Dim olResult As SearchResult
      Dim olADItem As ListViewItem
      ' A later call, for another subfolder, lists the groups afresh.
      ADList.Items.Clear()
      Try
         ' Binds to the LDAP root of the current user's domain and searches for every group
         ' object.
         olDEntry = New DirectoryEntry("LDAP://" & Environment.UserDomainName & String.Empty)
         olDSearcher = New DirectorySearcher(olDEntry)
         olDSearcher.Filter = "(objectClass=group)"
         For Each olResult In olDSearcher.FindAll
            olADItem = New ListViewItem()
            ' Entry names look like CN=Sales; stripping CN= leaves Sales, the text compared with
            ' the stored names.
            olADItem.Text = Replace(olResult.GetDirectoryEntry.Name.ToString, "CN=", String.Empty)
            ADList.Items.Add(olADItem)
         Next
      Catch ex As Exception
         ' On any failure the list is emptied and disabled, ADError(True) is raised and the
         ' message is shown.
         ADList.Items.Clear()
         ADList.Enabled = False
         RaiseEvent ADError(True)
         MessageBox.Show(ex.Message, "Please contact your system administrator and check your LDAP path via: " & Environment.UserDomainName & String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try
   End Sub

   Private Sub LoadChecks()
      Dim olDS As DataSet
      Dim strSQL As String
      Dim oltmpRow As DataRow
      Dim selectedItem As ListViewItem
      am_Ignore = True
      ' All checks are cleared first, so none carry over from an earlier subfolder.
      For iIndex As Integer = 0 To ADList.Items.Count - 1
         ADList.SetItemChecked(iIndex, False)
      Next
      strSQL = String.Empty
      If m_Mode = OperationMode.CLIENT_ADMIN Then
         strSQL = "SELECT client_level FROM client_levels"
      ElseIf m_Mode = OperationMode.FOLDER_ADMIN Then
         strSQL = "SELECT groupname FROM grouprights WHERE subfolderid = " & m_FolderNode.ID & ";"
      End If
      ' Each stored name ticks every item whose text matches it exactly, case included. Names with
      ' no listed group are skipped, and a Nothing result leaves every item unchecked.
      olDS = DBTools.ExecQuery(strSQL)
      If Not olDS Is Nothing Then
         For Each oltmpRow In olDS.Tables(0).Rows
            For iIndex As Integer = 0 To ADList.Items.Count - 1
               selectedItem = CType(ADList.Items(iIndex), ListViewItem)
               If selectedItem.Text = CStr(oltmpRow(0)) Then
                  ADList.SetItemChecked(iIndex, True)
               End If
            Next
         Next
      End If
      am_Ignore = False
   End Sub

   Private Sub ADList_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ADList.ItemCheck
      ' ItemCheck fires before the check state changes, which is why CheckedGroups reads
      ' e.NewValue for the item being changed.
      If am_Ignore Then Exit Sub
      Select Case m_Mode
         Case OperationMode.CLIENT_ADMIN
            Try
               ' Every check change rewrites the whole table from the current checks: delete all,
               ' then insert each checked group. An error is shown, and a failure part way can
               ' leave the table partly filled.
               DBTools.ExecNonQuery("DELETE FROM client_levels")
               For Each selectedItem As ListViewItem In CheckedGroups(e)
                  DBTools.ExecNonQuery("INSERT INTO client_levels(client_level) VALUES('" & EscapeSql(selectedItem.Text) & "');")
               Next
            Catch ex As Exception
               myLogging.LogError(ex, TraceEventType.Error, "Failed to save the group rights.", MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
            End Try

         Case OperationMode.FOLDER_ADMIN
            Try
               ' Same full rewrite as above, limited to this subfolder's rows.
               DBTools.ExecNonQuery("DELETE FROM grouprights WHERE subfolderid = " & m_FolderNode.ID & ";")
               For Each selectedItem As ListViewItem In CheckedGroups(e)
                  DBTools.ExecNonQuery("INSERT INTO grouprights(subfolderid, groupname) VALUES(" & m_FolderNode.ID & ",'" & EscapeSql(selectedItem.Text) & "');")
               Next
            Catch ex As Exception
               myLogging.LogError(ex, TraceEventType.Error, "Failed to save the group rights.", MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
            End Try
      End Select
   End Sub

   ''' <summary>
   ''' Builds the checked set as it will be after the pending change. For example, with items A, B,
   ''' C and only A checked, checking C (e.Index 2, NewValue Checked) gives A and C, while
   ''' unchecking A gives an empty list.
   ''' </summary>
   Private Function CheckedGroups(ByVal e As System.Windows.Forms.ItemCheckEventArgs) As List(Of ListViewItem)
      Dim olItems As New List(Of ListViewItem)
      For iIndex As Integer = 0 To ADList.Items.Count - 1
         If (iIndex = e.Index AndAlso e.NewValue = CheckState.Checked) OrElse (iIndex <> e.Index AndAlso ADList.GetItemChecked(iIndex)) Then
            olItems.Add(CType(ADList.Items(iIndex), ListViewItem))
         End If
      Next
      Return olItems
   End Function

   Private Shared Function EscapeSql(ByVal value As String) As String
      Return Replace(Replace(value, "\", "\\"), "'", "''")
   End Function
End Class
