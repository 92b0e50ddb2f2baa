<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRepositoryManager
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
        Me.components = New System.ComponentModel.Container
        Dim Node11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("node3", 3, 3)
        Dim Node9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("node2", 2, 2, New System.Windows.Forms.TreeNode() {Node11})
        Dim Node6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("node1", 1, 1, New System.Windows.Forms.TreeNode() {Node9})
        Dim Node1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Repository", New System.Windows.Forms.TreeNode() {Node6})
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucRepositoryManager))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.repositoryView = New System.Windows.Forms.TreeView
        Me.IconList = New System.Windows.Forms.ImageList(Me.components)
        Me.lblRepository = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ctxNodeMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAddNode = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditNode = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuConfigSec = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDeleteNode = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxNodeMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.PanelControl1.Controls.Add(Me.repositoryView)
        Me.PanelControl1.Controls.Add(Me.lblRepository)
        Me.PanelControl1.Controls.Add(Me.PictureBox1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(462, 494)
        Me.PanelControl1.TabIndex = 0
        '
        'repositoryView
        '
        Me.repositoryView.AllowDrop = True
        Me.repositoryView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.repositoryView.HideSelection = False
        Me.repositoryView.ImageIndex = 0
        Me.repositoryView.ImageList = Me.IconList
        Me.repositoryView.Location = New System.Drawing.Point(7, 75)
        Me.repositoryView.Name = "repositoryView"
        Node11.ImageIndex = 3
        Node11.Name = "node3"
        Node11.SelectedImageIndex = 3
        Node11.Text = "node3"
        Node9.ImageIndex = 2
        Node9.Name = "node2"
        Node9.SelectedImageIndex = 2
        Node9.Text = "node2"
        Node6.ImageIndex = 1
        Node6.Name = "node1"
        Node6.SelectedImageIndex = 1
        Node6.Text = "node1"
        Node1.Name = "Repository"
        Node1.Text = "Repository"
        Me.repositoryView.Nodes.AddRange(New System.Windows.Forms.TreeNode() {Node1})
        Me.repositoryView.SelectedImageIndex = 0
        Me.repositoryView.Size = New System.Drawing.Size(448, 412)
        Me.repositoryView.TabIndex = 5
        '
        'IconList
        '
        Me.IconList.ImageStream = CType(resources.GetObject("IconList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        Me.IconList.Images.SetKeyName(0, "repository.bmp")
        Me.IconList.Images.SetKeyName(1, "cabinet.ico")
        Me.IconList.Images.SetKeyName(2, "drawer.ico")
        Me.IconList.Images.SetKeyName(3, "folder.ico")
        Me.IconList.Images.SetKeyName(4, "add_icon.gif")
        '
        'lblRepository
        '
        Me.lblRepository.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRepository.Location = New System.Drawing.Point(79, 7)
        Me.lblRepository.Name = "lblRepository"
        Me.lblRepository.Size = New System.Drawing.Size(376, 62)
        Me.lblRepository.TabIndex = 4
        Me.lblRepository.Text = "This repository mapping can be used to set paths for files to be imported from cl" & _
            "ients onsite.  It can also be used as a staging area for the FileRoom Loader."
        Me.lblRepository.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(7, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(66, 62)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ctxNodeMenu
        '
        Me.ctxNodeMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddNode, Me.mnuSep1, Me.mnuEditNode, Me.mnuConfigSec, Me.mnuSep2, Me.mnuDeleteNode})
        Me.ctxNodeMenu.Name = "ctxNodeMenu"
        Me.ctxNodeMenu.Size = New System.Drawing.Size(175, 126)
        '
        'mnuAddNode
        '
        Me.mnuAddNode.Name = "mnuAddNode"
        Me.mnuAddNode.Size = New System.Drawing.Size(174, 22)
        Me.mnuAddNode.Text = "Create repository..."
        '
        'mnuSep1
        '
        Me.mnuSep1.Name = "mnuSep1"
        Me.mnuSep1.Size = New System.Drawing.Size(171, 6)
        '
        'mnuEditNode
        '
        Me.mnuEditNode.Name = "mnuEditNode"
        Me.mnuEditNode.Size = New System.Drawing.Size(174, 22)
        Me.mnuEditNode.Text = "Edit node name..."
        '
        'mnuConfigSec
        '
        Me.mnuConfigSec.Name = "mnuConfigSec"
        Me.mnuConfigSec.Size = New System.Drawing.Size(174, 22)
        Me.mnuConfigSec.Text = "Configure file path security..."
        Me.mnuConfigSec.Visible = False
        '
        'mnuSep2
        '
        Me.mnuSep2.Name = "mnuSep2"
        Me.mnuSep2.Size = New System.Drawing.Size(171, 6)
        '
        'mnuDeleteNode
        '
        Me.mnuDeleteNode.Name = "mnuDeleteNode"
        Me.mnuDeleteNode.Size = New System.Drawing.Size(174, 22)
        Me.mnuDeleteNode.Text = "Delete this node..."
        '
        'ucRepositoryManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "ucRepositoryManager"
        Me.Size = New System.Drawing.Size(462, 494)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxNodeMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents repositoryView As System.Windows.Forms.TreeView
    Friend WithEvents lblRepository As System.Windows.Forms.Label
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend WithEvents ctxNodeMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAddNode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditNode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteNode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuConfigSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep2 As System.Windows.Forms.ToolStripSeparator

End Class
