''' <summary>
''' Holds one set of search criteria given to the constructor and turns them into an SQL condition
''' through BuildTerm, which calls GenerateTerm each time it is read. The condition joins an
''' optional date filter on docdate, followed by AND, to a subquery that needs at least one
''' Document_Text row whose keywords or ocrtext contain the search text. The read-only properties
''' only hand back the constructor values.
''' </summary>
Public Class advSearch
    Private SearchString As String
    Private CabinetId As cabInfo
    Private FolderRef As folderInfo
    Private subFolderRef As SubfolderInfo
    Private FDate As Date
    Private DtParam As String
    Private TDate As Date

    Public Sub New(ByVal StringValue As String, ByVal CabID As cabInfo, ByVal FolderID As folderInfo, ByVal subFolderID As SubfolderInfo, ByVal Date1 As Date, ByVal DateOperator As String, ByVal Date2 As Date)
        SearchString = StringValue
        CabinetId = CabID
        FolderRef = FolderID
        Me.subFolderRef = subFolderID
        Me.FDate = Date1
        DtParam = DateOperator
        TDate = Date2
    End Sub

    Public ReadOnly Property BuildTerm() As String
        Get
            Return GenerateTerm()
        End Get
    End Property

    Public ReadOnly Property GetSearchString() As String
        Get
            Return SearchString
        End Get
    End Property

    Public ReadOnly Property Cabinet() As cabInfo
        Get
            Return CabinetId
        End Get
    End Property

    Public ReadOnly Property Folder() As folderInfo
        Get
            Return FolderRef
        End Get
    End Property

    Public ReadOnly Property subFolder() As SubfolderInfo
        Get
            Return Me.subFolderRef
        End Get
    End Property

    Public ReadOnly Property FromDate() As Date
        Get
            Return FDate
        End Get
    End Property

    Public ReadOnly Property DateParam() As String
        Get
            Return DtParam
        End Get
    End Property

    Public ReadOnly Property ToDate() As Date
        Get
            Return TDate
        End Get
    End Property

    Private Function GenerateTerm() As String
        Dim strTerm As String = String.Empty
        Dim safeSearch As String = EscapeSql(SearchString)

        ' A Date compared with Nothing tests for the default value, so an unset From date drops
        ' the whole date filter and its AND. When both dates are set, DtParam is ignored and
        ' BETWEEN is used.
        If FDate <> Nothing Then
            If TDate <> Nothing Then
                strTerm = "(docdate BETWEEN '" & FDate.ToString("yyyy-MM-dd") & "' AND '" & TDate.ToString("yyyy-MM-dd") & "')"
            Else
                If DtParam = "On" Then
                    strTerm = "(docdate='" & FDate.ToString("yyyy-MM-dd") & "')"
                Else
                    ' Any DtParam other than "On" or "On or Before" yields >=.
                    strTerm = "doc.docdate" & IIf(DtParam = "On or Before", "<=", ">=") & "date('" & FDate.ToString("yyyy-MM-dd") & "')"
                End If

            End If
            strTerm += " AND "
        End If

        strTerm += "((select count(did) from Document_Text where (keywords like '%" & safeSearch & "%' or ocrtext like '%" & safeSearch & "%') and did= id)>0)"

        Return strTerm
    End Function

    ''' <summary>
    ''' Doubles backslashes and single quotes so the text stays inside its quoted literal; for
    ''' example a\b'c becomes a\\b''c. Nothing is returned unchanged.
    ''' </summary>
    Private Shared Function EscapeSql(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

End Class
