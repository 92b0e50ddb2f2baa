<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPermissionManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucPermissionManager))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.UcADNav1 = New SystemUtilities.ucADNav
        Me.chkNotifyAllowAll = New System.Windows.Forms.CheckBox
        Me.chkRestoreAllowAll = New System.Windows.Forms.CheckBox
        Me.chkBackupAllowAll = New System.Windows.Forms.CheckBox
        Me.chkEnableSysSecurity = New System.Windows.Forms.CheckBox
        Me.lblAuditTrail = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.PanelControl1.Controls.Add(Me.UcADNav1)
        Me.PanelControl1.Controls.Add(Me.chkNotifyAllowAll)
        Me.PanelControl1.Controls.Add(Me.chkRestoreAllowAll)
        Me.PanelControl1.Controls.Add(Me.chkBackupAllowAll)
        Me.PanelControl1.Controls.Add(Me.chkEnableSysSecurity)
        Me.PanelControl1.Controls.Add(Me.lblAuditTrail)
        Me.PanelControl1.Controls.Add(Me.PictureBox1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.PanelControl1.Name = ResourceStrings.GetString(1182939354)
        Me.PanelControl1.Size = New System.Drawing.Size(462, 494)
        Me.PanelControl1.TabIndex = 2
        '
        'UcADNav1
        '
        Me.UcADNav1.Location = New System.Drawing.Point(7, 116)
        Me.UcADNav1.Name = ResourceStrings.GetString(1182932706)
        Me.UcADNav1.Size = New System.Drawing.Size(448, 281)
        Me.UcADNav1.TabIndex = 9
        '
        'chkNotifyAllowAll
        '
        Me.chkNotifyAllowAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkNotifyAllowAll.Enabled = False
        Me.chkNotifyAllowAll.Location = New System.Drawing.Point(7, 463)
        Me.chkNotifyAllowAll.Name = ResourceStrings.GetString(1182932627)
        Me.chkNotifyAllowAll.Size = New System.Drawing.Size(439, 24)
        Me.chkNotifyAllowAll.TabIndex = 8
        Me.chkNotifyAllowAll.Text = ResourceStrings.GetString(1182932619)
        Me.chkNotifyAllowAll.UseVisualStyleBackColor = True
        '
        'chkRestoreAllowAll
        '
        Me.chkRestoreAllowAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkRestoreAllowAll.Enabled = False
        Me.chkRestoreAllowAll.Location = New System.Drawing.Point(7, 433)
        Me.chkRestoreAllowAll.Name = ResourceStrings.GetString(1182932295)
        Me.chkRestoreAllowAll.Size = New System.Drawing.Size(439, 24)
        Me.chkRestoreAllowAll.TabIndex = 7
        Me.chkRestoreAllowAll.Text = ResourceStrings.GetString(1182932350)
        Me.chkRestoreAllowAll.UseVisualStyleBackColor = True
        '
        'chkBackupAllowAll
        '
        Me.chkBackupAllowAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkBackupAllowAll.Enabled = False
        Me.chkBackupAllowAll.Location = New System.Drawing.Point(7, 403)
        Me.chkBackupAllowAll.Name = ResourceStrings.GetString(1182932265)
        Me.chkBackupAllowAll.Size = New System.Drawing.Size(439, 24)
        Me.chkBackupAllowAll.TabIndex = 6
        Me.chkBackupAllowAll.Text = ResourceStrings.GetString(1182932417)
        Me.chkBackupAllowAll.UseVisualStyleBackColor = True
        '
        'chkEnableSysSecurity
        '
        Me.chkEnableSysSecurity.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkEnableSysSecurity.Location = New System.Drawing.Point(7, 86)
        Me.chkEnableSysSecurity.Name = ResourceStrings.GetString(1182932366)
        Me.chkEnableSysSecurity.Size = New System.Drawing.Size(448, 24)
        Me.chkEnableSysSecurity.TabIndex = 5
        Me.chkEnableSysSecurity.Text = ResourceStrings.GetString(1182932395)
        Me.chkEnableSysSecurity.UseVisualStyleBackColor = True
        '
        'lblAuditTrail
        '
        Me.lblAuditTrail.Font = New System.Drawing.Font(ResourceStrings.GetString(1182951523), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAuditTrail.Location = New System.Drawing.Point(79, 7)
        Me.lblAuditTrail.Name = ResourceStrings.GetString(1182939292)
        Me.lblAuditTrail.Size = New System.Drawing.Size(161, 62)
        Me.lblAuditTrail.TabIndex = 4
        Me.lblAuditTrail.Text = ResourceStrings.GetString(1182932074)
        Me.lblAuditTrail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject(ResourceStrings.GetString(1182951509)), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(7, 7)
        Me.PictureBox1.Name = ResourceStrings.GetString(1182951501)
        Me.PictureBox1.Size = New System.Drawing.Size(66, 62)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ucPermissionManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = ResourceStrings.GetString(1182931973)
        Me.Size = New System.Drawing.Size(462, 494)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblAuditTrail As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkNotifyAllowAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkRestoreAllowAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkBackupAllowAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableSysSecurity As System.Windows.Forms.CheckBox
    Friend WithEvents UcADNav1 As SystemUtilities.ucADNav

End Class
