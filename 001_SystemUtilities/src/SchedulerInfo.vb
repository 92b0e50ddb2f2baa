' Wraps one row of the schedules table: one constructor loads an existing row by ID, the other
' inserts a new row and reads back its generated key, and the read-only properties expose the held
' values.
Option Explicit On

Imports MySql.Data.MySqlClient

Public Class SchedulerInfo

   Private m_ID As Long
   Private m_DueDate As Date
   Private m_Description As String
   Private m_DocID As Long

   ''' <summary>
   ''' Fields are filled only when the query returns a row; with no match they keep their defaults,
   ''' so ID stays 0.
   ''' </summary>
   Public Sub New(ByVal SchedulerID As Long)
      Dim sSQLCommand As String
      Dim olDS As DataSet

      sSQLCommand = "SELECT * FROM schedules WHERE schedId = " & SchedulerID

      olDS = DBTools.ExecQuery(sSQLCommand)

      If (olDS.Tables(0).Rows.Count <> 0) Then
         m_ID = olDS.Tables(0).Rows(0)("schedId")
         m_Description = olDS.Tables(0).Rows(0)("schedDescription")
         m_DueDate = olDS.Tables(0).Rows(0)("dueDate")
         m_DocID = olDS.Tables(0).Rows(0)("objId")
      End If
   End Sub

   Public Sub New(ByVal DueDate As Date, ByVal SchedDesc As String, ByVal DocID As Long)
      Dim olConn As New MySqlConnection
      Dim olCmd As MySqlCommand = Nothing
      Dim sSQLCommand As String = "INSERT INTO schedules (dueDate, objId, schedDescription) VALUES ('{0}','{1}','{2}')"

      ' The placeholders are swapped by plain text replacement; the date is written as
      ' year-month-day and the description goes through EscapeSql.
      sSQLCommand = Replace(sSQLCommand, "{0}", DueDate.ToString("yyyy-MM-dd"))
      sSQLCommand = Replace(sSQLCommand, "{1}", DocID)
      sSQLCommand = Replace(sSQLCommand, "{2}", EscapeSql(SchedDesc))

      With olConn
         .ConnectionString = DBTools.connectionstring
         .Open()
      End With

      ' The connection is opened before Try, so a failure to open is not caught here.
      ' LAST_INSERT_ID is per connection, so it is read on the same connection as the insert.
      Try
         olCmd = New MySqlCommand
         With olCmd
            .Connection = olConn
            .CommandType = CommandType.Text
            .CommandText = sSQLCommand
            .ExecuteNonQuery()
            .CommandText = "SELECT LAST_INSERT_ID();"
            m_ID = .ExecuteScalar
         End With
         m_Description = SchedDesc
         ' Round-tripping through the yyyy-MM-dd text drops the time of day, so the held value
         ' matches the date as written.
         m_DueDate = CType(DueDate.ToString("yyyy-MM-dd"), Date)
         m_DocID = DocID
      Catch ex As Exception
         m_Description = Nothing
         m_DueDate = Nothing
         m_DocID = Nothing
      End Try
   End Sub

   Public ReadOnly Property ID() As Long
      Get
         Return m_ID
      End Get
   End Property

   Public ReadOnly Property DueDate() As Date
      Get
         Return m_DueDate
      End Get
   End Property

   Public ReadOnly Property Description() As String
      Get
         Return m_Description
      End Get
   End Property

   Public ReadOnly Property DocID As Long
      Get
         Return m_DocID
      End Get
   End Property

   ''' <summary>
   ''' Doubles backslashes and single quotes, e.g. it's becomes it''s.
   ''' </summary>
   Private Shared Function EscapeSql(ByVal value As String) As String
      Return Replace(Replace(value, "\", "\\"), "'", "''")
   End Function

End Class
