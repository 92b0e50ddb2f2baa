' Lists documents matching a search as a four-level tree of cabinet, drawer, folder and document
' nodes, and turns the tree's context menu into document actions. Search and AdvancedSearch add
' filters to DocumentQuery, then LoadResults fills a DataSet and merges each row into the tree
' through ChildNode. ChildNode keys each node by a letter and the row's ID, so rows that share a
' parent reuse its node. ShowDocument finds a document's node by that key and, when it is missing,
' loads only that document without clearing the tree. Changes and menu choices reach the host
' through the DataModified, DataLoadComplete, SelectionChanged and ActionRequested events.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.Guid
Imports MySql.Data.MySqlClient
Imports SystemUtilities

Partial Public NotInheritable Class VaultBrowser
    Inherits UserControl

#Region " Declarations"
    ''' <summary>
    ''' The node last selected in the tree; ClearResults resets it because the node it pointed to is
    ''' removed.
    ''' </summary>
    Dim CurrNode As TreeNode
    Dim boolVaultDataLoaded As Boolean
    ''' <summary>
    ''' Cabinet filter set by SetCabinet and read by Search; 0 means all cabinets, and the value
    ''' holds across searches until it is set again.
    ''' </summary>
    Dim longSelectedVaultID As Long

    Dim strCurrentVaultTypeCaption As String = String.Empty
    Dim isRefreshed As Boolean = False

    Dim longSelectedVaultTypeID As Long = 0
    Dim longSelectedVaultCount As Long = 0
    Dim longSelectedSubVaultID As Long = 0
    ''' <summary>
    ''' Replaced by a new DataSet on each LoadResults, so it holds only the rows of the latest
    ''' query.
    ''' </summary>
    Dim dsVaults As New DataSet
    Dim intVaultCount As Long

    ''' <summary>
    ''' One shared font object, given to every node that ChildNode adds.
    ''' </summary>
    Dim currentFont As New Font(FontFamily.GenericSansSerif, 8.25, FontStyle.Regular, GraphicsUnit.Point)
    Dim longPrevSubVaultID As Long
    Dim MyClickedNode As TreeNode
    Dim prevNodeSelectedVaultID As Long
    Dim prevNodeSelectedVaultTypeID As Long
    Dim prevNodeSubVaultID As Long
    Dim blnIsNodeExpanded As Boolean = False

    'Vault Actions
    Public Delegate Sub BoolHandler(ByVal isModified As Boolean)
    Public Delegate Sub IntHandler(ByVal LoadCompleteCount As Integer)
    Public Event DataModified As BoolHandler
    Public Event DataLoadComplete As IntHandler
    Public Event SelectionChanged(ByVal hasDocument As Boolean)
    ''' <summary>
    ''' The action is 0 for email, 1 for copy and 2 for print, as raised by ctxActions_Click.
    ''' </summary>
    Public Event ActionRequested(ByVal action As Integer)

#End Region

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public ReadOnly Property SelectedNode() As TreeNode
        Get
            Return vaultList.SelectedNode
        End Get
    End Property

