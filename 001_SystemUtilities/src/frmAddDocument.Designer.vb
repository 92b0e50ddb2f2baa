<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddDocument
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddDocument))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblCaptionBold = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btPrevious = New System.Windows.Forms.Button()
        Me.btNext = New System.Windows.Forms.Button()
        Me.pnlSelectDocSource = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbScanSource = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbFile = New System.Windows.Forms.RadioButton()
        Me.rbTWAIN = New System.Windows.Forms.RadioButton()
        Me.grpProcessing = New System.Windows.Forms.GroupBox()
        Me.numPages = New System.Windows.Forms.NumericUpDown()
        Me.rbSplitFixed = New System.Windows.Forms.RadioButton()
        Me.rbSplitBlank = New System.Windows.Forms.RadioButton()
        Me.rbSingleDoc = New System.Windows.Forms.RadioButton()
        Me.pnlSelectDocDestination = New System.Windows.Forms.Panel()
        Me.cmbCabinets = New System.Windows.Forms.ComboBox()
        Me.lstSubFolders = New System.Windows.Forms.ListBox()
        Me.lstFolders1 = New System.Windows.Forms.ListBox()
        Me.lblFolders = New System.Windows.Forms.Label()
        Me.lblCabs = New System.Windows.Forms.Label()
        Me.lblSubFolders = New System.Windows.Forms.Label()
        Me.pnlFinal = New System.Windows.Forms.Panel()
        Me.prgStatus = New System.Windows.Forms.ProgressBar()
        Me.lblStatusInfo = New System.Windows.Forms.Label()
        Me.twainSource = New Atalasoft.Twain.Acquisition()
        Me.pnlReminder = New System.Windows.Forms.Panel()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkDescription = New System.Windows.Forms.CheckBox()
        Me.txtOtherReminder = New System.Windows.Forms.TextBox()
        Me.cmbReminderDesc = New System.Windows.Forms.ComboBox()
        Me.lblRemDesc = New System.Windows.Forms.Label()
        Me.lblRemDate = New System.Windows.Forms.Label()
        Me.dtReminderDate = New System.Windows.Forms.DateTimePicker()
        Me.chkReminder = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.oFD = New System.Windows.Forms.OpenFileDialog()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.pnlSelectDocSource.SuspendLayout()
        Me.grpProcessing.SuspendLayout()
        CType(Me.numPages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSelectDocDestination.SuspendLayout()
        Me.pnlFinal.SuspendLayout()
        Me.pnlReminder.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.lblCaption)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lblCaptionBold)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(445, 66)
        Me.Panel1.TabIndex = 0
        '
        'lblCaption
        '
        Me.lblCaption.AutoSize = True
        Me.lblCaption.Location = New System.Drawing.Point(77, 34)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(203, 13)
        Me.lblCaption.TabIndex = 2
        Me.lblCaption.Text = "Scan or Import the documents to be indexed"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(47, 46)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'lblCaptionBold
        '
        Me.lblCaptionBold.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCaptionBold.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionBold.Location = New System.Drawing.Point(65, 12)
        Me.lblCaptionBold.Name = "lblCaptionBold"
        Me.lblCaptionBold.Size = New System.Drawing.Size(346, 22)
        Me.lblCaptionBold.TabIndex = 1
        Me.lblCaptionBold.Text = "Add Document"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.Controls.Add(Me.btCancel)
        Me.Panel2.Controls.Add(Me.btPrevious)
        Me.Panel2.Controls.Add(Me.btNext)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 311)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(445, 52)
        Me.Panel2.TabIndex = 1
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(12, 17)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 2
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btPrevious
        '
        Me.btPrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPrevious.Enabled = False
        Me.btPrevious.Location = New System.Drawing.Point(277, 17)
        Me.btPrevious.Name = "btPrevious"
        Me.btPrevious.Size = New System.Drawing.Size(75, 23)
        Me.btPrevious.TabIndex = 1
        Me.btPrevious.Text = "< &Previous"
        Me.btPrevious.UseVisualStyleBackColor = True
        '
        'btNext
        '
        Me.btNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btNext.Location = New System.Drawing.Point(358, 17)
        Me.btNext.Name = "btNext"
        Me.btNext.Size = New System.Drawing.Size(75, 23)
        Me.btNext.TabIndex = 0
        Me.btNext.Text = "&Next >"
        Me.btNext.UseVisualStyleBackColor = True
        '
        'pnlSelectDocSource
        '
        Me.pnlSelectDocSource.Controls.Add(Me.Label4)
        Me.pnlSelectDocSource.Controls.Add(Me.cmbScanSource)
        Me.pnlSelectDocSource.Controls.Add(Me.Label3)
        Me.pnlSelectDocSource.Controls.Add(Me.rbFile)
        Me.pnlSelectDocSource.Controls.Add(Me.rbTWAIN)
        Me.pnlSelectDocSource.Controls.Add(Me.grpProcessing)
        Me.pnlSelectDocSource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSelectDocSource.Location = New System.Drawing.Point(0, 0)
        Me.pnlSelectDocSource.Name = "pnlSelectDocSource"
        Me.pnlSelectDocSource.Size = New System.Drawing.Size(445, 245)
        Me.pnlSelectDocSource.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(343, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Sub Folders"
        '
        'cmbScanSource
        '
        Me.cmbScanSource.FormattingEnabled = True
        Me.cmbScanSource.Location = New System.Drawing.Point(106, 57)
        Me.cmbScanSource.Name = "cmbScanSource"
        Me.cmbScanSource.Size = New System.Drawing.Size(231, 21)
        Me.cmbScanSource.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(34, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Cabinet Type"
        '
        'rbFile
        '
        Me.rbFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbFile.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbFile.Location = New System.Drawing.Point(12, 202)
        Me.rbFile.Name = "rbFile"
        Me.rbFile.Size = New System.Drawing.Size(418, 41)
        Me.rbFile.TabIndex = 3
        Me.rbFile.Text = "Import from file (document files can be text files, graphic files or Microsoft Off" & _
            "ice file types (Word, Excel or PowerPoint))"
        Me.rbFile.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbFile.UseVisualStyleBackColor = True
        '
        'rbTWAIN
        '
        Me.rbTWAIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbTWAIN.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbTWAIN.Checked = True
        Me.rbTWAIN.Location = New System.Drawing.Point(12, 17)
        Me.rbTWAIN.Name = "rbTWAIN"
        Me.rbTWAIN.Size = New System.Drawing.Size(424, 41)
        Me.rbTWAIN.TabIndex = 2
        Me.rbTWAIN.TabStop = True
        Me.rbTWAIN.Text = "Scan Document(s)"
        Me.rbTWAIN.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbTWAIN.UseVisualStyleBackColor = True
        '
        'grpProcessing
        '
        Me.grpProcessing.Controls.Add(Me.numPages)
        Me.grpProcessing.Controls.Add(Me.rbSplitFixed)
        Me.grpProcessing.Controls.Add(Me.rbSplitBlank)
        Me.grpProcessing.Controls.Add(Me.rbSingleDoc)
        Me.grpProcessing.Enabled = False
        Me.grpProcessing.Location = New System.Drawing.Point(37, 86)
        Me.grpProcessing.Name = "grpProcessing"
        Me.grpProcessing.Size = New System.Drawing.Size(404, 108)
        Me.grpProcessing.TabIndex = 7
        Me.grpProcessing.TabStop = False
        '
        'numPages
        '
        Me.numPages.Enabled = False
        Me.numPages.Location = New System.Drawing.Point(174, 71)
        Me.numPages.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numPages.Name = "numPages"
        Me.numPages.Size = New System.Drawing.Size(48, 20)
        Me.numPages.TabIndex = 3
        Me.numPages.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'rbSplitFixed
        '
        Me.rbSplitFixed.AutoSize = True
        Me.rbSplitFixed.Location = New System.Drawing.Point(6, 71)
        Me.rbSplitFixed.Name = "rbSplitFixed"
        Me.rbSplitFixed.Size = New System.Drawing.Size(256, 17)
        Me.rbSplitFixed.TabIndex = 2
        Me.rbSplitFixed.Text = "Split the scanned document(s) after every            pages"
        Me.rbSplitFixed.UseVisualStyleBackColor = True
        '
        'rbSplitBlank
        '
        Me.rbSplitBlank.AutoSize = True
        Me.rbSplitBlank.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbSplitBlank.Location = New System.Drawing.Point(6, 45)
        Me.rbSplitBlank.Name = "rbSplitBlank"
        Me.rbSplitBlank.Size = New System.Drawing.Size(391, 17)
        Me.rbSplitBlank.TabIndex = 1
        Me.rbSplitBlank.Text = "Split the scanned document(s) into separate documents every time a blank page is " & _
            "detected"
        Me.rbSplitBlank.UseVisualStyleBackColor = True
        '
        'rbSingleDoc
        '
        Me.rbSingleDoc.AutoSize = True
        Me.rbSingleDoc.Checked = True
        Me.rbSingleDoc.Location = New System.Drawing.Point(6, 19)
        Me.rbSingleDoc.Name = "rbSingleDoc"
        Me.rbSingleDoc.Size = New System.Drawing.Size(216, 17)
        Me.rbSingleDoc.TabIndex = 0
        Me.rbSingleDoc.TabStop = True
        Me.rbSingleDoc.Text = "Keep all documents as a single document"
        Me.rbSingleDoc.UseVisualStyleBackColor = True
        '
        'pnlSelectDocDestination
        '
        Me.pnlSelectDocDestination.Controls.Add(Me.cmbCabinets)
        Me.pnlSelectDocDestination.Controls.Add(Me.lstSubFolders)
        Me.pnlSelectDocDestination.Controls.Add(Me.lstFolders1)
        Me.pnlSelectDocDestination.Controls.Add(Me.lblFolders)
        Me.pnlSelectDocDestination.Controls.Add(Me.lblCabs)
        Me.pnlSelectDocDestination.Controls.Add(Me.lblSubFolders)
        Me.pnlSelectDocDestination.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSelectDocDestination.Location = New System.Drawing.Point(0, 0)
        Me.pnlSelectDocDestination.Name = "pnlSelectDocDestination"
        Me.pnlSelectDocDestination.Size = New System.Drawing.Size(445, 245)
        Me.pnlSelectDocDestination.TabIndex = 3
        '
        'cmbCabinets
        '
        Me.cmbCabinets.FormattingEnabled = True
        Me.cmbCabinets.Location = New System.Drawing.Point(180, 21)
        Me.cmbCabinets.Name = "cmbCabinets"
        Me.cmbCabinets.Size = New System.Drawing.Size(254, 21)
        Me.cmbCabinets.TabIndex = 6
        '
        'lstSubFolders
        '
        Me.lstSubFolders.FormattingEnabled = True
        Me.lstSubFolders.Location = New System.Drawing.Point(222, 70)
        Me.lstSubFolders.Name = "lstSubFolders"
        Me.lstSubFolders.Size = New System.Drawing.Size(212, 160)
        Me.lstSubFolders.TabIndex = 4
        '
        'lstFolders1
        '
        Me.lstFolders1.FormattingEnabled = True
        Me.lstFolders1.Location = New System.Drawing.Point(12, 70)
        Me.lstFolders1.Name = "lstFolders1"
        Me.lstFolders1.Size = New System.Drawing.Size(204, 160)
        Me.lstFolders1.TabIndex = 3
        '
        'lblFolders
        '
        Me.lblFolders.AutoEllipsis = True
        Me.lblFolders.Location = New System.Drawing.Point(12, 51)
        Me.lblFolders.Name = "lblFolders"
        Me.lblFolders.Size = New System.Drawing.Size(204, 23)
        Me.lblFolders.TabIndex = 2
        Me.lblFolders.Text = "Folder Structure"
        Me.lblFolders.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCabs
        '
        Me.lblCabs.Location = New System.Drawing.Point(12, 19)
        Me.lblCabs.Name = "lblCabs"
        Me.lblCabs.Size = New System.Drawing.Size(162, 22)
        Me.lblCabs.TabIndex = 0
        Me.lblCabs.Text = "Department"
        Me.lblCabs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSubFolders
        '
        Me.lblSubFolders.AutoEllipsis = True
        Me.lblSubFolders.Location = New System.Drawing.Point(219, 51)
        Me.lblSubFolders.Name = "lblSubFolders"
        Me.lblSubFolders.Size = New System.Drawing.Size(215, 23)
        Me.lblSubFolders.TabIndex = 5
        Me.lblSubFolders.Text = "Subfolders"
        Me.lblSubFolders.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFinal
        '
        Me.pnlFinal.Controls.Add(Me.prgStatus)
        Me.pnlFinal.Controls.Add(Me.lblStatusInfo)
        Me.pnlFinal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFinal.Location = New System.Drawing.Point(0, 0)
        Me.pnlFinal.Name = "pnlFinal"
        Me.pnlFinal.Size = New System.Drawing.Size(445, 245)
        Me.pnlFinal.TabIndex = 4
        '
        'prgStatus
        '
        Me.prgStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgStatus.Location = New System.Drawing.Point(12, 57)
        Me.prgStatus.MarqueeAnimationSpeed = 0
        Me.prgStatus.Name = "prgStatus"
        Me.prgStatus.Size = New System.Drawing.Size(424, 23)
        Me.prgStatus.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.prgStatus.TabIndex = 2
        '
        'lblStatusInfo
        '
        Me.lblStatusInfo.AutoSize = True
        Me.lblStatusInfo.Location = New System.Drawing.Point(9, 28)
        Me.lblStatusInfo.Name = "lblStatusInfo"
        Me.lblStatusInfo.Size = New System.Drawing.Size(13, 13)
        Me.lblStatusInfo.TabIndex = 1
        Me.lblStatusInfo.Text = "..."
        '
        'twainSource
        '
        Me.twainSource.ApplicationIdentity.Country = CType(1, Atalasoft.Twain.CountryCode)
        Me.twainSource.ApplicationIdentity.Info = String.Empty
        Me.twainSource.ApplicationIdentity.Language = CType(13, Atalasoft.Twain.LanguageType)
        Me.twainSource.ApplicationIdentity.Manufacturer = "Garsadex"
        Me.twainSource.ApplicationIdentity.ProductFamily = "imonitor"
        Me.twainSource.ApplicationIdentity.ProductName = "iMonitor"
        Me.twainSource.ApplicationIdentity.ProtocolMajor = CType(1, Short)
        Me.twainSource.ApplicationIdentity.ProtocolMinor = CType(9, Short)
        Me.twainSource.ApplicationIdentity.SupportedGroups = CType(7, Atalasoft.Twain.TwainDataGroupFlags)
        Me.twainSource.ApplicationIdentity.VersionMajor = CType(2, Short)
        Me.twainSource.ApplicationIdentity.VersionMinor = CType(0, Short)
        Me.twainSource.Parent = Me
        '
        'pnlReminder
        '
        Me.pnlReminder.Controls.Add(Me.txtDescription)
        Me.pnlReminder.Controls.Add(Me.Label1)
        Me.pnlReminder.Controls.Add(Me.chkDescription)
        Me.pnlReminder.Controls.Add(Me.txtOtherReminder)
        Me.pnlReminder.Controls.Add(Me.cmbReminderDesc)
        Me.pnlReminder.Controls.Add(Me.lblRemDesc)
        Me.pnlReminder.Controls.Add(Me.lblRemDate)
        Me.pnlReminder.Controls.Add(Me.dtReminderDate)
        Me.pnlReminder.Controls.Add(Me.chkReminder)
        Me.pnlReminder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlReminder.Location = New System.Drawing.Point(0, 0)
        Me.pnlReminder.Name = "pnlReminder"
        Me.pnlReminder.Size = New System.Drawing.Size(445, 245)
        Me.pnlReminder.TabIndex = 5
        '
        'txtDescription
        '
        Me.txtDescription.Enabled = False
        Me.txtDescription.Location = New System.Drawing.Point(180, 64)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(259, 20)
        Me.txtDescription.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(34, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Document Label"
        '
        'chkDescription
        '
        Me.chkDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDescription.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDescription.Location = New System.Drawing.Point(12, 26)
        Me.chkDescription.Name = "chkDescription"
        Me.chkDescription.Size = New System.Drawing.Size(418, 32)
        Me.chkDescription.TabIndex = 1
        Me.chkDescription.Text = "Would you like to add this document to a work list for later processing?"
        Me.chkDescription.UseVisualStyleBackColor = True
        '
        'txtOtherReminder
        '
        Me.txtOtherReminder.Location = New System.Drawing.Point(180, 209)
        Me.txtOtherReminder.Name = "txtOtherReminder"
        Me.txtOtherReminder.Size = New System.Drawing.Size(259, 20)
        Me.txtOtherReminder.TabIndex = 6
        Me.txtOtherReminder.Visible = False
        '
        'cmbReminderDesc
        '
        Me.cmbReminderDesc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReminderDesc.Enabled = False
        Me.cmbReminderDesc.FormattingEnabled = True
        Me.cmbReminderDesc.Items.AddRange(New Object() {"Call ", "Meet With", "Review ", "Other"})
        Me.cmbReminderDesc.Location = New System.Drawing.Point(180, 182)
        Me.cmbReminderDesc.Name = "cmbReminderDesc"
        Me.cmbReminderDesc.Size = New System.Drawing.Size(259, 21)
        Me.cmbReminderDesc.TabIndex = 5
        '
        'lblRemDesc
        '
        Me.lblRemDesc.Location = New System.Drawing.Point(34, 185)
        Me.lblRemDesc.Name = "lblRemDesc"
        Me.lblRemDesc.Size = New System.Drawing.Size(140, 16)
        Me.lblRemDesc.TabIndex = 4
        Me.lblRemDesc.Text = "Reminder Description:"
        '
        'lblRemDate
        '
        Me.lblRemDate.Location = New System.Drawing.Point(34, 157)
        Me.lblRemDate.Name = "lblRemDate"
        Me.lblRemDate.Size = New System.Drawing.Size(111, 16)
        Me.lblRemDate.TabIndex = 2
        Me.lblRemDate.Text = "Reminder Date:"
        '
        'dtReminderDate
        '
        Me.dtReminderDate.Enabled = False
        Me.dtReminderDate.Location = New System.Drawing.Point(180, 153)
        Me.dtReminderDate.Name = "dtReminderDate"
        Me.dtReminderDate.Size = New System.Drawing.Size(259, 20)
        Me.dtReminderDate.TabIndex = 4
        '
        'chkReminder
        '
        Me.chkReminder.AutoSize = True
        Me.chkReminder.Location = New System.Drawing.Point(12, 122)
        Me.chkReminder.Name = "chkReminder"
        Me.chkReminder.Size = New System.Drawing.Size(411, 17)
        Me.chkReminder.TabIndex = 3
        Me.chkReminder.Text = "Do you want iMonitor to remind you about processing this work at a later time?"
        Me.chkReminder.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.pnlReminder)
        Me.Panel3.Controls.Add(Me.pnlSelectDocSource)
        Me.Panel3.Controls.Add(Me.pnlFinal)
        Me.Panel3.Controls.Add(Me.pnlSelectDocDestination)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 66)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(445, 245)
        Me.Panel3.TabIndex = 6
        '
        'oFD
        '
        Me.oFD.FileName = "OpenFileDialog1"
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        '
        'frmAddDocument
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(445, 363)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmAddDocument"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Document"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.pnlSelectDocSource.ResumeLayout(False)
        Me.pnlSelectDocSource.PerformLayout()
        Me.grpProcessing.ResumeLayout(False)
        Me.grpProcessing.PerformLayout()
        CType(Me.numPages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSelectDocDestination.ResumeLayout(False)
        Me.pnlFinal.ResumeLayout(False)
        Me.pnlFinal.PerformLayout()
        Me.pnlReminder.ResumeLayout(False)
        Me.pnlReminder.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblCaptionBold As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlSelectDocSource As System.Windows.Forms.Panel
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btPrevious As System.Windows.Forms.Button
    Friend WithEvents btNext As System.Windows.Forms.Button
    Friend WithEvents rbFile As System.Windows.Forms.RadioButton
    Friend WithEvents rbTWAIN As System.Windows.Forms.RadioButton
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbScanSource As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlSelectDocDestination As System.Windows.Forms.Panel
    Friend WithEvents lstFolders1 As System.Windows.Forms.ListBox
    Friend WithEvents lblFolders As System.Windows.Forms.Label
    Friend WithEvents lblCabs As System.Windows.Forms.Label
    Friend WithEvents pnlFinal As System.Windows.Forms.Panel
    Friend WithEvents prgStatus As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatusInfo As System.Windows.Forms.Label
    Friend WithEvents twainSource As Atalasoft.Twain.Acquisition
    Friend WithEvents pnlReminder As System.Windows.Forms.Panel
    Friend WithEvents chkReminder As System.Windows.Forms.CheckBox
    Friend WithEvents lblRemDate As System.Windows.Forms.Label
    Friend WithEvents dtReminderDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbReminderDesc As System.Windows.Forms.ComboBox
    Friend WithEvents lblRemDesc As System.Windows.Forms.Label
    Friend WithEvents txtOtherReminder As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents oFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkDescription As System.Windows.Forms.CheckBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lstSubFolders As System.Windows.Forms.ListBox
    Friend WithEvents lblSubFolders As System.Windows.Forms.Label
    Friend WithEvents cmbCabinets As System.Windows.Forms.ComboBox
    Friend WithEvents grpProcessing As System.Windows.Forms.GroupBox
    Friend WithEvents rbSplitFixed As System.Windows.Forms.RadioButton
    Friend WithEvents rbSplitBlank As System.Windows.Forms.RadioButton
    Friend WithEvents rbSingleDoc As System.Windows.Forms.RadioButton
    Friend WithEvents numPages As System.Windows.Forms.NumericUpDown
End Class
