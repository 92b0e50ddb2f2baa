' A dialog that builds an advanced search criterion from a search text, a cabinet, folder and
' subfolder chain of combo boxes filled from database tables, and an optional date condition. On
' load it fills the cabinets, then replays any Criteria set beforehand back into the controls. A
' user choice in the cabinet combo reloads the folders, and a choice in the folder combo reloads
' the subfolders. OK packs the current control state into a new advSearch, stores it in Criteria
' and sets the dialog result to OK. Criteria must be set before the form loads to be restored, and
' is read by the caller after the dialog returns.
Imports SystemUtilities.DBTools
Imports SystemUtilities

Public Class frmAdvancedSearch

    ''' <summary>
    ''' Backing field of Criteria. UpdateControls reads it at load and btOK_Click replaces it with a
    ''' new advSearch.
    ''' </summary>
    Private _CurrentCriteria As SystemUtilities.advSearch
    Public Property Criteria() As SystemUtilities.advSearch
        Get
            Return _CurrentCriteria
        End Get
        Set(ByVal value As SystemUtilities.advSearch)
            _CurrentCriteria = value
        End Set
    End Property

    Private Sub frmAdvancedSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Cabinets must be loaded first, because UpdateControls looks up the stored cabinet among
        ' the combo's items.
        LoadCabinets()
        UpdateControls()

    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click

        Dim searchText As String = TxtSearchField.Text
        ' Holds the placeholder with ID -1 when no cabinet is chosen. It is Nothing if
        ' LoadCabinets found an empty table and left the combo with no items.
        Dim cab As cabInfo = CmbCabinets.SelectedItem
        Dim fromDate As Date = Date.MinValue
        Dim toDate As Date = Date.MinValue
        Dim strCondition As String = Nothing
        Dim fld As folderInfo = Nothing
        Dim sfld As SubfolderInfo = Nothing

        ' A disabled combo leaves its value as Nothing. The placeholder entries in the enabled
        ' folder and subfolder combos carry ID 0.
        If CmbSubFolders.Enabled = True Then
            sfld = DirectCast(CmbSubFolders.SelectedItem, SubfolderInfo)
        End If

        If CmbFolders.Enabled = True Then
            fld = DirectCast(CmbFolders.SelectedItem, folderInfo)
        End If

        ' When the box is unchecked, fromDate stays Date.MinValue and strCondition stays Nothing.
        ' UpdateControls reads a MinValue FromDate as meaning that no date condition is set.
        ' toDate is filled only for "Between".
        If ChkUseDate.Checked = True Then
            fromDate = DateTimePicker1.Value
            strCondition = CmbOperator.SelectedItem.ToString
            If strCondition = "Between" Then toDate = DateTimePicker2.Value
        End If

        Criteria = New SystemUtilities.advSearch(searchText, cab, fld, sfld, fromDate, strCondition, toDate)
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub ChkUseDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkUseDate.CheckedChanged

        CmbOperator.SelectedText = String.Empty

        If ChkUseDate.Checked = True Then
            DateTimePicker1.Enabled = True
            DateTimePicker1.Value = Now
            DateTimePicker2.Visible = False
            LblAnd.Visible = False
            CmbOperator.Enabled = True
            ' The default is "On or After" (index 2). This also raises CmbOperator_SelectedIndexChanged, which hides
            ' the second picker, and gives btOK_Click a non-empty operator.
            CmbOperator.SelectedIndex = 2
        Else
            ' Unchecking disables every date control, so btOK_Click ignores them.
            DateTimePicker1.Enabled = False
            DateTimePicker2.Visible = False
            DateTimePicker2.Enabled = False
            LblAnd.Visible = False
            CmbOperator.Enabled = False
        End If

    End Sub

    Private Sub CmbOperator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbOperator.SelectedIndexChanged

        ' Only "Between" needs an end date, so only it shows the second picker and the "and"
        ' label.
        If CmbOperator.SelectedItem.ToString = "Between" Then
            DateTimePicker2.Visible = True
            LblAnd.Visible = True
            DateTimePicker2.Enabled = True
        Else
            LblAnd.Visible = False
            DateTimePicker2.Enabled = False
            DateTimePicker2.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' An empty table disables the combo and returns before any items are added. Otherwise the list
    ''' is the placeholder cabInfo(-1, "") at index 0, followed by one entry per row built from
    ''' autoid and name, with index 0 selected.
    ''' </summary>
    Private Sub LoadCabinets()
        Dim cabID As Long
        Dim sqlString As String = "Select count(*) from tblcabinet"
        Dim RowCount As Long = SystemUtilities.DBTools.ExecScalar(sqlString)

        If RowCount = 0 Then
            CmbCabinets.Enabled = False
            Return
        End If


        sqlString = "Select * from tblcabinet "
        CmbCabinets.Enabled = True
        CmbCabinets.Items.Clear()

        Dim cab As New cabInfo(-1, "")
        CmbCabinets.Items.Add(cab)


        Dim cbDS As System.Data.DataSet = SystemUtilities.DBTools.ExecQuery(sqlString)

        If cbDS.Tables(0).Rows.Count <> 0 Then
            Dim cabinet As cabInfo
            For i As Integer = 0 To cbDS.Tables(0).Rows.Count - 1
                cabID = cbDS.Tables(0).Rows(i).Item("autoid")
                cabinet = New SystemUtilities.cabInfo(cabID, CStr(cbDS.Tables(0).Rows(i).Item("name")))
                CmbCabinets.Items.Add(cabinet)
            Next
        End If

        CmbCabinets.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' With doFolders True it fills the folder combo from tblfolders rows whose cabinetid matches.
    ''' With False it fills the subfolder combo from tblsubdir rows whose parentID matches, and
    ''' cabinetID then holds a folder ID. Each list starts with a placeholder with ID 0, which is
    ''' selected.
    ''' </summary>
    Private Sub LoadFolders(ByVal cabinetID As Long, ByVal doFolders As Boolean)
        Dim flder As folderInfo
        If doFolders = True Then
            ' -1 is the cabinet placeholder's ID. The combo is disabled but its old items are not
            ' cleared.
            If cabinetID = -1 Then
                CmbFolders.Enabled = False
                Return
            End If

            flder = New SystemUtilities.folderInfo(0, cabinetID, "")

            Dim sqlString As String = "Select * from tblfolders where cabinetid = " & cabinetID
            CmbFolders.Enabled = True
            CmbFolders.Items.Clear()
            CmbFolders.Items.Add(flder)

            Dim fldrDS As System.Data.DataSet = SystemUtilities.DBTools.ExecQuery(sqlString)

            If fldrDS.Tables(0).Rows.Count <> 0 Then
                Dim fldr As folderInfo
                Dim fldrID As Long
                For i As Integer = 0 To fldrDS.Tables(0).Rows.Count - 1
                    fldrID = fldrDS.Tables(0).Rows(i).Item("autoid")
                    fldr = New folderInfo(fldrID, cabinetID, CStr(fldrDS.Tables(0).Rows(i).Item("name")))
                    CmbFolders.Items.Add(fldr)
                Next
            End If

            CmbFolders.SelectedIndex = 0
        Else
            ' The folder placeholder has ID 0, not -1. Committing the blank folder entry therefore
            ' skips this branch and lists the tblsubdir rows whose parentID is 0.
            If cabinetID = -1 Then
                CmbSubFolders.Enabled = False
                Return
            End If

            ' The second argument passed here is the parent folder's ID.
            Dim sf As SubfolderInfo = New SystemUtilities.SubfolderInfo(0, cabinetID, "")

            Dim sqlString As String = "Select * from tblsubdir where parentID = " & cabinetID
            CmbSubFolders.Enabled = True
            CmbSubFolders.Items.Clear()
            CmbSubFolders.Items.Add(sf)

            Dim fldrDS As System.Data.DataSet = SystemUtilities.DBTools.ExecQuery(sqlString)

            If fldrDS.Tables(0).Rows.Count <> 0 Then
                Dim fldr As SubfolderInfo
                Dim fldrID As Long
                For i As Integer = 0 To fldrDS.Tables(0).Rows.Count - 1
                    fldrID = fldrDS.Tables(0).Rows(i).Item("autoid")
                    fldr = New SubfolderInfo(fldrID, cabinetID, CStr(fldrDS.Tables(0).Rows(i).Item("name")))
                    CmbSubFolders.Items.Add(fldr)
                Next
            End If

            CmbSubFolders.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted is raised only by user choices, not by code that sets
    ''' SelectedIndex. For that reason UpdateControls calls LoadFolders itself.
    ''' </summary>
    Private Sub cmbCabinets_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCabinets.SelectionChangeCommitted

        LoadFolders(DirectCast(CmbCabinets.SelectedItem, cabInfo).ID, True)

    End Sub

    ''' <summary>
    ''' The SelectedIndex &gt; 0 checks skip the placeholders. For example, if the stored cabinet is
    ''' found at index 3, its folders are loaded and the stored folder is selected. If the folder
    ''' ends at index 0, or the folders were never loaded (index -1), no subfolders are loaded.
    ''' </summary>
    Private Sub UpdateControls()
        If Not _CurrentCriteria Is Nothing Then

            TxtSearchField.Text = _CurrentCriteria.GetSearchString
            SelectByID(CmbCabinets, _CurrentCriteria.Cabinet)
            If CmbCabinets.SelectedIndex > 0 Then
                LoadFolders(_CurrentCriteria.Cabinet.ID, True)
                SelectByID(CmbFolders, _CurrentCriteria.Folder)
            End If

            If CmbFolders.SelectedIndex > 0 Then
                LoadFolders(_CurrentCriteria.Folder.ID, False)
                SelectByID(CmbSubFolders, _CurrentCriteria.subFolder)
            End If

            If Not _CurrentCriteria.FromDate = Date.MinValue Then
                ' Checking the box raises ChkUseDate_CheckedChanged, which resets the picker to Now and the
                ' operator to index 2. The stored values must be assigned after it.
                ChkUseDate.Checked = True
                DateTimePicker1.Value = _CurrentCriteria.FromDate
                ' The case values must match the text and order of CmbOperator's items, since
                ' btOK_Click stores the item's text. An unrecognised value keeps index 2, set by
                ' the check handler.
                Select Case _CurrentCriteria.DateParam
                    Case "On"
                        CmbOperator.SelectedIndex = 0
                    Case "On or Before"
                        CmbOperator.SelectedIndex = 1
                    Case "On or After"
                        CmbOperator.SelectedIndex = 2
                    Case "Between"
                        CmbOperator.SelectedIndex = 3
                End Select
                ' Selecting index 3 already shows the second picker through CmbOperator_SelectedIndexChanged. This
                ' block also restores the stored end date.
                If _CurrentCriteria.DateParam = "Between" Then
                    DateTimePicker2.Visible = True
                    LblAnd.Visible = True
                    DateTimePicker2.Enabled = True
                    DateTimePicker2.Value = _CurrentCriteria.ToDate
                End If
            End If

        End If
    End Sub


    ''' <summary>
    ''' The lists hold new cabInfo, folderInfo and SubfolderInfo objects, so the stored one is found
    ''' by its ID; Nothing, or an ID no longer listed, leaves the selection as it is.
    ''' </summary>
    Private Shared Sub SelectByID(ByVal list As ComboBox, ByVal stored As Object)
        If stored Is Nothing Then Return
        For Each entry As Object In list.Items
            ' ID is read through late binding, so every list item must expose it. If several items
            ' match, the last one is selected.
            If entry.ID = stored.ID Then list.SelectedItem = entry
        Next
    End Sub

    Private Sub cmbFolders_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbFolders.SelectionChangeCommitted

        ' Reloads the subfolders under the folder the user picked.
        LoadFolders(DirectCast(CmbFolders.SelectedItem, folderInfo).ID, False)

    End Sub
End Class
