''' <summary>
''' Exposes the form's progress bar so callers can update it directly.
''' </summary>
Public Class frmProgress

    Public Function GetProgressBar() As ProgressBar
        Return ProgressBar1
    End Function
End Class
