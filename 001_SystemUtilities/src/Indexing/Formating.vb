Imports System.Text.RegularExpressions
Imports System.Text
Namespace Indexing
Public Class Formating

    ''' <summary>
    ''' Cleaning runs in order: runs of the TildeRun text are removed, triple letters are shortened,
    ''' stray single letters are dropped, and runs matching the RepeatedSpaces pattern are collapsed
    ''' to one space.
    ''' </summary>
    Public Shared Function reFormatString(ByVal stext As String) As String
        '------------------------------------------------------
        ' PURPOSE: Clean Noise
        '------------------------------------------------------
        Dim sTarget As String
        Dim asciiCode As Integer
        Dim sc1 As String
        Try
            ' VB string equality treats Nothing as equal to String.Empty, so a Nothing input also
            ' returns here unchanged.
            If stext = String.Empty Then
                'Must be first to return empty string not a period.
                Return stext
            End If
            'Remove Character repetitions "~~~~~"
            sTarget = replaceString(My.Resources.TildeRun, String.Empty, stext)
            'ASCII Charaters of Interest
            For asciiCode = 65 To 125
                ' The test admits 65–90 (A–Z) and 95–122, which covers "_" and "`" as well as a–z.
                ' 123–125 fail the test, so the loop's upper range adds nothing.
                If (asciiCode > 64 And asciiCode < 91) Or (asciiCode > 94 And asciiCode < 123) Then
                    'handles repetitons "ZZZ" 'Skipping "ww" repetitons since they are often uses as double you.
                    If asciiCode <> 119 And asciiCode <> 87 Then      'W
                        ' One non-overlapping pass per letter: "ZZZZ" becomes "Z"+"Z" = "ZZ", and
                        ' six Z's also end as "ZZ".
                        sTarget = replaceString(Chr(asciiCode) & Chr(asciiCode) & Chr(asciiCode), Chr(asciiCode), sTarget)
                    End If
                End If
            Next
            For asciiCode = 65 To 122
                'handles matches
                If (asciiCode > 64 And asciiCode < 91) Or (asciiCode > 94 And asciiCode < 123) Then
                    ' Skips a, i, A and I, which can stand alone as words.
                    If asciiCode <> 97 And asciiCode <> 105 And asciiCode <> 65 And asciiCode <> 73 Then
                        '\sAa \saA \Aa \aA     "Aa"
                        sc1 = " " & Chr(asciiCode) & " "
                        ' Removes the spaces around the letter too, joining its neighbours: "ab c
                        ' de" becomes "abde".
                        sTarget = replaceString(sc1, String.Empty, sTarget)
                        sc1 = "A" & Chr(asciiCode) & "A"
                        sTarget = replaceString(sc1, "A", sTarget)
                        sc1 = "A" & Chr(asciiCode) & " "
                        sTarget = replaceString(sc1, "A", sTarget)
                        sc1 = " " & Chr(asciiCode) & "."
                        ' A letter between a space and a period, such as " q.", is replaced by "A"
                        ' and the period goes with it.
                        sTarget = replaceString(sc1, "A", sTarget)
                    End If
                End If
            Next
            'Correct single space between characters.
            Return Regex.Replace(sTarget, My.Resources.RepeatedSpaces, " ")

        Catch ex As Exception
            ' Any exception returns the input unchanged, discarding the partial cleanup.
            Return stext
        End Try
    End Function
    ''' <summary>
    ''' Returns txt unchanged when Replace throws, for example when replc is empty.
    ''' </summary>
    Private Shared Function replaceString(ByVal replc As String, ByVal wth As String, ByVal txt As String) As String
        Try
            Return txt.Replace(replc, wth)
        Catch ex As Exception
            Return txt
        End Try
    End Function
End Class
End Namespace
