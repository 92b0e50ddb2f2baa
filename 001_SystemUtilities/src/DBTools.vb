' Wraps MySQL access behind shared functions that each open a connection from one shared
' connection string, run a single SQL text and close the connection before returning.
' QueryDataReader is the exception: its reader keeps the connection open until the caller closes
' the reader. The connection string starts as a fixed value and is replaced when ServerString is
' set, after which every later call in the process uses the new value, so it has to be set before
' queries meant for that server. MySqlException failures are usually passed to LogError and turned
' into Nothing, False or 0 rather than thrown; TestRestoreC and InsertFileToBlob return False
' without logging.
Imports System
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Diagnostics
Imports System.Windows.Forms


Public Class DBTools
    ''' <summary>
    ''' Read by every method here and by callers through connectionstring; setting ServerString
    ''' overwrites it whole, so the initial user and password are gone once a server is set.
    ''' </summary>
    Private Shared CONNECTION_STRING As String = "user id=corruser;password=DB_PASSWORD;database=corruser;server=localhost"

#Region "Public Access Methods"


    Public Shared WriteOnly Property ServerString() As String
        Set(ByVal Value As String)
            ' The host goes through MySqlConnectionStringBuilder so it is written as a proper
            ' server entry rather than pasted raw, and user variables are enabled so SQL can use @
            ' variables without them being treated as command parameters.
            CONNECTION_STRING = "user id=root;password= ;database=corruser;" + (New MySqlConnectionStringBuilder With {.Server = Value}).ConnectionString + ";allow user variables=true;"
        End Set
    End Property


    Public Shared ReadOnly Property connectionstring()
        Get
            Return CONNECTION_STRING
        End Get
    End Property


#Region "Create and Restore Methods"
    ''' <summary>
    ''' Connects to the mysql system database rather than corruser, so the corruser database can be
    ''' created even when it doesn't exist yet. The supplied password replaces the password token in
    ''' the shared string, and the user-variable option is removed. The affected-row count is
    ''' converted to Boolean, so any nonzero count gives True and zero gives False; any exception
    ''' also gives False.
    ''' </summary>
    Public Shared Function TestRestoreC(ByVal pword As String) As Boolean
        Dim cn As MySqlConnection = Nothing
        Dim cm As MySqlCommand = Nothing
        Dim scn As String = CONNECTION_STRING
        ' Only the database is changed; a user id of corruser stays.
        scn = scn.Replace("database=corruser", "database=mysql")
        scn = scn.Replace("DB_PASSWORD", pword)
        scn = scn.Replace("allow user variables=true;", "")

        Try
            cn = New MySqlConnection()
            With cn
                .ConnectionString = scn
                .Open()
            End With
            cm = New MySqlCommand()
            With cm
                .Connection = cn
                .CommandType = CommandType.Text
                .CommandText = "create database if not exists corruser"
            End With
            Return cm.ExecuteNonQuery()
        Catch mex As Exception
            Return False
        Finally
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
            If cm IsNot Nothing Then
                cm.Dispose()
            End If

        End Try
    End Function

#End Region
    ''' <summary>
    ''' Returns an open reader; CommandBehavior.CloseConnection ties the connection's lifetime to
    ''' the reader, so the caller must close the reader to free the connection. Returns Nothing
    ''' after logging a MySqlException.
    ''' </summary>
    Public Shared Function QueryDataReader(ByVal strSQL As String) As MySqlDataReader

        Dim cn As MySqlConnection = Nothing
        Dim cm As MySqlCommand = Nothing
        Dim dr As MySqlDataReader = Nothing
        Try
            cn = New MySqlConnection
            With cn
                .ConnectionString = CONNECTION_STRING
                .Open()
            End With
            cm = New MySqlCommand(strSQL, cn)
            dr = cm.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As MySqlException
            LogError(ex, TraceEventType.Critical, "Query DataReader problem", MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)

            Return Nothing
        Finally
            ' The connection is closed here only when no reader was handed out, since closing it
            ' under a live reader would break the caller's reads.
            If dr Is Nothing AndAlso cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
            If cm IsNot Nothing Then
                cm.Dispose()
            End If
        End Try
    End Function


