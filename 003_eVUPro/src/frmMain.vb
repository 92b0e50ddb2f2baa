' The application's main window routes toolbar, menu and keyboard input to a document vault
' control, a document display control and several modal dialogs. The constructor checks for an
' update, shows a splash screen on a second thread, loads the cabinet list, runs an empty search
' and logs an audit event before closing the splash. Searches go to the vault control. Selecting a
' vault node sends its document to the display. Three fields carry state between dialog openings:
' the last advanced criteria, the scanner flag and the admin-dialog gate.
Imports SystemUtilities
Imports System.IO

Public Class frmMain
    ''' <summary>
    ''' Passed into the add-document dialog as NoScanner and read back after it closes, so the
    ''' dialog's scanner state carries over between openings.
    ''' </summary>
    Private ScannerStarted As Boolean = False
    ''' <summary>
    ''' Stays Nothing until an advanced search is accepted; after that it is passed back into the
    ''' dialog so the earlier criteria reappear.
    ''' </summary>
    Private ucSrch As SystemUtilities.advSearch ' This object contains the "advanced search" criteria
    ''' <summary>
    ''' Starts True and becomes False once the admin dialog returns Abort; from then on ShowAdmin
    ''' shows only a message.
    ''' </summary>
    Private Initial_Run As Boolean = True
    ''' <summary>
    ''' Assigned on the splash thread and polled by the constructor, which must not invoke Close
    ''' until the form exists and has a handle.
    ''' </summary>
    Private frmSplash As frmAbout

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        UpdateSystem()

        Dim ScreenThread As System.Threading.Thread
        ' ShowDialog gives the splash its own message loop on this thread, so it keeps painting
        ' while the constructor does database work on the calling thread.
        ScreenThread = New System.Threading.Thread(AddressOf ShowLoadScreen)
        ScreenThread.Start()

        LoadCabinetList()
        ' Resets the controls and runs an empty search, so the window opens with the initial
        ' result list and the "all cabinets" entry selected.
        btClear_Click()

        Me.Text = mySystem.SystemTitle

        myLogging.AuditEvent(myLogging.AuditValues.Start_application, String.Empty)

        ' The splash thread is ended only after the cabinet list, the initial search and the
        ' start audit have finished.
        ' Under Mono an abort that lands in the splash's painting breaks GDI+, so the splash is
        ' first closed on its own thread and its thread has ended.
        Do While ScreenThread.IsAlive AndAlso (frmSplash Is Nothing OrElse Not frmSplash.IsHandleCreated)
            ' If the splash thread ends before its handle exists, IsAlive turns false and the loop
            ' still exits.
            System.Threading.Thread.Sleep(10)
        Loop
        ' Invoke runs Close on the thread that created the splash; closing ends its ShowDialog,
        ' ShowLoadScreen then disposes it and returns, and Join can complete.
        If ScreenThread.IsAlive Then frmSplash.Invoke(New MethodInvoker(AddressOf frmSplash.Close))
        ScreenThread.Join()
        ScreenThread.Abort()
        ' Startup stops only when both conditions hold.
        ' The message loop has not started yet, so the form closes itself once it is shown.
        If Not mySystem.SystemFull And mySystem.StartUpError Then
            AddHandler Me.Shown, Sub() Me.Close()
        End If

    End Sub

#Region "Form Events"
    Private Sub SearchTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SearchTextBox.KeyDown

        ' Enter runs the same path as clicking Search, and Handled stops the key from being
        ' processed further.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            SearchButton.PerformClick()
        End If

    End Sub

#End Region

#Region "Vault Events"
    Private Sub Vault_SelectionChanged(ByVal hasDocument As Boolean) Handles Vault.SelectionChanged
        DocumentDisplay.ClearDisplay()
        If hasDocument Then
            ' The node's Tag must hold a docInfo; CType throws InvalidCastException for any other
            ' type.
            DocumentDisplay.DisplayDoc = CType(Vault.SelectedNode.Tag, docInfo)
        End If
    End Sub

    Private Sub Vault_ActionRequested(ByVal action As Integer) Handles Vault.ActionRequested
        DocumentDisplay.DocumentAction(action)
    End Sub
#End Region

