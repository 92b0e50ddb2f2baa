Imports IMAPI2
Imports IMAPI2.Interop

Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Threading


Public Class ucBackup

    ''' <summary>
    ''' The return value is not checked. If the call fails, lpFreeBytesAvailable stays 0, so
    ''' FitsOnTarget returns False for any non-empty archive.
    ''' </summary>
    Private Declare Function GetDiskFreeSpaceEx Lib "kernel32" Alias "GetDiskFreeSpaceExA" _
   (ByVal lpRootPathName As String, ByRef lpFreeBytesAvailabletoUser _
   As Long, ByRef lpTotalNumberOfBytes As Long, _
   ByRef lpTotalNumberOfFreeBytes As Long) As Long

#Region "Class' variables"

    Private mstrBackupFolder As String = String.Empty

    ''' <summary>
    ''' This name is used both to take exclusive access to the recorder and as the IMAPI client
    ''' name.
    ''' </summary>
    Private msClientName As String = My.Resources.Backup
    ' Media information
    Private moMediaSize As Long = 0
    Private mbMediaPresent As Boolean = False
    Private mbShowingBusyMedia As Boolean = False
    Private mVerify As IMAPI_BURN_VERIFICATION_LEVEL = IMAPI_BURN_VERIFICATION_LEVEL.IMAPI_BURN_VERIFICATION_NONE
    ''' <summary>
    ''' This single instance is passed to the worker and updated in place by both progress callbacks
    ''' before each ReportProgress.
    ''' </summary>
    Private burnData As New BurnData()

    Private mstrDBArchive As String = String.Empty
    Private mstrZipFile As String = String.Empty

    Private mbBackupCreation As Boolean = False
    Private mbBackupResult As Boolean = False

