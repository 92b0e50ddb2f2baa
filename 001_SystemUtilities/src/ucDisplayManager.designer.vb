<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDisplayManager
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDisplayManager))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.docIcon = New System.Windows.Forms.PictureBox
        Me.textView = New SystemUtilities.ucTextview
        Me.tsDocActions = New System.Windows.Forms.ToolStrip
        Me.docDetails = New System.Windows.Forms.ToolStripButton
        Me.CopyDoc = New System.Windows.Forms.ToolStripButton
        Me.printDoc = New System.Windows.Forms.ToolStripButton
        Me.emailDoc = New System.Windows.Forms.ToolStripButton
        Me.lblInfo = New System.Windows.Forms.Label
        Me.officeView = New SystemUtilities.ucOfficeview
        Me.webView = New SystemUtilities.ucWebview
        Me.imageView = New SystemUtilities.ucImageview
        Me.FileImage = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.docIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsDocActions.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.PanelControl1.Controls.Add(Me.docIcon)
        Me.PanelControl1.Controls.Add(Me.textView)
        Me.PanelControl1.Controls.Add(Me.tsDocActions)
        Me.PanelControl1.Controls.Add(Me.lblInfo)
        Me.PanelControl1.Controls.Add(Me.officeView)
        Me.PanelControl1.Controls.Add(Me.webView)
        Me.PanelControl1.Controls.Add(Me.imageView)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(629, 388)
        Me.PanelControl1.TabIndex = 1
        '
        'docIcon
        '
        Me.docIcon.Image = CType(resources.GetObject("docIcon.Image"), System.Drawing.Image)
        Me.docIcon.Location = New System.Drawing.Point(7, 7)
        Me.docIcon.Name = "docIcon"
        Me.docIcon.Size = New System.Drawing.Size(64, 62)
        Me.docIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.docIcon.TabIndex = 10
        Me.docIcon.TabStop = False
        Me.docIcon.Visible = False
        '
        'textView
        '
        Me.textView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textView.Location = New System.Drawing.Point(7, 75)
        Me.textView.Name = "textView"
        Me.textView.Size = New System.Drawing.Size(615, 306)
        Me.textView.TabIndex = 9
        Me.textView.Visible = False
        '
        'tsDocActions
        '
        Me.tsDocActions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsDocActions.Dock = System.Windows.Forms.DockStyle.None
        Me.tsDocActions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDocActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.docDetails, Me.CopyDoc, Me.printDoc, Me.emailDoc})
        Me.tsDocActions.Location = New System.Drawing.Point(550, 7)
        Me.tsDocActions.Name = "tsDocActions"
        Me.tsDocActions.Size = New System.Drawing.Size(72, 25)
        Me.tsDocActions.TabIndex = 8
        Me.tsDocActions.Text = "ToolStrip1"
        Me.tsDocActions.Visible = False
        '
        'docDetails
        '
        Me.docDetails.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.docDetails.Image = CType(resources.GetObject("docDetails.Image"), System.Drawing.Image)
        Me.docDetails.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.docDetails.Name = "docDetails"
        Me.docDetails.Size = New System.Drawing.Size(23, 22)
        Me.docDetails.Text = "Show document details"
        Me.docDetails.Visible = False
        '
        'CopyDoc
        '
        Me.CopyDoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CopyDoc.Image = CType(resources.GetObject("CopyDoc.Image"), System.Drawing.Image)
        Me.CopyDoc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyDoc.Name = "CopyDoc"
        Me.CopyDoc.Size = New System.Drawing.Size(23, 22)
        Me.CopyDoc.Text = "Copy to clipboard"
        '
        'printDoc
        '
        Me.printDoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.printDoc.Image = CType(resources.GetObject("printDoc.Image"), System.Drawing.Image)
        Me.printDoc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.printDoc.Name = "printDoc"
        Me.printDoc.Size = New System.Drawing.Size(23, 22)
        Me.printDoc.Text = "Print the document"
        '
        'emailDoc
        '
        Me.emailDoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.emailDoc.Image = CType(resources.GetObject("emailDoc.Image"), System.Drawing.Image)
        Me.emailDoc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.emailDoc.Name = "emailDoc"
        Me.emailDoc.Size = New System.Drawing.Size(23, 22)
        Me.emailDoc.Text = "Email document"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(77, 7)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(400, 62)
        Me.lblInfo.TabIndex = 3
        Me.lblInfo.Text = "Selected document"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblInfo.Visible = False
        '
        'officeView
        '
        Me.officeView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.officeView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.officeView.Location = New System.Drawing.Point(7, 75)
        Me.officeView.Name = "officeView"
        Me.officeView.Size = New System.Drawing.Size(615, 306)
        Me.officeView.TabIndex = 5
        Me.officeView.Visible = False
        '
        'webView
        '
        Me.webView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.webView.Location = New System.Drawing.Point(7, 75)
        Me.webView.Name = "webView"
        Me.webView.Size = New System.Drawing.Size(615, 306)
        Me.webView.TabIndex = 4
        Me.webView.Visible = False
        '
        'imageView
        '
        Me.imageView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imageView.Location = New System.Drawing.Point(7, 75)
        Me.imageView.Name = "imageView"
        Me.imageView.Size = New System.Drawing.Size(615, 306)
        Me.imageView.TabIndex = 7
        Me.imageView.Visible = False
        '
        'FileImage
        '
        Me.FileImage.ImageStream = CType(resources.GetObject("FileImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.FileImage.TransparentColor = System.Drawing.Color.Transparent
        Me.FileImage.Images.SetKeyName(0, "image.ico")
        Me.FileImage.Images.SetKeyName(1, "txt.ico")
        Me.FileImage.Images.SetKeyName(2, "tiff.ico")
        Me.FileImage.Images.SetKeyName(3, "doc.ico")
        Me.FileImage.Images.SetKeyName(4, "pdf.ico")
        Me.FileImage.Images.SetKeyName(5, "xls.ico")
        Me.FileImage.Images.SetKeyName(6, "ppt.ico")
        '
        'ucDisplayManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "ucDisplayManager"
        Me.Size = New System.Drawing.Size(629, 388)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.docIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsDocActions.ResumeLayout(False)
        Me.tsDocActions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents webView As ucWebview
    Friend WithEvents officeView As ucOfficeview
    Friend WithEvents imageView As ucImageview
    Friend WithEvents tsDocActions As System.Windows.Forms.ToolStrip
    Friend WithEvents docDetails As System.Windows.Forms.ToolStripButton
    Friend WithEvents CopyDoc As System.Windows.Forms.ToolStripButton
    Friend WithEvents printDoc As System.Windows.Forms.ToolStripButton
    Friend WithEvents emailDoc As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents FileImage As System.Windows.Forms.ImageList
    Friend WithEvents textView As ucTextview
    Friend WithEvents docIcon As System.Windows.Forms.PictureBox

End Class
