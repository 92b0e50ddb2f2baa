Imports SystemUtilities

Public Class AdvSearchTests
    ''' <summary>
    ''' Builds an advSearch with only the text, first date, date operator and second date set,
    ''' leaving the other three arguments Nothing, and returns the SQL fragment from BuildTerm.
    ''' </summary>
    Private Shared Function Term(ByVal text As String, ByVal d1 As Date, ByVal op As String, ByVal d2 As Date) As String
        Return New advSearch(text, Nothing, Nothing, Nothing, d1, op, d2).BuildTerm
    End Function

    <Fact>
    Public Sub EachDateOperatorBuildsItsCondition()
        Dim d1 As New Date(2024, 3, 5), d2 As New Date(2024, 4, 1)
        ' Each operator starts the term with its own date condition, writing the dates as
        ' yyyy-MM-dd, and joins it to the text condition with AND.
        Assert.StartsWith("(docdate BETWEEN '2024-03-05' AND '2024-04-01') AND ", Term("x", d1, "Between", d2))
        Assert.StartsWith("(docdate='2024-03-05') AND ", Term("x", d1, "On", Nothing))
        Assert.StartsWith("doc.docdate<=date('2024-03-05') AND ", Term("x", d1, "On or Before", Nothing))
        Assert.StartsWith("doc.docdate>=date('2024-03-05') AND ", Term("x", d1, "On or After", Nothing))
        ' With no first date the operator is ignored, and the term starts with the text subquery
        ' on Document_Text.
        Assert.StartsWith("((select count(did) from Document_Text", Term("x", Nothing, "On", Nothing))
    End Sub

    <Fact>
    Public Sub SearchTextIsEscaped()
        ' The apostrophe is doubled and the backslash is doubled inside the LIKE pattern, and %
        ' signs wrap the text on both sides.
        Assert.Contains("keywords like '%O''Brien\\x%'", Term("O'Brien\x", Nothing, "", Nothing))
    End Sub
End Class
