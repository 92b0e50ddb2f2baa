''' <summary>
''' Shows a cabinet, drawer and folder hierarchy from the database in a tree view, and lets the user
''' add, rename, delete and move its entries. Populate builds the tree from the top down. Each
''' node's Tag holds a cabInfo, folderInfo or SubfolderInfo that carries its database ID, while the
''' root and newly added placeholders have no Tag. A right-click selects a node and opens a context
''' menu set up for that Tag type. The menu's Add and Edit items start a label edit, and the
''' AfterLabelEdit handler then creates or renames the entry; Delete asks twice before removing it.
''' Dragging moves a drawer to another cabinet or a folder to another drawer, both in the tree and
''' through UpdateLocation, and edits, deletes and drops set IsChanged.
''' </summary>
Public Class ucRepositoryManager

    ''' <summary>
    ''' The Add menu sets this True and Edit sets it False, so finishEditingNode knows whether a
    ''' finished label edit should create a new entry or rename the selected one; drag and drop
    ''' never touches it.
    ''' </summary>
    Private fDraggingNode As Boolean = False
    ''' <summary>
    ''' Captured when a drag starts; canDrop and rehomeItem read its Tag, and EndDragNode clones it
    ''' and then removes it from the tree.
    ''' </summary>
    Private nodeDragNode As TreeNode

    ''' <summary>
    ''' Only ever set to True, after a valid label edit, a delete that passed both confirmations, or
    ''' a drop, and never reset, so it reports whether anything changed since the control was
    ''' created.
    ''' </summary>
    Private fIsChanged As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it fills repositoryView, which has to exist
        ' first.
        Populate()
    End Sub

    Public ReadOnly Property IsChanged() As Boolean
        Get
            Return fIsChanged
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the whole tree as one untagged root with image 0 and a child per cabinet sorted by
    ''' name; addCabinetNode and addFolderNode fill in each cabinet's drawers and their folders.
    ''' </summary>
    Private Sub Populate()
        Dim rootNode As New TreeNode
        rootNode.ImageIndex = 0
        rootNode.SelectedImageIndex = 0
        rootNode.Text = "Repository"

        repositoryView.Nodes.Clear()

        Dim lo As DataSet
        Dim i As Integer
        Dim newNode As TreeNode

        lo = DBTools.ExecQuery("SELECT * FROM cabinets ORDER BY name ASC")
        ' The row count converts to Boolean, so zero rows skips the loop and leaves the root with
        ' no children.
        If lo.Tables(0).Rows.Count Then
            For i = 0 To lo.Tables(0).Rows.Count - 1
                newNode = addCabinetNode(lo.Tables(0).Rows(i)("id"), lo.Tables(0).Rows(i)("name"))
                If newNode IsNot Nothing Then
                    rootNode.Nodes.Add(newNode)
                End If
            Next
        End If

        rootNode.Expand()
        repositoryView.Nodes.Add(rootNode)
    End Sub

    ''' <summary>
    ''' Builds one cabinet node with image 1 and a cabInfo tag, then adds a drawer node for each
    ''' drawers row whose cabinetID matches; addFolderNode issues one more query per drawer.
    ''' </summary>
    Private Function addCabinetNode(ByVal id As Long, ByVal name As String) As TreeNode
        Dim lo As DataSet
        Dim i As Integer
        Dim newNode As TreeNode
        Dim newFolder As TreeNode
        Dim folders As Long

        newNode = New TreeNode

        lo = DBTools.ExecQuery("SELECT * FROM drawers WHERE cabinetID=" & id)

        newNode.Tag = New cabInfo(id, name)
        newNode.ImageIndex = 1
        newNode.SelectedImageIndex = 1
        newNode.Text = name

        If lo.Tables(0).Rows.Count Then
            For i = 0 To lo.Tables(0).Rows.Count - 1
                newFolder = addFolderNode(lo.Tables(0).Rows(i)("id"), lo.Tables(0).Rows(i)("name"), id)
                If newFolder IsNot Nothing Then
                    newNode.Nodes.Add(newFolder)
                    folders += newFolder.Nodes.Count
                End If
            Next
        End If

        Return newNode
    End Function

    ''' <summary>
    ''' Builds a drawer node with image 2 and a folderInfo tag. Beneath it goes one leaf per folders
    ''' row whose drawerID equals this id, each with image 3 and a SubfolderInfo tag. Leaves get no
    ''' children, so the tree is at most four levels deep counting the root.
    ''' </summary>
    Private Function addFolderNode(ByVal id As Long, ByVal name As String, ByVal cabinetId As Long) As TreeNode
        Dim lo As DataSet
        Dim i As Integer
        Dim newNode As TreeNode
        Dim newSubfolder As TreeNode

        newNode = New TreeNode

        lo = DBTools.ExecQuery("SELECT * FROM folders WHERE drawerID=" & id)

        newNode.Tag = New folderInfo(id, cabinetId, name)
        newNode.ImageIndex = 2
        newNode.SelectedImageIndex = 2
        newNode.Text = name

        If lo.Tables(0).Rows.Count Then
            For i = 0 To lo.Tables(0).Rows.Count - 1
                newSubfolder = New TreeNode
                newSubfolder.Tag = New SubfolderInfo(lo.Tables(0).Rows(i)("id"), id, lo.Tables(0).Rows(i)("name"))
                newSubfolder.ImageIndex = 3
                newSubfolder.SelectedImageIndex = 3
                newSubfolder.Text = lo.Tables(0).Rows(i)("name")

                newNode.Nodes.Add(newSubfolder)
            Next
        End If

        Return newNode
    End Function

    ''' <summary>
    ''' Sets up the shared context menu for the level of the clicked node: 1 is the root, 2 a
    ''' cabinet, 3 a drawer, 4 a folder. The Add item's text names the child level it would create,
    ''' and the item is hidden for folders, which is why addNode has no branch for a SubfolderInfo
    ''' parent.
    ''' </summary>
    Private Sub setMenuStatus(ByVal action As Long)
        Select Case action
            Case 1
                ' If new root node
                mnuAddNode.Visible = True
                mnuEditNode.Visible = False
                mnuDeleteNode.Visible = False
                mnuConfigSec.Visible = False
                mnuSep1.Visible = False
                mnuSep2.Visible = False

                mnuAddNode.Text = "Create repository..."
            Case 2
                ' If cabinet selected
                mnuAddNode.Visible = True
                mnuEditNode.Visible = True
                mnuDeleteNode.Visible = True
                mnuConfigSec.Visible = False
                mnuSep1.Visible = True
                mnuSep2.Visible = True

                mnuAddNode.Text = "New file drawer..."
                mnuEditNode.Text = "Edit cabinet name..."
                mnuDeleteNode.Text = "Delete this cabinet..."
            Case 3
                ' If folder selected
                mnuAddNode.Visible = True
                mnuEditNode.Visible = True
                mnuDeleteNode.Visible = True
                mnuConfigSec.Visible = False
                mnuSep1.Visible = True
                mnuSep2.Visible = True

                mnuAddNode.Text = "New folder..."
                mnuEditNode.Text = "Edit drawer name..."
                mnuDeleteNode.Text = "Delete this drawer..."
            Case 4
                ' If subfolder selected
                mnuAddNode.Visible = False
                mnuEditNode.Visible = True
                mnuDeleteNode.Visible = True
                ' The security item shows only when the security_u row for this folder's ID has a
                ' status other than 0; the selected node is the one MouseDownNode picked, so its
                ' Tag is a SubfolderInfo here.
                mnuConfigSec.Visible = DBTools.ExecScalar("SELECT status FROM security_u WHERE nodeID=" & CType(repositoryView.SelectedNode.Tag, SubfolderInfo).ID) <> 0
                mnuSep1.Visible = False
                mnuSep2.Visible = True

                mnuEditNode.Text = "Edit folder name..."
                mnuDeleteNode.Text = "Delete this folder..."
        End Select

    End Sub

    ''' <summary>
    ''' Turns the placeholder that the Add menu created, which is still the selected node, into a
    ''' real entry. The parent's Tag decides the level: Nothing means the root, so a cabinet is
    ''' made. The new info object is built from the name, the current time formatted with
    ''' mcDateTimeString, and the Windows user name.
    ''' </summary>
    Private Sub addNode(ByVal strName As String, ByVal objParent As Object)
        Dim nc As cabInfo
        Dim nf As folderInfo
        Dim ns As SubfolderInfo

        Try
            If objParent Is Nothing Then
                nc = New cabInfo(strName, Now.ToString(mcDateTimeString), System.Environment.UserName)
                repositoryView.SelectedNode.Tag = nc
                repositoryView.SelectedNode.Text = nc.Description
                repositoryView.SelectedNode.SelectedImageIndex = 1
                repositoryView.SelectedNode.ImageIndex = 1
            Else
                If TypeOf objParent Is cabInfo Then
                    nf = New folderInfo(CType(objParent, cabInfo).ID, strName, Now.ToString(mcDateTimeString), System.Environment.UserName)
                    repositoryView.SelectedNode.Tag = nf
                    repositoryView.SelectedNode.Text = nf.Description
                    repositoryView.SelectedNode.SelectedImageIndex = 2
                    repositoryView.SelectedNode.ImageIndex = 2
                ElseIf TypeOf objParent Is folderInfo Then
                    ns = New SubfolderInfo(CType(objParent, folderInfo).ID, strName, Now.ToString(mcDateTimeString), System.Environment.UserName)
                    repositoryView.SelectedNode.Tag = ns
                    repositoryView.SelectedNode.Text = ns.Description
                    repositoryView.SelectedNode.SelectedImageIndex = 3
                    repositoryView.SelectedNode.ImageIndex = 3
                End If
            End If
        Catch ex As Exception
            ' On any exception the error is logged and the placeholder keeps no Tag, so later
            ' right-clicks give it the root menu layout.
            myLogging.LogError(ex, TraceEventType.Error, "", MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Renames through the tagged object's UpdateDescription, and copies its Description back to
    ''' the selected node only when that call returns True.
    ''' </summary>
    Private Sub RenameNode(ByVal strNewValue As String, ByVal objObject As Object)
        Try
            If TypeOf objObject Is cabInfo Then
                If CType(objObject, cabInfo).UpdateDescription(strNewValue) Then
                    repositoryView.SelectedNode.Text = CType(objObject, cabInfo).Description
                End If
            ElseIf TypeOf objObject Is folderInfo Then
                If CType(objObject, folderInfo).UpdateDescription(strNewValue) Then
                    repositoryView.SelectedNode.Text = CType(objObject, folderInfo).Description
                End If
            ElseIf TypeOf objObject Is SubfolderInfo Then
                If CType(objObject, SubfolderInfo).UpdateDescription(strNewValue) Then
                    repositoryView.SelectedNode.Text = CType(objObject, SubfolderInfo).Description
                End If
            End If

        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Error, "Failed to change name in database.", MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Asks twice, with each dialog defaulting to No, and goes on only if both answers are Yes; the
    ''' node leaves the tree only when the object's Delete returns True.
    ''' </summary>
    Private Sub deleteNode(ByVal toDelete As TreeNode)
        Dim dr As DialogResult

        dr = MessageBox.Show("Deleting this will cause any drawers, folders, and subfolders inside of the selected tab to be lost as well.  Do you wish to continue?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

        If dr = DialogResult.No Then Exit Sub

        dr = MessageBox.Show("Pressing 'Yes' below will remove the item from the repository.  Are you absolutely sure about this?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

        If dr = DialogResult.No Then Exit Sub

        Try
            If TypeOf toDelete.Tag Is cabInfo Then
                If CType(toDelete.Tag, cabInfo).Delete Then
                    toDelete.Remove()
                End If
            ElseIf TypeOf toDelete.Tag Is folderInfo Then
                If CType(toDelete.Tag, folderInfo).Delete Then
                    toDelete.Remove()
                End If
            ElseIf TypeOf toDelete.Tag Is SubfolderInfo Then
                If CType(toDelete.Tag, SubfolderInfo).Delete Then
                    toDelete.Remove()
                End If
            End If
            ' Set even when Delete returned False, as long as nothing threw.
            fIsChanged = True
        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Error, "Failed to change name in database.", MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
        End Try
    End Sub

    Private Sub checkError()

    End Sub

    ''' <summary>
    ''' Allows exactly two moves: a folderInfo onto a cabInfo, and a SubfolderInfo onto a
    ''' folderInfo. The untagged root and empty space are refused, and a cabinet can never be
    ''' dragged. For example, a folderInfo dropped on a SubfolderInfo is stopped by the third test,
    ''' while one dropped on a cabInfo passes every test and returns True.
    ''' </summary>
    Private Function canDrop(ByVal nodeDropTarget As TreeNode) As Boolean
        If nodeDropTarget Is Nothing OrElse nodeDropTarget.Tag Is Nothing Then Return False

        If TypeOf nodeDragNode.Tag Is SubfolderInfo And TypeOf nodeDropTarget.Tag Is cabInfo Then Return False
        If TypeOf nodeDragNode.Tag Is SubfolderInfo And TypeOf nodeDropTarget.Tag Is SubfolderInfo Then Return False
        If TypeOf nodeDragNode.Tag Is folderInfo And TypeOf nodeDropTarget.Tag Is SubfolderInfo Then Return False
        If TypeOf nodeDragNode.Tag Is folderInfo And TypeOf nodeDropTarget.Tag Is folderInfo Then Return False
        If TypeOf nodeDragNode.Tag Is cabInfo Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Saves a drop that canDrop accepted, so the casts match: a cabinet parent means the dragged
    ''' Tag is a folderInfo, a drawer parent means it is a SubfolderInfo, and the parent's ID
    ''' becomes the new location.
    ''' </summary>
    Private Sub rehomeItem(ByVal newParent As TreeNode)

        If TypeOf newParent.Tag Is cabInfo Then
            CType(nodeDragNode.Tag, folderInfo).UpdateLocation(CType(newParent.Tag, cabInfo).ID)
        ElseIf TypeOf newParent.Tag Is folderInfo Then
            CType(nodeDragNode.Tag, SubfolderInfo).UpdateLocation(CType(newParent.Tag, folderInfo).ID)
        End If

    End Sub

    ' End Repository Editor Functions
    ' Repository Editor Handling
    Private Sub MouseDownNode(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles repositoryView.MouseDown
        ' A TreeView does not select a node on right-click by default, so the node under the
        ' pointer is selected here; every menu handler acts on SelectedNode.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            repositoryView.SelectedNode = repositoryView.GetNodeAt(e.X, e.Y)
        End If
    End Sub


    Private Sub MouseUpNode(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles repositoryView.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim screenPos As Point, clientPos As Point, loc As Point
            loc.X = e.X
            loc.Y = e.Y
            Dim at As TreeNode = repositoryView.GetNodeAt(loc)
            If at Is Nothing Then Exit Sub

            ' The first matching Tag type picks the menu layout and jumps straight to showing the
            ' menu; an untagged node, whether the root or a placeholder, gets the root layout.
            If at.Tag Is Nothing Then setMenuStatus(1) : GoTo skipDetection
            If TypeOf at.Tag Is cabInfo Then setMenuStatus(2) : GoTo skipDetection
            If TypeOf at.Tag Is folderInfo Then setMenuStatus(3) : GoTo skipDetection
            If TypeOf at.Tag Is SubfolderInfo Then setMenuStatus(4) : GoTo skipDetection
skipDetection:
            ' The hit point is in tree coordinates, so it goes through screen coordinates into
            ' this control's coordinates, which is the space ctxNodeMenu.Show(Me, ...) expects.
            screenPos = repositoryView.PointToScreen(loc)
            clientPos = Me.PointToClient(screenPos)
            ctxNodeMenu.Show(Me, clientPos)
        End If
    End Sub

    ''' <summary>
    ''' One handler for all four menu items, told apart by sender; clicking empty space left
    ''' SelectedNode as Nothing, so the handler exits then.
    ''' </summary>
    Private Sub detectMenuItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddNode.Click, mnuDeleteNode.Click, mnuEditNode.Click, mnuConfigSec.Click
        If repositoryView.SelectedNode Is Nothing Then Exit Sub

        If sender Is mnuAddNode Then
            ' Add inserts an untagged child with image 4 under the selected node, selects it and
            ' opens its label for editing; finishEditingNode then builds the entry from the typed
            ' name.
            fDraggingNode = True

            Dim newNode As New TreeNode
            newNode.ImageIndex = 4
            newNode.SelectedImageIndex = 4
            repositoryView.SelectedNode.Nodes.Add(newNode)
            repositoryView.SelectedNode = newNode
            ' LabelEdit is switched on only for an edit started from the menu, and
            ' finishEditingNode switches it off again after a valid name.
            repositoryView.LabelEdit = True
            repositoryView.SelectedNode.BeginEdit()
        ElseIf sender Is mnuEditNode Then
            fDraggingNode = False
            repositoryView.LabelEdit = True
            repositoryView.SelectedNode.BeginEdit()
        ElseIf sender Is mnuDeleteNode Then
            deleteNode(repositoryView.SelectedNode)
        ElseIf sender Is mnuConfigSec Then
        End If

    End Sub

    Private Sub finishEditingNode(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles repositoryView.AfterLabelEdit
        ' Upper bound 3 gives four characters, the ones listed in the notice below.
        Dim invalidChars As Char() = New Char(3) {ChrW(39), ChrW(42), ChrW(59), ChrW(33)}

        ' A Nothing label means the edit ended with no new text, and nothing is done.
        If e.Label IsNot Nothing Then
            If e.Label.Length > 0 Then
                ' For example, "Bob's" has an apostrophe at index 3, so IndexOfAny returns 3
                ' rather than -1 and the edit is rejected and reopened.
                If e.Label.IndexOfAny(invalidChars) = -1 Then
                    e.Node.EndEdit(False)
                    ' A new node's parent Tag tells addNode what kind of entry to make, while a
                    ' rename passes the node's own Tag.
                    If fDraggingNode = True Then
                        ' Creating a new (sub)folder
                        addNode(e.Label, repositoryView.SelectedNode.Parent.Tag)
                    Else
                        ' Renaming currently existing folder
                        RenameNode(e.Label, repositoryView.SelectedNode.Tag)
                    End If
                    fIsChanged = True
                    repositoryView.LabelEdit = False
                Else
                    e.CancelEdit = True
                    MessageBox.Show("The repository item specified has invalid characters.  Please ensure that there is not an apostraphe ('), asterik (*), semicolon (;), exclamation point, or any other special characters in the name of the repository.", "Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    e.Node.BeginEdit()
                End If
            Else
                e.CancelEdit = True
                MessageBox.Show("The name of the repository entry can't be blank.  Please try again.", "Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Node.BeginEdit()
            End If
        End If
    End Sub

    Private Sub EndDragNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles repositoryView.DragDrop
        Dim dest As TreeNode
        Dim pt As Point
        ' Drops are ignored unless a drag started from a tagged node.
        If nodeDragNode Is Nothing OrElse nodeDragNode.Tag Is Nothing Then Exit Sub

        ' Only TreeNode data is accepted; e.X and e.Y are screen coordinates, which is why they
        ' are converted before the hit test.
        If e.Data.GetDataPresent(nodeDragNode.GetType) Then
            Dim loc As New Point(e.X, e.Y)
            ' Convert the screen position to a client position
            pt = repositoryView.PointToClient(loc)

            ' Get the node at this point
            dest = repositoryView.GetNodeAt(pt)

            ' A refused target shows a notice and leaves both the tree and the database unchanged.
            If Not canDrop(dest) Then MessageBox.Show("The item can not be rehomed to that item.  Repositories, Drawers, and Folders can be moved to another, but it's limited to what that item can contain.", "Notice", MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub

            Dim movedNode As TreeNode = CType(e.Data.GetData(nodeDragNode.GetType), TreeNode)

            ' A clone, including its children, goes under the target and the original is then
            ' removed; only after that does rehomeItem write the new parent to the database.
            dest.Nodes.Add(CType(movedNode.Clone, TreeNode))

            dest.ExpandAll()

            movedNode.Remove()

            rehomeItem(dest)
            fIsChanged = True
        End If
    End Sub

    Private Sub DragNode(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles repositoryView.ItemDrag
        ' Set the drag node and initiate the DragDrop
        nodeDragNode = CType(e.Item, TreeNode)
        ' The root has no parent and is never dragged, although nodeDragNode is still set to it.
        If nodeDragNode.Parent Is Nothing Then Exit Sub
        DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    Private Sub dragNodeEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles repositoryView.DragEnter
        ' Every drag entering the tree is shown as a move; canDrop checks targets only at drop
        ' time.
        e.Effect = DragDropEffects.Move
    End Sub

End Class
