''' <summary>
''' Lists the rows of tblaudit as a checkable list and writes each check change back to that row's
''' Active column, with each item's Tag carrying the row Id between the two. A button opens the
''' reporting dialog modally.
''' </summary>
Public Class ucAuditManager

    Sub New()
        InitializeComponent()
        ' AuditList must exist before it is filled, so this follows InitializeComponent.
        PopulateList()

    End Sub

    Private Sub PopulateList()
        Dim ds As DataSet = DBTools.ExecQuery("SELECT Id,Name, Active FROM tblaudit")

        If Not ds Is Nothing Then
            For Each row As DataRow In ds.Tables(0).Rows
                Dim lvItem As New ListViewItem
                lvItem.Text = row.Item(1)
                ' The handler below reads this Id back to pick the row to update.
                lvItem.Tag = CType(row.Item(0), Long)
                lvItem.Checked = CType(row.Item(2), Boolean)
                AuditList.Items.Add(lvItem)
            Next
        End If
    End Sub

    Private Sub AuditList_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles AuditList.ItemChecked
        ' A checked item stores 1 and an unchecked item stores 0.
        DBTools.ExecNonQuery("UPDATE tblaudit SET Active = " & IIf(e.Item.Checked = True, 1, 0) &
        " WHERE Id = " & CType(e.Item.Tag, Integer) & "")

    End Sub

    Private Sub btReporting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btReporting.Click
        Dim frm As New frmReporting
        frm.ShowDialog(Me)
        ' ShowDialog does not dispose the form on close, so it is disposed here.
        frm.Dispose()
    End Sub
End Class
