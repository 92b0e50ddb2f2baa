''' <summary>
''' Wraps one row of the cabinet table. The first constructor loads the row by id, the second only
''' stores an id and description without touching the database, and the third inserts a new row and
''' reads back its id. UpdateDescription and Delete write through DBTools using the stored id and
''' record audit events on success. An ID of 0 marks an instance that was not found or could not be
''' created, and ToString returns the description.
''' </summary>
Public Class cabInfo
    Private nId As Long = 0
    Private cabDesc As String = Nothing
    Private create As String = Nothing
    Private auth As String = Nothing

    Public Sub New(ByVal CabinetID As Long)
        FillInfo(CabinetID)
    End Sub

    Public Sub New(ByVal CabinetID As Long, ByVal CabinetDescription As String)
        nId = CabinetID
        cabDesc = CabinetDescription
    End Sub

    Public Sub New(ByVal Desc As String, ByVal CreatedOn As String, ByVal CreatedBy As String)
        Dim cmdNewCabinet As MySql.Data.MySqlClient.MySqlCommand
        Dim CabinetDB As New MySql.Data.MySqlClient.MySqlConnection
        cmdNewCabinet = Nothing

        ' The connection opens before the Try, so a failure to connect is thrown to the caller
        ' rather than leaving an ID of 0.
        With CabinetDB
            .ConnectionString = CStr(DBTools.connectionstring)
            .Open()
        End With
        Try
            cmdNewCabinet = New MySql.Data.MySqlClient.MySqlCommand
            With cmdNewCabinet
                .Connection = CabinetDB
                .CommandType = CommandType.Text
                .CommandText = "insert into cabinet (name,created,createdby) values (@name,@created,@createdby)"
                .Parameters.AddWithValue("@name", Desc)
                .Parameters.AddWithValue("@created", CreatedOn)
                .Parameters.AddWithValue("@createdby", CreatedBy)
                .ExecuteNonQuery()
                ' LAST_INSERT_ID is tracked per connection, so it must run on the same open
                ' connection as the insert to return the new row's id.
                .CommandText = "Select LAST_INSERT_ID()"
                nId = CLng(.ExecuteScalar())
            End With
            cabDesc = Desc
            create = CreatedOn
            auth = CreatedBy
            myLogging.AuditEvent(myLogging.AuditValues.Cabinet_created, Desc & " created...")
        Catch e As Exception
            ' Any failure leaves an ID of 0 and empty fields, writes no audit event and does not
            ' pass the error on.
            nId = 0
            cabDesc = Nothing
            create = Nothing
            auth = Nothing
        Finally
            CabinetDB.Close()
        End Try
    End Sub

    Public ReadOnly Property ID() As Long
        Get
            Return nId
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return cabDesc
        End Get
    End Property

    Public ReadOnly Property CreatedOn() As String
        Get
            Return create
        End Get
    End Property

    Public ReadOnly Property CreatedBy() As String
        Get
            Return auth
        End Get
    End Property
    Public Overrides Function ToString() As String
        Return cabDesc

    End Function

    Private Sub FillInfo(ByVal CabinetID As Long)
        Dim dsCabinet As DataSet = DBTools.ExecQuery("select * from cabinet where id=" & CabinetID)
        ' An unknown id leaves every field at its default, so ID stays 0.
        If dsCabinet.Tables(0).Rows.Count = 0 Then Return
        nId = CLng(dsCabinet.Tables(0).Rows(0)("id"))
        cabDesc = CStr(dsCabinet.Tables(0).Rows(0)("name"))
        ' The created value goes through CDate and back to text, so its format follows the current
        ' culture's date settings.
        create = CStr(CDate(dsCabinet.Tables(0).Rows(0)("created")))
        auth = CStr(dsCabinet.Tables(0).Rows(0)("createdby"))
    End Sub

    Public Function UpdateDescription(ByVal NewDesc As String) As Boolean
        ' Returns Nothing, which is False, when no row is bound. On success cabDesc is left as it
        ' was, so Description still returns the old name.
        If nId = 0 Then Return Nothing
        If DBTools.ExecNonQuery("update cabinet set name='" & EscapeSql(NewDesc) & "' where id=" & nId) Then
            myLogging.AuditEvent(myLogging.AuditValues.Cabinet_amended, cabDesc & " changed to " & NewDesc)
            Return True
        Else
            Return False
        End If
    End Function

    Public Function Delete() As Boolean
        ' Rows are removed child first: Document_Text and Document_Files are matched through doc,
        ' so they must go before doc, and folders go before the cabinet. Each step runs only if
        ' the previous one returned True, so a failure stops the chain with earlier deletions
        ' already made and returns False.
        Dim cmdText As String = "delete from Document_Text where doc_ID in (select id as docid from doc where rid in (select folder.id as folderid from folder where carid=" & Me.nId & "))"
        Dim deleteDocument As String = "delete from doc where rid in (select folder.id as folderid from folder where carid=" & Me.nId & ")"
        Dim deleteFiles As String = "delete from Document_Files where DOCID In (select id from doc where rid in (select folder.id as folderid from folder where carid=" & Me.nId & "))"
        Dim deleteSearches As String = "delete from searches where folderid in (select folder.id as folderid from folder where carid=" & Me.nId & ")"
        Dim deleteFolders As String = "delete from folder where carid=" & Me.nId
        Dim deleteCabinet As String = "delete from cabinet where id=" & Me.nId
        Dim ReturnVal As Boolean = False


        If DBTools.ExecNonQuery(cmdText) Then
            If DBTools.ExecNonQuery(deleteFiles) Then
                If DBTools.ExecNonQuery(deleteDocument) Then
                    If DBTools.ExecNonQuery(deleteSearches) Then
                        If DBTools.ExecNonQuery(deleteFolders) Then
                            If DBTools.ExecNonQuery(deleteCabinet) Then
                                myLogging.AuditEvent(myLogging.AuditValues.Cabinet_deleted, cabDesc & " is deleted...")
                                ReturnVal = True

                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return ReturnVal
    End Function

    Private Shared Function EscapeSql(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

End Class