#End Region

    ''' <summary>
    ''' This event is raised with True when a backup starts and with False in the Finally block,
    ''' whatever the outcome.
    ''' </summary>
    Event BackupInProgess(ByVal InProgress As Boolean)

    Private Sub ucBackup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Initialize the object
        Dim objDiscMaster As MsftDiscMaster2 = Nothing
        Dim objRecorder As MsftDiscRecorder2
        Dim uniqueRecorderId As String

        Try
            objDiscMaster = New MsftDiscMaster2Class()

            If Not objDiscMaster.IsSupportedEnvironment Then
                Exit Sub
            End If

            ' With no recorders the optical radio stays disabled as set in the designer, and the
            ' folder option remains the default.
            If Not objDiscMaster.Count > 0 Then
                Exit Sub
            End If

            ' One recorder object is created per drive id, and the combo holds these COM objects
            ' directly. The Format handler supplies their display text.
            For Each uniqueRecorderId In objDiscMaster
                objRecorder = New MsftDiscRecorder2Class()
                objRecorder.InitializeDiscRecorder(uniqueRecorderId)
                OpticalDriveCombo.Items.Add(objRecorder)
            Next

            If OpticalDriveCombo.Items.Count() <= 0 Then
                Exit Sub
            End If

            ' Checking the optical radio runs rbTypeOfBackup_CheckedChanged, which enables the
            ' drive, verification and close/eject controls.
            OpticalRadio.Checked = True
            ' Selecting a drive runs cbRecorders_SelectedIndexChanged, which fills in the
            ' supported media list.
            OpticalDriveCombo.SelectedIndex = 0
            ' Index 0 selects no verification.
            VerifyTypeCombo.SelectedIndex = 0
        Catch ex As COMException
            MessageBox.Show(ex.Message, String.Format(My.Resources.Backup_ComError, ex.ErrorCode), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (Not objDiscMaster Is Nothing) Then
                ' Only the disc master is released here. The recorder objects stay in the combo
                ' until ReleaseDevices is called.
                ' Here and below only COM objects are released; a recorder stand-in is none.
                If Marshal.IsComObject(objDiscMaster) Then Marshal.ReleaseComObject(objDiscMaster)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Release the recorders listed in the optical drive list
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReleaseDevices()
        Dim currentRecorder As MsftDiscRecorder2

        Try
            For Each currentRecorder In OpticalDriveCombo.Items
                If (currentRecorder IsNot Nothing) Then
                    ' Each recorder is released once. The items remain in the combo afterwards, so
                    ' they must not be used after this call.
                    If Marshal.IsComObject(currentRecorder) Then Marshal.ReleaseComObject(currentRecorder)
                End If
            Next
        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Warning, My.Resources.ClosingForm, MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Return a string representing the specified media type
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConvertToDescription(ByVal value As IMAPI_MEDIA_PHYSICAL_TYPE) As String
        Select Case value
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_UNKNOWN
                Return My.Resources.UnknownFormat
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_CDROM
                Return My.Resources.CDROM
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_CDR
                Return My.Resources.CDR
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_CDRW
                Return My.Resources.CDRW
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_DVDROM
                Return My.Resources.DVDROM
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_DVDRAM
                Return My.Resources.DVDRAM
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_DVDPLUSR
                Return My.Resources.DVDPLUSR
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_DVDPLUSRW
                Return My.Resources.DVDPLUSRW
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_DVDPLUSR_DUALLAYER
                Return My.Resources.DVDPLUSRDL
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_DVDDASHR
                Return My.Resources.DVDDASHR
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_DVDDASHRW
                Return My.Resources.DVDDASHRW
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_DVDDASHR_DUALLAYER
                Return My.Resources.DVDDASHRDL
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_DISK
                Return My.Resources.MagneticDevice
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_DVDPLUSRW_DUALLAYER
                Return My.Resources.DVDPLUSRWDL
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_HDDVDROM
                Return My.Resources.HDDVDROM
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_HDDVDR
                Return My.Resources.HDDVDR
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_HDDVDRAM
                Return My.Resources.HDDVDRAM
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_BDROM
                Return "BD-ROM"
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_BDR
                Return "BD-R"
            Case IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_MAX
                Return My.Resources.MediaMax
            Case Else
                Return My.Resources.UnknownFormat
        End Select
    End Function

    ''' <summary>
    ''' Displays the CD recorders
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cbRecorders_Format(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListControlConvertEventArgs) Handles OpticalDriveCombo.Format
        Dim recorder As IDiscRecorder2 = DirectCast(e.ListItem, IDiscRecorder2)
        Dim displayString As String = String.Empty

        ' Example display text: D:\,E:\ - followed by the product id.
        For Each volumePath As String In recorder.VolumePathNames
            If Not String.IsNullOrEmpty(displayString) Then
                displayString += ","
            End If
            displayString += volumePath
        Next

        e.Value = String.Format("{0} - {1}", displayString, recorder.ProductId)
    End Sub

    ''' <summary>
    ''' Display the supported formats for the current CD recorder
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cbRecorders_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpticalDriveCombo.SelectedIndexChanged
        ' verify the selected index is not -1
        If OpticalDriveCombo.SelectedIndex = -1 Then Exit Sub

        Dim recorder As IDiscRecorder2 = DirectCast(OpticalDriveCombo.Items(OpticalDriveCombo.SelectedIndex), IDiscRecorder2)

        SupportedMediaLabel.Text = String.Empty

        Dim discFormatData As IDiscFormat2Data = Nothing
        Try
            discFormatData = New MsftDiscFormat2DataClass()

            ' if not supported, return
            If Not discFormatData.IsRecorderSupported(recorder) Then
                MessageBox.Show(My.Resources.RecorderNotSupported, msClientName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' build a string showing the supported media types for this recorder
            Dim possibleMediaTypes As New System.Text.StringBuilder()

            ' Media types are listed in the order IMAPI reports them, separated by the Coma
            ' resource.
            For Each mediaType As IMAPI_MEDIA_PHYSICAL_TYPE In discFormatData.SupportedMediaTypes()
                If possibleMediaTypes.Length > 0 Then
                    possibleMediaTypes.Append(My.Resources.Coma)
                End If

                possibleMediaTypes.Append(ConvertToDescription(mediaType))
            Next

            ' display the string
            SupportedMediaLabel.Text = possibleMediaTypes.ToString()
        Catch ex As COMException
            ' A COM error while reading the media types leaves an error text in place of the list.
            SupportedMediaLabel.Text = My.Resources.SupportedMediaError
        Finally
            If (Not discFormatData Is Nothing) Then
                If Marshal.IsComObject(discFormatData) Then Marshal.ReleaseComObject(discFormatData)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Enable the creation of a unique backup label
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkUniqueLabel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoLabelCheck.CheckedChanged
        ' The description box is editable only when the automatic date and time label is off.
        BackupLabelTextBox.Enabled = Not AutoLabelCheck.Checked
        If BackupLabelTextBox.Enabled Then
            BackupLabelTextBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Handle event of the radio button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rbTypeOfBackup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    MagneticRadio.CheckedChanged, OpticalRadio.CheckedChanged

        'coche la case magnetique
        If MagneticRadio.Checked = True Then

            ' For a folder backup the button stays disabled until a folder has been chosen.
            SelectPathButton.Enabled = True
            OpticalDriveCombo.Enabled = False

            EjectDiscCheck.Enabled = False
            CloseMediaCheck.Enabled = False
            VerifyTypeCombo.Enabled = False

            If DestinationTextBox.Text = String.Empty Then
                BackupButton.Enabled = False
            End If

        ElseIf OpticalRadio.Checked Then

            SelectPathButton.Enabled = False

            OpticalRadio.Enabled = True
            OpticalDriveCombo.Enabled = True

            EjectDiscCheck.Enabled = True
            CloseMediaCheck.Enabled = True
            VerifyTypeCombo.Enabled = True

            ' An optical backup needs no path, so the button is enabled at once.
            BackupButton.Enabled = True

        End If
    End Sub


    Private Sub btSelectBackupPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectPathButton.Click

        FolderDialog.Description = My.Resources.SelectFolderDesc
        FolderDialog.SelectedPath = mstrBackupFolder
        If FolderDialog.ShowDialog(Me) = DialogResult.OK Then
            DestinationTextBox.Text = FolderDialog.SelectedPath
            BackupButton.Enabled = True
        End If

    End Sub

    Private Sub cmbVerifyType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerifyTypeCombo.SelectedIndexChanged
        ' The combo items None, Quick and Full are in the same order as the
        ' IMAPI_BURN_VERIFICATION_LEVEL values 0, 1 and 2. Reordering the items changes the
        ' verification level used.
        mVerify = CType(VerifyTypeCombo.SelectedIndex, IMAPI_BURN_VERIFICATION_LEVEL)
    End Sub

    Private Sub btBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupButton.Click

        Dim bRes As Boolean = False

        Try
            ' Switch cursor to use an hourglass
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            RaiseEvent BackupInProgess(True)

            ' Check if course to a magnetic device and if the path has been set
            If MagneticRadio.Checked AndAlso ((DestinationTextBox.Text = String.Empty) Or (DestinationTextBox.Text = Nothing)) Then
                MessageBox.Show(My.Resources.NoBackupLocation, My.Resources.MissingInput, MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' Exit Sub inside the Try still runs the Finally block, which re-enables the
                ' interface, restores the cursor and raises BackupInProgess(False). The UI has not
                ' been disabled yet at this point.
                Exit Sub
            End If

            ' Disable user interaction
            SetEnabledStateOfBackupUI(False)

            ' Prepare the names of the archive files
            BackupProgressLabel.Text = My.Resources.GeneratingBackupArchive

            If SetInitialInformation() Then

                ' Build the database archive
                BackupProgressLabel.Text = My.Resources.Backup_In_Progress

                If InitializeDBArchiveBackup() Then

                    ' Burn to disk
                    If OpticalRadio.Checked Then
                        bRes = DoBackupOnDisc()
                    End If

                    ' Copy to local of network path if requested
                    If MagneticRadio.Checked Then
                        bRes = CopyArchiveToDestination()
                    End If
                    ' checks if the backup was successful to inform the
                    ' user that the backup has been created and placed at the designated location on the device
                    If bRes Then
                        ' Log the creation
                        myLogging.AuditEvent(myLogging.AuditValues.Backup_created, String.Empty)
                        MessageBox.Show(My.Resources.BackupCreationSuccessful, My.Resources.BackupCreationIsOver, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If

            ' Remove the leftovers
            RemoveBackupFiles()
        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Error, My.Resources.UnexpectedBackupFailure, MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
        Finally
            ' Reenable the interface
            SetEnabledStateOfBackupUI(True)

            ' Clean all the temporary files
            If File.Exists(Path.Combine(mySystem.ApplicationWorkingDir, mstrDBArchive)) Then
                File.Delete(Path.Combine(mySystem.ApplicationWorkingDir, mstrDBArchive))
            End If

            If File.Exists(Path.Combine(mySystem.ApplicationWorkingDir, mstrZipFile)) Then
                File.Delete(Path.Combine(mySystem.ApplicationWorkingDir, mstrZipFile))
            End If

            ' Return the cursor to normal
            Cursor.Current = Cursors.Default
            RaiseEvent BackupInProgess(False)
        End Try

    End Sub

#Region "Backup functions"

    ''' <summary>
    ''' Remove from the system the files that were created during the backup
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RemoveBackupFiles()
        If File.Exists(mstrDBArchive) Then
            File.Delete(mstrDBArchive)
        End If

        If File.Exists(mstrZipFile) Then
            File.Delete(mstrZipFile)
        End If
    End Sub

    ''' <summary>
    ''' Change the state of the GUI when backup start and end. This is to avoid that the user
    ''' interfere with the process
    ''' </summary>
    ''' <param name="b"></param>
    ''' <remarks></remarks>
    Private Sub SetEnabledStateOfBackupUI(ByVal b As Boolean)

        DestinationGroup.Enabled = b
        LabelGroup.Enabled = b

        ' The button is disabled on both the start and the end of a backup. After a run it stays
        ' disabled until a folder is chosen again or the optical radio is selected.
        BackupButton.Enabled = False

        If b Then
            BackupProgressLabel.Text = My.Resources.Starting
        End If

        If b Then
            ' The destination is cleared after every run, so each folder backup needs a fresh
            ' folder selection.
            DestinationTextBox.Clear()
        End If
    End Sub

#End Region

#Region "ZIP file functions"

    ''' <summary>
    ''' Check disk capacity and if there is enough space copy the zipped file
    ''' to the selected folder
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CopyArchiveToDestination() As Boolean
        ' Check if there is enough space on the referenced storage media
        If Not FitsOnTarget() Then
            MessageBox.Show(My.Resources.NotEnoughSpace, My.Resources.ProvideDiffrentLocation, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Else
            ' Perform the copy of the archive to the selected target
            System.IO.File.Copy(Path.Combine(mySystem.ApplicationWorkingDir, mstrZipFile), Path.Combine(DestinationTextBox.Text, mstrZipFile))
            Return True
        End If
    End Function

#End Region

#Region "Burn to Disc functions"

    Private Function DoBackupOnDisc() As Boolean
        Dim bRes As Boolean

        ' A call made while a burn is running asks the worker to cancel and does not start a
        ' second burn. That path returns bRes, which is never assigned and so is False.
        If mbBackupCreation Then
            ' if we are in the course of burning the disc, the user wants to 
            ' stop burning disc
            BurnWorker.CancelAsync()
        Else
            ' Get backup free disk space
            GetAvailableFreeSpace()

            ' create burndatat object
            Dim recorder As IDiscRecorder2 = DirectCast(OpticalDriveCombo.Items(OpticalDriveCombo.SelectedIndex), IDiscRecorder2)
            burnData.uniqueRecorderId = recorder.ActiveDiscRecorder

            ' start backup in a new thread
            BurnWorker.RunWorkerAsync(burnData)
            ' Set once the worker runs, so a failure before it leaves no burn marked as running.
            mbBackupCreation = True

            ' Wait for the backup to be done
            While mbBackupCreation
                Application.DoEvents()
            End While

            ' mbBackupResult is assigned in RunWorkerCompleted before the flag is cleared, so it
            ' already holds the burn outcome when the loop exits.
            Return mbBackupResult

        End If

        Return bRes
    End Function

    Private Function FitsOnTarget() As Boolean
        Try
            Dim lpFreeBytesAvailable As Long
            Dim lpTotalNumberOfBytes As Long
            Dim lpTotalNumberOfFreeBytes As Long

            ' Get the disk freespace information
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                ' Mono has no kernel32; the drive that holds the folder tells its free space.
                lpFreeBytesAvailable = New DriveInfo(DestinationTextBox.Text).AvailableFreeSpace
            Else
                GetDiskFreeSpaceEx(DestinationTextBox.Text, lpFreeBytesAvailable, lpTotalNumberOfBytes, lpTotalNumberOfFreeBytes)
            End If

            ' Check if the requested target hard disk has enough free space
            Dim fi As New FileInfo(Path.Combine(mySystem.ApplicationWorkingDir, mstrZipFile))


            ' FileInfo.Length throws if the zip file does not exist. That exception is caught
            ' below and reported as no space.
            If fi.Length > lpFreeBytesAvailable Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Error, My.Resources.UnableComputeFreeDiskSpace, MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
            Return False
        End Try

    End Function

    Private Function InitializeDBArchiveBackup() As Boolean
        Dim objDBPrep As New DBDataPrep()
        Dim thr As New Threading.Thread(New ThreadStart(AddressOf objDBPrep.Build))
        ' Both file names must be set before thr.Start, since Build runs on the other thread and
        ' reads them there.
        objDBPrep.EXFileName = Path.Combine(mySystem.ApplicationWorkingDir, mstrDBArchive)
        objDBPrep.ZIPFileName = Path.Combine(mySystem.ApplicationWorkingDir, mstrZipFile)
        Cursor.Current = Cursors.WaitCursor

        thr.Start()

        ' Join(1000) checks the build thread once a second. Each time it appends dots, restarts
        ' the text once it passes 40 characters, and pumps messages so the form keeps repainting.
        While Not thr.Join(1000)
            BackupProgressLabel.Text = BackupProgressLabel.Text + My.Resources.Dots
            If BackupProgressLabel.Text.Length > 40 Then
                BackupProgressLabel.Text = My.Resources.Backup_In_Progress
            End If
            Application.DoEvents()
        End While

        Cursor.Current = Cursors.Default

        ' This is read only after Join has returned True, so the build thread has finished.
        Return objDBPrep.StatusComplete

    End Function

    Private Function SetInitialInformation() As Boolean
        Try
            If AutoLabelCheck.Checked Then
                mstrDBArchive = My.Resources.BackupFileName + Now.ToString(My.Resources.DBBackupDateFormat) + My.Resources.DBBackupExtension
            Else
                ' The typed description is used directly as the file name.
                mstrDBArchive = BackupLabelTextBox.Text + My.Resources.DBBackupExtension
            End If

            ' The zip name is the archive name with ZipExtension appended, so both temporary files
            ' share the same stem.
            mstrZipFile = mstrDBArchive + My.Resources.ZipExtension

            Return True
        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Error, My.Resources.ErrorWhenPrepParams, MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Background worker that does the writing of the backup to the disk
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BurnWorker.DoWork
        Dim burner As MsftDiscRecorder2 = Nothing
        Dim discFormatData As MsftDiscFormat2Data = Nothing

        ' Initialize the cd recorder and burn the disc.
        Try
            burner = New MsftDiscRecorder2Class()
            Dim data As BurnData = DirectCast(e.Argument, BurnData)
            burner.InitializeDiscRecorder(data.uniqueRecorderId)

            ' Exclusive access is taken under msClientName and released before the disc is
            ' ejected.
            burner.AcquireExclusiveAccess(True, msClientName)

            discFormatData = New MsftDiscFormat2DataClass()
            discFormatData.Recorder = burner
            discFormatData.ClientName = msClientName
            ' When this is set, the disc is closed after writing and cannot take further sessions.
            discFormatData.ForceMediaToBeClosed = CloseMediaCheck.Checked


            Dim burnVerification As IBurnVerification = DirectCast(discFormatData, IBurnVerification)
            burnVerification.BurnVerificationLevel = mVerify


            Dim multisessionInterfaces As Object() = Nothing
            ' Previous sessions are read only from media that is not blank. Otherwise
            ' multisessionInterfaces stays Nothing and CreateMediaFileSystem imports nothing.
            If Not discFormatData.MediaHeuristicallyBlank Then
                multisessionInterfaces = discFormatData.MultisessionInterfaces
            End If

            Dim fileSystemImage As System.Runtime.InteropServices.ComTypes.IStream = Nothing
            If Not CreateMediaFileSystem(burner, multisessionInterfaces, fileSystemImage) Then
                e.Result = False
                Return
            End If

            ' The write-progress handler is attached just for the duration of Write and removed
            ' afterwards.
            AddHandler discFormatData.Update, AddressOf DiscFormatData_Update

            Try
                BurnWorker.ReportProgress(0, burnData)

                ' write the image to the disc
                discFormatData.Write(fileSystemImage)

                ' if the write was completed successfully, finish the madia.
                ' if the write was canceled, return false
                e.Result = True
            Catch writeEx As COMException
                ' An error happened while writing the disc. display the error and 
                ' return false.
                e.Result = False
                myLogging.LogError(writeEx, TraceEventType.Error, My.Resources.UnspecifiedWriteError, MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
            Finally
                If (Not fileSystemImage Is Nothing) Then
                    If System.Runtime.InteropServices.Marshal.IsComObject(fileSystemImage) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(fileSystemImage)
                End If
            End Try

            RemoveHandler discFormatData.Update, AddressOf DiscFormatData_Update

            burner.ReleaseExclusiveAccess()

            If EjectDiscCheck.Checked Then
                burner.EjectMedia()
            End If

        Catch ex As COMException
            e.Result = False
            myLogging.LogError(ex, TraceEventType.Error, My.Resources.UnspecifiedBurnError, MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
        Finally
            If (Not burner Is Nothing) Then
                If System.Runtime.InteropServices.Marshal.IsComObject(burner) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(burner)
            End If

            If (Not discFormatData Is Nothing) Then
                If System.Runtime.InteropServices.Marshal.IsComObject(discFormatData) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(discFormatData)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Updates the progress bar with the percent complete
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="progress"></param>
    ''' <remarks></remarks>
    Private Sub DiscFormatData_Update(<[In](), MarshalAs(UnmanagedType.IDispatch)> ByVal sender As Object, <[In](), MarshalAs(UnmanagedType.IDispatch)> ByVal progress As Object)

        ' check for cancel and cancel if necessary
        If BurnWorker.CancellationPending Then
            ' Write blocks the worker until it finishes, so a cancel request can only take effect
            ' from inside this update callback.
            Dim discFormatData As IDiscFormat2Data = DirectCast(sender, IDiscFormat2Data)

            discFormatData.CancelWrite()

            Return
        End If

        Dim eventArg As IDiscFormat2DataEventArgs = DirectCast(progress, IDiscFormat2DataEventArgs)


        burnData.task = BURN_MEDIA_TASK.IMAPI_BURN_MEDIA_TASK_WRITING
        burnData.elapsedTime = eventArg.ElapsedTime
        burnData.remainingTime = eventArg.RemainingTime
        burnData.totalTime = eventArg.TotalTime
        burnData.currentAction = eventArg.CurrentAction
        burnData.startLba = eventArg.StartLba
        burnData.sectorCount = eventArg.SectorCount
        burnData.lastReadLba = eventArg.LastReadLba
        burnData.lastWrittenLba = eventArg.LastWrittenLba
        burnData.totalSystemBuffer = eventArg.TotalSystemBuffer
        burnData.usedSystemBuffer = eventArg.UsedSystemBuffer
        burnData.freeSystemBuffer = eventArg.FreeSystemBuffer

        BurnWorker.ReportProgress(0, burnData)
    End Sub

    Private Function CreateMediaFileSystem(ByVal recorder As IDiscRecorder2, ByVal multisessionInterfaces As Object(), ByRef dataStream As System.Runtime.InteropServices.ComTypes.IStream) As Boolean
        Dim create As Boolean

        Dim fileSystemImage As MsftFileSystemImage = Nothing

        Try
            ' create a file system and add the file to it
            fileSystemImage = New MsftFileSystemImageClass()

            ' set the disk information
            fileSystemImage.ChooseImageDefaults(recorder)
            fileSystemImage.FileSystemsToCreate = FsiFileSystems.FsiFileSystemISO9660 Or FsiFileSystems.FsiFileSystemJoliet
            ' This drops the last four characters of the archive name to form the volume name. A
            ' name shorter than four characters makes Substring throw.
            fileSystemImage.VolumeName = mstrDBArchive.Substring(0, mstrDBArchive.Length - 4)

            'Monitor the progress
            AddHandler fileSystemImage.Update, AddressOf FileSystemImage_Update

            ' if multisessionInterface is not null then import previous sessions
            If Not multisessionInterfaces Is Nothing Then
                ' Importing the earlier sessions keeps the files already on the disc in the new
                ' image, and the new archive is added next to them.
                fileSystemImage.MultisessionInterfaces = multisessionInterfaces
                fileSystemImage.ImportFileSystem()
            End If


            'Prepare the data and add it to the iso
            Dim root As IFsiDirectoryItem = fileSystemImage.Root
            Dim fit As New IMAPI2.MediaItem.FileItem(Path.Combine(mySystem.ApplicationWorkingDir, mstrZipFile))
            fit.AddToFileSystem(root)

            RemoveHandler fileSystemImage.Update, AddressOf FileSystemImage_Update

            'Write the archive to the image
            If BurnWorker.CancellationPending Then
                ' A cancel requested while the image was being built stops the burn here, before
                ' anything is written to the disc.
                dataStream = Nothing
                Return False
            End If

            BurnWorker.ReportProgress(0, burnData)

            ' moMediaSize comes from the GetAvailableFreeSpace call made before the worker
            ' started. If that call found no supported media, the field keeps its earlier value,
            ' which is 0 before any successful read, so any non-empty archive is rejected here.
            If (fit.SizeOnDisc > moMediaSize) Then
                MessageBox.Show(My.Resources.BackupContentInsufficientSpace, My.Resources.ProvideDiffrentLocation, MessageBoxButtons.OK, MessageBoxIcon.Information)
                dataStream = Nothing
                Return False
            End If

            ' Get the resulting data
            dataStream = fileSystemImage.CreateResultImage().ImageStream
            create = True
        Catch ex As COMException
            myLogging.LogError(ex, TraceEventType.Critical, My.Resources.CreateFSError, MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
            dataStream = Nothing
            Return False
        Finally
            If (Not fileSystemImage Is Nothing) Then
                If Marshal.IsComObject(fileSystemImage) Then Marshal.ReleaseComObject(fileSystemImage)
            End If
        End Try

        Return create
    End Function

    ''' <summary>
    ''' Reads the amount of available free space on the disc
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetAvailableFreeSpace() As Boolean
        Dim recorder As IDiscRecorder2 = DirectCast(OpticalDriveCombo.Items(OpticalDriveCombo.SelectedIndex), IDiscRecorder2)
        Dim discFormatData As MsftDiscFormat2Data = Nothing
        Dim fileSystemImage As MsftFileSystemImage = Nothing

        Try

            discFormatData = New MsftDiscFormat2DataClass()

            ' check the disk stats if the current media is supported
            If discFormatData.IsCurrentMediaSupported(recorder) Then
                ' The recorder is attached only after the media check passes. When it fails,
                ' moMediaSize is left unchanged.
                discFormatData.Recorder = recorder

                Dim mediaType As IMAPI_MEDIA_PHYSICAL_TYPE = discFormatData.CurrentPhysicalMediaType
                fileSystemImage = New MsftFileSystemImageClass()

                ' The image defaults follow the current media type so that FreeMediaBlocks
                ' reflects that media.
                fileSystemImage.ChooseImageDefaultsForMediaType(mediaType)

                'Collect multisession data from previous sessions
                If Not discFormatData.MediaHeuristicallyBlank Then
                    fileSystemImage.MultisessionInterfaces = discFormatData.MultisessionInterfaces
                    fileSystemImage.ImportFileSystem()
                End If

                ' compute the free space from the free blocks
                Dim freeMediaBlocks As Int64 = fileSystemImage.FreeMediaBlocks()

                ' IMAPI file-system blocks are 2048 bytes, so 100,000 free blocks give 204,800,000
                ' bytes. The 2048L literal keeps the product in 64-bit arithmetic.
                moMediaSize = 2048L * freeMediaBlocks

            End If
        Catch ex As COMException
            myLogging.LogError(ex, TraceEventType.Error, My.Resources.UnableReadMediaInfo, MessageBoxIcon.Error, MessageBoxButtons.OK, True, False)
        Finally
            If (Not discFormatData Is Nothing) Then
                If Marshal.IsComObject(discFormatData) Then Marshal.ReleaseComObject(discFormatData)
                discFormatData = Nothing
            End If

            If (Not fileSystemImage Is Nothing) Then
                If Marshal.IsComObject(fileSystemImage) Then Marshal.ReleaseComObject(fileSystemImage)
                fileSystemImage = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reports the progress of adding files to the file system image
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="currentFile"></param>
    ''' <param name="copiedSectors"></param>
    ''' <param name="totalSectors"></param>
    ''' <remarks></remarks>
    Private Sub FileSystemImage_Update(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByVal sender As Object, <System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal currentFile As String, <System.Runtime.InteropServices.In()> ByVal copiedSectors As Integer, <System.Runtime.InteropServices.In()> ByVal totalSectors As Integer)

        Dim percentProgress As Integer = 0

        ' This guard avoids a division by zero before the sector totals are known. Until then the
        ' percentage stays 0.
        If copiedSectors > 0 AndAlso totalSectors > 0 Then
            ' Example: 512 of 2048 sectors gives 25.
            percentProgress = CInt(((copiedSectors * 100) / totalSectors))
        End If

        If Not String.IsNullOrEmpty(currentFile) Then
            Dim currentItem As New FileInfo(currentFile)

            ' Only the file name part of the path is shown.
            burnData.statusMessage = My.Resources.AddingBackupFile + currentItem.Name + My.Resources.AddingBackupFileExt
            burnData.task = BURN_MEDIA_TASK.IMAPI_BURN_MEDIA_TASK_FILE_SYSTEM
            BurnWorker.ReportProgress(percentProgress, burnData)
        End If
    End Sub

    ''' <summary>
    ''' ProgressChanged event handler of the background worker
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BurnWorker.ProgressChanged
        Dim data As BurnData = DirectCast(e.UserState, BurnData)

        ' The task field tells image-building progress apart from disc-writing progress. Each
        ' stage reads different fields of the shared object.
        If data.task = BURN_MEDIA_TASK.IMAPI_BURN_MEDIA_TASK_FILE_SYSTEM Then
            BackupProgressLabel.Text = data.statusMessage
        ElseIf data.task = BURN_MEDIA_TASK.IMAPI_BURN_MEDIA_TASK_WRITING Then
            Select Case (data.currentAction)
                Case IMAPI_FORMAT2_DATA_WRITE_ACTION.IMAPI_FORMAT2_DATA_WRITE_ACTION_VALIDATING_MEDIA
                    BackupProgressLabel.Text = My.Resources.ValidatingMedia
                Case IMAPI_FORMAT2_DATA_WRITE_ACTION.IMAPI_FORMAT2_DATA_WRITE_ACTION_FORMATTING_MEDIA
                    BackupProgressLabel.Text = My.Resources.FormattingMedia
                Case IMAPI_FORMAT2_DATA_WRITE_ACTION.IMAPI_FORMAT2_DATA_WRITE_ACTION_INITIALIZING_HARDWARE
                    BackupProgressLabel.Text = My.Resources.InitializingHardware
                Case IMAPI_FORMAT2_DATA_WRITE_ACTION.IMAPI_FORMAT2_DATA_WRITE_ACTION_CALIBRATING_POWER
                    BackupProgressLabel.Text = My.Resources.OptimizingWrite

                Case IMAPI_FORMAT2_DATA_WRITE_ACTION.IMAPI_FORMAT2_DATA_WRITE_ACTION_WRITING_DATA
                    ' Sectors written so far are counted from the start of this write. Example:
                    ' startLba 0, lastWrittenLba 15,000 and sectorCount 60,000 give 25%.
                    Dim sectors As Int64 = data.lastWrittenLba - data.startLba
                    If sectors > 0 AndAlso data.sectorCount > 0 Then
                        ' In VB the / operator divides in floating point and CInt rounds the
                        ' result. Example: 1 of 3 gives 33.33, shown as 33.
                        Dim percentDone As Integer = CInt(((100 * sectors) / data.sectorCount))
                        BackupProgressLabel.Text = String.Format(My.Resources.WriteProgress, percentDone)
                    Else
                        BackupProgressLabel.Text = My.Resources.WritingData
                    End If

                Case IMAPI_FORMAT2_DATA_WRITE_ACTION.IMAPI_FORMAT2_DATA_WRITE_ACTION_FINALIZATION
                    BackupProgressLabel.Text = My.Resources.FinalizingWrite
                Case IMAPI_FORMAT2_DATA_WRITE_ACTION.IMAPI_FORMAT2_DATA_WRITE_ACTION_COMPLETED
                    BackupProgressLabel.Text = My.Resources.Completing
                Case IMAPI_FORMAT2_DATA_WRITE_ACTION.IMAPI_FORMAT2_DATA_WRITE_ACTION_VERIFYING
                    BackupProgressLabel.Text = "Verifying the disc ..."
                Case Else
            End Select
        End If
    End Sub

    ''' <summary>
    ''' RunWorkerCompleted event handler for the DoWork event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BurnWorker.RunWorkerCompleted
        ' CBool(Nothing) is False, so a worker run that exits without setting e.Result counts as a
        ' failure.
        mbBackupResult = CBool(e.Result)

        If mbBackupResult Then
            ' write succeeded. if verification is needed, add it here.
            BackupProgressLabel.Text = My.Resources.BurnCompleted
        Else
            BackupProgressLabel.Text = My.Resources.BurnFailed
        End If

        ' This must stay after mbBackupResult is set, because clearing the flag releases the wait
        ' loop in DoBackupOnDisc.
        mbBackupCreation = False
    End Sub

#End Region

End Class
