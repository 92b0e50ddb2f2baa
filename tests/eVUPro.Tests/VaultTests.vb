Imports SystemUtilities

''' <summary>
''' The main window's search: two cabinets holding three documents of known dates and texts.
''' </summary>
Public Class VaultTests
    Implements IClassFixture(Of DatabaseFixture)

    ''' <summary>
    ''' xUnit runs the constructor before each test, so every test starts from these three documents
    ''' and two cabinets.
    ''' </summary>
    Private ReadOnly march, april, lease As docInfo
    Private ReadOnly cabA, cabB As cabInfo

    Public Sub New(ByVal db As DatabaseFixture)
        ' Emptying repo_node first is what lets the tests expect exactly these three documents.
        DBTools.ExecNonQuery("DELETE FROM repo_node")
        march = AddDocument(cabA, "A", "Invoice March", "electricity bill", "2024-03-05")
        ' Cabinet A already exists after the first call, so Nothing is passed and the ByRef
        ' argument is never assigned, leaving cabA as set by the March call.
        lease = AddDocument(Nothing, "A", "Contract", "lease agreement", "2024-04-01")
        april = AddDocument(cabB, "B", "Invoice April", "water bill", "2024-04-10")
    End Sub

    ''' <summary>A document in cabinet name › drawer › folder, dated as given.</summary>
    Private Shared Function AddDocument(ByRef cab As cabInfo, ByVal cabName As String, ByVal label As String, ByVal text As String, ByVal dated As String) As docInfo
        Dim stamp As String = Now.ToString("yyyy-MM-dd hh:mm:ss")
        ' ExecScalar gives Nothing when no cabinet has the name. Only then are a cabinet, a drawer
        ' and a folder created, so a second document for "A" reuses them.
        Dim cabId As Object = DBTools.ExecScalar("SELECT autoid FROM tblcabinet WHERE name = '" & cabName & "'")
        If cabId Is Nothing Then
            cab = New cabInfo(cabName, stamp, "alice")
            Dim drawer As New folderInfo(cab.ID, "Drawer " & cabName, stamp, "alice")
            Dim folder As New SubfolderInfo(drawer.ID, "Folder " & cabName, stamp, "alice")
        End If
        ' The join runs folder → drawer (tblfolders) → cabinet. With one drawer and one folder per
        ' cabinet it yields a single autoid.
        Dim folderId As Long = CLng(DBTools.ExecScalar("SELECT fld.autoid FROM tblsubdir fld JOIN tblfolders d ON d.autoid = fld.parentID " &
            "JOIN tblcabinet c ON c.autoid = d.cabinetid WHERE c.name = '" & cabName & "'"))
        ' The label with spaces removed names the file: "Invoice March" becomes InvoiceMarch.txt
        ' in the temp folder. The body is label & " body", which a display test reads back as
        ' "Contract body".
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), label.Replace(" ", "") & ".txt")
        File.WriteAllText(path, label & " body")
        Dim doc As New docInfo(folderId, label, path, 7, text)
        ' dateadded is overwritten after creation, so date searches see these fixed dates rather
        ' than today's.
        DBTools.ExecNonQuery("UPDATE document SET dateadded = '" & dated & "' WHERE DocID = " & doc.ID)
        Return doc
    End Function

    Private Shared Function Listed(ByVal main As eVU_Pro.frmMain) As List(Of String)
        Dim labels As New List(Of String)
        ' The delegate is declared as Nothing first so the lambda can call itself on each node's
        ' children. Sorting makes the result independent of tree order.
        Dim walk As Action(Of TreeNodeCollection) = Nothing
        walk = Sub(nodes As TreeNodeCollection)
                   For Each n As TreeNode In nodes
                       If TypeOf n.Tag Is docInfo Then labels.Add(n.Text)
                       walk(n.Nodes)
                   Next
               End Sub
        walk(main.Vault.vaultList.Nodes)
        labels.Sort()
        Return labels
    End Function

    ''' <summary>
    ''' As the asserts show, index 0 searches both cabinets ("bill" finds both bills), while index 1
    ''' limits the search to cabinet A.
    ''' </summary>
    Private Shared Sub SimpleSearch(ByVal main As eVU_Pro.frmMain, ByVal text As String, ByVal cabinetIndex As Integer)
        main.CabinetCombo.SelectedIndex = cabinetIndex
        main.SearchTextBox.Text = text
        main.SearchButton.PerformClick()
    End Sub

    <Fact>
    Public Sub SearchFindsTextInLabelsAndIndexWithinTheCabinet()
        Using main As New eVU_Pro.frmMain
            Assert.Equal({"Contract", "Invoice April", "Invoice March"}, Listed(main))
            SimpleSearch(main, "bill", 0)
            Assert.Equal({"Invoice April", "Invoice March"}, Listed(main))
            SimpleSearch(main, "Invoice", 1)
            Assert.Equal({"Invoice March"}, Listed(main))
            Assert.Equal("1 documents found", main.Vault.lblVault.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AdvancedSearchFiltersByEachDateOperator()
        Using main As New eVU_Pro.frmMain
            ' Each call runs an advanced search with only the date filter set and returns the
            ' sorted listing. For example, On 4/1 matches Contract only; Between 3/1 and 4/5 takes
            ' 3/5 and 4/1 but not 4/10.
            Dim find = Function(op As String, d1 As Date, d2 As Date) As List(Of String)
                           main.Vault.AdvancedSearch(New advSearch("", Nothing, Nothing, Nothing, d1, op, d2))
                           Return Listed(main)
                       End Function
            Assert.Equal({"Contract"}, find("On", #4/1/2024#, Nothing))
            Assert.Equal({"Contract", "Invoice March"}, find("On or Before", #4/1/2024#, Nothing))
            Assert.Equal({"Contract", "Invoice April"}, find("On or After", #4/1/2024#, Nothing))
            Assert.Equal({"Contract", "Invoice March"}, find("Between", #3/1/2024#, #4/5/2024#))
            ' Text plus cabinet A: "bill" also matches the April document, but that one sits in
            ' cabinet B.
            main.Vault.AdvancedSearch(New advSearch("bill", cabA, Nothing, Nothing, Nothing, "", Nothing))
            Assert.Equal({"Invoice March"}, Listed(main))
        End Using
    End Sub

    ''' <summary>Opens Advanced Search from the main window, lets fill work the dialog, and accepts it.</summary>
    Private Shared Sub AdvancedSearch(ByVal main As eVU_Pro.frmMain, ByVal fill As Action(Of eVU_Pro.frmAdvancedSearch))
        ' The callback acts only on frmAdvancedSearch, fills it, then accepts. Any other form
        ' passes through.
        Using driver As New DialogDriver(Sub(f As Form)
                                             Dim dlg = TryCast(f, eVU_Pro.frmAdvancedSearch)
                                             If dlg Is Nothing Then Return
                                             fill(dlg)
                                             DialogDriver.Accept(dlg)
                                         End Sub)
            main.AdvancedSearchMenuItem.PerformClick()
        End Using
    End Sub

    ''' <summary>Chooses the list entry as the user does, so that the dialog loads the next list.</summary>
    Private Shared Sub Choose(ByVal list As ComboBox, ByVal index As Integer)
        list.SelectedIndex = index
        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, which WinForms
        ' raises only for user choices. The protected raiser is therefore invoked so the dialog
        ' loads the dependent list.
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub AdvancedSearchReopensWithTheLastCriteria()
        Dim shown As String = Nothing
        Using main As New eVU_Pro.frmMain
            AdvancedSearch(main, Sub(d)
                                     d.ChkUseDate.Checked = True
                                     ' Index 1 is "On or Before", as the reopened dialog shows.
                                     d.CmbOperator.SelectedIndex = 1
                                     d.DateTimePicker1.Value = #4/1/2024#
                                 End Sub)
            ' The second opening only reads the dialog and accepts it, so the listing still comes
            ' from the restored On or Before 2024-04-01 criteria: March and Contract.
            AdvancedSearch(main, Sub(d) shown = d.CmbOperator.Text & " " & d.DateTimePicker1.Value.ToString("yyyy-MM-dd"))
            Assert.Equal("On or Before 2024-04-01", shown)
            Assert.Equal({"Contract", "Invoice March"}, Listed(main))
            AdvancedSearch(main, Sub(d)
                                     Choose(d.CmbCabinets, 1)
                                     Choose(d.CmbFolders, 1)
                                 End Sub)
            Assert.Equal({"Contract", "Invoice March"}, Listed(main))
            ' After the earlier choices, index 1 of each list must be cabinet A and Drawer A, and
            ' the folder list reopens at index 0.
            AdvancedSearch(main, Sub(d) shown = d.CmbCabinets.SelectedItem.Description & " > " & d.CmbFolders.SelectedItem.Description & " > " & d.CmbSubFolders.SelectedIndex)
            Assert.Equal("A > Drawer A > 0", shown)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingADocumentShowsItAndDeleteRemovesIt()
        Using main As New eVU_Pro.frmMain
            main.Show()
            Dim selected As New List(Of Boolean)
            AddHandler main.Vault.SelectionChanged, Sub(hasDoc) selected.Add(hasDoc)
            ' Clearing first means that the only selection event recorded is the one ShowDocument
            ' raises: exactly one, with a document.
            main.Vault.ClearResults()
            main.Vault.ShowDocument(lease.ID)
            Assert.Equal({True}, selected)
            Assert.Contains("Name: Contract", main.DocumentDisplay.lblInfo.Text)
            Assert.Equal("Contract body", main.DocumentDisplay.textView.txtView.Text)

            main.Vault.ctxDelete.PerformClick()
            Assert.Equal(0L, DBTools.ExecScalar("SELECT COUNT(*) FROM document WHERE DocID = " & lease.ID))
            ' Tree node keys are "x" plus the document ID. Find searches all levels, so no node
            ' for the deleted document may remain.
            Assert.Empty(main.Vault.vaultList.Nodes.Find("x" & lease.ID, True))
        End Using
    End Sub
End Class
