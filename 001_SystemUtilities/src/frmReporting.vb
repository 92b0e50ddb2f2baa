''' <summary>
''' Shows the audit trail that myLogging.AuditEvent writes, newest first.
''' </summary>
Public Class frmReporting
    Inherits Form

    Friend ReadOnly lstTrail As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}
    Private ReadOnly btClose As New Button With {.Dock = DockStyle.Bottom, .Text = "Close", .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "Audit trail"
        Size = New Size(760, 420)
        StartPosition = FormStartPosition.CenterParent
        For Each column As String In {"Event", "Date", "User", "Machine", "Information"}
            lstTrail.Columns.Add(column, If(column = "Information", 260, 110))
        Next
        Controls.Add(lstTrail)
        Controls.Add(btClose)
        AcceptButton = btClose

        Dim ds As DataSet = DBTools.ExecQuery("SELECT a.Name, t.client_time, t.user_name, t.machine, t.info " &
            "FROM audit_trail t LEFT JOIN tblaudit a ON a.Id = t.event_id ORDER BY t.id DESC")
        If ds Is Nothing Then Return
        For Each row As DataRow In ds.Tables(0).Rows
            lstTrail.Items.Add(New ListViewItem(New String() {row(0).ToString, row(1).ToString, row(2).ToString, row(3).ToString, row(4).ToString}))
        Next
    End Sub
End Class
