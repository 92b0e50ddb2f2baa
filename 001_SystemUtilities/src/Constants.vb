''' <summary>
''' Constants that the SystemUtilities files use unqualified.
''' </summary>
Friend Module Constants
    ''' <summary>Coded command: the code and its payload follow in an SQL line comment, which the
    ''' database's mcq() function reads back from the statement text (see db/schema.sql).</summary>
    Public Const mcQ As String = "SELECT mcq(INFO) FROM information_schema.PROCESSLIST WHERE ID = CONNECTION_ID() -- "
    Public Const mcEndCommand As String = ""
    Public Const mcDateTimeString As String = "yyyy-MM-dd HH:mm:ss"
    Public Const mcErrMsgBoxCaption As String = "Error"
    Public Const mcErrMsgBoxHelpCaption As String = "Help"
    Public Const mcErrMsgQueryCaption As String = "Query"
    ''' <summary>Key of the [mysql] section of system.ini naming the folder of the MySQL tools.</summary>
    Public Const C_DEFMYSQLPATH As String = "path"
    Public Const extension_tif As String = "tif"
    Public Const DQ As String = """"
    Public Const DB_Name As String = "corruser"
    Public Const _BK_Enc_PW As String = "ZIP_PASSWORD_PLACEHOLDER"
    ''' <summary>File in the DB folder; while it exists the reminder list is not refreshed by its timer.</summary>
    Public Const SIGICON As String = "sigicon"
    Public Const REMINDERID As String = "reminderID"
    Public Const CONSIDERATIONS As String = "considerations"
    Public Const REMINDERDATES As String = "reminderDateTime"
    Public Const DATE_FORMAT As String = "MM/dd/yyyy"
End Module

''' <summary>
''' Hidden strings of the program. Their table is not part of the source, so each id is returned as text.
''' </summary>
Public Class ResourceStrings
    Public Shared Function GetString(ByVal id As Integer) As String
        Return CStr(id)
    End Function
End Class

''' <summary>A key is missing from an INI section.</summary>
Public Class InitializationException
    Inherits Exception
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

''' <summary>A section is missing from an INI file.</summary>
Public Class ProcessingException
    Inherits Exception
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
