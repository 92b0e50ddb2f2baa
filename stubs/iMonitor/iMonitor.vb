' Stand-in for the iMonitor licensing library, which is not to be had. It always refuses:
' no key, file, date or setting makes HeartBeat accept, so the licence check stays in force.
Imports System.Data

Namespace iMonitor
    ''' <summary>Where the licence data and the key are looked for.</summary>
    Public Class HeartBeatInfo
        Public Property HBInfo As System.IO.FileInfo
        Public Property KeyHole As System.IO.FileInfo
        Public Property Root As Microsoft.Win32.RegistryHive
        Public Property path As String
        Public Property name As String
    End Class

    ''' <summary>The licence check; this stand-in refuses every licence.</summary>
    Public Class HeartBeat
        Public Property OneOneThousand As Integer
        Public Property TwoOneThousand As HeartBeatInfo

        Public Function InitStatus() As Boolean
            Return False
        End Function

        Public Function isAlive() As Boolean
            Return False
        End Function

        Public Function CanRun() As Boolean
            Return False
        End Function

        Public ReadOnly Property Job As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property RetireIn As Integer
            Get
                Return -1
            End Get
        End Property
    End Class

    ''' <summary>Typed DataSet of the registration details in a licence XML.</summary>
    Public Class RegDetails
        Inherits DataSet

        Public Sub New()
            DataSetName = "RegDetails"
            Tables.Add(New RegDetailsDataTable)
        End Sub

        Public Class RegDetailsDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("RegDetails")
                For Each col As String In New String() {"name", "email", "trans_id", "vInfo"}
                    Columns.Add(col, GetType(String))
                Next
            End Sub

            Protected Overrides Function GetRowType() As Type
                Return GetType(RegDetailsRow)
            End Function

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New RegDetailsRow(builder)
            End Function
        End Class

        Public Class RegDetailsRow
            Inherits DataRow

            Friend Sub New(ByVal rb As DataRowBuilder)
                MyBase.New(rb)
            End Sub

            Public ReadOnly Property name As String
                Get
                    Return CStr(Me("name"))
                End Get
            End Property

            Public ReadOnly Property email As String
                Get
                    Return CStr(Me("email"))
                End Get
            End Property

            Public ReadOnly Property trans_id As String
                Get
                    Return CStr(Me("trans_id"))
                End Get
            End Property

            Public ReadOnly Property vInfo As String
                Get
                    Return CStr(Me("vInfo"))
                End Get
            End Property
        End Class
    End Class
End Namespace
