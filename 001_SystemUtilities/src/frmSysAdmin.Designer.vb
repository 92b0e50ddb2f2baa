<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSysAdmin

  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
  Friend WithEvents PermissionsTab As System.Windows.Forms.TabPage
  Friend WithEvents PermissionManager As SystemUtilities.ucPermissionManager
  Friend WithEvents AuditTab As System.Windows.Forms.TabPage
  Friend WithEvents CloseButton As System.Windows.Forms.Button
  Friend WithEvents LicenseTab As System.Windows.Forms.TabPage
  Friend WithEvents BackupTab As System.Windows.Forms.TabPage
  Friend WithEvents RestoreTab As System.Windows.Forms.TabPage
  Friend WithEvents RepositoryTab As System.Windows.Forms.TabPage
  Friend WithEvents NotificationsTab As System.Windows.Forms.TabPage
  Friend WithEvents RepositoryManager As SystemUtilities.ucRepositoryManager
  Friend WithEvents AuditManager As SystemUtilities.ucAuditManager
  Friend WithEvents LicenseManager As SystemUtilities.ucLicenseManager
  Friend WithEvents NotificationsView As SystemUtilities.ucNotifications
  Friend WithEvents BackupPanel As SystemUtilities.ucBackup
  Friend WithEvents RestorePanel As SystemUtilities.ucRestore
  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSysAdmin))
    Me.MainTabControl = New System.Windows.Forms.TabControl()
    Me.PermissionsTab = New System.Windows.Forms.TabPage()
    Me.PermissionManager = New SystemUtilities.ucPermissionManager()
    Me.RepositoryTab = New System.Windows.Forms.TabPage()
    Me.RepositoryManager = New SystemUtilities.ucRepositoryManager()
    Me.AuditTab = New System.Windows.Forms.TabPage()
    Me.AuditManager = New SystemUtilities.ucAuditManager()
    Me.LicenseTab = New System.Windows.Forms.TabPage()
    Me.LicenseManager = New SystemUtilities.ucLicenseManager()
    Me.NotificationsTab = New System.Windows.Forms.TabPage()
    Me.NotificationsView = New SystemUtilities.ucNotifications()
    Me.BackupTab = New System.Windows.Forms.TabPage()
    Me.BackupPanel = New SystemUtilities.ucBackup()
    Me.RestoreTab = New System.Windows.Forms.TabPage()
    Me.RestorePanel = New SystemUtilities.ucRestore()
    Me.CloseButton = New System.Windows.Forms.Button()
    Me.MainTabControl.SuspendLayout()
    Me.PermissionsTab.SuspendLayout()
    Me.RepositoryTab.SuspendLayout()
    Me.AuditTab.SuspendLayout()
    Me.LicenseTab.SuspendLayout()
    Me.NotificationsTab.SuspendLayout()
    Me.BackupTab.SuspendLayout()
    Me.RestoreTab.SuspendLayout()
    Me.SuspendLayout()
    '
    'MainTabControl
    '
    Me.MainTabControl.Controls.Add(Me.PermissionsTab)
    Me.MainTabControl.Controls.Add(Me.RepositoryTab)
    Me.MainTabControl.Controls.Add(Me.AuditTab)
    Me.MainTabControl.Controls.Add(Me.LicenseTab)
    Me.MainTabControl.Controls.Add(Me.NotificationsTab)
    Me.MainTabControl.Controls.Add(Me.BackupTab)
    Me.MainTabControl.Controls.Add(Me.RestoreTab)
    Me.MainTabControl.Location = New System.Drawing.Point(12, 12)
    Me.MainTabControl.Name = "MainTabControl"
    Me.MainTabControl.SelectedIndex = 0
    Me.MainTabControl.Size = New System.Drawing.Size(483, 536)
    Me.MainTabControl.TabIndex = 0
    '
    'PermissionsTab
    '
    Me.PermissionsTab.Controls.Add(Me.PermissionManager)
    Me.PermissionsTab.Location = New System.Drawing.Point(4, 22)
    Me.PermissionsTab.Name = "PermissionsTab"
    Me.PermissionsTab.Padding = New System.Windows.Forms.Padding(3)
    Me.PermissionsTab.Size = New System.Drawing.Size(475, 510)
    Me.PermissionsTab.TabIndex = 0
    Me.PermissionsTab.Text = "Permissions"
    Me.PermissionsTab.UseVisualStyleBackColor = True
    '
    'PermissionManager
    '
    Me.PermissionManager.BackColor = System.Drawing.SystemColors.Control
    Me.PermissionManager.Location = New System.Drawing.Point(6, 6)
    Me.PermissionManager.Name = "PermissionManager"
    Me.PermissionManager.Size = New System.Drawing.Size(462, 494)
    Me.PermissionManager.TabIndex = 0
    '
    'RepositoryTab
    '
    Me.RepositoryTab.Controls.Add(Me.RepositoryManager)
    Me.RepositoryTab.Location = New System.Drawing.Point(4, 22)
    Me.RepositoryTab.Name = "RepositoryTab"
    Me.RepositoryTab.Size = New System.Drawing.Size(475, 510)
    Me.RepositoryTab.TabIndex = 5
    Me.RepositoryTab.Text = "Repository Maintanence"
    Me.RepositoryTab.UseVisualStyleBackColor = True
    '
    'RepositoryManager
    '
    Me.RepositoryManager.Location = New System.Drawing.Point(6, 6)
    Me.RepositoryManager.Name = "RepositoryManager"
    Me.RepositoryManager.Size = New System.Drawing.Size(462, 494)
    Me.RepositoryManager.TabIndex = 0
    '
    'AuditTab
    '
    Me.AuditTab.Controls.Add(Me.AuditManager)
    Me.AuditTab.Location = New System.Drawing.Point(4, 22)
    Me.AuditTab.Name = "AuditTab"
    Me.AuditTab.Padding = New System.Windows.Forms.Padding(3)
    Me.AuditTab.Size = New System.Drawing.Size(475, 510)
    Me.AuditTab.TabIndex = 1
    Me.AuditTab.Text = "Delete Files"
    Me.AuditTab.UseVisualStyleBackColor = True
    '
    'AuditManager
    '
    Me.AuditManager.Location = New System.Drawing.Point(6, 6)
    Me.AuditManager.Name = "AuditManager"
    Me.AuditManager.Size = New System.Drawing.Size(462, 494)
    Me.AuditManager.TabIndex = 0
    '
    'LicenseTab
    '
    Me.LicenseTab.Controls.Add(Me.LicenseManager)
    Me.LicenseTab.Location = New System.Drawing.Point(4, 22)
    Me.LicenseTab.Name = "LicenseTab"
    Me.LicenseTab.Size = New System.Drawing.Size(475, 510)
    Me.LicenseTab.TabIndex = 2
    Me.LicenseTab.Text = "License Manager"
    Me.LicenseTab.UseVisualStyleBackColor = True
    '
    'LicenseManager
    '
    Me.LicenseManager.Location = New System.Drawing.Point(6, 6)
    Me.LicenseManager.Name = "LicenseManager"
    Me.LicenseManager.Size = New System.Drawing.Size(462, 494)
    Me.LicenseManager.TabIndex = 0
    '
    'NotificationsTab
    '
    Me.NotificationsTab.Controls.Add(Me.NotificationsView)
    Me.NotificationsTab.Location = New System.Drawing.Point(4, 22)
    Me.NotificationsTab.Name = "NotificationsTab"
    Me.NotificationsTab.Size = New System.Drawing.Size(475, 510)
    Me.NotificationsTab.TabIndex = 6
    Me.NotificationsTab.Text = "Notifications"
    Me.NotificationsTab.UseVisualStyleBackColor = True
    '
    'NotificationsView
    '
    Me.NotificationsView.Location = New System.Drawing.Point(6, 6)
    Me.NotificationsView.Name = "NotificationsView"
    Me.NotificationsView.Size = New System.Drawing.Size(462, 494)
    Me.NotificationsView.TabIndex = 0
    '
    'BackupTab
    '
    Me.BackupTab.Controls.Add(Me.BackupPanel)
    Me.BackupTab.Location = New System.Drawing.Point(4, 22)
    Me.BackupTab.Name = "BackupTab"
    Me.BackupTab.Size = New System.Drawing.Size(475, 510)
    Me.BackupTab.TabIndex = 3
    Me.BackupTab.Text = "Backup"
    Me.BackupTab.UseVisualStyleBackColor = True
    '
    'BackupPanel
    '
    Me.BackupPanel.Location = New System.Drawing.Point(7, 7)
    Me.BackupPanel.Name = "BackupPanel"
    Me.BackupPanel.Size = New System.Drawing.Size(462, 494)
    Me.BackupPanel.TabIndex = 0
    '
    'RestoreTab
    '
    Me.RestoreTab.Controls.Add(Me.RestorePanel)
    Me.RestoreTab.Location = New System.Drawing.Point(4, 22)
    Me.RestoreTab.Name = "RestoreTab"
    Me.RestoreTab.Size = New System.Drawing.Size(475, 510)
    Me.RestoreTab.TabIndex = 4
    Me.RestoreTab.Text = "Restore"
    Me.RestoreTab.UseVisualStyleBackColor = True
    '
    'RestorePanel
    '
    Me.RestorePanel.Location = New System.Drawing.Point(7, 7)
    Me.RestorePanel.Name = "RestorePanel"
    Me.RestorePanel.Size = New System.Drawing.Size(462, 494)
    Me.RestorePanel.TabIndex = 0
    '
    'CloseButton
    '
    Me.CloseButton.Location = New System.Drawing.Point(420, 561)
    Me.CloseButton.Name = "CloseButton"
    Me.CloseButton.Size = New System.Drawing.Size(75, 23)
    Me.CloseButton.TabIndex = 1
    Me.CloseButton.Text = "Close"
    Me.CloseButton.UseVisualStyleBackColor = True
    '
    'frmSysAdmin
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(507, 596)
    Me.Controls.Add(Me.CloseButton)
    Me.Controls.Add(Me.MainTabControl)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "frmSysAdmin"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Archive Edge System Administration"
    Me.MainTabControl.ResumeLayout(False)
    Me.PermissionsTab.ResumeLayout(False)
    Me.RepositoryTab.ResumeLayout(False)
    Me.AuditTab.ResumeLayout(False)
    Me.LicenseTab.ResumeLayout(False)
    Me.NotificationsTab.ResumeLayout(False)
    Me.BackupTab.ResumeLayout(False)
    Me.RestoreTab.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
