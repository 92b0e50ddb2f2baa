''' <summary>
''' Declares the class ucNotifications with no members or behaviour of its own.
''' </summary>
Public Class ucNotifications

End Class
