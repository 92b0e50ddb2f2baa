Imports SystemUtilities

''' <summary>
''' The schema makes the parts agree: what one class writes under one name, the others read under theirs.
''' </summary>
Public Class DatabaseTests
    Implements IClassFixture(Of DatabaseFixture)

    Private Shared Function Stamp() As String
        Return Now.ToString("yyyy-MM-dd hh:mm:ss")
    End Function

    ''' <summary>
    ''' The random six-character suffix gives each cabinet its own name in the database the class
    ''' shares. Cabinet and drawer come back through ByRef for the queries.
    ''' </summary>
    Private Shared Function NewFolder(ByRef cab As cabInfo, ByRef drawer As folderInfo) As SubfolderInfo
        cab = New cabInfo("Tax " & Guid.NewGuid().ToString("N").Substring(0, 6), Stamp(), "alice")
        drawer = New folderInfo(cab.ID, "2024", Stamp(), "alice")
        Return New SubfolderInfo(drawer.ID, "Invoices", Stamp(), "alice")
    End Function

    ''' <summary>
    ''' Each call overwrites the same temp file, contract.txt, and stores it as a document of type 7
    ''' with the given search text.
    ''' </summary>
    Private Shared Function NewDocument(ByVal folderId As Long, ByVal text As String) As docInfo
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "contract.txt")
        File.WriteAllText(path, "contract body")
        Return New docInfo(folderId, "Contract", path, 7, text)
    End Function

    <Fact>
    Public Sub TreeCreatedThroughItsClassesIsSeenUnderEveryName()
        Dim cab As cabInfo = Nothing, drawer As folderInfo = Nothing
        Dim folder As SubfolderInfo = NewFolder(cab, drawer)
        ' Each constructor stores its row at once, so a positive ID shows the insert happened.
        Assert.True(cab.ID > 0 AndAlso drawer.ID > 0 AndAlso folder.ID > 0)

        ' The same cabinet is read through three names with different key columns, and all three
        ' must give its description.
        Assert.Equal(cab.Description, DatabaseFixture.Scalar("SELECT name FROM cabinets WHERE id=" & cab.ID))
        Assert.Equal(cab.Description, DatabaseFixture.Scalar("SELECT cab_name FROM cabinets WHERE cab_id=" & cab.ID))
        Assert.Equal(cab.Description, DatabaseFixture.Scalar("SELECT name FROM tblcabinet WHERE autoid=" & cab.ID))
        Assert.Equal("2024", DatabaseFixture.Scalar("SELECT name FROM drawers WHERE cabinetID=" & cab.ID))
        ' folders answers at both levels: fld_parent finds the drawer by the cabinet's ID and the
        ' folder by the drawer's ID.
        Assert.Equal("2024", DatabaseFixture.Scalar("SELECT fld_name FROM folders WHERE fld_parent=" & cab.ID))
        Assert.Equal("2024", DatabaseFixture.Scalar("SELECT name FROM tblfolders WHERE cabinetid=" & cab.ID))
        Assert.Equal("Invoices", DatabaseFixture.Scalar("SELECT name FROM folders WHERE drawerID=" & drawer.ID))
        Assert.Equal("Invoices", DatabaseFixture.Scalar("SELECT fld_name FROM folders WHERE fld_parent=" & drawer.ID))
        Assert.Equal("Invoices", DatabaseFixture.Scalar("SELECT name FROM tblsubdir WHERE parentID=" & drawer.ID))
    End Sub

    <Fact>
    Public Sub AddedDocumentIsStoredSearchedAndReminded()
        Dim cab As cabInfo = Nothing, drawer As folderInfo = Nothing
        Dim doc As docInfo = NewDocument(NewFolder(cab, drawer).ID, "quarterly turnover")
        Assert.True(doc.ID > 0)
        ' The description lands in document and the file's base name in filecontent, both keyed by
        ' DocID.
        Assert.Equal("Contract", DatabaseFixture.Scalar("SELECT description FROM document WHERE DocID=" & doc.ID))
        Assert.Equal("contract.txt", DatabaseFixture.Scalar("SELECT file_name FROM filecontent WHERE DocID=" & doc.ID))
        ' With no dates and an empty operator, BuildTerm gives only the text condition.
        Dim term As String = New advSearch("turnover", Nothing, Nothing, Nothing, Nothing, "", Nothing).BuildTerm
        ' Other tests' documents carry different text, so the first id found is this document's.
        Assert.Equal(CInt(doc.ID), DatabaseFixture.Scalar("SELECT id FROM doc WHERE " & term))

        ' Constructing SchedulerInfo stores the reminder. tblReminder and Reminder then show it
        ' under their own column names, with the date as yyyy-MM-dd.
        Dim reminder As New SchedulerInfo(New Date(2031, 12, 25), "Call back", doc.ID)
        Assert.Equal(CInt(doc.ID), DatabaseFixture.Scalar("SELECT documentID FROM tblReminder WHERE eventCode = -2 AND considerations = 'Call back'"))
        Assert.Equal("2031-12-25", DatabaseFixture.Scalar("SELECT ReminderDate FROM Reminder WHERE ReminderDesc = 'Call back'"))
    End Sub

    <Fact>
    Public Sub DeletingACabinetRemovesItsWholeSubtree()
        Dim cab As cabInfo = Nothing, drawer As folderInfo = Nothing
        Dim doc As docInfo = NewDocument(NewFolder(cab, drawer).ID, "text")
        ' Delete returns True and takes the drawer's repo_node row and the document's rows with
        ' the cabinet.
        Assert.True(cab.Delete())
        ' COUNT(*) comes back as a Long, hence 0L. A plain 0 would box as Integer and not equal
        ' the Long.
        Assert.Equal(0L, DatabaseFixture.Scalar("SELECT COUNT(*) FROM repo_node WHERE id=" & drawer.ID))
        Assert.Equal(0L, DatabaseFixture.Scalar("SELECT COUNT(*) FROM document WHERE DocID=" & doc.ID))
        Assert.Equal(0L, DatabaseFixture.Scalar("SELECT COUNT(*) FROM filecontent WHERE DocID=" & doc.ID))
    End Sub

    <Fact>
    Public Sub OnlyTheLockHolderReleasesTheLock()
        Dim cab As cabInfo = Nothing, drawer As folderInfo = Nothing
        Dim doc As docInfo = NewDocument(NewFolder(cab, drawer).ID, "text")
        ' Lock returns True when taken. S_srdVersion and FileLock show the same lock under
        ' different names.
        Assert.True(doc.Lock("alice"))
        Assert.Equal("alice", DatabaseFixture.Scalar("SELECT lockedBy FROM S_srdVersion WHERE srdID=" & doc.ID))
        ' Another user's UnLock leaves the lock in place.
        doc.UnLock("bob")
        Assert.Equal("alice", DatabaseFixture.Scalar("SELECT UserID FROM FileLock WHERE DocID=" & doc.ID))
        ' The holder's name in other letter case does release it. The FileLock row is then gone,
        ' so Scalar gives Nothing.
        doc.UnLock("ALICE")
        Assert.Null(DatabaseFixture.Scalar("SELECT UserID FROM FileLock WHERE DocID=" & doc.ID))
    End Sub

    <Fact>
    Public Sub AuditTrailFollowsEachEventsSwitch()
        ' Event 9's switch is turned off around the first cabinet and back on for the second, so
        ' only the second reaches audit_trail.
        DBTools.ExecNonQuery("UPDATE tblaudit SET Active = 0 WHERE Id = 9")
        Dim off As New cabInfo("Quiet's cabinet", Stamp(), "alice")
        DBTools.ExecNonQuery("UPDATE tblaudit SET Active = 1 WHERE Id = 9")
        Dim onCab As New cabInfo("Loud's cabinet", Stamp(), "alice")
        Assert.Equal(0L, DatabaseFixture.Scalar("SELECT COUNT(*) FROM audit_trail WHERE info LIKE 'Quiet''s%'"))
        ' The audit info is the cabinet name followed by " created...", and the row records this
        ' machine's name. The doubled quote escapes the apostrophe in the SQL.
        Assert.Equal(9, DatabaseFixture.Scalar("SELECT event_id FROM audit_trail WHERE info = 'Loud''s cabinet created...'"))
        Assert.Equal(Environment.MachineName, DatabaseFixture.Scalar("SELECT machine FROM audit_trail WHERE event_id = 9"))
    End Sub

    <Fact>
    Public Sub LicenceListIsEmptyOnAFreshDatabase()
        ' Both numbers appended to the query give the string "0", not a number.
        Assert.Equal("0", DatabaseFixture.Scalar(mcQ & "999"))
        Assert.Equal("0", DatabaseFixture.Scalar(mcQ & "998"))
    End Sub
End Class

''' <summary>
''' The main window copies the advanced-search dialog's cabinet index, so both list the same cabinets in the same order.
''' </summary>
Public Class CabinetListTests
    Implements IClassFixture(Of DatabaseFixture)

    <Fact>
    Public Sub MainWindowListsTheCabinetsOfAdvancedSearch()
        Dim a As New cabInfo("Alpha", Now.ToString("yyyy-MM-dd hh:mm:ss"), "alice")
        Dim b As New cabInfo("Beta", Now.ToString("yyyy-MM-dd hh:mm:ss"), "alice")
        ' The main window is read without being shown, while the search dialog is shown first.
        Using main As New eVU_Pro.frmMain, search As New eVU_Pro.frmAdvancedSearch
            search.Show()
            Dim mainList As New List(Of String), searchList As New List(Of String)
            For Each c As cabInfo In main.CabinetCombo.Items : mainList.Add(c.ID & c.Description) : Next
            For Each c As cabInfo In search.CmbCabinets.Items : searchList.Add(c.ID & c.Description) : Next
            ' The main list starts with an entry whose ID is -1 and whose description is empty,
            ' then the two cabinets in creation order.
            Assert.Equal({"-1", a.ID & "Alpha", b.ID & "Beta"}, mainList)
            Assert.Equal(searchList, mainList)
        End Using
    End Sub
End Class