#Region "Toolbar Events"
    ''' <summary>
    ''' One handler serves four controls and picks the branch by comparing sender references.
    ''' </summary>
    Private Sub ToolbarEvents(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddDocumentButton.Click, ClearButton.Click, SearchButton.Click, AdvancedSearchMenuItem.Click
        If sender Is SearchButton Then
            DoSimpleSearch()
        ElseIf sender Is AdvancedSearchMenuItem Then
            DoAdvancedSearch()
        ElseIf sender Is ClearButton Then
            btClear_Click()
        ElseIf sender Is AddDocumentButton Then
            btAddDoc_Click()
        End If
    End Sub
#End Region

#Region "Menu Item Events"
    Private Sub MenuEvents(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddDoc.Click, ExitMenuItem.Click, OptionsMenuItem.Click, AboutMenuItem.Click, OpenHelpMenuItem.Click, WebSiteMenuItem.Click, SupportMenuItem.Click, UpdatesMenuItem.Click, mnuGoogleGroup.Click, BlogMenuItem.Click, ChangeServerMenuItem.Click
        If sender Is AboutMenuItem Then
            ShowAbout()
        ElseIf sender Is mnuAddDoc Then
            btAddDoc_Click()
        ElseIf sender Is ExitMenuItem Then
            ' The exit path writes the audit entry first, then releases the displayed document and
            ' deletes the working files before Application.Exit.
            myLogging.AuditEvent(myLogging.AuditValues.Exit_application, String.Empty)
            DocumentDisplay.ClearDisplay()
            Me.CleanWorkFiles()
            Application.Exit()
        ElseIf sender Is UpdatesMenuItem Then
            mySystem.TriggerTask(mySystem.TriggerType.CheckForUpdates)
        ElseIf sender Is WebSiteMenuItem Then
            mySystem.TriggerTask(mySystem.TriggerType.OpenWebSite)
        ElseIf sender Is mnuGoogleGroup Then
            mySystem.TriggerTask(mySystem.TriggerType.GoogleGroup)
        ElseIf sender Is BlogMenuItem Then
            mySystem.TriggerTask(mySystem.TriggerType.Blog)
        ElseIf sender Is OpenHelpMenuItem Then
            mySystem.TriggerTask(mySystem.TriggerType.helpFile)
        ElseIf sender Is OptionsMenuItem Then
            ShowAdmin()
        ElseIf sender Is SupportMenuItem Then
            mySystem.TriggerTask(mySystem.TriggerType.EmailSupport)
        ElseIf sender Is ChangeServerMenuItem Then
            ChangeServer()
        End If

    End Sub
#End Region

#Region "Helpers"
    ''' <summary>
    ''' With an empty cabinet table the search controls are disabled and the combo is left as it
    ''' was; otherwise the combo is rebuilt with a synthetic entry at index 0, followed by one entry
    ''' per row.
    ''' </summary>
    Private Sub LoadCabinetList()
        Dim allCabinets As cabInfo
        Dim ds As DataSet
        Dim sql As String = "Select count(*) from tblcabinet"
        If CLng(DBTools.ExecScalar(sql)) = 0 Then
            EnableSearch(False)
            Exit Sub
        End If
        sql = "Select * from tblcabinet "
        EnableSearch(True)
        CabinetCombo.Items.Clear()
        ' ID -1 marks the "all cabinets" entry; DoSimpleSearch sends it to the vault as cabinet 0.
        allCabinets = New cabInfo(-1, "")
        CabinetCombo.Items.Add(allCabinets)
        ds = DBTools.ExecQuery(sql)
        If ds.Tables(0).Rows.Count <> 0 Then
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim cab As New cabInfo(CLng(ds.Tables(0).Rows(i)("autoid")), CStr(ds.Tables(0).Rows(i)("name")))
                CabinetCombo.Items.Add(cab)
            Next
        End If
        CabinetCombo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The inner Try lets one undeletable file be logged without stopping the loop; the outer Try
    ''' covers failures in listing the directory.
    ''' </summary>
    Private Sub CleanWorkFiles()
        Dim workDir As New DirectoryInfo(mySystem.ApplicationWorkingDir)
        Try
            For Each workFile As FileInfo In workDir.GetFiles("*")
                Try
                    workFile.Delete()
                Catch ex As Exception
                    myLogging.LogError(ex, TraceEventType.Error, "", MessageBoxIcon.Error, MessageBoxButtons.OK, False, False)
                End Try
            Next
        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Error, "", MessageBoxIcon.Error, MessageBoxButtons.OK, False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Port 3306 is left out of the server string and any other port is appended, so host "db1"
    ''' with port 3307 becomes "db1:3307". The string is saved to system.ini and also applied to
    ''' DBTools for the running session. The dialog is disposed whether it was accepted or
    ''' cancelled.
    ''' </summary>
    Private Sub ChangeServer()
        Dim frmServer As New frmServerSelect
        Dim server As String = String.Empty
        If frmServer.ShowDialog(Me) = DialogResult.OK Then
            server = frmServer.Server
            If frmServer.ServerPort <> 3306 Then
                server = server & ":" & CStr(frmServer.ServerPort)
            End If
            Dim serverSection As Section
            ' The INIFile is built from scratch and holds only the "db" section with its single
            ' "db" key.
            Dim ini As New INIFile
            serverSection = New Section("db")
            Dim serverKey As New Key
            serverKey.Name = "db"
            serverKey.Value = server
            serverSection.Keys.Add(serverKey)
            ini.Sections.Add(serverSection)
            ini.SaveFile(Path.Combine(mySystem.ApplicationDBPath, "system.ini"))
            DBTools.ServerString = server
            MessageBox.Show("" & server, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        frmServer.Dispose()
    End Sub

    ''' <summary>
    ''' The add-document controls are not included, so adding stays possible while searching is
    ''' disabled.
    ''' </summary>
    Private Sub EnableSearch(ByVal enable As Boolean)
        CabinetCombo.Enabled = enable
        SearchTextBox.Enabled = enable
        SearchButton.Enabled = enable
        AdvancedSearchMenuItem.Enabled = enable
        ClearButton.Enabled = enable
    End Sub

    Private Sub UpdateSystem()
        Dim updater As New clsAutoDownload
        updater.AppTempPath = mySystem.ApplicationUpdateDir
        ' The question defaults to No (Button2), so pressing Enter skips the update.
        If updater.CheckForLocalUpdate() AndAlso MessageBox.Show("", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            updater.CleanRestart()
            AddHandler Me.Shown, Sub() Me.Close()
        End If
    End Sub

    Private Sub DoSimpleSearch()
        ' An empty search box does nothing, so no vault search is run.
        If SearchTextBox.Text = String.Empty Then Exit Sub
        If CType(CabinetCombo.SelectedItem, cabInfo).ID = -1 Then
            Vault.SetCabinet(0)
        Else
            Vault.SetCabinet(CType(CabinetCombo.SelectedItem, cabInfo).ID)
        End If
        Vault.Search(SearchTextBox.Text)
        ' Runs after the search because the previously displayed document may not be among the new
        ' results.
        DocumentDisplay.ClearDisplay()
    End Sub

    Private Sub DoAdvancedSearch()
        Dim frmSearch As New frmAdvancedSearch
        If ucSrch IsNot Nothing Then
            frmSearch.Criteria = ucSrch
        End If
        If frmSearch.ShowDialog(Me) = DialogResult.OK Then
            ucSrch = frmSearch.Criteria
            ' The text box shows the criteria as a search string, and the cabinet index is copied
            ' from the dialog's combo.
            SearchTextBox.Text = frmSearch.Criteria.GetSearchString
            CabinetCombo.SelectedIndex = frmSearch.CmbCabinets.SelectedIndex
            Vault.AdvancedSearch(frmSearch.Criteria)
        End If
        frmSearch.Dispose()
        ' Runs whether the dialog was accepted or cancelled.
        DocumentDisplay.ClearDisplay()
    End Sub

    Private Sub btClear_Click()
        SearchTextBox.Text = String.Empty
        SearchTextBox.Focus()
        DocumentDisplay.ClearDisplay()
        Vault.ClearResults()
        Vault.SetCabinet(0)
        Vault.Search(String.Empty)
        ' Setting SelectedIndex to 0 on an empty combo throws ArgumentOutOfRangeException, hence
        ' the count check.
        If CabinetCombo.Items.Count <> 0 Then
            CabinetCombo.SelectedIndex = 0
        End If
    End Sub

    Private Sub btAddDoc_Click()
        ' When mySystem.SystemFull is False, only a message is shown and the dialog is not opened.
        If Not mySystem.SystemFull Then
            MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim frmAdd As New frmAddDocument
        frmAdd.NoScanner = ScannerStarted
        If frmAdd.ShowDialog(Me) = DialogResult.OK Then
            Vault.ShowDocument(frmAdd.DocItem.ID)
            btClear_Click()
        End If
        ' Read back whatever the dialog result, so a cancelled dialog still updates the scanner
        ' flag.
        ScannerStarted = frmAdd.NoScanner
        frmAdd.Dispose()
    End Sub

    Private Sub ShowAbout()
        Dim frmAbt As New frmAbout
        ' Reuses the splash form as a modal About box, with a fixed border and a visible OK
        ' button.
        frmAbt.FormBorderStyle = FormBorderStyle.FixedSingle
        frmAbt.GetOkButton.Visible = True
        frmAbt.ShowDialog(Me)
        frmAbt.Dispose()
    End Sub

    Private Sub ShowAdmin()
        If Not Initial_Run Then
            MessageBox.Show("")
            Exit Sub
        End If
        Dim frmAdmin As New frmSysAdmin
        If frmAdmin.ShowDialog(Me) = DialogResult.Abort Then
            Initial_Run = False
        End If
        ' Checked whatever the dialog returned; a changed repository reloads the cabinets and
        ' resets the search.
        If frmAdmin.RepositoryChanged Then
            LoadCabinetList()
            btClear_Click()
        End If
        frmAdmin.Dispose()
    End Sub

    Private Sub ShowLoadScreen()
        ' Assigned before the Try so the constructor's polling loop can see the form while
        ' ShowDialog is still creating it.
        frmSplash = New frmAbout
        Try
            frmSplash.TopMost = True
            frmSplash.ShowDialog()
        Catch ex As Exception
        Finally
            frmSplash.Dispose()
        End Try
    End Sub
#End Region
End Class