#Region " Search"
    ''' <summary>
    ''' Documents with their place in the tree. Only doc has a column named id, so advSearch's
    ''' term, which correlates on id and docdate, can stand in the WHERE clause.
    ''' </summary>
    Private Const DocumentQuery As String = "SELECT cab.autoid AS cabID, cab.name AS cabName, drw.autoid AS drawerID, drw.name AS drawerName, " &
        "fld.autoid AS folderID, fld.name AS folderName, doc.id AS docID FROM doc " &
        "JOIN tblsubdir fld ON fld.autoid = doc.rid JOIN tblfolders drw ON drw.autoid = fld.parentID " &
        "JOIN tblcabinet cab ON cab.autoid = drw.cabinetid WHERE "

    ''' <summary>
    ''' Sets the cabinet the next Search looks in: 0 for all cabinets.
    ''' </summary>
    Public Sub SetCabinet(ByVal cabinetId As Long)
        longSelectedVaultID = cabinetId
    End Sub

    ''' <summary>
    ''' Lists the documents whose label or indexed text holds the text; empty text lists every document.
    ''' </summary>
    Public Sub Search(ByVal text As String)
        Dim cmd As New MySqlCommand
        ' When the text is empty, @text = '' is true for every row, so only the cabinet filter
        ' narrows the list. Otherwise the text matches anywhere in the description, keywords or
        ' OCR text, and any % or _ in it keeps its LIKE meaning.
        cmd.CommandText = DocumentQuery & "(@text = '' OR doc.description LIKE @like OR EXISTS (SELECT did FROM Document_Text t " &
            "WHERE t.did = doc.id AND (t.keywords LIKE @like OR t.ocrtext LIKE @like)))"
        ' Nothing is treated as empty text, so a null search lists every document.
        cmd.Parameters.AddWithValue("@text", If(text, String.Empty))
        cmd.Parameters.AddWithValue("@like", "%" & If(text, String.Empty) & "%")
        ' For example, SetCabinet(5) followed by Search("tax") appends cab.autoid = 5 to the text
        ' condition.
        If longSelectedVaultID <> 0 Then
            cmd.CommandText &= " AND cab.autoid = @cabinet"
            cmd.Parameters.AddWithValue("@cabinet", longSelectedVaultID)
        End If
        LoadResults(cmd, True)
        myLogging.AuditEvent(myLogging.AuditValues.Search_performed, If(text, String.Empty))
    End Sub

    ''' <summary>
    ''' Lists the documents that meet the criteria's term, within its cabinet, folder and subfolder when set.
    ''' </summary>
    Public Sub AdvancedSearch(ByVal criteria As advSearch)
        Dim cmd As New MySqlCommand
        ' The term sits in parentheses so an OR inside it cannot slip past the AND filters
        ' appended after it.
        cmd.CommandText = DocumentQuery & "(" & criteria.BuildTerm & ")"
        ' An ID of 0 or less, or Nothing, means that level is not restricted. Each set level adds
        ' another AND condition.
        If criteria.Cabinet IsNot Nothing AndAlso criteria.Cabinet.ID > 0 Then
            cmd.CommandText &= " AND cab.autoid = @cabinet"
            cmd.Parameters.AddWithValue("@cabinet", criteria.Cabinet.ID)
        End If
        If criteria.Folder IsNot Nothing AndAlso criteria.Folder.ID > 0 Then
            cmd.CommandText &= " AND drw.autoid = @drawer"
            cmd.Parameters.AddWithValue("@drawer", criteria.Folder.ID)
        End If
        If criteria.subFolder IsNot Nothing AndAlso criteria.subFolder.ID > 0 Then
            cmd.CommandText &= " AND fld.autoid = @folder"
            cmd.Parameters.AddWithValue("@folder", criteria.subFolder.ID)
        End If
        LoadResults(cmd, True)
        myLogging.AuditEvent(myLogging.AuditValues.Search_performed, criteria.GetSearchString)
    End Sub

    Public Sub ClearResults()
        ' Also resets the count and the label, which only a replacing load sets again.
        vaultList.Nodes.Clear()
        CurrNode = Nothing
        intVaultCount = 0
        lblVault.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Selects the document's node, adding it to the tree when it is not listed.
    ''' </summary>
    Public Sub ShowDocument(ByVal docId As Long)
        Dim node As TreeNode = FindDocumentNode(docId)
        If node Is Nothing Then
            Dim cmd As New MySqlCommand(DocumentQuery & "doc.id = @doc")
            cmd.Parameters.AddWithValue("@doc", docId)
            ' With replace set to False, the current results and count stay, and DataLoadComplete
            ' is not raised. The document's cabinet, drawer and folder merge into nodes already
            ' present under the same keys.
            LoadResults(cmd, False)
            node = FindDocumentNode(docId)
        End If
        ' If the document has no row or the query fails, node stays Nothing and the tree selection
        ' is cleared.
        vaultList.SelectedNode = node
    End Sub

    ''' <summary>
    ''' Runs the query and adds cabinet, drawer, folder and document nodes for its rows.
    ''' </summary>
    Private Sub LoadResults(ByVal cmd As MySqlCommand, ByVal replace As Boolean)
        dsVaults = New DataSet
        Using cn As New MySqlConnection(DBTools.connectionstring)
            cmd.Connection = cn
            ' ORDER BY is appended here, after the callers' filters, so each command must reach
            ' LoadResults only once.
            cmd.CommandText &= " ORDER BY cab.name, drw.name, fld.name, doc.description"
            Try
                ' The adapter opens and closes the connection itself.
                Call New MySqlDataAdapter(cmd).Fill(dsVaults)
            Catch ex As MySqlException
                myLogging.LogError(ex, TraceEventType.Error, "Search problem", MessageBoxIcon.Hand, MessageBoxButtons.OK)
                ' The error returns before the tree is touched, so the previous results stay and
                ' DataLoadComplete is not raised.
                Return
            End Try
        End Using

        ' BeginUpdate and EndUpdate stop repainting while many nodes are added.
        vaultList.BeginUpdate()
        ' Clearing waits until the query has succeeded.
        If replace Then ClearResults()
        For Each row As DataRow In dsVaults.Tables(0).Rows
            ' Keys are prefixed by level so equal IDs at different levels stay apart; for example,
            ' cabinet 7 is "c7" and document 7 is "x7". The image index is the level number, 0 to
            ' 3.
            Dim cabNode As TreeNode = ChildNode(vaultList.Nodes, "c" & row("cabID"), New cabInfo(row("cabID"), row("cabName")), 0)
            Dim drawerNode As TreeNode = ChildNode(cabNode.Nodes, "d" & row("drawerID"), New folderInfo(row("drawerID"), row("cabID"), row("drawerName")), 1)
            Dim folderNode As TreeNode = ChildNode(drawerNode.Nodes, "f" & row("folderID"), New SubfolderInfo(row("folderID"), row("drawerID"), row("folderName")), 2)
            ChildNode(folderNode.Nodes, "x" & row("docID"), New docInfo(CLng(row("docID"))), 3)
        Next
        vaultList.ExpandAll()
        vaultList.EndUpdate()
        If replace Then
            ' Counts the rows returned, one for each document joined to its folder, drawer and
            ' cabinet.
            intVaultCount = dsVaults.Tables(0).Rows.Count
            lblVault.Text = intVaultCount & " documents found"
            RaiseEvent DataLoadComplete(CInt(intVaultCount))
        End If
    End Sub

    ''' <summary>
    ''' The child node with the key, added with the item as its Tag and text when missing.
    ''' </summary>
    Private Function ChildNode(ByVal nodes As TreeNodeCollection, ByVal key As String, ByVal item As Object, ByVal image As Integer) As TreeNode
        ' ContainsKey checks only the direct children of this collection, so equal keys under
        ' different parents still become separate nodes.
        If nodes.ContainsKey(key) Then Return nodes(key)
        ' Description is late-bound on the Object, so every item passed in must expose a
        ' Description member.
        Dim node As TreeNode = nodes.Add(key, item.Description, image, image)
        node.Tag = item
        node.NodeFont = currentFont
        Return node
    End Function

    Private Function FindDocumentNode(ByVal docId As Long) As TreeNode
        ' Searches every level, and the "x" prefix limits matches to document nodes; the first
        ' match is returned.
        Dim found As TreeNode() = vaultList.Nodes.Find("x" & docId, True)
        Return If(found.Length = 0, Nothing, found(0))
    End Function
