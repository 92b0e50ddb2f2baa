''' <summary>
''' Callers drive ProgressBar1 directly through its Friend field.
''' </summary>
Public Class frmProgress

End Class
