<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucBackup
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucBackup))
        Me.MainPanel = New DevExpress.XtraEditors.PanelControl
        Me.LabelGroup = New System.Windows.Forms.GroupBox
        Me.LabelCaption = New System.Windows.Forms.Label
        Me.BackupLabelTextBox = New System.Windows.Forms.TextBox
        Me.AutoLabelCheck = New System.Windows.Forms.CheckBox
        Me.BackupProgressGroup = New System.Windows.Forms.GroupBox
        Me.BackupProgressLabel = New System.Windows.Forms.Label
        Me.BackupProgressBar = New System.Windows.Forms.ProgressBar
        Me.BackupButton = New System.Windows.Forms.Button
        Me.DestinationGroup = New System.Windows.Forms.GroupBox
        Me.SupportedMediaLabel = New System.Windows.Forms.Label
        Me.InfoLabel = New System.Windows.Forms.Label
        Me.VerifyTypeCombo = New System.Windows.Forms.ComboBox
        Me.VerifyTypeLabel = New System.Windows.Forms.Label
        Me.EjectDiscCheck = New System.Windows.Forms.CheckBox
        Me.CloseMediaCheck = New System.Windows.Forms.CheckBox
        Me.SelectPathButton = New System.Windows.Forms.Button
        Me.DestinationTextBox = New System.Windows.Forms.TextBox
        Me.OpticalDriveCombo = New System.Windows.Forms.ComboBox
        Me.MagneticRadio = New System.Windows.Forms.RadioButton
        Me.OpticalRadio = New System.Windows.Forms.RadioButton
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.IconPictureBox = New System.Windows.Forms.PictureBox
        Me.SelectBackupDialog = New System.Windows.Forms.OpenFileDialog
        Me.BurnWorker = New System.ComponentModel.BackgroundWorker
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog
        CType(Me.MainPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainPanel.SuspendLayout()
        Me.LabelGroup.SuspendLayout()
        Me.BackupProgressGroup.SuspendLayout()
        Me.DestinationGroup.SuspendLayout()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.MainPanel.Appearance.Options.UseBackColor = True
        Me.MainPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.MainPanel.Controls.Add(Me.LabelGroup)
        Me.MainPanel.Controls.Add(Me.BackupProgressGroup)
        Me.MainPanel.Controls.Add(Me.DestinationGroup)
        Me.MainPanel.Controls.Add(Me.HeaderLabel)
        Me.MainPanel.Controls.Add(Me.IconPictureBox)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MainPanel.LookAndFeel.UseWindowsXPTheme = True
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(462, 494)
        Me.MainPanel.TabIndex = 0
        '
        'LabelGroup
        '
        Me.LabelGroup.Controls.Add(Me.LabelCaption)
        Me.LabelGroup.Controls.Add(Me.BackupLabelTextBox)
        Me.LabelGroup.Controls.Add(Me.AutoLabelCheck)
        Me.LabelGroup.Location = New System.Drawing.Point(7, 76)
        Me.LabelGroup.Name = "LabelGroup"
        Me.LabelGroup.Size = New System.Drawing.Size(448, 81)
        Me.LabelGroup.TabIndex = 14
        Me.LabelGroup.TabStop = False
        Me.LabelGroup.Text = "Description of the backup"
        '
        'LabelCaption
        '
        Me.LabelCaption.AutoSize = True
        Me.LabelCaption.Enabled = False
        Me.LabelCaption.Location = New System.Drawing.Point(6, 48)
        Me.LabelCaption.Name = "LabelCaption"
        Me.LabelCaption.Size = New System.Drawing.Size(98, 13)
        Me.LabelCaption.TabIndex = 17
        Me.LabelCaption.Text = "Backup description"
        '
        'BackupLabelTextBox
        '
        Me.BackupLabelTextBox.Enabled = False
        Me.BackupLabelTextBox.Location = New System.Drawing.Point(110, 45)
        Me.BackupLabelTextBox.Name = "BackupLabelTextBox"
        Me.BackupLabelTextBox.Size = New System.Drawing.Size(332, 20)
        Me.BackupLabelTextBox.TabIndex = 15
        '
        'AutoLabelCheck
        '
        Me.AutoLabelCheck.AutoSize = True
        Me.AutoLabelCheck.Checked = True
        Me.AutoLabelCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AutoLabelCheck.Location = New System.Drawing.Point(6, 19)
        Me.AutoLabelCheck.Name = "AutoLabelCheck"
        Me.AutoLabelCheck.Size = New System.Drawing.Size(419, 17)
        Me.AutoLabelCheck.TabIndex = 16
        Me.AutoLabelCheck.Text = "Use the current date and time to generate the description of the backup"
        Me.AutoLabelCheck.UseVisualStyleBackColor = True
        '
        'BackupProgressGroup
        '
        Me.BackupProgressGroup.Controls.Add(Me.BackupProgressLabel)
        Me.BackupProgressGroup.Controls.Add(Me.BackupProgressBar)
        Me.BackupProgressGroup.Controls.Add(Me.BackupButton)
        Me.BackupProgressGroup.Location = New System.Drawing.Point(7, 431)
        Me.BackupProgressGroup.Name = "BackupProgressGroup"
        Me.BackupProgressGroup.Size = New System.Drawing.Size(448, 56)
        Me.BackupProgressGroup.TabIndex = 13
        Me.BackupProgressGroup.TabStop = False
        Me.BackupProgressGroup.Text = "Backup progress"
        '
        'BackupProgressLabel
        '
        Me.BackupProgressLabel.AutoSize = True
        Me.BackupProgressLabel.Location = New System.Drawing.Point(6, 25)
        Me.BackupProgressLabel.Name = "BackupProgressLabel"
        Me.BackupProgressLabel.Size = New System.Drawing.Size(61, 13)
        Me.BackupProgressLabel.TabIndex = 0
        Me.BackupProgressLabel.Text = "Starting ..."
        '
        'BackupProgressBar
        '
        Me.BackupProgressBar.Location = New System.Drawing.Point(9, 19)
        Me.BackupProgressBar.Name = "BackupProgressBar"
        Me.BackupProgressBar.Size = New System.Drawing.Size(352, 23)
        Me.BackupProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.BackupProgressBar.TabIndex = 1
        Me.BackupProgressBar.Visible = False
        '
        'BackupButton
        '
        Me.BackupButton.Enabled = False
        Me.BackupButton.Location = New System.Drawing.Point(367, 19)
        Me.BackupButton.Name = "BackupButton"
        Me.BackupButton.Size = New System.Drawing.Size(75, 23)
        Me.BackupButton.TabIndex = 12
        Me.BackupButton.Text = "Backup"
        Me.BackupButton.UseVisualStyleBackColor = True
        '
        'DestinationGroup
        '
        Me.DestinationGroup.Controls.Add(Me.SupportedMediaLabel)
        Me.DestinationGroup.Controls.Add(Me.InfoLabel)
        Me.DestinationGroup.Controls.Add(Me.VerifyTypeCombo)
        Me.DestinationGroup.Controls.Add(Me.VerifyTypeLabel)
        Me.DestinationGroup.Controls.Add(Me.EjectDiscCheck)
        Me.DestinationGroup.Controls.Add(Me.CloseMediaCheck)
        Me.DestinationGroup.Controls.Add(Me.SelectPathButton)
        Me.DestinationGroup.Controls.Add(Me.DestinationTextBox)
        Me.DestinationGroup.Controls.Add(Me.OpticalDriveCombo)
        Me.DestinationGroup.Controls.Add(Me.MagneticRadio)
        Me.DestinationGroup.Controls.Add(Me.OpticalRadio)
        Me.DestinationGroup.Location = New System.Drawing.Point(7, 163)
        Me.DestinationGroup.Name = "DestinationGroup"
        Me.DestinationGroup.Size = New System.Drawing.Size(448, 262)
        Me.DestinationGroup.TabIndex = 11
        Me.DestinationGroup.TabStop = False
        Me.DestinationGroup.Text = "Settings"
        '
        'SupportedMediaLabel
        '
        Me.SupportedMediaLabel.AutoEllipsis = True
        Me.SupportedMediaLabel.Location = New System.Drawing.Point(22, 157)
        Me.SupportedMediaLabel.Name = "SupportedMediaLabel"
        Me.SupportedMediaLabel.Size = New System.Drawing.Size(339, 25)
        Me.SupportedMediaLabel.TabIndex = 10
        Me.SupportedMediaLabel.Text = "Lbl"
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(22, 134)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(100, 23)
        Me.InfoLabel.TabIndex = 9
        Me.InfoLabel.Text = "Verify type:"
        Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VerifyTypeCombo
        '
        Me.VerifyTypeCombo.FormattingEnabled = True
        Me.VerifyTypeCombo.Items.AddRange(New Object() {"None", "Quick", "Full"})
        Me.VerifyTypeCombo.Location = New System.Drawing.Point(195, 101)
        Me.VerifyTypeCombo.Name = "VerifyTypeCombo"
        Me.VerifyTypeCombo.Size = New System.Drawing.Size(166, 21)
        Me.VerifyTypeCombo.TabIndex = 8
        '
        'VerifyTypeLabel
        '
        Me.VerifyTypeLabel.Location = New System.Drawing.Point(22, 99)
        Me.VerifyTypeLabel.Name = "VerifyTypeLabel"
        Me.VerifyTypeLabel.Size = New System.Drawing.Size(169, 23)
        Me.VerifyTypeLabel.TabIndex = 7
        Me.VerifyTypeLabel.Text = "Supported media:"
        Me.VerifyTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EjectDiscCheck
        '
        Me.EjectDiscCheck.Checked = True
        Me.EjectDiscCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EjectDiscCheck.Location = New System.Drawing.Point(195, 72)
        Me.EjectDiscCheck.Name = "EjectDiscCheck"
        Me.EjectDiscCheck.Size = New System.Drawing.Size(166, 24)
        Me.EjectDiscCheck.TabIndex = 6
        Me.EjectDiscCheck.Text = "Eject disc after verification"
        Me.EjectDiscCheck.UseVisualStyleBackColor = True
        '
        'CloseMediaCheck
        '
        Me.CloseMediaCheck.Checked = True
        Me.CloseMediaCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CloseMediaCheck.Location = New System.Drawing.Point(25, 72)
        Me.CloseMediaCheck.Name = "CloseMediaCheck"
        Me.CloseMediaCheck.Size = New System.Drawing.Size(166, 24)
        Me.CloseMediaCheck.TabIndex = 5
        Me.CloseMediaCheck.Text = "Close media after backup"
        Me.CloseMediaCheck.UseVisualStyleBackColor = True
        '
        'SelectPathButton
        '
        Me.SelectPathButton.Enabled = False
        Me.SelectPathButton.Location = New System.Drawing.Point(367, 228)
        Me.SelectPathButton.Name = "SelectPathButton"
        Me.SelectPathButton.Size = New System.Drawing.Size(75, 23)
        Me.SelectPathButton.TabIndex = 4
        Me.SelectPathButton.Text = "Browse ..."
        Me.SelectPathButton.UseVisualStyleBackColor = True
        '
        'DestinationTextBox
        '
        Me.DestinationTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.DestinationTextBox.Enabled = False
        Me.DestinationTextBox.Location = New System.Drawing.Point(25, 230)
        Me.DestinationTextBox.Name = "DestinationTextBox"
        Me.DestinationTextBox.ReadOnly = True
        Me.DestinationTextBox.Size = New System.Drawing.Size(336, 20)
        Me.DestinationTextBox.TabIndex = 3
        '
        'OpticalDriveCombo
        '
        Me.OpticalDriveCombo.Enabled = False
        Me.OpticalDriveCombo.FormattingEnabled = True
        Me.OpticalDriveCombo.Location = New System.Drawing.Point(25, 42)
        Me.OpticalDriveCombo.Name = "OpticalDriveCombo"
        Me.OpticalDriveCombo.Size = New System.Drawing.Size(336, 21)
        Me.OpticalDriveCombo.TabIndex = 2
        '
        'MagneticRadio
        '
        Me.MagneticRadio.AutoSize = True
        Me.MagneticRadio.Checked = True
        Me.MagneticRadio.Location = New System.Drawing.Point(6, 207)
        Me.MagneticRadio.Name = "MagneticRadio"
        Me.MagneticRadio.Size = New System.Drawing.Size(296, 17)
        Me.MagneticRadio.TabIndex = 1
        Me.MagneticRadio.TabStop = True
        Me.MagneticRadio.Text = "Other state drive (LTO, DAT)"
        Me.MagneticRadio.UseVisualStyleBackColor = True
        '
        'OpticalRadio
        '
        Me.OpticalRadio.AutoSize = True
        Me.OpticalRadio.Enabled = False
        Me.OpticalRadio.Location = New System.Drawing.Point(6, 19)
        Me.OpticalRadio.Name = "OpticalRadio"
        Me.OpticalRadio.Size = New System.Drawing.Size(109, 17)
        Me.OpticalRadio.TabIndex = 0
        Me.OpticalRadio.Text = "Optical drive (CD)"
        Me.OpticalRadio.UseVisualStyleBackColor = True
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.Location = New System.Drawing.Point(79, 7)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Size = New System.Drawing.Size(298, 62)
        Me.HeaderLabel.TabIndex = 8
        Me.HeaderLabel.Text = "Microsoft IMAPI 2 backup saves backups in a standard ISO file format so they can " & _
            "be moved and recovered on any Windows compatible system."
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IconPictureBox
        '
        Me.IconPictureBox.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.IconPictureBox.Location = New System.Drawing.Point(7, 7)
        Me.IconPictureBox.Name = "IconPictureBox"
        Me.IconPictureBox.Size = New System.Drawing.Size(66, 62)
        Me.IconPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.IconPictureBox.TabIndex = 7
        Me.IconPictureBox.TabStop = False
        '
        'BurnWorker
        '
        Me.BurnWorker.WorkerReportsProgress = True
        Me.BurnWorker.WorkerSupportsCancellation = True
        '
        'ucBackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MainPanel)
        Me.Name = "ucBackup"
        Me.Size = New System.Drawing.Size(462, 494)
        CType(Me.MainPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainPanel.ResumeLayout(False)
        Me.LabelGroup.ResumeLayout(False)
        Me.LabelGroup.PerformLayout()
        Me.BackupProgressGroup.ResumeLayout(False)
        Me.BackupProgressGroup.PerformLayout()
        Me.DestinationGroup.ResumeLayout(False)
        Me.DestinationGroup.PerformLayout()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents IconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents BackupProgressGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BackupProgressLabel As System.Windows.Forms.Label
    Friend WithEvents BackupProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents BackupButton As System.Windows.Forms.Button
    Friend WithEvents DestinationGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SelectPathButton As System.Windows.Forms.Button
    Friend WithEvents DestinationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OpticalDriveCombo As System.Windows.Forms.ComboBox
    Friend WithEvents MagneticRadio As System.Windows.Forms.RadioButton
    Friend WithEvents OpticalRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SelectBackupDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BurnWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents FolderDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents EjectDiscCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CloseMediaCheck As System.Windows.Forms.CheckBox
    Friend WithEvents VerifyTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents VerifyTypeLabel As System.Windows.Forms.Label
    Friend WithEvents SupportedMediaLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents LabelGroup As System.Windows.Forms.GroupBox
    Friend WithEvents LabelCaption As System.Windows.Forms.Label
    Friend WithEvents BackupLabelTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AutoLabelCheck As System.Windows.Forms.CheckBox

End Class