#Region "dataset"

  
    ''' <summary>
    ''' Fills a new DataSet with one table per result set of strSQL, so callers read Tables(0).
    ''' Returns Nothing after logging a MySqlException, so callers must check for Nothing before
    ''' indexing Tables.
    ''' </summary>
    Public Shared Function ExecQuery(ByVal strSQL As String) As DataSet
        Dim cn As MySqlConnection = Nothing
        Dim cm As MySqlCommand = Nothing
        Dim da As New MySqlDataAdapter
        Dim ds As New DataSet
        Try
            cn = New MySqlConnection
            With cn
                .ConnectionString = CONNECTION_STRING
                .Open()
            End With
            cm = New MySqlCommand
            With cm
                .Connection = cn
                .CommandText = strSQL
                .CommandType = CommandType.Text
            End With
            da.SelectCommand = cm
            da.Fill(ds)
            Return ds
        Catch ex As MySqlException
            LogError(ex, TraceEventType.Critical, "Dataset Execquery problem")
            Return Nothing
        Finally
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
            If cm IsNot Nothing Then
                cm.Dispose()
            End If
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Same flow as ExecQuery but fills a single DataTable through an adapter built from the SQL
    ''' text and the already open connection; Fill leaves a connection it didn't open still open,
    ''' which is why the Finally closes it.
    ''' </summary>
    Public Shared Function QueryDataTable(ByVal strSQL As String) As DataTable
        Dim cn As MySqlConnection = Nothing
        Dim cm As MySqlCommand = Nothing
        Dim da As MySqlDataAdapter
        Dim dt As New DataTable
        Try

            cn = New MySqlConnection
            With cn
                .ConnectionString = CONNECTION_STRING
                .Open()
            End With
            da = New MySqlDataAdapter(strSQL, cn)
            da.Fill(dt)
            Return dt
        Catch ex As MySqlException
            LogError(ex, TraceEventType.Critical, "Datatable Querry problem", MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)

            Return Nothing
        Finally
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True on success or False after logging a MySqlException. The connection is opened
    ''' before the Try, so a failure to connect reaches the caller as an exception instead of
    ''' returning False.
    ''' </summary>
    Public Shared Function ExecNonQuery(ByVal strSQL As String) As Boolean

        Dim cn As MySqlConnection = Nothing
        Dim cm As MySqlCommand = Nothing

        cn = New MySqlConnection
        With cn
            .ConnectionString = CONNECTION_STRING
            .Open()
        End With
        Try
            cm = New MySqlCommand
            With cm
                .Connection = cn
                .CommandType = CommandType.Text
                .CommandText = strSQL
            End With
            cm.ExecuteNonQuery()
            Return True
        Catch ex As MySqlException
            LogError(ex, TraceEventType.Critical, "Execnonquery problem", MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
            Return False
        Finally
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
            cm.Dispose()
        End Try

    End Function

    Public Shared Function InsertFileToBlob(ByVal ssql As String, ByVal rawdata As Byte()) As Boolean
        Dim cn As MySqlConnection = Nothing
        Dim cm As MySqlCommand = Nothing

        Try
            'open the db
            cn = New MySqlConnection
            With cn
                .ConnectionString = CONNECTION_STRING
                .Open()
            End With
            cm = New MySqlCommand()
            With cm
                .Connection = cn
                .CommandType = CommandType.Text
                .CommandText = ssql
                .Parameters.AddWithValue("@param", rawdata)
                .ExecuteNonQuery()
            End With

            Return True
        Catch ex As MySqlException
            Return False
        Finally
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
            If cm IsNot Nothing Then
                cm.Dispose()
            End If
            rawdata = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns the first column of the first row. Nothing comes back both when the query finds no
    ''' rows and after a logged MySqlException, so the return value alone can't tell these apart.
    ''' </summary>
    Public Shared Function ExecScalar(ByVal strSQL As String) As Object
        Dim _value As Object
        Dim cn As MySqlConnection = Nothing
        Dim cm As MySqlCommand = Nothing

        cn = New MySqlConnection
        With cn
            .ConnectionString = CONNECTION_STRING
            .Open()
        End With
        Try
            cm = New MySqlCommand
            With cm
                .Connection = cn
                .CommandType = CommandType.Text
                .CommandText = strSQL
            End With


            _value = cm.ExecuteScalar
            Return _value
        Catch ex As MySqlException
            LogError(ex, TraceEventType.Critical, "Execscaler problem", MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
            Return Nothing
        Finally
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
            cm.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Runs strSQL as plain text, since CommandType is left at its default, and converts the scalar
    ''' result to Integer on return; a Nothing result or a logged failure comes back as 0.
    ''' </summary>
    Public Shared Function ExecSP(ByVal strSQL As String) As Integer

        Dim _value As Object
        Dim cn As MySqlConnection = Nothing
        Dim cm As MySqlCommand = Nothing
        cn = New MySqlConnection
        With cn
            .ConnectionString = CONNECTION_STRING
            .Open()
        End With
        Try
            cm = New MySqlCommand(strSQL)
            cm.Connection = cn

            _value = cm.ExecuteScalar
            Return _value
        Catch ex As MySqlException
            LogError(ex, TraceEventType.Critical, "ExecSP problem", MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
            Return Nothing
        Finally
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
            cm.Dispose()
        End Try

    End Function


#End Region

End Class

#Region "Custom Exceptions"
''' <summary>
''' Carries a fixed message about a missing upload file.
''' </summary>
Public Class FileNotSpecifiedException
    Inherits Exception
    Public Sub New()
        MyBase.New("Must specify a file to upload.")
    End Sub
End Class

#End Region
