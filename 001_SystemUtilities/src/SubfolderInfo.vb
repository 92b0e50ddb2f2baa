' Represents one row of the subfolders table and the edits made to it. An instance is built from
' given values with no database access, loaded from the stored row by ID, or created by inserting
' a new row whose generated key is read back. UpdateDescription, UpdateLocation and Delete each
' run SQL through DBTools against the held ID. They write an audit event only when the statement
' reports success, so the ID must be loaded or inserted before they are called.
Option Explicit On

Imports MySql.Data.MySqlClient

Public Class SubfolderInfo
   Private m_ID As Long
   Private m_FolderID As Long
   Private m_Description As String
   Private m_CreatedOn As String
   Private m_CreatedBy As String

   ''' <summary>
   ''' Only ID, FolderID and Description are set; CreatedOn and CreatedBy stay Nothing.
   ''' </summary>
   Public Sub New(ByVal ID As Long, ByVal FolderID As Long, ByVal folderdesc As String)
      m_ID = ID
      m_FolderID = FolderID
      m_Description = folderdesc
   End Sub

   ''' <summary>
   ''' Creates a new instance of the SubfolderInfo class from the stored subfolder record.
   ''' </summary>
   ''' <param name="SubFolderID">Subfolder ID</param>
   Public Sub New(ByVal SubFolderID As Long)
      GetSubFolderInfo(SubFolderID)
   End Sub

   Public Sub New(ByVal FolderID As Long, ByVal FolderDesc As String, ByVal CreatedOn As String, ByVal CreatedBy As String)
      Dim olConn As New MySqlConnection
      Dim olCmd As MySqlCommand = Nothing
      With olConn
         .ConnectionString = DBTools.connectionstring
         .Open()
      End With

      ' The connection is opened before Try, so a failure to open propagates. A failure in the
      ' insert or the ID read resets every field, leaving ID 0, and skips the audit.
      Try
         olCmd = New MySqlCommand
         With olCmd
            .Connection = olConn
            .CommandType = CommandType.Text
            .CommandText = "INSERT INTO subfolders (folderid, subfolderdesc, createdOn, createdBy) VALUES (" & FolderID & ",'" & EscapeSql(FolderDesc) & "','" & EscapeSql(CreatedOn) & "','" & EscapeSql(CreatedBy) & "')"
            .ExecuteNonQuery()
            ' LAST_INSERT_ID is per connection, so it must run on the connection that did the
            ' insert.
            .CommandText = "SELECT LAST_INSERT_ID();"
            m_ID = .ExecuteScalar
         End With
         m_FolderID = FolderID
         m_Description = FolderDesc
         m_CreatedOn = CreatedOn
         m_CreatedBy = CreatedBy
         myLogging.AuditEvent(myLogging.AuditValues.Sub_Folder_created, m_Description & " sub folder created")
      Catch ex As Exception
         m_ID = Nothing
         m_FolderID = Nothing
         m_Description = Nothing
         m_CreatedOn = Nothing
         m_CreatedBy = Nothing
      End Try
   End Sub

   Public ReadOnly Property ID() As Long
      Get
         Return m_ID
      End Get
   End Property

   Public ReadOnly Property FolderID() As Long
      Get
         Return m_FolderID
      End Get
   End Property

   Public ReadOnly Property Description() As String
      Get
         Return m_Description
      End Get
   End Property

   Public ReadOnly Property CreatedOn() As String
      Get
         Return m_CreatedOn
      End Get
   End Property

   Public ReadOnly Property CreatedBy() As String
      Get
         Return m_CreatedBy
      End Get
   End Property
   Public Overrides Function ToString() As String
      Return m_Description
   End Function

   Private Sub GetSubFolderInfo(ByVal FolderID As Long)
      Dim olDs As DataSet

      olDs = DBTools.ExecQuery("SELECT * FROM subfolders WHERE subfolderid = " & FolderID)

      ' With no matching row every field keeps its default and ID stays 0, which UpdateDescription
      ' treats as not loaded.
      If (olDs.Tables(0).Rows.Count <> 0) Then
         m_ID = olDs.Tables(0).Rows(0)("subfolderid")
         m_FolderID = olDs.Tables(0).Rows(0)("folderid")
         m_Description = olDs.Tables(0).Rows(0)("subfolderdesc")
         ' The column is converted to Date and then implicitly to String, so CreatedOn holds the
         ' date as text in the current culture's format.
         m_CreatedOn = CDate(olDs.Tables(0).Rows(0)("createdOn"))
         m_CreatedBy = olDs.Tables(0).Rows(0)("createdBy")
      End If
   End Sub

   ''' <summary>
   ''' With ID 0 nothing runs and the function returns False. The audit text names the held
   ''' description as the old value; the held field itself is not changed here.
   ''' </summary>
   Public Function UpdateDescription(ByVal NewDesc As String) As Boolean
      If (Not m_ID = Nothing) Then
         If (DBTools.ExecNonQuery("UPDATE subfolders SET subfolderdesc = '" & EscapeSql(NewDesc) & "' WHERE subfolderid = " & m_ID)) Then
            myLogging.AuditEvent(myLogging.AuditValues.Folder_amended, m_Description & " changed to " & NewDesc)
            Return True
         Else
            Return False
         End If
      End If
   End Function

   ''' <summary>
   ''' Deletes in dependency order: folder mappings, then rights on the subfolder's documents (whose
   ''' subquery needs the objects rows still present), then the documents, then the subfolder. Each
   ''' step runs only if the previous one succeeded; a failure stops the chain and returns False,
   ''' with earlier deletions already done.
   ''' </summary>
   Public Function Delete() As Boolean
      Dim strDeleteFolderMap As String = "DELETE FROM foldermapping WHERE subFolderID = " & m_ID & ";"
      Dim strDeleteDocUsers As String = "DELETE FROM docrights WHERE objid IN (SELECT objid FROM objects WHERE subfolderid = " & m_ID & ");"
      Dim strDeleteObjects As String = "DELETE FROM objects WHERE subfolderid = " & m_ID
      Dim strDeleteSubFolder As String = "DELETE FROM subfolders WHERE subfolderid = " & m_ID

      Delete = False

      ' delete all documents
      If (DBTools.ExecNonQuery(strDeleteFolderMap)) Then
         If (DBTools.ExecNonQuery(strDeleteDocUsers)) Then
            If (DBTools.ExecNonQuery(strDeleteObjects)) Then
               If (DBTools.ExecNonQuery(strDeleteSubFolder)) Then
                  myLogging.AuditEvent(myLogging.AuditValues.Sub_Folder_deleted, m_Description & " folder deleted")
                  Return True
               End If
            End If
         End If
      End If
   End Function

   Public Function UpdateLocation(ByVal NewFolderID As Long) As Boolean
      ' A NewFolderID of 0 runs nothing and returns False.
      If (Not NewFolderID = Nothing) Then
         If (DBTools.ExecNonQuery("UPDATE subfolders SET folderid = " & NewFolderID & " WHERE subfolderid = " & m_ID)) Then
            ' Both folder names are looked up before m_FolderID changes, so the message names the
            ' old folder first.
            myLogging.AuditEvent(myLogging.AuditValues.Folder_moved, m_Description & " moved from " & CStr(DBTools.ExecScalar("SELECT foldername FROM folders WHERE folderid =" & m_FolderID)) & " to " & CStr(DBTools.ExecScalar("SELECT foldername FROM folders WHERE folderid =" & NewFolderID)))
            m_FolderID = NewFolderID
            Return True
         Else
            Return False
         End If
      End If
   End Function

   ''' <summary>
   ''' Doubles backslashes and single quotes before the text is placed inside quoted SQL values.
   ''' </summary>
   Private Shared Function EscapeSql(ByVal value As String) As String
      Return Replace(Replace(value, "\", "\\"), "'", "''")
   End Function

End Class
