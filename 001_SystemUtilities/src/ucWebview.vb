''' <summary>
''' Shows a file or address in the webView control and opens that control's own print dialog. Each
''' method returns True on success, or False after passing the exception to LogError.
''' </summary>
Public Class ucWebview

    Public Function Display( _
        ByVal filename As String) _
        As Boolean

        Try
            Me.webView.Navigate(filename)
            Return True

        Catch ex As Exception
            LogError(ex, _
                     TraceEventType.Error, _
                     "Error occured when displaying WebView", _
                     MessageBoxIcon.Error, _
                     MessageBoxButtons.OK, _
                     True, _
                     False)
            Return False
        End Try

    End Function

    Public Function PrintDocument() As Boolean

        Try
            ' Unlike ucTextview, paging and printer choice are left entirely to the control's
            ' dialog, so no print state is kept here.
            Me.webView.ShowPrintDialog()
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

End Class
