' Captures a document for archiving, either by TWAIN scanning into an Atalasoft workspace or by
' importing a single file, then asks for a cabinet, folder and subfolder and an optional label and
' reminder. The wizard panels 0 to 3 are driven by ShowPanel through the shared currPanel index,
' and reaching panel 3 runs the scan or import and then starts BackgroundWorker1. The worker
' splits scanned images and collects OCR text into fileCol and ocrCol, or into ocrText for a
' single file. When it completes, createDocRecord builds one docInfo per collected file in the
' chosen subfolder, plus a SchedulerInfo when a reminder is checked. FileName and IsMonitorInput
' must be set before the form loads, because Load reads them.
Imports System.IO
Imports SystemUtilities.Indexing
Imports Atalasoft.Imaging
Imports Atalasoft.Twain

Public Class frmAddDocument

    ' class variables
    Private file As String 'full file name
    ''' <summary>
    ''' Holds every scanned image added by addToWorkspace; its image count decides whether scanning
    ''' produced anything, and the worker hands it to DocumentPrep for splitting.
    ''' </summary>
    Private oWork As Atalasoft.Imaging.Workspace = New Atalasoft.Imaging.Workspace()
    ''' <summary>
    ''' OCR text for a single imported file, filled by the worker and paired with file in
    ''' createDocRecord; it is not used for scanned collections.
    ''' </summary>
    Private ocrText As String = Nothing

    ''' <summary>
    ''' Index of the visible panel (0 source, 1 destination, 2 label and reminder, 3 processing);
    ''' Previous and Next move one step from it.
    ''' </summary>
    Private currPanel As Integer = 0
    ''' <summary>
    ''' Last docInfo created by createDocRecord; when several split files are archived, only the
    ''' final one is kept here.
    ''' </summary>
    Private document As docInfo

    ''' <summary>
    ''' Also set by cmbScanSource_init, so a True value set beforehand suppresses the no-scanner
    ''' message.
    ''' </summary>
    Private isNoScanner As Boolean

    ''' <summary>
    ''' Chooses in the worker between image OCR and office text extraction for a single file; set
    ''' through IsImageFile or by picking the Images filter on import.
    ''' </summary>
    Private isImgFile As Boolean = False
    ''' <summary>
    ''' True only after scanning yields at least one image; switches both the worker and
    ''' createDocRecord from the single-file path to the collection path.
    ''' </summary>
    Private hasImageCol As Boolean = False
    ''' <summary>
    ''' Set by the worker when preprocessing throws, so the completion handler aborts instead of
    ''' creating records.
    ''' </summary>
    Private funcErr As Boolean = False
    'create a collection of items to process
    Private fileCol As Collection = New Collection()
    ''' <summary>
    ''' OCR text kept parallel to fileCol, both 1-based, so item p of each describes the same file
    ''' in createDocRecord.
    ''' </summary>
    Private ocrCol As Collection = New Collection()
    ''' <summary>
    ''' Both access flags are set once in the constructor and checked in Load, which cancels the
    ''' dialog when either is False.
    ''' </summary>
    Private hasReadAccess As Boolean = False
    Private hasWriteAccess As Boolean = False

    ''' <summary>
    ''' When True the file arrives from outside: Load starts on the destination panel, Previous
    ''' cannot return to panel 0, and import succeeds without showing a dialog.
    ''' </summary>
    Private hasMonitorInput As Boolean = False

    Public Property NoScanner() As Boolean
        Get
            Return isNoScanner
        End Get
        Set(ByVal value As Boolean)
            isNoScanner = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until createDocRecord has built a record.
    ''' </summary>
    Public ReadOnly Property DocItem() As docInfo
        Get
            Return document
        End Get
    End Property

    Public WriteOnly Property IsMonitorInput() As Boolean
        Set(ByVal value As Boolean)
            hasMonitorInput = value
        End Set
    End Property

    ''' <summary>
    ''' Needed before Load for monitor input, since Load builds a FileInfo from this path.
    ''' </summary>
    Public WriteOnly Property FileName() As String
        Set(ByVal value As String)
            file = value
        End Set
    End Property

    Public WriteOnly Property IsImageFile() As Boolean
        Set(ByVal value As Boolean)

            isImgFile = value
        End Set
    End Property

    ''' <summary>
    ''' Write access is only queried when document types exist; otherwise both flags stay False and
    ''' Load reports the read failure first.
    ''' </summary>
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        'check the read access first, then the write access
        If canAddDocument() Then
            hasWriteEnabled()
        End If

    End Sub

    ''' <summary>
    ''' An extension passes only if the icon lookup knows it (not -1) and the supported list
    ''' contains it without its leading dot, compared in lower case; for example ".PDF" is looked up
    ''' as "pdf".
    ''' </summary>
    Private Function doesContainSupportedExtension(ByVal extension As String) As Boolean
        If mySystem.GetIconIndexValue(extension) = -1 Then
            Return False
        End If
        If Not mySystem.SupportedFileExtensions().ToLower.Contains(extension.ToLower.TrimStart("."c)) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Opening for read with FileShare.None fails while another process holds the file; any
    ''' exception, including a missing file or denied access, is reported as in use.
    ''' </summary>
    Private Function isFileInUse(ByVal file As String) As Boolean
        Dim fileCheck As System.IO.FileStream

        Try
            'Get the file stream to check if the file is in use or not
            'If not, the file should open successfully.
            fileCheck = System.IO.File.Open(file, IO.FileMode.Open, _
                                            IO.FileAccess.Read, IO.FileShare.None)
            ' Closed at once so the check itself does not keep the file locked for later steps.
            fileCheck.Close()
            Return False
        Catch ex As Exception
            'If the file is INDEED in use by some other process then the IO exception
            'will be thrown. Return TRUE in this exception handler.
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Fills cmbScanSource from the TWAIN device list; with no devices it disables the scan
    ''' controls and switches to file import.
    ''' </summary>
    Private Sub cmbScanSource_init()

        ' Used only to enumerate devices, and disposed at the end of this method.
        Dim fc As Atalasoft.Twain.Acquisition = New Atalasoft.Twain.Acquisition(Me)

        If fc.Devices.Count = 0 Then
            'there are no scanners available on the system
            'notify the user
            If Not isNoScanner Then
                MessageBox.Show("There are no scanner sources available on this workstation," & _
                                " a scanner source must be available if you wish to" & _
                                " scan in documents for archiving." & _
                                " To import a file use the file import option.", "No Scanner Sources", _
                                  MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Recording the state stops the message from appearing again the next time this
                ' runs.
                isNoScanner = True
            End If

            rbTWAIN.Enabled = False
            Label3.Enabled = False
            Label4.Enabled = False
            grpProcessing.Enabled = False
            cmbScanSource.Enabled = False
            ' Checking rbFile also fires rbFile_CheckedChanged, which disables the scan source and
            ' processing controls.
            rbFile.Checked = True
        Else
            isNoScanner = False
            Label3.Enabled = True
            Label4.Enabled = True
            grpProcessing.Enabled = True
            cmbScanSource.Enabled = True

            Dim s As Device
            For Each s In fc.Devices

                cmbScanSource.Items.Add(s.Identity.ProductName)
            Next

            ' Going through -1 first makes the move to index 0 a real change, so
            ' SelectedIndexChanged fires even if index 0 was already selected.
            cmbScanSource.SelectedIndex = -1
            cmbScanSource.SelectedIndex = 0
        End If

        fc.Dispose()

    End Sub

    ''' <summary>
    ''' Sets the buttons before showing the panel: panel 0, or panel 1 under monitor input, has no
    ''' Previous, and panel 3 disables every button because processing has started.
    ''' </summary>
    Private Sub ShowPanel(ByVal panelIndex As Integer)
        Dim result As Boolean = False

        If panelIndex = 0 Or (panelIndex = 1 And hasMonitorInput) Then
            btPrevious.Enabled = False
        ElseIf panelIndex = 3 Then
            btNext.Text = "&Finish"
            btNext.Enabled = False
            btPrevious.Enabled = False
            btCancel.Enabled = False
        Else
            btPrevious.Enabled = True
            btNext.Text = "&Next >"
            btNext.Enabled = True
            btCancel.Enabled = True
        End If

        Select Case panelIndex
            Case 0
                ShowPanel("Scan/Import the document to be indexed", _
                          "Scan or Import the documents to be indexed", pnlSelectDocSource)
            Case 1
                ShowPanel("Select the destination for the document", _
                          "Please select the cabinet, folder and sub folder where the document will be " & _
                          "stored, then click the Next button to continue.", pnlSelectDocDestination)
            Case 2
                ShowPanel("Add a label and reminder to the document", _
                          "Optionally enter a document label and a reminder, then click the Next " & _
                          "button to continue.", pnlReminder)
                If chkDescription.Checked Then
                    txtDescription.Focus()
                End If
            ' Capture happens here, on Next from panel 2; if the scan or import fails, the call
            ' returns to panel 2 instead of starting the worker.
            Case 3
                If rbTWAIN.Checked Then
                    result = addDocumentToWorkspace()
                End If
                If rbFile.Checked Then
                    result = btnImportDoc_Click()
                End If
                If result Then
                    btnFinish_Click()
                Else
                    ' The recursive call sets currPanel itself, and Exit Sub stops it from being
                    ' overwritten with 3.
                    ShowPanel(panelIndex - 1)
                    Exit Sub
                End If
        End Select

        currPanel = panelIndex
    End Sub

    ''' <summary>
    ''' Only sets the two captions and raises the panel; it changes neither currPanel nor the
    ''' buttons, so callers that move between panels set those themselves.
    ''' </summary>
    Private Sub ShowPanel(ByVal pnlCaption As String, ByVal pnlMainCaption As String, _
                          ByVal panel As Panel)
        lblCaptionBold.Text = pnlCaption
        lblCaption.Text = pnlMainCaption
        panel.BringToFront()
    End Sub

    ''' <summary>
    ''' Either missing access flag cancels the dialog before any panel or list is set up.
    ''' </summary>
    Private Sub frmAddDocument_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not hasReadAccess Then
            MessageBox.Show("There are no index groups and/or document types that are accessible " & _
                             "by the application; ensure there are sufficient access rights for " & _
                             "all index groups and document types " & _
                             "for this function to operate.", "No Access", MessageBoxButtons.OK, _
                              MessageBoxIcon.Error)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        If Not hasWriteAccess Then
            MessageBox.Show("You do not have write access to any index and/or one or more of " & _
                             "the storage locations used by the application; " & _
                             "please contact the System Administrator to have write access to this" & _
                             " functionality. Click the OK button to close the form.", _
                             "No Write Access", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        If Not hasMonitorInput Then
            ShowPanel("Scan/Import the document to be indexed", _
                      "Please select how you want to capture your document(s) then click the " & _
                      "Next button to continue with the indexing process.", pnlSelectDocSource)
            cmbScanSource_init()
        Else
            ' Setting DialogResult on a modal form closes it only after this handler returns, so
            ' Load still runs its remaining steps.
            If Not doesContainSupportedExtension(New IO.FileInfo(file).Extension) Then
                MessageBox.Show("The file extension is either unsupported by application of not supported by Internet Explorer, please contact your administrator.", _
                                "Unsupported Input File", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

            If isFileInUse(file) Then
                MessageBox.Show("The file is still being used by another process; iMonitor will stop processing this file until it's free to use.", "Unsupported Input File", _
                                MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

            ShowPanel("Select the destination for the document", _
                      "Please select the cabinet, folder and sub folder where the document will be " & _
                      "stored, then click the Next button to continue.", pnlSelectDocDestination)
            ' Set directly because the string overload of ShowPanel does not track the panel
            ' index.
            currPanel = 1
            ' Marks the path as file import, so panel 3 calls btnImportDoc_Click, which returns
            ' True at once for monitor input.
            rbFile.Checked = True
        End If

        'set the combo boxes here
        Dim dsData As DataSet
        Dim sql As String

        ' Cabinets are listed by name, and binding the table raises SelectedIndexChanged, which
        ' loads the folders of the selected cabinet.
        sql = "SELECT cab_id AS ID, cab_name AS NAME FROM cabinets " & _
              "ORDER BY cab_name asc"
        dsData = DBTools.ExecQuery(sql)

        cmbCabinets.DisplayMember = "NAME"
        cmbCabinets.ValueMember = "ID"
        cmbCabinets.DataSource = dsData.Tables(0)
        ' With no cabinet rows, index 0 is out of range and setting it throws.
        cmbCabinets.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' One handler serves all three navigation buttons and tells them apart by sender.
    ''' </summary>
    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btCancel.Click, btPrevious.Click, btNext.Click

        If sender Is btCancel Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ElseIf sender Is btPrevious Then
            ' Under monitor input panel 0 is never shown, so Previous stops at panel 1.
            If hasMonitorInput And currPanel = 1 Then
                Exit Sub
            Else
                ShowPanel(currPanel - 1)
            End If
        ElseIf sender Is btNext Then
            ' Next only advances when the fields of the panel being left pass validation.
            If Not validateFields() Then
                Exit Sub
            End If
            ShowPanel(currPanel + 1)
        End If

    End Sub

    Private Sub rbFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles rbFile.CheckedChanged
        cmbScanSource.Enabled = Not rbFile.Checked
        grpProcessing.Enabled = Not rbFile.Checked
    End Sub

    ''' <summary>
    ''' Column 0 of the bound row is the cabinet ID and column 1 its name, as aliased in the Load
    ''' query; for example, cabinet 7 lists the folders whose fld_parent is 7.
    ''' </summary>
    Private Sub cmbCabinets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmbCabinets.SelectedIndexChanged
        Dim dsData As DataSet
        Dim sql As String

        sql = "SELECT fld_id AS ID, fld_name AS NAME FROM folders " & _
              "WHERE fld_parent = " & CLng(DirectCast(cmbCabinets.SelectedItem, DataRowView)(0)).ToString

        dsData = DBTools.ExecQuery(sql)

        lstFolders1.DisplayMember = "NAME"
        lstFolders1.ValueMember = "ID"
        lstFolders1.DataSource = dsData.Tables(0)

        lblFolders.Text = "Folders within " & _
                          DirectCast(cmbCabinets.SelectedItem, DataRowView)(1).ToString
    End Sub

    Private Sub chkReminder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles chkReminder.CheckedChanged
        ' The date and the description list are usable only while a reminder is requested.
        dtReminderDate.Enabled = chkReminder.Checked
        cmbReminderDesc.Enabled = chkReminder.Checked
        If cmbReminderDesc.Enabled Then
            ' Choosing the first description also fires cmbReminderDesc_SelectedIndexChanged,
            ' which shows or hides the free-text box.
            cmbReminderDesc.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmbReminderDesc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmbReminderDesc.SelectedIndexChanged
        ' "Other" shows a free-text box; validateFields and createDocRecord then use its text
        ' instead of the list item.
        If cmbReminderDesc.SelectedItem.ToString = "Other" Then
            txtOtherReminder.Visible = True
            txtOtherReminder.Focus()
        Else
            txtOtherReminder.Visible = False
        End If
    End Sub

    Private Sub chkDescription_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDescription.CheckedChanged
        txtDescription.Enabled = chkDescription.Checked
        If txtDescription.Enabled Then
            txtDescription.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Subfolders come from the same folders table, one level down through fld_parent from the
    ''' selected folder.
    ''' </summary>
    Private Sub lstFolders1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFolders1.SelectedIndexChanged

        Dim dsData As DataSet
        Dim sql As String

        ' A cabinet without folders leaves none selected, and so no subfolders to list.
        If lstFolders1.SelectedItem Is Nothing Then
            lstSubFolders.DataSource = Nothing
            Exit Sub
        End If
        ' Column 0 of the selected folder row is its ID and column 1 its name.
        sql = "SELECT fld_id AS ID, fld_name AS NAME FROM folders " & _
              "WHERE fld_parent = " & CLng(DirectCast(lstFolders1.SelectedItem, DataRowView)(0)).ToString

        dsData = DBTools.ExecQuery(sql)

        lstSubFolders.DisplayMember = "NAME"
        lstSubFolders.ValueMember = "ID"
        lstSubFolders.DataSource = dsData.Tables(0)

        lblSubFolders.Text = "Subfolders within " & _
                             DirectCast(lstFolders1.SelectedItem, DataRowView)(1).ToString
    End Sub

    Private Sub cmbCabinets_SelectedIndexChanged_old(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dsData As DataSet
        Dim sql As String

        sql = "SELECT fld_id AS ID, fld_name AS NAME FROM folders " & _
              "WHERE fld_parent = " & CLng(DirectCast(cmbCabinets.SelectedItem, DataRowView)(0)).ToString

        dsData = DBTools.ExecQuery(sql)

        lstFolders1.DisplayMember = "NAME"
        lstFolders1.ValueMember = "ID"
        lstFolders1.DataSource = dsData.Tables(0)

        lblFolders.Text = "Folder within " & _
                          DirectCast(cmbCabinets.SelectedItem, DataRowView)(1).ToString
    End Sub

    Private Sub rbSplitFixed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSplitFixed.CheckedChanged
        ' The page count only applies to the fixed-size split.
        numPages.Enabled = rbSplitFixed.Checked
    End Sub

    ''' <summary>
    ''' Reuses one frmScan instance for every pass, and each pass confirmed with OK appends its
    ''' images; the loop keeps offering another scan until the user answers No.
    ''' </summary>
    Private Function addDocumentToWorkspace() As Boolean
        Dim winImageScan As New frmScan

        winImageScan.SelectedDevice = cmbScanSource.SelectedItem.ToString
        If winImageScan.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            addToWorkspace(winImageScan.ImageCollection)
            While MessageBox.Show("Would you like to scan in another document?", _
                                  "Scan Another Document", _
                                  MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
                                  System.Windows.Forms.DialogResult.Yes
                If winImageScan.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    addToWorkspace(winImageScan.ImageCollection)
                End If
            End While
        End If

        ' Success is judged by the total in the workspace, so images from earlier passes count
        ' even if a later pass was cancelled.
        If oWork.Images.Count = 0 Then
            MessageBox.Show("No images were imported; " & _
                            "you will be redirected to choose another import option.", _
                            "No Images Imported", MessageBoxButtons.OK, MessageBoxIcon.Information)

            btPrevious.PerformClick()
            Return False
        End If

        hasImageCol = True

        ' Appends the image count to the caption; for example, 12 images give " - 1 of 12
        ' image(s)".
        Text = Text & " - 1 of " & oWork.Images.Count.ToString & " image(s)"

        Return True
    End Function

    Private Sub addToWorkspace(ByVal col As Collection)
        Dim n As Integer

        For n = 1 To col.Count
            ' The collection is 1-based, and each item must be an AtalaImage or the cast throws.
            oWork.Images.Add(CType(col(n), AtalaImage))
        Next

    End Sub


    ''' <summary>
    ''' Returns True only when a supported file that is not in use was chosen, and stores its path
    ''' in file for the worker.
    ''' </summary>
    Private Function btnImportDoc_Click() As Boolean

        'this is for file import now...
        If hasMonitorInput Then
            Return True
        End If

        With oFD
            ' The Documents filter is built from the supported list by turning "<" into "*.",
            ' dropping ">" and replacing commas with semicolons, so "<doc>,<xls>" becomes
            ' "*.doc;*.xls".
            .Filter = "Images|*.tif;*.tiff;*.jpg;*.jpeg;*.png;*.bmp;*.gif|Documents|" & mySystem.SupportedFileExtensions().Replace("<", "*.").Replace(">", "").Replace(",", ";")
            .FilterIndex = 1
            .Title = "Index scanned document from file"
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

            ' Clears any previous name so the dialog opens without a preset file.
            .FileName = Nothing

            If .ShowDialog(Me) = DialogResult.OK Then
                If Not doesContainSupportedExtension(New IO.FileInfo(oFD.FileName).Extension) Then
                    MessageBox.Show("The file extension is either unsupported by application of not supported by Internet Explorer, please contact your administrator.", _
                                    "Unsupported Input File", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Return False
                End If

                'do the file in use check
                If isFileInUse(oFD.FileName) Then
                    MessageBox.Show("The file is still being used by another process; iMonitor will stop processing this file until it's free to use.", "Unsupported Input File", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Return False
                End If

                ' FilterIndex 1 is the Images filter; a file picked under Documents leaves
                ' isImgFile unchanged, so it goes to office extraction unless IsImageFile set it
                ' earlier.
                If .FilterIndex = 1 Then
                    isImgFile = True
                End If

                file = oFD.FileName
                Return True
            End If
        End With

        MessageBox.Show("No files were selected; " & _
                        "you will be redirected to choose another import option.", _
                        "No Images Imported", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return False
    End Function


    ''' <summary>
    ''' Shows the processing panel and starts the worker; record creation waits for
    ''' RunWorkerCompleted.
    ''' </summary>
    Private Sub btnFinish_Click()
        ShowPanel("Processing document and preparing data for archiving into iMonitor",
             "Please wait for a few moments... iMonitor is preparing your document(s) for entry into" & _
             " the database.", pnlFinal)
        ' A nonzero speed keeps the marquee moving while the worker reports progress.
        prgStatus.MarqueeAnimationSpeed = 100
        Cursor.Current = Cursors.WaitCursor
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Checks only the panel being left, as given by currPanel; panel 0 always passes.
    ''' </summary>
    Private Function validateFields() As Boolean
        Dim result As Boolean = True

        Select Case currPanel
            Case 0
                'default continue operations
            Case 1
                ' The document is stored in a subfolder, so one must be chosen.
                If lstSubFolders.SelectedItem Is Nothing Then
                    MessageBox.Show("Please choose a subfolder for the document.", "Subfolder Required", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    result = False
                End If
            Case 2
                'we need to check if any reminders were added in
                If Me.chkReminder.Checked Then
                    ' Both conditions are evaluated with And; a missing description and a past
                    ' date can each fail on the same Next click.
                    If cmbReminderDesc.SelectedItem.ToString = "Other" And _
                        Me.txtOtherReminder.Text = String.Empty Then
                        MessageBox.Show("You have opted to save a reminder; please enter a description for your reminder.", "Reminder Description Required", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        result = False
                    End If

                    ' Both dates are taken without their time of day, so an earlier hour today gives
                    ' 0 and is accepted, and any time yesterday gives -1 and is rejected.
                    If DateDiff(DateInterval.Day, Today, Me.dtReminderDate.Value.Date) < 0 Then
                        MessageBox.Show("Please enter a reminder date that is greater than or equal to" & _
                                        " today's date.", "Invalid Reminder Date", MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                        result = False
                    End If
                End If
        End Select

        Return result
    End Function

    ''' <summary>
    ''' Runs on the UI thread from RunWorkerCompleted, after the worker has filled fileCol and
    ''' ocrCol, or ocrText for a single file.
    ''' </summary>
    Private Sub createDocRecord()

        Dim description As String

        ' Without a label, the current date and time text serves as the description.
        If Me.chkDescription.Checked And Me.txtDescription.Text <> String.Empty Then
            description = Me.txtDescription.Text
        Else
            description = Now.ToString
        End If
        'create the document record

        Dim p As Long
        Dim scheduler As SchedulerInfo
        Try

            lblStatusInfo.Text = "preparing document record for archiving..."

            'If the document(s) are not split then fileCol will be empty. 
            'So in this case insert the main document to be processed to the collection

            If Not hasImageCol Then
                ' ocrCol is only filled by the worker on the scanned path, so here it gets just
                ' this one entry and index 1 lines up with the file.
                fileCol.Clear()

                fileCol.Add(file)
                ocrCol.Add(ocrText)
            End If

            ' Each file becomes its own record in the selected subfolder (column 0 of its row),
            ' sharing one description, with an icon index taken from its extension and its own OCR
            ' text.
            For p = 1 To fileCol.Count
                document = New docInfo(CLng(DirectCast(Me.lstSubFolders.SelectedItem, DataRowView)(0).ToString), _
                                       description, CStr(fileCol(p)), _
                                       mySystem.GetIconIndexValue( _
                                       New IO.FileInfo(CStr(fileCol(p))).Extension), _
                                       CStr(ocrCol(p)))

                ' An ID of 0 counts as a failed record. Abort is set here, and no reminder or
                ' further record is made.
                If document.ID = 0 Or document.ID = 0 Then
                    MessageBox.Show("Document record was not successfully created or there doesn't " & _
                                    "exist a default review profile for this document type; iMonitor will" & _
                                    " shut down.", _
                                    "Document Creation Error", MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)

                    Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                    Exit Sub
                End If

                ' Each record gets its own reminder, built from the chosen date, the description
                ' or the "Other" text, and the new document ID.
                If Me.chkReminder.Checked Then
                    lblStatusInfo.Text = "creating reminder for document..."
                    'we are done with adding the appointment 
                    scheduler = New SchedulerInfo(Me.dtReminderDate.Value, _
                                                  If(Me.cmbReminderDesc.SelectedItem.ToString = "Other", Me.txtOtherReminder.Text, _
                                                     Me.cmbReminderDesc.SelectedItem.ToString), _
                                                          document.ID)
                End If

            Next

            lblStatusInfo.Text = "document created and archived successfully! iMonitor will now " & _
                                 "open to index this document"


        Catch ex As Exception
            ' Any failure while creating records is logged and the dialog result becomes Abort,
            ' which the completion handler keeps.
            myLogging.LogError(ex, TraceEventType.Critical, "Document record creation failed", _
                              MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Any positive count of document types grants read access; with none the flag stays False.
    ''' </summary>
    Private Function canAddDocument() As Boolean
        If CInt(DBTools.ExecScalar("SELECT COUNT(dt_id) FROM document_types")) > 0 Then
            hasReadAccess = True
        End If
        Return hasReadAccess
    End Function

    Private Function hasWriteEnabled() As Boolean
        ' A per_holder of 0 gives write access to everyone, 1 restricts it to the allowed
        ' profiles, and any other value leaves write access False.
        Select Case CInt(DBTools.ExecScalar("SELECT `per_holder`" & _
                                            " FROM iMonitor.permissions WHERE `per_func_name` = 'ACCESS'"))
            Case 0
                hasWriteAccess = True
            Case 1
                Dim allowed As String

                allowed = mySystem.GetAllowedProfileSQL()

                ' With restricted access at least one review_holder_type row must belong to an
                ' allowed holder; a Nothing list grants nothing.
                If allowed IsNot Nothing AndAlso _
                    CInt(DBTools.ExecScalar("SELECT COUNT(rht_id) FROM review_holder_type " & _
                                            "WHERE `rht_holder_id` IN (" & allowed & ")")) > 0 Then
                    hasWriteAccess = True
                End If

        End Select

        Return hasWriteAccess

    End Function


    ''' <summary>
    ''' Runs on a worker thread and only prepares files and OCR text; database records are created
    ''' afterwards on the UI thread.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, _
                                         ByVal e As System.ComponentModel.DoWorkEventArgs) _
                                         Handles BackgroundWorker1.DoWork
        Try
            '15-10-2010 changed the number pages after split of 3 to user selected
            'by adding a Numeric UpDown control to set page count
            BackgroundWorker1.ReportProgress(10, "preparing your document(s) for archiving...")
            'preprocessing steps occur here
            'split scanned doc(s)
            'run OCR functions on the documents

            If hasImageCol Then
                'if split request = none, then keep all docs
                '   else, perform split requested
                Dim oPrep As DocumentPrep = New DocumentPrep
                ' Stays none unless a split option is checked; the page count is passed in all
                ' cases.
                Dim splitType As DocumentPrep.eSplitType = DocumentPrep.eSplitType.none

                If rbSplitBlank.Checked Then
                    splitType = DocumentPrep.eSplitType.blankPage
                End If
                If rbSplitFixed.Checked Then
                    splitType = DocumentPrep.eSplitType.nPages
                End If

                oPrep.ImgInfo = oWork
                ' The split returns the collection of files to archive, which replaces fileCol.
                fileCol = oPrep.PerformSplit(splitType, Convert.ToInt32(numPages.Value))

                Dim n As Integer

                ' OCR text is appended in the same order as fileCol, so the two collections stay
                ' aligned by index.
                For n = 1 To fileCol.Count
                    'do OCR within here for each file that is added to the col list
                    Dim isImgInd As ImageIndexing = New ImageIndexing
                    isImgInd.FileName = CStr(fileCol(n))
                    ocrCol.Add(isImgInd.GetOCR)
                Next

            Else
                ' A single file takes image OCR or office extraction, chosen by isImgFile.
                If isImgFile Then
                    Dim isImgInd As ImageIndexing = New ImageIndexing
                    isImgInd.FileName = file
                    ocrText = isImgInd.GetOCR
                Else
                    'an MS Office document
                    Dim isO As OfficeIndexing = New OfficeIndexing
                    isO.FileName = file
                    ocrText = isO.OCROfficeDoc
                End If
            End If

            BackgroundWorker1.ReportProgress(50, "creating or retrieving the document cabinet and folder" & _
                                             " information...")

        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Critical, "File Archiving failed",
                              MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
            ' Flags the failure so the completion handler aborts; the progress update moves the
            ' bar to 100 on the UI thread.
            funcErr = True
            BackgroundWorker1.ReportProgress(100, "Creating file record and vector graphic image " & _
                                                  " data for archival...")
        End Try

    End Sub

    ''' <summary>
    ''' Raised on the UI thread, so it can update the bar and the label that the worker cannot touch
    ''' directly.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, _
                                                  ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles BackgroundWorker1.ProgressChanged
        prgStatus.Value = e.ProgressPercentage
        lblStatusInfo.Text = e.UserState.ToString
    End Sub


    ''' <summary>
    ''' Creates the records only when the worker succeeded; an Abort set by createDocRecord is kept,
    ''' and otherwise OK closes the dialog.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, _
                                                     ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles BackgroundWorker1.RunWorkerCompleted
        Cursor.Current = Cursors.Default
        If Not funcErr Then
            createDocRecord()
            Timer1.Enabled = False
            If Me.DialogResult <> System.Windows.Forms.DialogResult.Abort Then Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        End If

    End Sub
End Class
