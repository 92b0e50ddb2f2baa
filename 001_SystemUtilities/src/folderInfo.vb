''' <summary>
''' Holds one folder's fields. An instance is either filled from values the caller already has, or
''' created by inserting a new row. The update methods write to the folders table first and change
''' the cached fields only after the write succeeds.
''' </summary>
Public Class folderInfo
    Private f_ID As Long
    Private f_CabID As Long
    Private f_Desc As String
    Private f_CreatedOn As String
    Private f_CreatedBy As String

    ''' <summary>
    ''' Builds an instance from known values without touching the database, so CreatedOn and
    ''' CreatedBy stay Nothing.
    ''' </summary>
    Sub New(ByVal FolderID As Long, ByVal CabID As Long, ByVal FolderDesc As String)
        f_ID = FolderID
        f_CabID = CabID
        f_Desc = FolderDesc
    End Sub
    Sub New(ByVal FolderID As Long)

    End Sub

    ''' <summary>
    ''' Inserts a new folder row and keeps the generated ID. If any exception occurs, ID and
    ''' CabinetID become 0 and Description becomes Nothing. With ID at 0, UpdateDescription then
    ''' returns False without doing anything.
    ''' </summary>
    Sub New(ByVal CABID As Long, ByVal FolderDesc As String, ByVal CreatedOn As String, ByVal CreatedBy As String)
        Dim conn As New MySql.Data.MySqlClient.MySqlConnection
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand = Nothing
        With conn
            .ConnectionString = CStr(DBTools.connectionstring)
            .Open()
        End With
        Try
            cmd = New MySql.Data.MySqlClient.MySqlCommand
            With cmd
                .Connection = conn
                .CommandType = CommandType.Text
                ' The three text values are sent as parameters, and each Nothing is turned into an
                ' empty string. The numeric cabinet ID is joined straight into the SQL text.
                .CommandText = "insert into folders (cabinetid, description, createdon, createdby) values (" & CABID & _
                ",@desc,@createdon,@createdby)"
                .Parameters.AddWithValue("@desc", If(FolderDesc, String.Empty))
                .Parameters.AddWithValue("@createdon", If(CreatedOn, String.Empty))
                .Parameters.AddWithValue("@createdby", If(CreatedBy, String.Empty))
                .ExecuteNonQuery()
                ' In MySQL, Last_Insert_ID is tracked per connection. It must therefore run on
                ' this same open connection, before the Finally block closes it.
                .CommandText = "Select Last_Insert_ID()"
                f_ID = .ExecuteScalar
            End With
            f_CabID = CABID
            f_Desc = FolderDesc
            f_CreatedOn = CreatedOn
            f_CreatedBy = CreatedBy
            myLogging.AuditEvent(myLogging.AuditValues.Folder_created, f_Desc & " Created")
        Catch ex As Exception
            f_ID = Nothing
            f_CabID = Nothing
            f_Desc = Nothing
        Finally
            ' Once the Try block has been entered, the connection is closed whether the insert
            ' succeeded or failed.
            conn.Close()
        End Try
    End Sub

    Public ReadOnly Property ID() As Long
        Get
            Return f_ID
        End Get
    End Property
    Public ReadOnly Property CabinetID() As Long
        Get
            Return f_CabID
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Return f_Desc
        End Get
    End Property
    Public ReadOnly Property CreatedOn() As String
        Get
            Return f_CreatedOn
        End Get
    End Property
    Public ReadOnly Property CreatedBy() As String
        Get
            Return f_CreatedBy
        End Get
    End Property


    ''' <summary>
    ''' Returns the description, so the object shows as the folder's name wherever it is converted
    ''' to text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return f_Desc
    End Function

    ''' <summary>
    ''' Loads the first row whose folder ID matches and leaves the fields unchanged when no row
    ''' matches. The createdon value is parsed as a date and turned back into text in the current
    ''' culture's date format.
    ''' </summary>
    Private Sub fillCabInfo(ByVal intFolderID As Long)
        Dim ds As DataSet = DBTools.ExecQuery("Select * from folders where folderID = " & intFolderID)
        If ds.Tables(0).Rows.Count <> 0 Then
            f_ID = ds.Tables(0).Rows(0).Item("folderid")
            f_CabID = ds.Tables(0).Rows(0).Item("cabinetid")
            f_Desc = ds.Tables(0).Rows(0).Item("description")
            f_CreatedOn = CStr(CDate(ds.Tables(0).Rows(0).Item("createdon")))
            f_CreatedBy = ds.Tables(0).Rows(0).Item("createdby")
        End If
    End Sub

    ''' <summary>
    ''' Escapes a value for use inside a single-quoted MySQL string literal and turns Nothing into
    ''' an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        Return MySql.Data.MySqlClient.MySqlHelper.EscapeString(value)
    End Function

    Public Function UpdateDescription(ByVal NewDesc As String) As Boolean
        Dim blnSuccess As Boolean
        Dim SQL As String
        ' Comparing a Long with Nothing tests for zero. A folder whose insert failed (ID 0) is
        ' therefore skipped, and the function returns its default value, False.
        If f_ID <> Nothing Then
            With Me
                SQL = "Update folders set description = '" & SqlText(NewDesc) & "' where folderid = " & f_ID
                blnSuccess = DBTools.ExecNonQuery(SQL)
                If blnSuccess = True Then
                    ' The old description is logged before the cached value is replaced. For
                    ' example, renaming Invoices to Bills logs "Invoices renamed to Bills".
                    myLogging.AuditEvent(myLogging.AuditValues.Folder_amended, f_Desc & " renamed to " & NewDesc)
                    f_Desc = NewDesc
                End If
                Return blnSuccess
            End With

        End If
    End Function

    Public Function Delete() As Boolean
        Dim str_SELECTMetadataFolder As String = "Select * from metadata_folder where ID = " & f_ID & " for update"
        Dim str_SELECTFolders As String = "Select * from folders where FolderID = " & f_ID & " for update"

        Dim str_DELETEFolderRights As String = "DELETE FROM folder_rights where FolderID = " & f_ID
        Dim str_DELETEQueryCriteria As String = "Delete from query_criteria where FolderID = " & f_ID
        Dim str_DELETERelatedtable As String = "Delete from relatedtables where relatedtableid = " & f_ID

        Dim blnDeleted As Boolean = False
        ' Each statement runs only if the one before it reported success. The audit entry is
        ' written and True is returned only when all five succeed; otherwise the result is False.
        If DBTools.ExecNonQuery(str_SELECTMetadataFolder) Then
            If DBTools.ExecNonQuery(str_SELECTFolders) Then
                If DBTools.ExecNonQuery(str_DELETEFolderRights) Then
                    If DBTools.ExecNonQuery(str_DELETEQueryCriteria) Then
                        If DBTools.ExecNonQuery(str_DELETERelatedtable) Then
                            blnDeleted = True
                            myLogging.AuditEvent(myLogging.AuditValues.Folder_deleted, f_Desc & " and all Children (Documents / Folders)")
                        End If
                    End If
                End If
            End If
        End If
        Return blnDeleted

    End Function
    Public Function UpdateLocation(ByVal NewCabID As Long) As Boolean
        ' A NewCabID of 0 equals Nothing, so no update runs and the function returns its default
        ' value, False.
        If NewCabID <> Nothing Then
            Dim SQL As String

            SQL = "update folders set cabinetID = " & NewCabID & " Where folderID = " & f_ID
            If DBTools.ExecNonQuery(SQL) Then
                ' Both cabinet descriptions are looked up while f_CabID still holds the old
                ' cabinet, so the cached value must be changed only after this log line.
                myLogging.AuditEvent(myLogging.AuditValues.Folder_amended, f_Desc & " moved from " & DBTools.ExecScalar("select description from cabinets where cabinetid = " & f_CabID) & " to " & DBTools.ExecScalar("select description from cabinets where cabinetid = " & NewCabID))
                f_CabID = NewCabID
                Return True
            Else
                Return False
            End If

        End If
    End Function


End Class
