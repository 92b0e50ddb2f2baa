<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuBar = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAddDoc = New System.Windows.Forms.ToolStripMenuItem
        Me.FileSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangeServerMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangeServerSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenHelpMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.WebSiteMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGoogleGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.BlogMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SupportSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SupportMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpdatesMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpdatesSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusBar = New System.Windows.Forms.StatusStrip
        Me.ToolBar = New System.Windows.Forms.ToolStrip
        Me.AddDocumentButton = New System.Windows.Forms.ToolStripButton
        Me.ToolbarSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SearchLabel = New System.Windows.Forms.ToolStripLabel
        Me.SearchTextBox = New System.Windows.Forms.ToolStripTextBox
        Me.CabinetLabel = New System.Windows.Forms.ToolStripLabel
        Me.CabinetCombo = New System.Windows.Forms.ToolStripComboBox
        Me.SearchButton = New System.Windows.Forms.ToolStripSplitButton
        Me.AdvancedSearchMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ClearButton = New System.Windows.Forms.ToolStripButton
        Me.ContentPanel = New DevExpress.XtraEditors.PanelControl
        Me.Vault = New VaultBrowser
        Me.DocumentDisplay = New SystemUtilities.ucDisplayManager
        Me.MenuBar.SuspendLayout()
        Me.ToolBar.SuspendLayout()
        CType(Me.ContentPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContentPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuBar
        '
        Me.MenuBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.ToolsMenu, Me.HelpMenu})
        Me.MenuBar.Location = New System.Drawing.Point(0, 0)
        Me.MenuBar.Name = "MenuStrip1"
        Me.MenuBar.Size = New System.Drawing.Size(735, 24)
        Me.MenuBar.TabIndex = 0
        Me.MenuBar.Text = "MenuStrip1"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddDoc, Me.FileSeparator, Me.ExitMenuItem})
        Me.FileMenu.Name = "mnuFile"
        Me.FileMenu.Size = New System.Drawing.Size(35, 20)
        Me.FileMenu.Text = resources.GetString("mnuFile.Text")
        '
        'mnuAddDoc
        '
        Me.mnuAddDoc.Image = CType(resources.GetObject("mnuAddDoc.Image"), System.Drawing.Image)
        Me.mnuAddDoc.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnuAddDoc.Name = "mnuAddDoc"
        Me.mnuAddDoc.Size = New System.Drawing.Size(172, 30)
        Me.mnuAddDoc.Text = resources.GetString("mnuAddDoc.Text")
        Me.mnuAddDoc.ToolTipText = resources.GetString("mnuAddDoc.ToolTipText")
        '
        'FileSeparator
        '
        Me.FileSeparator.Name = "ToolStripMenuItem1"
        Me.FileSeparator.Size = New System.Drawing.Size(169, 6)
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "mnuExit"
        Me.ExitMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.ExitMenuItem.Size = New System.Drawing.Size(172, 30)
        Me.ExitMenuItem.Text = resources.GetString("mnuExit.Text")
        Me.ExitMenuItem.ToolTipText = resources.GetString("mnuExit.ToolTipText")
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsMenuItem, Me.ChangeServerSeparator, Me.ChangeServerMenuItem})
        Me.ToolsMenu.Name = "mnuTools"
        Me.ToolsMenu.Size = New System.Drawing.Size(44, 20)
        Me.ToolsMenu.Text = resources.GetString("mnuTools.Text")
        '
        'ChangeServerMenuItem
        '
        Me.ChangeServerMenuItem.Image = CType(resources.GetObject("mnuChangeServer.Image"), System.Drawing.Image)
        Me.ChangeServerMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ChangeServerMenuItem.Name = "mnuChangeServer"
        Me.ChangeServerMenuItem.Size = New System.Drawing.Size(222, 30)
        Me.ChangeServerMenuItem.Text = resources.GetString("mnuChangeServer.Text")
        '
        'ChangeServerSeparator
        '
        Me.ChangeServerSeparator.Name = "ToolStripMenuItem5"
        Me.ChangeServerSeparator.Size = New System.Drawing.Size(219, 6)
        '
        'OptionsMenuItem
        '
        Me.OptionsMenuItem.Image = CType(resources.GetObject("mnuOptions.Image"), System.Drawing.Image)
        Me.OptionsMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OptionsMenuItem.Name = "mnuOptions"
        Me.OptionsMenuItem.Size = New System.Drawing.Size(222, 30)
        Me.OptionsMenuItem.Text = resources.GetString("mnuOptions.Text")
        Me.OptionsMenuItem.ToolTipText = resources.GetString("mnuOptions.ToolTipText")
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenHelpMenuItem, Me.HelpSeparator, Me.WebSiteMenuItem, Me.mnuGoogleGroup, Me.BlogMenuItem, Me.SupportSeparator, Me.SupportMenuItem, Me.UpdatesMenuItem, Me.UpdatesSeparator, Me.AboutMenuItem})
        Me.HelpMenu.Name = "mnuHelp"
        Me.HelpMenu.Size = New System.Drawing.Size(40, 20)
        Me.HelpMenu.Text = resources.GetString("mnuHelp.Text")
        '
        'OpenHelpMenuItem
        '
        Me.OpenHelpMenuItem.Image = CType(resources.GetObject("mnuOpenHelp.Image"), System.Drawing.Image)
        Me.OpenHelpMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OpenHelpMenuItem.Name = "mnuOpenHelp"
        Me.OpenHelpMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.OpenHelpMenuItem.Size = New System.Drawing.Size(245, 30)
        Me.OpenHelpMenuItem.Text = resources.GetString("mnuOpenHelp.Text")
        Me.OpenHelpMenuItem.ToolTipText = resources.GetString("mnuOpenHelp.ToolTipText")
        '
        'HelpSeparator
        '
        Me.HelpSeparator.Name = "ToolStripMenuItem2"
        Me.HelpSeparator.Size = New System.Drawing.Size(242, 6)
        '
        'WebSiteMenuItem
        '
        Me.WebSiteMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WebSiteMenuItem.Name = "mnuWebSite"
        Me.WebSiteMenuItem.Size = New System.Drawing.Size(245, 30)
        Me.WebSiteMenuItem.Text = resources.GetString("mnuWebSite.Text")
        Me.WebSiteMenuItem.ToolTipText = resources.GetString("mnuWebSite.ToolTipText")
        '
        'mnuGoogleGroup
        '
        Me.mnuGoogleGroup.Image = CType(resources.GetObject("mnuGoogleGroup.Image"), System.Drawing.Image)
        Me.mnuGoogleGroup.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnuGoogleGroup.Name = "mnuGoogleGroup"
        Me.mnuGoogleGroup.Size = New System.Drawing.Size(245, 30)
        Me.mnuGoogleGroup.Text = resources.GetString("mnuGoogleGroup.Text")
        Me.mnuGoogleGroup.ToolTipText = resources.GetString("mnuGoogleGroup.ToolTipText")
        Me.mnuGoogleGroup.Visible = False
        '
        'BlogMenuItem
        '
        Me.BlogMenuItem.Image = CType(resources.GetObject("mnuBlog.Image"), System.Drawing.Image)
        Me.BlogMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BlogMenuItem.Name = "mnuBlog"
        Me.BlogMenuItem.Size = New System.Drawing.Size(245, 30)
        Me.BlogMenuItem.Text = resources.GetString("mnuBlog.Text")
        Me.BlogMenuItem.ToolTipText = resources.GetString("mnuBlog.ToolTipText")
        Me.BlogMenuItem.Visible = False
        '
        'SupportSeparator
        '
        Me.SupportSeparator.Name = "ToolStripMenuItem3"
        Me.SupportSeparator.Size = New System.Drawing.Size(242, 6)
        '
        'SupportMenuItem
        '
        Me.SupportMenuItem.Name = "mnuSupport"
        Me.SupportMenuItem.Size = New System.Drawing.Size(245, 30)
        Me.SupportMenuItem.Text = resources.GetString("mnuSupport.Text")
        Me.SupportMenuItem.ToolTipText = resources.GetString("mnuSupport.ToolTipText")
        '
        'UpdatesMenuItem
        '
        Me.UpdatesMenuItem.Image = CType(resources.GetObject("mnuUpdates.Image"), System.Drawing.Image)
        Me.UpdatesMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.UpdatesMenuItem.Name = "mnuUpdates"
        Me.UpdatesMenuItem.Size = New System.Drawing.Size(245, 30)
        Me.UpdatesMenuItem.Text = resources.GetString("mnuUpdates.Text")
        Me.UpdatesMenuItem.ToolTipText = resources.GetString("mnuUpdates.ToolTipText")
        '
        'UpdatesSeparator
        '
        Me.UpdatesSeparator.Name = "ToolStripMenuItem4"
        Me.UpdatesSeparator.Size = New System.Drawing.Size(242, 6)
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AboutMenuItem.Name = "mnuAbout"
        Me.AboutMenuItem.Size = New System.Drawing.Size(245, 30)
        Me.AboutMenuItem.Text = resources.GetString("mnuAbout.Text")
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 384)
        Me.StatusBar.Name = "StatusStrip1"
        Me.StatusBar.Size = New System.Drawing.Size(735, 22)
        Me.StatusBar.TabIndex = 1
        Me.StatusBar.Text = "StatusStrip1"
        '
        'ToolBar
        '
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddDocumentButton, Me.ToolbarSeparator, Me.SearchLabel, Me.SearchTextBox, Me.CabinetLabel, Me.CabinetCombo, Me.SearchButton, Me.SearchSeparator, Me.ClearButton})
        Me.ToolBar.Location = New System.Drawing.Point(0, 24)
        Me.ToolBar.Name = "ToolStrip1"
        Me.ToolBar.Size = New System.Drawing.Size(735, 31)
        Me.ToolBar.TabIndex = 2
        Me.ToolBar.Text = "ToolStrip1"
        '
        'AddDocumentButton
        '
        Me.AddDocumentButton.Image = CType(resources.GetObject("btAddDoc.Image"), System.Drawing.Image)
        Me.AddDocumentButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AddDocumentButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddDocumentButton.Name = "btAddDoc"
        Me.AddDocumentButton.Size = New System.Drawing.Size(114, 28)
        Me.AddDocumentButton.Text = resources.GetString("btAddDoc.Text")
        Me.AddDocumentButton.ToolTipText = resources.GetString("btAddDoc.ToolTipText")
        '
        'ToolbarSeparator
        '
        Me.ToolbarSeparator.Name = "ToolStripSeparator1"
        Me.ToolbarSeparator.Size = New System.Drawing.Size(6, 31)
        '
        'SearchLabel
        '
        Me.SearchLabel.Name = "lblSearch"
        Me.SearchLabel.Size = New System.Drawing.Size(63, 28)
        Me.SearchLabel.Text = "Search For"
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Name = "txtSearch"
        Me.SearchTextBox.Size = New System.Drawing.Size(160, 31)
        ' Mono lays a hosted text box out at its preferred width, which is 0 while it is empty.
        Me.SearchTextBox.TextBox.MinimumSize = New System.Drawing.Size(160, 0)
        Me.SearchTextBox.ToolTipText = "Enter search criteria here"
        '
        'CabinetLabel
        '
        Me.CabinetLabel.Name = "ToolStripLabel1"
        Me.CabinetLabel.Size = New System.Drawing.Size(57, 28)
        Me.CabinetLabel.Text = "In Cabinet"
        '
        'CabinetCombo
        '
        Me.CabinetCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CabinetCombo.Name = "cmbCabinetList"
        Me.CabinetCombo.Size = New System.Drawing.Size(175, 31)
        Me.CabinetCombo.ToolTipText = "You may choose to search a specific cabinet"
        '
        'SearchButton
        '
        Me.SearchButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AdvancedSearchMenuItem})
        Me.SearchButton.Image = CType(resources.GetObject("btSearch.Image"), System.Drawing.Image)
        Me.SearchButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SearchButton.Name = "btSearch"
        Me.SearchButton.Size = New System.Drawing.Size(80, 28)
        Me.SearchButton.Text = "Search"
        Me.SearchButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.SearchButton.ToolTipText = "Search the selected cabinet"
        '
        'AdvancedSearchMenuItem
        '
        Me.AdvancedSearchMenuItem.Name = "btAdvancedSearch"
        Me.AdvancedSearchMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.AdvancedSearchMenuItem.Text = "Advanced Search"
        Me.AdvancedSearchMenuItem.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        Me.AdvancedSearchMenuItem.ToolTipText = "Do an advanced search"
        '
        'SearchSeparator
        '
        Me.SearchSeparator.Name = "ToolStripSeparator2"
        Me.SearchSeparator.Size = New System.Drawing.Size(6, 31)
        '
        'ClearButton
        '
        Me.ClearButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ClearButton.Image = CType(resources.GetObject("btClear.Image"), System.Drawing.Image)
        Me.ClearButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ClearButton.Name = "btClear"
        Me.ClearButton.Size = New System.Drawing.Size(51, 28)
        Me.ClearButton.Text = "Clear"
        Me.ClearButton.ToolTipText = "Clear all criteria and search results"
        '
        'ContentPanel
        '
        Me.ContentPanel.Appearance.BackColor2 = System.Drawing.Color.Red
        Me.ContentPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.ContentPanel.Controls.Add(Me.Vault)
        Me.ContentPanel.Controls.Add(Me.DocumentDisplay)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 55)
        Me.ContentPanel.LookAndFeel.SkinName = "Blue"
        Me.ContentPanel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ContentPanel.Name = "PanelControl1"
        Me.ContentPanel.Size = New System.Drawing.Size(735, 329)
        Me.ContentPanel.TabIndex = 3
        '
        'Vault
        '
        Me.Vault.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Vault.Location = New System.Drawing.Point(5, 3)
        Me.Vault.Name = "Vault"
        Me.Vault.Size = New System.Drawing.Size(373, 321)
        Me.Vault.TabIndex = 2
        '
        'DocumentDisplay
        '
        Me.DocumentDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DocumentDisplay.Location = New System.Drawing.Point(384, 3)
        Me.DocumentDisplay.Name = "DocDisplay"
        Me.DocumentDisplay.Size = New System.Drawing.Size(346, 321)
        Me.DocumentDisplay.TabIndex = 1
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(735, 406)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.MenuBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuBar
        Me.MinimumSize = New System.Drawing.Size(743, 440)
        Me.Name = "frmMain"
        Me.Text = "eVU©-Professional Edition | Document Vault and workflow optimization system"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuBar.ResumeLayout(False)
        Me.MenuBar.PerformLayout()
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        CType(Me.ContentPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContentPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuBar As System.Windows.Forms.MenuStrip
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ContentPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents DocumentDisplay As SystemUtilities.ucDisplayManager
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddDoc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenHelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebSiteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupportSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SupportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdatesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdatesSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGoogleGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlogMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddDocumentButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SearchLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SearchTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents CabinetLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CabinetCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SearchSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClearButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Vault As VaultBrowser
    Friend WithEvents SearchButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents AdvancedSearchMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeServerMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeServerSeparator As System.Windows.Forms.ToolStripSeparator

End Class
