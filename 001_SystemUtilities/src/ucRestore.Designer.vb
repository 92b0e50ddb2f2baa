<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRestore
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucRestore))
        Me.MainPanel = New DevExpress.XtraEditors.PanelControl
        Me.BackupGroup = New System.Windows.Forms.GroupBox
        Me.Password1Box = New System.Windows.Forms.MaskedTextBox
        Me.Password0Box = New System.Windows.Forms.MaskedTextBox
        Me.MismatchLabel = New System.Windows.Forms.Label
        Me.PasswordLabel = New System.Windows.Forms.Label
        Me.ConfirmLabel = New System.Windows.Forms.Label
        Me.CreatedTextBox = New System.Windows.Forms.TextBox
        Me.NotifyLabel = New System.Windows.Forms.Label
        Me.RestoreGroup = New System.Windows.Forms.GroupBox
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.RestoreButton = New System.Windows.Forms.Button
        Me.InfoGroup = New System.Windows.Forms.GroupBox
        Me.CreatedOnLabel = New System.Windows.Forms.Label
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.CreatedCaptionLabel = New System.Windows.Forms.Label
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.BackupFileTextBox = New System.Windows.Forms.TextBox
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.LogoPicture = New System.Windows.Forms.PictureBox
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        CType(Me.MainPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainPanel.SuspendLayout()
        Me.BackupGroup.SuspendLayout()
        Me.RestoreGroup.SuspendLayout()
        Me.InfoGroup.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.MainPanel.Appearance.Options.UseBackColor = True
        Me.MainPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.MainPanel.Controls.Add(Me.BackupGroup)
        Me.MainPanel.Controls.Add(Me.RestoreGroup)
        Me.MainPanel.Controls.Add(Me.InfoGroup)
        Me.MainPanel.Controls.Add(Me.OptionsGroup)
        Me.MainPanel.Controls.Add(Me.HeaderLabel)
        Me.MainPanel.Controls.Add(Me.LogoPicture)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MainPanel.LookAndFeel.UseWindowsXPTheme = True
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(462, 494)
        Me.MainPanel.TabIndex = 1
        '
        'BackupGroup
        '
        Me.BackupGroup.Controls.Add(Me.Password1Box)
        Me.BackupGroup.Controls.Add(Me.Password0Box)
        Me.BackupGroup.Controls.Add(Me.MismatchLabel)
        Me.BackupGroup.Controls.Add(Me.PasswordLabel)
        Me.BackupGroup.Controls.Add(Me.ConfirmLabel)
        Me.BackupGroup.Controls.Add(Me.CreatedTextBox)
        Me.BackupGroup.Controls.Add(Me.NotifyLabel)
        Me.BackupGroup.Location = New System.Drawing.Point(7, 223)
        Me.BackupGroup.Name = "BackupGroup"
        Me.BackupGroup.Size = New System.Drawing.Size(448, 122)
        Me.BackupGroup.TabIndex = 3
        Me.BackupGroup.TabStop = False
        Me.BackupGroup.Text = "Backup file password"
        '
        'Password1Box
        '
        Me.Password1Box.Enabled = False
        Me.Password1Box.Location = New System.Drawing.Point(115, 68)
        Me.Password1Box.Name = "Password1Box"
        Me.Password1Box.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Password1Box.Size = New System.Drawing.Size(246, 20)
        Me.Password1Box.TabIndex = 3
        '
        'Password0Box
        '
        Me.Password0Box.Location = New System.Drawing.Point(115, 45)
        Me.Password0Box.Name = "Password0Box"
        Me.Password0Box.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Password0Box.Size = New System.Drawing.Size(246, 20)
        Me.Password0Box.TabIndex = 2
        '
        'MismatchLabel
        '
        Me.MismatchLabel.ForeColor = System.Drawing.Color.Red
        Me.MismatchLabel.Location = New System.Drawing.Point(112, 91)
        Me.MismatchLabel.Name = "MismatchLabel"
        Me.MismatchLabel.Size = New System.Drawing.Size(249, 23)
        Me.MismatchLabel.TabIndex = 8
        Me.MismatchLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MismatchLabel.Visible = False
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Location = New System.Drawing.Point(6, 66)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(100, 23)
        Me.PasswordLabel.TabIndex = 7
        Me.PasswordLabel.Text = "Re-enter password:"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ConfirmLabel
        '
        Me.ConfirmLabel.Location = New System.Drawing.Point(6, 43)
        Me.ConfirmLabel.Name = "ConfirmLabel"
        Me.ConfirmLabel.Size = New System.Drawing.Size(100, 23)
        Me.ConfirmLabel.TabIndex = 6
        Me.ConfirmLabel.Text = ""
        Me.ConfirmLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CreatedTextBox
        '
        Me.CreatedTextBox.Location = New System.Drawing.Point(115, 22)
        Me.CreatedTextBox.Name = "CreatedTextBox"
        Me.CreatedTextBox.ReadOnly = True
        Me.CreatedTextBox.Size = New System.Drawing.Size(246, 20)
        Me.CreatedTextBox.TabIndex = 3
        Me.CreatedTextBox.TabStop = False
        Me.CreatedTextBox.Text = "Backup1"
        '
        'NotifyLabel
        '
        Me.NotifyLabel.Location = New System.Drawing.Point(6, 20)
        Me.NotifyLabel.Name = "NotifyLabel"
        Me.NotifyLabel.Size = New System.Drawing.Size(100, 23)
        Me.NotifyLabel.TabIndex = 0
        Me.NotifyLabel.Text = "Enter password:"
        Me.NotifyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RestoreGroup
        '
        Me.RestoreGroup.Controls.Add(Me.StatusLabel)
        Me.RestoreGroup.Controls.Add(Me.RestoreButton)
        Me.RestoreGroup.Location = New System.Drawing.Point(7, 351)
        Me.RestoreGroup.Name = "RestoreGroup"
        Me.RestoreGroup.Size = New System.Drawing.Size(448, 55)
        Me.RestoreGroup.TabIndex = 4
        Me.RestoreGroup.TabStop = False
        Me.RestoreGroup.Text = "Start system restore"
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(6, 24)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(61, 13)
        Me.StatusLabel.TabIndex = 11
        Me.StatusLabel.Text = "Ready..."
        '
        'RestoreButton
        '
        Me.RestoreButton.Enabled = False
        Me.RestoreButton.Location = New System.Drawing.Point(367, 19)
        Me.RestoreButton.Name = "RestoreButton"
        Me.RestoreButton.Size = New System.Drawing.Size(75, 23)
        Me.RestoreButton.TabIndex = 4
        Me.RestoreButton.Text = "Restore"
        Me.RestoreButton.UseVisualStyleBackColor = True
        '
        'InfoGroup
        '
        Me.InfoGroup.Controls.Add(Me.CreatedOnLabel)
        Me.InfoGroup.Controls.Add(Me.DescriptionLabel)
        Me.InfoGroup.Controls.Add(Me.CreatedCaptionLabel)
        Me.InfoGroup.Controls.Add(Me.TitleLabel)
        Me.InfoGroup.Location = New System.Drawing.Point(7, 134)
        Me.InfoGroup.Name = "InfoGroup"
        Me.InfoGroup.Size = New System.Drawing.Size(448, 83)
        Me.InfoGroup.TabIndex = 2
        Me.InfoGroup.TabStop = False
        Me.InfoGroup.Text = "Backup file properties"
        '
        'CreatedOnLabel
        '
        Me.CreatedOnLabel.Location = New System.Drawing.Point(112, 49)
        Me.CreatedOnLabel.Name = "CreatedOnLabel"
        Me.CreatedOnLabel.Size = New System.Drawing.Size(283, 23)
        Me.CreatedOnLabel.TabIndex = 5
        Me.CreatedOnLabel.Text = "•"
        Me.CreatedOnLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(112, 26)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(283, 23)
        Me.DescriptionLabel.TabIndex = 4
        Me.DescriptionLabel.Text = "•"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CreatedCaptionLabel
        '
        Me.CreatedCaptionLabel.Location = New System.Drawing.Point(6, 49)
        Me.CreatedCaptionLabel.Name = "CreatedCaptionLabel"
        Me.CreatedCaptionLabel.Size = New System.Drawing.Size(100, 23)
        Me.CreatedCaptionLabel.TabIndex = 1
        Me.CreatedCaptionLabel.Text = "Created on:"
        Me.CreatedCaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(6, 26)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(100, 23)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Backup file name:"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Controls.Add(Me.BrowseButton)
        Me.OptionsGroup.Controls.Add(Me.BackupFileTextBox)
        Me.OptionsGroup.Location = New System.Drawing.Point(7, 75)
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.Size = New System.Drawing.Size(448, 51)
        Me.OptionsGroup.TabIndex = 1
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Backup file to restore"
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(367, 17)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(75, 23)
        Me.BrowseButton.TabIndex = 1
        Me.BrowseButton.Text = "Browse..."
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'BackupFileTextBox
        '
        Me.BackupFileTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.BackupFileTextBox.Location = New System.Drawing.Point(6, 19)
        Me.BackupFileTextBox.Name = "BackupFileTextBox"
        Me.BackupFileTextBox.ReadOnly = True
        Me.BackupFileTextBox.Size = New System.Drawing.Size(355, 20)
        Me.BackupFileTextBox.TabIndex = 0
        Me.BackupFileTextBox.TabStop = False
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.Location = New System.Drawing.Point(79, 7)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Size = New System.Drawing.Size(298, 62)
        Me.HeaderLabel.TabIndex = 8
        Me.HeaderLabel.Text = "Use this module to restore your system, to the state of the selected backup file." & _
            ""
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LogoPicture
        '
        Me.LogoPicture.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.LogoPicture.Location = New System.Drawing.Point(7, 7)
        Me.LogoPicture.Name = "LogoPicture"
        Me.LogoPicture.Size = New System.Drawing.Size(66, 62)
        Me.LogoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.LogoPicture.TabIndex = 7
        Me.LogoPicture.TabStop = False
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Filter = "Backup files(*.iBackup)|*.iBackup"
        Me.OpenFileDialog.ShowReadOnly = True
        Me.OpenFileDialog.SupportMultiDottedExtensions = True
        Me.OpenFileDialog.Title = "Select a valid backup file"
        '
        'ucRestore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MainPanel)
        Me.Name = "ucRestore"
        Me.Size = New System.Drawing.Size(462, 494)
        CType(Me.MainPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainPanel.ResumeLayout(False)
        Me.BackupGroup.ResumeLayout(False)
        Me.BackupGroup.PerformLayout()
        Me.RestoreGroup.ResumeLayout(False)
        Me.RestoreGroup.PerformLayout()
        Me.InfoGroup.ResumeLayout(False)
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents LogoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents InfoGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CreatedOnLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents CreatedCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents RestoreButton As System.Windows.Forms.Button
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents BackupFileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents RestoreGroup As System.Windows.Forms.GroupBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents BackupGroup As System.Windows.Forms.GroupBox
    Friend WithEvents MismatchLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents ConfirmLabel As System.Windows.Forms.Label
    Friend WithEvents CreatedTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotifyLabel As System.Windows.Forms.Label
    Friend WithEvents Password1Box As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Password0Box As System.Windows.Forms.MaskedTextBox

End Class
