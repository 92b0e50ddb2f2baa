<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucLicenseManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucLicenseManager))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.lblInstalled = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btInstall = New System.Windows.Forms.Button
        Me.lblLicenses = New System.Windows.Forms.Label
        Me.lblProdVersion = New System.Windows.Forms.Label
        Me.lblProdName = New System.Windows.Forms.Label
        Me.lblEmailAddress = New System.Windows.Forms.Label
        Me.lblCompanyName = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.lstStations = New System.Windows.Forms.ListView
        Me.wsName = New System.Windows.Forms.ColumnHeader
        Me.wsLastAccess = New System.Windows.Forms.ColumnHeader
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label11 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.grpLicExpired = New System.Windows.Forms.GroupBox
        Me.lnkPassThrough = New System.Windows.Forms.LinkLabel
        Me.lnkLaunchPayPal = New System.Windows.Forms.LinkLabel
        Me.Label3 = New System.Windows.Forms.Label
        Me.oFD = New System.Windows.Forms.OpenFileDialog
        Me.ctxLicMaint = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuReleaseLic = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLicExpired.SuspendLayout()
        Me.ctxLicMaint.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.PanelControl1.Controls.Add(Me.lblInstalled)
        Me.PanelControl1.Controls.Add(Me.Label2)
        Me.PanelControl1.Controls.Add(Me.btInstall)
        Me.PanelControl1.Controls.Add(Me.lblLicenses)
        Me.PanelControl1.Controls.Add(Me.lblProdVersion)
        Me.PanelControl1.Controls.Add(Me.lblProdName)
        Me.PanelControl1.Controls.Add(Me.lblEmailAddress)
        Me.PanelControl1.Controls.Add(Me.lblCompanyName)
        Me.PanelControl1.Controls.Add(Me.Label6)
        Me.PanelControl1.Controls.Add(Me.Label7)
        Me.PanelControl1.Controls.Add(Me.Label8)
        Me.PanelControl1.Controls.Add(Me.Label9)
        Me.PanelControl1.Controls.Add(Me.Label10)
        Me.PanelControl1.Controls.Add(Me.GroupControl2)
        Me.PanelControl1.Controls.Add(Me.Label11)
        Me.PanelControl1.Controls.Add(Me.PictureBox2)
        Me.PanelControl1.Controls.Add(Me.grpLicExpired)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(462, 494)
        Me.PanelControl1.TabIndex = 0
        '
        'lblInstalled
        '
        Me.lblInstalled.Location = New System.Drawing.Point(167, 205)
        Me.lblInstalled.Name = "lblInstalled"
        Me.lblInstalled.Size = New System.Drawing.Size(285, 23)
        Me.lblInstalled.TabIndex = 34
        Me.lblInstalled.Text = "XXXX"
        Me.lblInstalled.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(7, 205)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 23)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Licenses Available:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btInstall
        '
        Me.btInstall.Location = New System.Drawing.Point(380, 464)
        Me.btInstall.Name = "btInstall"
        Me.btInstall.Size = New System.Drawing.Size(75, 23)
        Me.btInstall.TabIndex = 32
        Me.btInstall.Text = "Install"
        Me.btInstall.UseVisualStyleBackColor = True
        '
        'lblLicenses
        '
        Me.lblLicenses.Location = New System.Drawing.Point(167, 182)
        Me.lblLicenses.Name = "lblLicenses"
        Me.lblLicenses.Size = New System.Drawing.Size(285, 23)
        Me.lblLicenses.TabIndex = 31
        Me.lblLicenses.Text = "XXXX"
        Me.lblLicenses.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProdVersion
        '
        Me.lblProdVersion.Location = New System.Drawing.Point(167, 159)
        Me.lblProdVersion.Name = "lblProdVersion"
        Me.lblProdVersion.Size = New System.Drawing.Size(285, 23)
        Me.lblProdVersion.TabIndex = 30
        Me.lblProdVersion.Text = "XXXX"
        Me.lblProdVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProdName
        '
        Me.lblProdName.Location = New System.Drawing.Point(167, 136)
        Me.lblProdName.Name = "lblProdName"
        Me.lblProdName.Size = New System.Drawing.Size(285, 23)
        Me.lblProdName.TabIndex = 29
        Me.lblProdName.Text = "XXXX"
        Me.lblProdName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.Location = New System.Drawing.Point(167, 113)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.Size = New System.Drawing.Size(285, 23)
        Me.lblEmailAddress.TabIndex = 28
        Me.lblEmailAddress.Text = "XXXX"
        Me.lblEmailAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCompanyName
        '
        Me.lblCompanyName.Location = New System.Drawing.Point(167, 90)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(285, 23)
        Me.lblCompanyName.TabIndex = 27
        Me.lblCompanyName.Text = "XXXX"
        Me.lblCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(7, 182)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(154, 23)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Total Licenses:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(7, 159)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(154, 23)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Installed Version:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(7, 136)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(154, 23)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Product Name:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(7, 113)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(154, 23)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Email Address:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(7, 90)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(154, 23)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Company:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupControl2
        '
        Me.GroupControl2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl2.Appearance.BackColor = System.Drawing.Color.White
        Me.GroupControl2.Appearance.Options.UseBackColor = True
        Me.GroupControl2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.GroupControl2.Controls.Add(Me.lstStations)
        Me.GroupControl2.Location = New System.Drawing.Point(10, 253)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(438, 205)
        Me.GroupControl2.TabIndex = 21
        Me.GroupControl2.Text = "Valid Computers"
        '
        'lstStations
        '
        Me.lstStations.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstStations.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.wsName, Me.wsLastAccess})
        Me.lstStations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstStations.FullRowSelect = True
        Me.lstStations.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstStations.HideSelection = False
        Me.lstStations.LargeImageList = Me.ImageList1
        Me.lstStations.Location = New System.Drawing.Point(2, 20)
        Me.lstStations.MultiSelect = False
        Me.lstStations.Name = "lstStations"
        Me.lstStations.ShowItemToolTips = True
        Me.lstStations.Size = New System.Drawing.Size(434, 183)
        Me.lstStations.TabIndex = 0
        Me.lstStations.UseCompatibleStateImageBehavior = False
        '
        'wsName
        '
        Me.wsName.Text = "Name"
        Me.wsName.Width = 274
        '
        'wsLastAccess
        '
        Me.wsLastAccess.Text = "Last Access"
        Me.wsLastAccess.Width = 150
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Notebook.ico")
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(80, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(220, 62)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Current License Information:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(8, 11)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(66, 62)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 19
        Me.PictureBox2.TabStop = False
        '
        'grpLicExpired
        '
        Me.grpLicExpired.Controls.Add(Me.lnkPassThrough)
        Me.grpLicExpired.Controls.Add(Me.lnkLaunchPayPal)
        Me.grpLicExpired.Controls.Add(Me.Label3)
        Me.grpLicExpired.Location = New System.Drawing.Point(7, 90)
        Me.grpLicExpired.Name = "grpLicExpired"
        Me.grpLicExpired.Size = New System.Drawing.Size(448, 368)
        Me.grpLicExpired.TabIndex = 35
        Me.grpLicExpired.TabStop = False
        Me.grpLicExpired.Visible = False
        '
        'lnkPassThrough
        '
        Me.lnkPassThrough.AutoSize = True
        Me.lnkPassThrough.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkPassThrough.Location = New System.Drawing.Point(6, 352)
        Me.lnkPassThrough.Name = "lnkPassThrough"
        Me.lnkPassThrough.Size = New System.Drawing.Size(127, 13)
        Me.lnkPassThrough.TabIndex = 2
        Me.lnkPassThrough.TabStop = True
        Me.lnkPassThrough.Text = "I have a valid license"
        '
        'lnkLaunchPayPal
        '
        Me.lnkLaunchPayPal.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkLaunchPayPal.Location = New System.Drawing.Point(6, 97)
        Me.lnkLaunchPayPal.Name = "lnkLaunchPayPal"
        Me.lnkLaunchPayPal.Size = New System.Drawing.Size(435, 130)
        Me.lnkLaunchPayPal.TabIndex = 1
        Me.lnkLaunchPayPal.TabStop = True
        Me.lnkLaunchPayPal.Text = "Click here to launch PayPal and purchase a license to extend your trial period."
        Me.lnkLaunchPayPal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkLaunchPayPal.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(429, 76)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "This product is in trial mode.  Please purchase a license to avoid disruption of " & _
            "services."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'oFD
        '
        Me.oFD.Filter = "*.lic|*.lic"
        Me.oFD.SupportMultiDottedExtensions = True
        Me.oFD.Title = "Select License File"
        '
        'ctxLicMaint
        '
        Me.ctxLicMaint.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReleaseLic})
        Me.ctxLicMaint.Name = "ctxLicMaint"
        Me.ctxLicMaint.Size = New System.Drawing.Size(162, 48)
        '
        'mnuReleaseLic
        '
        Me.mnuReleaseLic.Name = "mnuReleaseLic"
        Me.mnuReleaseLic.Size = New System.Drawing.Size(161, 22)
        Me.mnuReleaseLic.Text = "Release License"
        '
        'ucLicenseManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "ucLicenseManager"
        Me.Size = New System.Drawing.Size(462, 494)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLicExpired.ResumeLayout(False)
        Me.grpLicExpired.PerformLayout()
        Me.ctxLicMaint.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents oFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btInstall As System.Windows.Forms.Button
    Friend WithEvents lblLicenses As System.Windows.Forms.Label
    Friend WithEvents lblProdVersion As System.Windows.Forms.Label
    Friend WithEvents lblProdName As System.Windows.Forms.Label
    Friend WithEvents lblEmailAddress As System.Windows.Forms.Label
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lstStations As System.Windows.Forms.ListView
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblInstalled As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpLicExpired As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lnkPassThrough As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkLaunchPayPal As System.Windows.Forms.LinkLabel
    Friend WithEvents wsName As System.Windows.Forms.ColumnHeader
    Friend WithEvents wsLastAccess As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ctxLicMaint As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuReleaseLic As System.Windows.Forms.ToolStripMenuItem

End Class
