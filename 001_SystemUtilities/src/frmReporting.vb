''' <summary>
''' Shows the audit trail that myLogging.AuditEvent writes.
''' </summary>
Public Class frmReporting
    Inherits Form
End Class
