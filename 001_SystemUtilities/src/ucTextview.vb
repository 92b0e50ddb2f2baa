''' <summary>
''' Loads a file into the txtView box as rich or plain text, chosen by its extension, and prints
''' that text page by page. PrintDocument shows PrintDialog1 and, on OK, starts a PrintDocument1
''' job. Its BeginPrint handler resets intLastIndex to zero, and each PrintPage call then continues
''' from that index, so pages follow on from one another. Each public method passes any exception to
''' LogError and returns False.
''' </summary>
Public Class ucTextview

    Public Function Display( _
        ByVal FileName As String) As Boolean

        Dim fInfo As IO.FileInfo = New IO.FileInfo(FileName)

        Try
            ' The extension is upper-cased, so "notes.Xml" matches ".XML" and loads as plain text.
            ' Any other extension loads nothing but still returns True.
            Select Case fInfo.Extension.ToUpper
                Case ".RTF"
                    Me.txtView.LoadFile(FileName, RichTextBoxStreamType.RichText)
                Case ".TXT", ".XML"
                    Me.txtView.LoadFile(FileName, RichTextBoxStreamType.PlainText)
            End Select
            Return True

        Catch ex As Exception
            LogError(ex, _
                     TraceEventType.Error, _
                     "Error occured when displaying Textview", _
                     MessageBoxIcon.Error, _
                     MessageBoxButtons.OK, _
                     True, _
                     False)
            Return False
        End Try

    End Function

    Public Function PrintDocument() As Boolean

        Try
            If Me.PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.PrintDocument1.Print()
            End If

            Return True

        Catch ex As Exception
            LogError(ex, _
                                 TraceEventType.Error, _
                                 "An error occured trying to print", _
                                 MessageBoxIcon.Error, _
                                 MessageBoxButtons.OK, _
                                 True, _
                                 False)
            Return False
        End Try

    End Function

#Region "Printing Handlers"
    ''' <summary>
    ''' Character position where the next page starts. BeginPrint and PrintPage share it, so it must
    ''' be reset before each job or a reprint would start at the old end.
    ''' </summary>
    Private intLastIndex As Integer  'Used in PrintDocument1_PrintPage

    Private Sub PrintDocument1_BeginPrint( _
        ByVal sender As Object, _
        ByVal e As System.Drawing.Printing.PrintEventArgs) _
        Handles PrintDocument1.BeginPrint

        ' Start at the beginning of the text to be printed for each print job
        intLastIndex = 0

    End Sub

    Private Sub PrintDocument1_PrintPage( _
        ByVal sender As Object, _
        ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
        Handles PrintDocument1.PrintPage

        Try
            ' Print the current page of the document
            intLastIndex = Me.txtView.Print(intLastIndex, Me.txtView.TextLength, e)

            ' Check for more pages
            If intLastIndex < Me.txtView.TextLength Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If

        Catch ex As Exception
            LogError(ex, _
                     TraceEventType.Error, _
                     "An error occured trying to print the page", _
                     MessageBoxIcon.Error, _
                     MessageBoxButtons.OK, _
                     True, _
                     False)
        End Try

    End Sub
#End Region

End Class
