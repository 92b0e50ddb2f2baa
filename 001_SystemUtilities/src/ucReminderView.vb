Imports System.IO

Public Class ucReminderView

    ''' <summary>
    ''' Toggles the view-document menu entry and the split1 item together, so the context menu never
    ''' shows a separator without that entry.
    ''' </summary>
    Public WriteOnly Property ShowView() As Boolean
        Set(ByVal Value As Boolean)
            ctxViewDoc.Visible = Value
            split1.Visible = Value
        End Set
    End Property

    Private Sub ucReminderView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadReminders()
    End Sub

    ''' <summary>
    ''' Raised with a reminder's document ID so the hosting form can open the document; this control
    ''' does not open it.
    ''' </summary>
    Public Event DocID(ByVal DocID As Long)

    Private Sub LoadViewOnContext(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' While a file named SIGICON exists in the application database folder, timer ticks skip
        ' the refresh; the list is otherwise rebuilt on every tick.
        If File.Exists(Path.Combine(mySystem.ApplicationDBPath, SIGICON)) Then
            Exit Sub
        End If
        LoadReminders()
    End Sub

    Private Sub LoadReminders()
        ' Clearing first means that an empty result or a Nothing dataset leaves the list empty
        ' rather than stale.
        lstReminderList.Items.Clear()
        ' Only rows with eventCode -2 are listed, ordered by reminderDateTime so the earliest
        ' reminders come first.
        Dim results As DataSet = DBTools.ExecQuery("SELECT considerations, documentID, reminderDateTime, reminderID FROM tblReminder where eventCode = -2 ORDER BY reminderDateTime")
        If results IsNot Nothing Then
            If results.Tables(0).Rows.Count = 0 Then
                Return
            End If
            For x As Integer = 0 To results.Tables(0).Rows.Count - 1
                lstReminderList.Items.Add(CreateListViewItem(results.Tables(0).Rows(x)))
            Next
        End If
    End Sub

    Private Function CreateListViewItem(ByVal dr As DataRow) As ListViewItem
        Dim item As New ListViewItem
        Dim reminderDoc As New docInfo(CInt(dr("DocumentID")))
        ' The icon comes from the document's TypeID offset by 3; for example, TypeID 5 selects
        ' image 2.
        item.ImageIndex = reminderDoc.TypeID - 3
        ' The reminder ID kept in Tag is what the reschedule, delete and view handlers read back
        ' from the selected item.
        item.Tag = CInt(dr(REMINDERID))
        Dim subitem As New ListViewItem.ListViewSubItem
        subitem.Text = dr(CONSIDERATIONS)
        item.SubItems.Add(subitem)
        subitem = New ListViewItem.ListViewSubItem
        subitem.Text = CDate(dr(REMINDERDATES)).ToString(DATE_FORMAT)
        item.SubItems.Add(subitem)
        Return item
    End Function

    Private Overloads Function UpdateReminder(ByVal ReminderDesc As String, ByVal Considerations As String) As String
        Dim cSQL As String = String.Empty
        If Not ReminderDesc Is Nothing Then
            ' Single quotes are doubled so that text containing an apostrophe stays inside the SQL
            ' string literal.
            cSQL = cSQL & "reminderDateTime = '" & ReminderDesc.Replace("'", "''") & "',"
        End If
        If Not Considerations Is Nothing Then
            cSQL = cSQL & "considerations = '" & Considerations.Replace("'", "''") & "',"
        End If
        ' Drops the trailing comma; with both values given this yields "reminderDateTime =
        ' '…',considerations = '…'" ready for the SET clause.
        cSQL = cSQL.Substring(0, cSQL.Length - 1)
        Return cSQL
    End Function

    Private Sub RescheduleReminder(sender As Object, e As System.EventArgs) Handles RescheduleReminderToolStripMenuItem.Click
        Dim editRem As New frmRemEdit
        ' Reads the first selected item, which exists because the menu only opens over an item
        ' that MouseDown has already selected.
        editRem.ReminderID = CInt(lstReminderList.SelectedItems(0).Tag)
        If editRem.ShowDialog(Me) = DialogResult.OK Then
            ' The dialog's ReminderDate fills reminderDateTime and its ReminderDesc fills
            ' considerations.
            If DBTools.ExecNonQuery("UpDate tblReminder Set " & UpdateReminder(editRem.ReminderDate, editRem.ReminderDesc) & " WHERE reminderID = " & editRem.ReminderID) Then
                LoadReminders()
                MessageBox.Show("Reminder date rescheduled.", "Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub DeleteReminder(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteReminderToolStripMenuItem.Click
        If DBTools.ExecNonQuery("DELETE FROM tblReminder WHERE reminderID = " & CInt(lstReminderList.SelectedItems(0).Tag)) Then
            LoadReminders()
            MessageBox.Show("Reminder deleted.", "Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub ViewDocument(sender As Object, e As EventArgs) Handles ctxViewDoc.Click
        ' Looks up the document ID from the table by the reminder ID instead of keeping it on the
        ' list item.
        RaiseEvent DocID(DBTools.ExecScalar("select documentid from tblReminder where reminderid = " & CInt(lstReminderList.SelectedItems(0).Tag)))
    End Sub

    Private Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstReminderList.MouseDown

        If e.Button = System.Windows.Forms.MouseButtons.Right And lstReminderList.GetItemAt(e.X, e.Y) IsNot Nothing Then
            ' Right-clicking selects the item under the cursor before MouseUp opens the menu, so
            ' the handlers act on that row.
            lstReminderList.GetItemAt(e.X, e.Y).Selected = True
        End If

    End Sub

    Private Sub lstReminderList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstReminderList.MouseUp

        If e.Button = MouseButtons.Right AndAlso Not lstReminderList.GetItemAt(e.X, e.Y) Is Nothing Then            'verify mouse down on item                

            ' List coordinates go to screen and then back to this control's client area, because
            ' the menu is shown relative to Me.
            Dim point As Point = lstReminderList.PointToScreen(New Point(e.X, e.Y))                     'converted location of mouse
            ctxReminder.Show(Me, Me.PointToClient(point))

        End If

    End Sub
End Class
