' Represents one stored document row and its file content, loading fields from the document table
' by DocID and reading or writing the file bytes through filecontent. A new record is made by
' reading a local file and passing its bytes, name and size, along with the description, folder
' and type, to the Populate_doc stored procedure; the id it returns then goes through the same
' LoadDocinfo path the ID constructor uses. Full text and file content are fetched on every
' property read rather than cached, and filepath writes the bytes to a temporary file on each
' read. Lock and UnLock manage FileLock rows keyed by DocID and user, and additions, moves and
' deletions are recorded with AuditEvent.
Imports MySql.Data.MySqlClient
Imports System.IO
Public Class docInfo

#Region "Private members"
    ''' <summary>
    ''' Nothing for a Long is 0, so a DocId of 0 marks a record that never loaded, which
    ''' GetContentAsPath checks for.
    ''' </summary>
    Private _DocId As Long = Nothing
    Private _Description As String = Nothing
    Private _FullText As String = Nothing
    Private _DateAdded As Date
    Private _TypeID As Long = Nothing
    Private _Userid As String = String.Empty
    Private _sfid As Long = Nothing
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Loads fields for DocID; if no row matches, every field keeps its default and ID reads 0.
    ''' </summary>
    Public Sub New(ByVal DocID As Long)
        LoadDocinfo(DocID)
    End Sub
    ''' <summary>
    ''' Uploads CurrentDocPath as a new document in folder FolderID. Failures are logged and not
    ''' rethrown, so the caller still gets an object, with ID left at 0 when nothing was loaded.
    ''' </summary>
    Public Sub New(ByVal FolderID As Long, ByVal docDescription As String, ByVal CurrentDocPath As String, ByVal IconIndex As Integer, ByVal FullText As String)
        Dim fs As FileStream
        Dim lngSize As Long
        Dim rawData() As Byte
        Dim filename As String
        Dim fi As FileInfo
        Dim cm As MySqlCommand = Nothing
        Try
            fs = New System.IO.FileStream(CurrentDocPath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            lngSize = fs.Length
            ReDim rawData(lngSize)
            fs.Read(rawData, 0, lngSize)
            ' FileInfo.Name keeps only the file name, so C:\docs\a.pdf is stored as a.pdf.
            fi = New System.IO.FileInfo(fs.Name)
            filename = fi.Name()
            fi = Nothing
            fs.Close()
            Dim cn As New MySql.Data.MySqlClient.MySqlConnection
            With cn
                .ConnectionString = DBTools.connectionstring
                .Open()
            End With
            cm = New MySqlCommand()
            With cm
                .CommandText = "Populate_doc"
                .Connection = cn
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("NewDoc", docDescription)
                .Parameters("NewDoc").Direction = ParameterDirection.Input
                ' The current date is sent as text in yyyy-MM-dd form, with no time part.
                .Parameters.AddWithValue("newdate", Now.ToString("yyyy-MM-dd"))
                .Parameters("newdate").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("newType", IconIndex)
                .Parameters("newType").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("newFullText", FullText)
                .Parameters("newFullText").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("newSFid", FolderID)
                .Parameters("newSFid").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("imgb", rawData)
                .Parameters("imgb").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("lngSize", lngSize)
                .Parameters("lngSize").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("strFileName", filename)
                .Parameters("strFileName").Direction = ParameterDirection.Input
                ' rv is registered as an output parameter, but the id used below is the value
                ' ExecuteScalar returns, which is the first column of the procedure's first result
                ' row.
                .Parameters.AddWithValue("rv", 0)
                .Parameters("rv").Direction = ParameterDirection.Output
                Dim rv As Integer = .ExecuteScalar
                ' A 0 from Nothing or a failed insert skips the load and the audit event.
                If rv <> 0 Then
                    LoadDocinfo(rv)
                    AuditEvent(AuditValues.Document_added, docDescription + " Added to Database")
                End If
               
            End With

        Catch ex As Exception
            LogError(ex, TraceEventType.Critical, "Miscellaneous error.", MessageBoxIcon.Hand, MessageBoxButtons.OK, False, False)
        Finally
            ' Closed through the command because cn is declared inside the Try block; the file
            ' stream was already closed right after reading.
            If cm IsNot Nothing AndAlso cm.Connection IsNot Nothing Then cm.Connection.Close()
        End Try
    End Sub
#End Region


#Region "Properties"
    ReadOnly Property ID() As Long
        Get
            Return _DocId
        End Get
    End Property
    ''' <summary>
    ''' Each read extracts the content to a temporary file and returns its path, or an empty string
    ''' when there is no content.
    ''' </summary>
    ReadOnly Property filepath() As String
        Get
            Return GetContentAsPath()
        End Get
    End Property
    ReadOnly Property Description() As String
        Get
            Return _Description
        End Get
    End Property

    ReadOnly Property DateAdded() As Date
        Get
            Return _DateAdded
        End Get
    End Property

    ReadOnly Property TypeID() As Long
        Get
            Return _TypeID
        End Get
    End Property

    ''' <summary>
    ''' Queried on every read; the value is not kept in _FullText.
    ''' </summary>
    ReadOnly Property Fulltext() As String
        Get
            Return GetFullText()
        End Get
    End Property


    ReadOnly Property SubFolderID() As Long
        Get
            Return _sfid
        End Get
    End Property

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Copies the columns of the first matching document row; when no row is found the fields keep
    ''' their current values.
    ''' </summary>
    Private Sub LoadDocinfo(ByVal DocID As Long)
        ' First, load the Document information.
        Dim _ds As DataSet = DBTools.ExecQuery("SELECT * FROM document WHERE DocID= " +
            Convert.ToString(DocID))
        If _ds.Tables(0).Rows.Count <> 0 Then
            Dim dr As DataRow
            dr = _ds.Tables(0).Rows(0)
            _DocId = dr("DocID")
            _Description = dr("description")
            _DateAdded = dr("dateadded")
            _TypeID = dr("imagetype")

            _sfid = dr("SFID")
        End If

    End Sub

    ''' <summary>
    ''' -2 means "use this instance's DocID": DeleteRecord() removes _DocId's rows, while
    ''' DeleteRecord(15) removes those of 15. Annotation and filecontent rows for the id are deleted
    ''' before the document row, and the audit text always uses this instance's description.
    ''' </summary>
    Public Sub DeleteRecord(Optional ByVal DocID As Long = -2)
        Dim delID As Long = _DocId
        If DocID <> -2 Then
            delID = DocID
        End If
        DBTools.ExecNonQuery("DELETE FROM annotation Where DocID= " + delID.ToString)
        DBTools.ExecNonQuery("DELETE FROM filecontent Where DocID= " + delID.ToString)
        DBTools.ExecNonQuery("DELETE FROM document Where DocID= " + delID.ToString)
        AuditEvent(AuditValues.Document_deleted, _Description + " Deleted from Database")
    End Sub

    ''' <summary>
    ''' ExecScalar logs MySqlException itself and returns Nothing; this Catch handles other
    ''' exceptions, such as a failed conversion of the result to String, by returning an empty
    ''' string.
    ''' </summary>
    Private Function GetFullText() As String
        Try
            Return DBTools.ExecScalar("SELECT fulltext FROM document WHERE DocID=" + _DocId.ToString)
        Catch ex As Exception
            LogError(ex, TraceEventType.Error)
            Return String.Empty
        End Try
    End Function

    Private Function GetContentAsPath() As String

        'Returns the full path of a file extracted from the db file content
        'table for a docID. The returned path isn't really of an existing physical file
        Dim file As FileInfo = Nothing
        Dim outstream As FileStream = Nothing
        Dim rawdata As Byte()
        Dim lngSize As Integer
        Dim workingfoldername As String
        Dim filename As String

        ' Files go to the user's temp folder under their stored name, so documents with the same
        ' file name extract to one path.
        workingfoldername = Path.GetTempPath()

        Try
            ' A DocId of 0 means nothing was loaded, so no query is run.
            If _DocId <> Nothing Then
                Dim _ds As DataSet = _
                DBTools.ExecQuery("SELECT file_data, file_size,file_name FROM filecontent WHERE DocID=" + _DocId.ToString)
                If Not _ds Is Nothing Then
                    If _ds.Tables(0).Rows.Count <> 0 Then
                        With _ds.Tables(0).Rows(0)
                            rawdata = CType(.Item("file_data"), Byte())
                            lngSize = CInt(.Item("file_size"))
                            filename = .Item("file_name")
                            file = New System.IO.FileInfo(Path.Combine(workingfoldername, filename))
                            ' Any existing file is deleted first because OpenWrite doesn't
                            ' truncate, and a longer old file would otherwise keep its trailing
                            ' bytes.
                            If (System.IO.File.Exists(file.FullName)) Then
                                System.IO.File.Delete(file.FullName)
                            End If
                            If outstream Is Nothing Then
                                outstream = file.OpenWrite()
                            End If
                            ' Writes exactly file_size bytes from the blob, so the stored size
                            ' decides the length of the extracted file.
                            outstream.Write(rawdata, 0, lngSize)
                            outstream.Close()
                            Return file.FullName
                        End With
                    Else
                        Return String.Empty
                    End If
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            LogError(ex, TraceEventType.Error)
            Return String.Empty
        Finally
            ' Covers the exception path; on success the stream is already closed, and closing it
            ' again has no effect.
            If outstream IsNot Nothing Then
                outstream.Close()
                outstream = Nothing
                file = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' A Long Nothing is 0, so folder id 0 skips the update and returns Nothing, which reads as
    ''' False. _sfid changes only after the UPDATE succeeds, so the audit text still holds the old
    ''' folder: moving doc 5 from folder 3 to folder 8 logs "Changed From FolderID: 3 To FolderID:
    ''' 8".
    ''' </summary>
    Public Function UpdateLocation(ByVal NewSubFolderID As Long) As Boolean
        If NewSubFolderID <> Nothing Then
            Dim qry As String = "UPDATE Document SET SFID = " + NewSubFolderID.ToString + " WHERE DocID= " + _DocId.ToString
            If DBTools.ExecNonQuery(qry) = True Then
                AuditEvent(AuditValues.Document_moved, "Document Record: " + _DocId.ToString + " Changed From FolderID: " + _sfid.ToString + " To FolderID: " + NewSubFolderID.ToString + _
                             String.Empty)
                _sfid = NewSubFolderID
                Return True
            Else
                Return False
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' UserID is escaped before being put in quotes. If no lock row exists for this document and
    ''' user, ExecScalar gives Nothing and a row is inserted, returning True. A found row is
    ''' compared without regard to case, so "abc" and "ABC" match.
    ''' </summary>
    Public Function Lock(ByVal UserID As String) As Boolean
        Dim safeUserID As String = If(UserID Is Nothing, String.Empty, MySqlHelper.EscapeString(UserID))
        Dim userLocked As Object = DBTools.ExecScalar("SELECT UserID FROM FileLock WHERE DocID= " + _DocId.ToString + " AND UserID ='" + safeUserID + "'")
        If userLocked Is Nothing Then
            DBTools.ExecNonQuery("INSERT INTO Filelock (UserID,DocID) VALUES('" + safeUserID + "', " + _DocId.ToString + ")")
            Return True
        Else
            If userLocked.ToString.ToUpper = UserID.ToUpper Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
    Public Sub UnLock(ByVal UserID As String)
        ' Reads a lock owner for the document whatever the user; only when it equals UserID,
        ' ignoring case, are all lock rows for the document deleted.
        Dim userLocked As String = DBTools.ExecScalar("SELECT UserID FROM FileLock WHERE DocID= " + _DocId.ToString + String.Empty)
        If userLocked IsNot Nothing Then
            If userLocked.ToString.ToUpper = UserID.ToUpper Then
                DBTools.ExecNonQuery("DELETE FROM filelock Where DocID= " + _DocId.ToString + String.Empty)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Replaces this document's stored bytes with the contents of FileName but keeps the file name
    ''' already in filecontent, not the new file's name. FileShare.Read lets others keep the file
    ''' open for reading meanwhile. Errors are logged and not rethrown.
    ''' </summary>
    Public Sub UpdateContent(ByVal FileName As String)

        Dim fs As FileStream
        Dim lngSize As Long
        Dim rawData() As Byte
        Dim strFileName As String
        Dim cm As MySqlCommand = Nothing
        Try
            strFileName = DBTools.ExecScalar("SELECT   file_name FROM filecontent WHERE docID=" + _DocId.ToString)

            fs = New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.Read)
            lngSize = fs.Length
            ReDim rawData(lngSize)
            fs.Read(rawData, 0, lngSize)
            fs.Close()
            Dim cn As New MySql.Data.MySqlClient.MySqlConnection
            With cn
                .ConnectionString = DBTools.connectionstring
                .Open()
            End With
            cm = New MySqlCommand()
            With cm
                .CommandText = "UpdateNoteContent"
                .Connection = cn
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("newDocID", _DocId)
                .Parameters("newDocID").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("imgb", rawData)
                .Parameters("imgb").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("lngSize", lngSize)
                .Parameters("lngSize").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("strFileName", strFileName)
                .Parameters("strFileName").Direction = ParameterDirection.Input
                .ExecuteNonQuery()

            End With
        Catch ex As Exception
            LogError(ex, TraceEventType.Critical, "Miscellaneous error.", MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
        Finally
            If cm IsNot Nothing AndAlso cm.Connection IsNot Nothing Then cm.Connection.Close()
        End Try

    End Sub


#End Region


End Class
