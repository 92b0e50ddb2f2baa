<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucImageview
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucImageview))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btFirst = New System.Windows.Forms.ToolStripButton
        Me.btPrevious = New System.Windows.Forms.ToolStripButton
        Me.lblInfo = New System.Windows.Forms.ToolStripLabel
        Me.btNext = New System.Windows.Forms.ToolStripButton
        Me.btLast = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btRotatePageCCW = New System.Windows.Forms.ToolStripSplitButton
        Me.RotateAllCCW = New System.Windows.Forms.ToolStripMenuItem
        Me.btRotatePageCW = New System.Windows.Forms.ToolStripSplitButton
        Me.RotateAllCw = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.lbZoom = New System.Windows.Forms.ToolStripLabel
        Me.cmbZoom = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btZoomWithClick = New System.Windows.Forms.ToolStripButton
        Me.btScroll = New System.Windows.Forms.ToolStripButton
        Me.btZoomSelection = New System.Windows.Forms.ToolStripButton
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.imageView = New Atalasoft.Imaging.WinControls.WorkspaceViewer
        Me.thumbView = New Atalasoft.Imaging.WinControls.ThumbnailView
        Me.imgPrintDoc = New Atalasoft.Imaging.WinControls.ImagePrintDocument
        Me.imgPrintDialog = New System.Windows.Forms.PrintDialog
        Me.ToolStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btFirst, Me.btPrevious, Me.lblInfo, Me.btNext, Me.btLast, Me.ToolStripSeparator1, Me.btRotatePageCCW, Me.btRotatePageCW, Me.ToolStripSeparator2, Me.lbZoom, Me.cmbZoom, Me.ToolStripSeparator3, Me.btZoomWithClick, Me.btScroll, Me.btZoomSelection})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(614, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btFirst
        '
        Me.btFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btFirst.Image = CType(resources.GetObject("btFirst.Image"), System.Drawing.Image)
        Me.btFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btFirst.Name = "btFirst"
        Me.btFirst.Size = New System.Drawing.Size(23, 22)
        Me.btFirst.Text = "Primera imagen"
        '
        'btPrevious
        '
        Me.btPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btPrevious.Image = CType(resources.GetObject("btPrevious.Image"), System.Drawing.Image)
        Me.btPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btPrevious.Name = "btPrevious"
        Me.btPrevious.Size = New System.Drawing.Size(23, 22)
        Me.btPrevious.Text = "Imagen anterior"
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = False
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(95, 22)
        Me.lblInfo.Text = "N/A"
        '
        'btNext
        '
        Me.btNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btNext.Image = CType(resources.GetObject("btNext.Image"), System.Drawing.Image)
        Me.btNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btNext.Name = "btNext"
        Me.btNext.Size = New System.Drawing.Size(23, 22)
        Me.btNext.Text = "Siguiente imagen"
        '
        'btLast
        '
        Me.btLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btLast.Image = CType(resources.GetObject("btLast.Image"), System.Drawing.Image)
        Me.btLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btLast.Name = "btLast"
        Me.btLast.Size = New System.Drawing.Size(23, 22)
        Me.btLast.Text = "Última imagen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btRotatePageCCW
        '
        Me.btRotatePageCCW.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btRotatePageCCW.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RotateAllCCW})
        Me.btRotatePageCCW.Image = CType(resources.GetObject("btRotatePageCCW.Image"), System.Drawing.Image)
        Me.btRotatePageCCW.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btRotatePageCCW.Name = "btRotatePageCCW"
        Me.btRotatePageCCW.Size = New System.Drawing.Size(32, 22)
        Me.btRotatePageCCW.Text = "Telnevik"
        '
        'RotateAllCCW
        '
        Me.RotateAllCCW.Name = "RotateAllCCW"
        Me.RotateAllCCW.Size = New System.Drawing.Size(191, 22)
        Me.RotateAllCCW.Text = "Rotar toda la imagen"
        Me.RotateAllCCW.ToolTipText = "Rotar toda la imagen"
        '
        'btRotatePageCW
        '
        Me.btRotatePageCW.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btRotatePageCW.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RotateAllCw})
        Me.btRotatePageCW.Image = CType(resources.GetObject("btRotatePageCW.Image"), System.Drawing.Image)
        Me.btRotatePageCW.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btRotatePageCW.Name = "btRotatePageCW"
        Me.btRotatePageCW.Size = New System.Drawing.Size(32, 22)
        Me.btRotatePageCW.Text = "ZalraVel"
        '
        'RotateAllCw
        '
        Me.RotateAllCw.Name = "RotateAllCw"
        Me.RotateAllCw.Size = New System.Drawing.Size(184, 22)
        Me.RotateAllCw.Text = "Rotar toda la imagen"
        Me.RotateAllCw.ToolTipText = "Rotar toda la imagen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'lbZoom
        '
        Me.lbZoom.Name = "lbZoom"
        Me.lbZoom.Size = New System.Drawing.Size(72, 22)
        Me.lbZoom.Text = "Alejar a escala"
        '
        'cmbZoom
        '
        Me.cmbZoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZoom.Items.AddRange(New Object() {"Alejar a escala", "Alejar a ajuste", "Alejar a ancho", "Alejar a ajuste y agrandar"})
        Me.cmbZoom.Name = "cmbZoom"
        Me.cmbZoom.Size = New System.Drawing.Size(121, 25)
        Me.cmbZoom.ToolTipText = "Zoom"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btZoomWithClick
        '
        Me.btZoomWithClick.CheckOnClick = True
        Me.btZoomWithClick.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btZoomWithClick.Image = CType(resources.GetObject("btZoomWithClick.Image"), System.Drawing.Image)
        Me.btZoomWithClick.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btZoomWithClick.Name = "btZoomWithClick"
        Me.btZoomWithClick.Size = New System.Drawing.Size(23, 22)
        Me.btZoomWithClick.Text = "Zoom"
        '
        'btScroll
        '
        Me.btScroll.CheckOnClick = True
        Me.btScroll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btScroll.Image = CType(resources.GetObject("btScroll.Image"), System.Drawing.Image)
        Me.btScroll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btScroll.Name = "btScroll"
        Me.btScroll.Size = New System.Drawing.Size(23, 22)
        Me.btScroll.Text = "Mover"
        '
        'btZoomSelection
        '
        Me.btZoomSelection.CheckOnClick = True
        Me.btZoomSelection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btZoomSelection.Image = CType(resources.GetObject("btZoomSelection.Image"), System.Drawing.Image)
        Me.btZoomSelection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btZoomSelection.Name = "btZoomSelection"
        Me.btZoomSelection.Size = New System.Drawing.Size(23, 22)
        Me.btZoomSelection.Text = "Selection"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.imageView)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.thumbView)
        Me.SplitContainer1.Size = New System.Drawing.Size(614, 394)
        Me.SplitContainer1.SplitterDistance = 502
        Me.SplitContainer1.SplitterWidth = 2
        Me.SplitContainer1.TabIndex = 1
        '
        'imageView
        '
        Me.imageView.AntialiasDisplay = Atalasoft.Imaging.WinControls.AntialiasDisplayMode.ReductionOnly
        Me.imageView.BackColor = System.Drawing.SystemColors.Window
        Me.imageView.DisplayProfile = Nothing
        Me.imageView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imageView.Location = New System.Drawing.Point(0, 0)
        Me.imageView.Magnifier.BackColor = System.Drawing.Color.White
        Me.imageView.Magnifier.BorderColor = System.Drawing.Color.Black
        Me.imageView.Magnifier.Size = New System.Drawing.Size(100, 100)
        Me.imageView.Name = "imageView"
        Me.imageView.OutputProfile = Nothing
        Me.imageView.ScrollPosition = New System.Drawing.Point(0, 0)
        Me.imageView.ScrollSize = New System.Drawing.Size(0, 0)
        Me.imageView.Selection = Nothing
        Me.imageView.Size = New System.Drawing.Size(502, 394)
        Me.imageView.TabIndex = 0
        Me.imageView.Text = "Visor de imagen"
        '
        'thumbView
        '
        Me.thumbView.BackColor = System.Drawing.SystemColors.Window
        Me.thumbView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.thumbView.ErrorImage = CType(resources.GetObject("thumbView.ErrorImage"), Atalasoft.Imaging.AtalaImage)
        Me.thumbView.HighlightTextColor = System.Drawing.SystemColors.HighlightText
        Me.thumbView.LabelWrap = True
        Me.thumbView.LoadErrorMessage = ""
        Me.thumbView.LoadMethod = Atalasoft.Imaging.WinControls.ThumbLoadMethod.ThreadPool
        Me.thumbView.Location = New System.Drawing.Point(0, 0)
        Me.thumbView.Name = "thumbView"
        Me.thumbView.Size = New System.Drawing.Size(110, 394)
        Me.thumbView.TabIndex = 0
        Me.thumbView.Text = "Vista en miniatura"
        Me.thumbView.ThumbnailSize = New System.Drawing.Size(100, 100)
        '
        'imgPrintDoc
        '
        Me.imgPrintDoc.ScaleMode = Atalasoft.Imaging.WinControls.PrintScaleMode.ShrinkToFit
        '
        'imgPrintDialog
        '
        Me.imgPrintDialog.UseEXDialog = True
        '
        'ucImageview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ucImageview"
        Me.Size = New System.Drawing.Size(614, 419)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents imageView As Atalasoft.Imaging.WinControls.WorkspaceViewer
    Friend WithEvents thumbView As Atalasoft.Imaging.WinControls.ThumbnailView
    Friend WithEvents btFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents btPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblInfo As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents btLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btRotatePageCCW As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents btRotatePageCW As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lbZoom As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmbZoom As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btZoomWithClick As System.Windows.Forms.ToolStripButton
    Friend WithEvents btScroll As System.Windows.Forms.ToolStripButton
    Friend WithEvents btZoomSelection As System.Windows.Forms.ToolStripButton
    Friend WithEvents RotateAllCCW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotateAllCw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imgPrintDoc As Atalasoft.Imaging.WinControls.ImagePrintDocument
    Friend WithEvents imgPrintDialog As System.Windows.Forms.PrintDialog

End Class
