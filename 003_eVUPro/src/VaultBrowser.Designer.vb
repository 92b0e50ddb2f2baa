<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VaultBrowser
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.vaultList = New System.Windows.Forms.TreeView
        Me.ctxVaultActions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxEditDesc = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ctxEmail = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ctxDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ctxReminder = New System.Windows.Forms.ToolStripMenuItem
        Me.IconList = New System.Windows.Forms.ImageList(Me.components)
        Me.lblVault = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.ctxVaultActions.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.Controls.Add(Me.vaultList)
        Me.PanelControl1.Controls.Add(Me.lblVault)
        Me.PanelControl1.Controls.Add(Me.PictureBox1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(373, 321)
        Me.PanelControl1.TabIndex = 0
        '
        'vaultList
        '
        Me.vaultList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.vaultList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.vaultList.ContextMenuStrip = Me.ctxVaultActions
        Me.vaultList.HideSelection = False
        Me.vaultList.ImageIndex = 0
        Me.vaultList.ImageList = Me.IconList
        Me.vaultList.Location = New System.Drawing.Point(5, 30)
        Me.vaultList.Name = "vaultList"
        Me.vaultList.SelectedImageIndex = 0
        Me.vaultList.Size = New System.Drawing.Size(363, 286)
        Me.vaultList.TabIndex = 1
        '
        'ctxVaultActions
        '
        Me.ctxVaultActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxEditDesc, Me.ToolStripSeparator1, Me.ctxEmail, Me.ctxPrint, Me.ctxCopy, Me.ToolStripSeparator2, Me.ctxDelete, Me.ToolStripSeparator3, Me.ctxReminder})
        Me.ctxVaultActions.Name = "ctxVaultActions"
        Me.ctxEditDesc.Name = "ctxEditDesc"
        Me.ctxEditDesc.Text = "Edit Description"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ctxEmail.Name = "ctxEmail"
        Me.ctxEmail.Text = "Email"
        Me.ctxPrint.Name = "ctxPrint"
        Me.ctxPrint.Text = "Print"
        Me.ctxCopy.Name = "ctxCopy"
        Me.ctxCopy.Text = "Copy"
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ctxDelete.Name = "ctxDelete"
        Me.ctxDelete.Text = "Delete"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ctxReminder.Name = "ctxReminder"
        Me.ctxReminder.Text = "Reminder"
        '
        'IconList
        '
        Me.IconList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.IconList.ImageSize = New System.Drawing.Size(16, 16)
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        Me.IconList.Images.AddRange(New System.Drawing.Image() {New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16)})
        '
        'lblVault
        '
        Me.lblVault.AutoSize = True
        Me.lblVault.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblVault.Location = New System.Drawing.Point(30, 9)
        Me.lblVault.Name = "lblVault"
        Me.lblVault.TabIndex = 0
        Me.lblVault.Text = "Search results"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(5, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox1.TabStop = False
        '
        'VaultBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "VaultBrowser"
        Me.Size = New System.Drawing.Size(373, 321)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.ctxVaultActions.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents vaultList As System.Windows.Forms.TreeView
    Friend WithEvents lblVault As System.Windows.Forms.Label
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend WithEvents ctxVaultActions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxEditDesc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxEmail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxReminder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