#End Region

#Region " Tree and menu events"
    Private Sub vaultList_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles vaultList.AfterSelect
        CurrNode = e.Node
        ' hasDocument is True only when a document node is selected.
        RaiseEvent SelectionChanged(TypeOf e.Node.Tag Is docInfo)
    End Sub

    Private Sub vaultList_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles vaultList.NodeMouseClick
        ' The menu acts on the selected node, so a right-click selects the node first.
        If e.Button = MouseButtons.Right Then vaultList.SelectedNode = e.Node
    End Sub

    Private Sub ctxVaultActions_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxVaultActions.Opening
        ' The menu opens only for a selected document node, so the menu handlers below can cast
        ' Tag to docInfo.
        e.Cancel = vaultList.SelectedNode Is Nothing OrElse Not TypeOf vaultList.SelectedNode.Tag Is docInfo
    End Sub

    Private Sub ctxActions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxEmail.Click, ctxCopy.Click, ctxPrint.Click
        If sender Is ctxEmail Then
            RaiseEvent ActionRequested(0)
        ElseIf sender Is ctxCopy Then
            RaiseEvent ActionRequested(1)
        Else
            RaiseEvent ActionRequested(2)
        End If
    End Sub

    Private Sub ctxDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxDelete.Click
        Dim node As TreeNode = vaultList.SelectedNode
        ' The record is deleted before the node is removed; the folder, drawer and cabinet nodes
        ' above it stay even when left empty.
        CType(node.Tag, docInfo).DeleteRecord()
        node.Remove()
        RaiseEvent DataModified(True)
    End Sub

    Private Sub ctxEditDesc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxEditDesc.Click
        ' Label editing is on only for this edit; AfterLabelEdit turns it off again.
        vaultList.LabelEdit = True
        vaultList.SelectedNode.BeginEdit()
    End Sub

    ''' <summary>
    ''' A document's edited label becomes its description.
    ''' </summary>
    Private Sub vaultList_AfterLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles vaultList.AfterLabelEdit
        vaultList.LabelEdit = False
        ' A Nothing label means the text was left unchanged. A blank label is rejected, and
        ' CancelEdit restores the old text.
        If e.Label Is Nothing OrElse e.Label.Trim = String.Empty Then
            e.CancelEdit = True
            Return
        End If
        Dim doc As docInfo = CType(e.Node.Tag, docInfo)
        Using cn As New MySqlConnection(DBTools.connectionstring), cmd As New MySqlCommand("UPDATE document SET description = @desc WHERE DocID = @doc", cn)
            cmd.Parameters.AddWithValue("@desc", e.Label)
            cmd.Parameters.AddWithValue("@doc", doc.ID)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
        myLogging.AuditEvent(myLogging.AuditValues.Document_amended, doc.Description & " renamed to " & e.Label)
        ' The Tag is replaced by a new docInfo built from the ID instead of keeping the object
        ' that held the old description.
        e.Node.Tag = New docInfo(doc.ID)
        RaiseEvent DataModified(True)
    End Sub

    ''' <summary>
    ''' A reminder for the document, its date and description taken through frmRemEdit.
    ''' </summary>
    Private Sub ctxReminder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxReminder.Click
        Using frm As New frmRemEdit
            If frm.ShowDialog(Me) = DialogResult.OK Then
                Dim due As Date = Today
                ' The date must be in MM/dd/yyyy form, or ParseExact throws FormatException; with
                ' no date, the reminder is due today.
                If frm.ReminderDate IsNot Nothing Then due = Date.ParseExact(frm.ReminderDate, "MM/dd/yyyy", Globalization.CultureInfo.CurrentCulture)
                ' The reminder is attached to the selected document's ID; the menu opens only on
                ' document nodes.
                Dim reminder As New SchedulerInfo(due, If(frm.ReminderDesc, String.Empty), CType(vaultList.SelectedNode.Tag, docInfo).ID)
                RaiseEvent DataModified(True)
            End If
        End Using
    End Sub
#End Region

End Class
