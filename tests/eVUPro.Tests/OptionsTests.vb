Imports System.Reflection
Imports SystemUtilities

''' <summary>
''' Tools › Options: its tabs open, and the repository, audit, licence and notification jobs reach the database.
''' </summary>
Public Class OptionsTests
    Implements IClassFixture(Of DatabaseFixture), IDisposable

    ''' <summary>
    ''' Fixed-size host window that the constructor shows and Dispose disposes; each test puts its
    ''' control into it through Shown.
    ''' </summary>
    Private ReadOnly form As New Form With {.Width = 700, .Height = 500}

    ''' <summary>
    ''' Taking a DatabaseFixture makes xUnit build that fixture once for the class, before the first
    ''' test constructs this class.
    ''' </summary>
    Public Sub New(ByVal db As DatabaseFixture)
        form.Show()
    End Sub

    ''' <summary>
    ''' Clearing first removes the previous test's control, so only one control is hosted at a time.
    ''' DoEvents then processes queued window messages, so the control has been laid out and loaded
    ''' before the test reads it.
    ''' </summary>
    Private Function Shown(Of T As Control)(ByVal control As T) As T
        form.Controls.Clear()
        control.Dock = DockStyle.Fill
        form.Controls.Add(control)
        Application.DoEvents()
        Return control
    End Function

    ''' <summary>Runs a private handler of a control as its event would.</summary>
    Private Shared Sub Handle(ByVal control As Object, ByVal handler As String, ByVal ParamArray args As Object())
        ' The method is looked up by name among non-public instance members, and args must match
        ' its parameters in order. A misspelled name makes GetMethod return Nothing, so Invoke
        ' throws NullReferenceException. An exception inside the handler arrives wrapped in
        ' TargetInvocationException.
        control.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, args)
    End Sub

    ''' <summary>Adds a node under the parent through the context menu and the label edit.</summary>
    Private Shared Function AddNode(ByVal rm As ucRepositoryManager, ByVal parent As TreeNode, ByVal name As String) As TreeNode
        ' The helper relies on the add item creating the child under the selected node and leaving
        ' the new node selected, which the next line reads back.
        rm.repositoryView.SelectedNode = parent
        rm.mnuAddNode.PerformClick()
        Dim node As TreeNode = rm.repositoryView.SelectedNode
        ' The name reaches the tree only through this finish-edit handler. The handler may refuse
        ' the name, as "Bad;name" does below, so the returned node is not always saved.
        Handle(rm, "finishEditingNode", rm.repositoryView, New NodeLabelEditEventArgs(node, name))
        Return node
    End Function

    <Fact>
    Public Sub OptionsOpensWithItsRemainingTabs()
        Using driver As New DialogDriver, admin As New frmSysAdmin
            Dim tabs As New List(Of String)
            For Each page As TabPage In admin.MainTabControl.TabPages
                tabs.Add(page.Name)
            Next
            ' Assert.Equal on sequences compares order as well, so exactly these four tabs must
            ' exist, in this order.
            Assert.Equal({"RepositoryTab", "AuditTab", "LicenseTab", "NotificationsTab"}, tabs)
        End Using
    End Sub

    <Fact>
    Public Sub RepositoryNodesAreCreatedRenamedMovedAndDeletedThroughTheTree()
        ' Nodes(0) is taken as the root, and the nesting follows the Tags: cabInfo under the root,
        ' folderInfo under a cabinet, and SubfolderInfo under that.
        Dim rm As ucRepositoryManager = Shown(New ucRepositoryManager)
        Dim root As TreeNode = rm.repositoryView.Nodes(0)
        ' Every dialog raised while the driver is active is answered Yes, including the delete
        ' confirmation further down.
        Using driver As New DialogDriver With {.Reply = "Yes"}
            Dim north As TreeNode = AddNode(rm, root, "North")
            Dim ledgers As TreeNode = AddNode(rm, north, "Ledgers")
            Dim year As TreeNode = AddNode(rm, ledgers, "2024")
            AddNode(rm, root, "Bad;name")
            ' The semicolon name must raise exactly one dialog, captioned Notice. The Bad% count
            ' then shows that nothing was stored for it.
            Assert.Equal({"Notice"}, driver.Captions)
            Dim northId As Long = CType(north.Tag, cabInfo).ID
            ' Each level is checked in its own table, keyed by its parent's ID: the drawer by
            ' cabinetid, the folder by fld_parent, and later by autoid.
            Assert.Equal("Ledgers", DBTools.ExecScalar("SELECT name FROM tblfolders WHERE cabinetid = " & northId))
            Assert.Equal("2024", DBTools.ExecScalar("SELECT fld_name FROM folders WHERE fld_parent = " & CType(ledgers.Tag, folderInfo).ID))
            Assert.Equal(0L, DBTools.ExecScalar("SELECT COUNT(*) FROM tblcabinet WHERE name LIKE 'Bad%'"))

            rm.repositoryView.SelectedNode = year
            rm.mnuEditNode.PerformClick()
            Handle(rm, "finishEditingNode", rm.repositoryView, New NodeLabelEditEventArgs(year, "2025"))
            Assert.Equal("2025", DBTools.ExecScalar("SELECT name FROM tblsubdir WHERE autoid = " & CType(year.Tag, SubfolderInfo).ID))
            rm.repositoryView.SelectedNode = ledgers
            rm.mnuEditNode.PerformClick()
            Handle(rm, "finishEditingNode", rm.repositoryView, New NodeLabelEditEventArgs(ledgers, "Journals"))
            Assert.Equal("Journals", ledgers.Text)
            ' The query uses northId as a repo_node id, so the test expects a cabinet's ID and its
            ' repo_node row's ID to be the same number, with the row stamped within the last five
            ' minutes.
            Assert.InRange(CDate(DBTools.ExecScalar("SELECT created FROM repo_node WHERE id = " & northId)), Now.AddMinutes(-5), Now)

            Dim south As TreeNode = AddNode(rm, root, "South")
            rm.repositoryView.ExpandAll()
            Application.DoEvents()
            ' No real drag starts here, so the private field that a drag start would set is filled
            ' by reflection. EndDragNode then finds the drop target from the event's point.
            rm.GetType().GetField("nodeDragNode", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(rm, ledgers)
            ' The drop point is 2 pixels inside South's left edge, at half its height. For
            ' example, Bounds (20, 40, 60, 16) give client point (22, 48). It is converted to
            ' screen coordinates, as DragEventArgs carries. ExpandAll and DoEvents come first so
            ' that South's Bounds are laid out.
            Dim drop As Point = rm.repositoryView.PointToScreen(New Point(south.Bounds.X + 2, south.Bounds.Y + south.Bounds.Height \ 2))
            Handle(rm, "EndDragNode", rm.repositoryView, New DragEventArgs(New DataObject(ledgers), 0, drop.X, drop.Y, DragDropEffects.Move, DragDropEffects.Move))
            Dim southId As Long = CType(south.Tag, cabInfo).ID
            ' The expected value is an Integer compared against the Object from ExecScalar, so the
            ' cabinetID column must come back as Int32 for the assertion to pass.
            Assert.Equal(CInt(southId), DBTools.ExecScalar("SELECT cabinetID FROM drawers WHERE id = " & CType(ledgers.Tag, folderInfo).ID))

            rm.repositoryView.SelectedNode = south
            rm.mnuDeleteNode.PerformClick()
            ' Deleting South must also remove Ledgers, which the drag moved under it, from
            ' repo_node.
            Assert.Equal(0L, DBTools.ExecScalar("SELECT COUNT(*) FROM repo_node WHERE id IN (" & southId & "," & CType(ledgers.Tag, folderInfo).ID & ")"))
            Assert.False(root.Nodes.Contains(south))
            Assert.True(rm.IsChanged)
        End Using
        ' Each listed event id must have at least one audit_trail row; the message names the id
        ' that failed.
        For Each audited As Integer In {9, 12, 16, 15, 10}
            Assert.True(CLng(DBTools.ExecScalar("SELECT COUNT(*) FROM audit_trail WHERE event_id = " & audited)) > 0, "event " & audited)
        Next
    End Sub

    <Fact>
    Public Sub AuditSwitchDecidesTheTrailAndTheReportListsIt()
        Dim am As ucAuditManager = Shown(New ucAuditManager)
        ' Single throws unless exactly one item is tagged 9.
        Dim cabinetCreated As ListViewItem = am.AuditList.Items.Cast(Of ListViewItem).Single(Function(i) CLng(i.Tag) = 9)
        ' The cabInfo constructor writes at once, so toggling this item between the two
        ' constructions decides which cabinet reaches audit_trail: Quiet with the item unchecked,
        ' Loud after re-checking.
        cabinetCreated.Checked = False
        Dim quiet As New cabInfo("Quiet", Now.ToString("yyyy-MM-dd hh:mm:ss"), "alice")
        cabinetCreated.Checked = True
        Dim loud As New cabInfo("Loud", Now.ToString("yyyy-MM-dd hh:mm:ss"), "alice")
        Assert.Equal(0L, DBTools.ExecScalar("SELECT COUNT(*) FROM audit_trail WHERE info LIKE 'Quiet%'"))
        Using report As New frmReporting
            ' Items(0) is read as the newest entry, so the report must list newest first. Columns
            ' 0, 2 and 4 are compared as one array.
            Dim newest As ListViewItem = report.lstTrail.Items(0)
            Assert.Equal({"Cabinet created", Environment.UserName, "Loud created..."}, {newest.SubItems(0).Text, newest.SubItems(2).Text, newest.SubItems(4).Text})
        End Using
    End Sub

    <Fact>
    Public Sub OnlyAnotherMachinesSeatIsReleased()
        ' Two seat rows share SystemValue LicUser, and Description holds the station name: one row
        ' for another machine, one for this one.
        DBTools.ExecNonQuery("INSERT INTO systemvariables (SystemValue, ActualValue, Description, DefaultValue) VALUES " &
            "('LicUser', '2026-01-01', 'OTHERPC', '1'), ('LicUser', '2026-01-01', '" & Environment.MachineName & "', '2')")
        Dim lm As ucLicenseManager = Shown(New ucLicenseManager)
        Dim own As ListViewItem = lm.lstStations.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = Environment.MachineName)
        Using driver As New DialogDriver
            ' A right-click over this machine's own row, fed through the private MouseUp handler,
            ' must raise exactly one dialog, captioned Not Applicable.
            Handle(lm, "lstStations_MouseUp", lm.lstStations, New MouseEventArgs(MouseButtons.Right, 1, own.Bounds.X + 2, own.Bounds.Y + 2, 0))
            Assert.Equal({"Not Applicable"}, driver.Captions)
        End Using
        lm.lstStations.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "OTHERPC").Selected = True
        lm.mnuReleaseLic.PerformClick()
        ' Releasing the other station deletes its row. The list must then hold one item, which
        ' assumes no other LicUser rows existed beforehand.
        Assert.Equal(0L, DBTools.ExecScalar("SELECT COUNT(*) FROM systemvariables WHERE Description = 'OTHERPC'"))
        Assert.Equal(1, lm.lstStations.Items.Count)
        Assert.True(CLng(DBTools.ExecScalar("SELECT COUNT(*) FROM audit_trail WHERE event_id = 6")) > 0)
    End Sub

    <Fact>
    Public Sub RemindersAreRescheduledAndDeleted()
        Dim stamp As String = Now.ToString("yyyy-MM-dd hh:mm:ss")
        ' The chain is cabinet › drawer › folder, with each constructor's ID passed to the next,
        ' because a document needs a folder.
        Dim folder As New SubfolderInfo(New folderInfo(New cabInfo("Reminded", stamp, "alice").ID, "Drawer", stamp, "alice").ID, "Folder", stamp, "alice")
        File.WriteAllText(IO.Path.Combine(IO.Path.GetTempPath(), "due.txt"), "due")
        Dim doc As New docInfo(folder.ID, "Due", IO.Path.Combine(IO.Path.GetTempPath(), "due.txt"), 7, "")
        Dim first As New SchedulerInfo(Today.AddDays(1), "Call ", doc.ID)
        Dim second As New SchedulerInfo(Today.AddDays(2), "Meet With", doc.ID)
        Dim view As ucReminderView = Shown(New ucReminderView)
        ' Exactly two items assumes the database held no other reminders.
        Assert.Equal(2, view.lstReminderList.Items.Count)

        Dim due As Date = Today.AddDays(10)
        view.lstReminderList.Items(0).Selected = True
        ' The callback acts only on frmRemEdit and lets every other form through. It sets the new
        ' date, picks Email and confirms.
        Using driver As New DialogDriver(Sub(f As Form)
                                             Dim edit = TryCast(f, frmRemEdit)
                                             If edit Is Nothing Then Return
                                             edit.CheckBox1.Checked = True
                                             edit.dtReminderDate.Value = due
                                             edit.CheckBox2.Checked = True
                                             edit.cmbReminderDesc.SelectedItem = "Email"
                                             edit.btOK.PerformClick()
                                         End Sub)
            view.RescheduleReminderToolStripMenuItem.PerformClick()
            Assert.Equal({"Complete"}, driver.Captions)
        End Using
        ' Item 0 is taken to be first, due tomorrow, ahead of second at two days. The date column
        ' is compared as a yyyy-MM-dd string.
        Assert.Equal({due.ToString("yyyy-MM-dd"), "Email"}, {DBTools.ExecScalar("SELECT reminderDateTime FROM tblReminder WHERE reminderID = " & first.ID),
                                                            DBTools.ExecScalar("SELECT considerations FROM tblReminder WHERE reminderID = " & first.ID)})

        ' Second is selected by Tag, not by position, because rescheduling moved first to ten days
        ' out and the order may have changed.
        view.lstReminderList.Items.Cast(Of ListViewItem).Single(Function(i) CInt(i.Tag) = second.ID).Selected = True
        Using driver As New DialogDriver
            view.DeleteReminderToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal(0L, DBTools.ExecScalar("SELECT COUNT(*) FROM tblReminder WHERE reminderID = " & second.ID))
        Assert.Equal(1, view.lstReminderList.Items.Count)
    End Sub

    ''' <summary>
    ''' xUnit creates a new instance for each test, so the host window is disposed after every test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub
End Class
