Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>Returns the cached ResourceManager instance used by this class.</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SystemUtilities.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Backup.</summary>
        Friend ReadOnly Property Backup() As String
            Get
                Return ResourceManager.GetString("Backup", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Backup - COM error {0}.</summary>
        Friend ReadOnly Property Backup_ComError() As String
            Get
                Return ResourceManager.GetString("Backup_ComError", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Closing the backup page.</summary>
        Friend ReadOnly Property ClosingForm() As String
            Get
                Return ResourceManager.GetString("ClosingForm", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Unknown media.</summary>
        Friend ReadOnly Property UnknownFormat() As String
            Get
                Return ResourceManager.GetString("UnknownFormat", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to CD-ROM.</summary>
        Friend ReadOnly Property CDROM() As String
            Get
                Return ResourceManager.GetString("CDROM", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to CD-R.</summary>
        Friend ReadOnly Property CDR() As String
            Get
                Return ResourceManager.GetString("CDR", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to CD-RW.</summary>
        Friend ReadOnly Property CDRW() As String
            Get
                Return ResourceManager.GetString("CDRW", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to DVD-ROM.</summary>
        Friend ReadOnly Property DVDROM() As String
            Get
                Return ResourceManager.GetString("DVDROM", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to DVD-RAM.</summary>
        Friend ReadOnly Property DVDRAM() As String
            Get
                Return ResourceManager.GetString("DVDRAM", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to DVD+R.</summary>
        Friend ReadOnly Property DVDPLUSR() As String
            Get
                Return ResourceManager.GetString("DVDPLUSR", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to DVD+RW.</summary>
        Friend ReadOnly Property DVDPLUSRW() As String
            Get
                Return ResourceManager.GetString("DVDPLUSRW", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to DVD+R Dual Layer.</summary>
        Friend ReadOnly Property DVDPLUSRDL() As String
            Get
                Return ResourceManager.GetString("DVDPLUSRDL", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to DVD-R.</summary>
        Friend ReadOnly Property DVDDASHR() As String
            Get
                Return ResourceManager.GetString("DVDDASHR", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to DVD-RW.</summary>
        Friend ReadOnly Property DVDDASHRW() As String
            Get
                Return ResourceManager.GetString("DVDDASHRW", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to DVD-R Dual Layer.</summary>
        Friend ReadOnly Property DVDDASHRDL() As String
            Get
                Return ResourceManager.GetString("DVDDASHRDL", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to DVD+RW Dual Layer.</summary>
        Friend ReadOnly Property DVDPLUSRWDL() As String
            Get
                Return ResourceManager.GetString("DVDPLUSRWDL", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Randomly writable media.</summary>
        Friend ReadOnly Property MagneticDevice() As String
            Get
                Return ResourceManager.GetString("MagneticDevice", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to HD DVD-ROM.</summary>
        Friend ReadOnly Property HDDVDROM() As String
            Get
                Return ResourceManager.GetString("HDDVDROM", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to HD DVD-R.</summary>
        Friend ReadOnly Property HDDVDR() As String
            Get
                Return ResourceManager.GetString("HDDVDR", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to HD DVD-RAM.</summary>
        Friend ReadOnly Property HDDVDRAM() As String
            Get
                Return ResourceManager.GetString("HDDVDRAM", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Maximum media type.</summary>
        Friend ReadOnly Property MediaMax() As String
            Get
                Return ResourceManager.GetString("MediaMax", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to This recorder is not supported..</summary>
        Friend ReadOnly Property RecorderNotSupported() As String
            Get
                Return ResourceManager.GetString("RecorderNotSupported", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to , .</summary>
        Friend ReadOnly Property Coma() As String
            Get
                Return ResourceManager.GetString("Coma", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The supported media types could not be read..</summary>
        Friend ReadOnly Property SupportedMediaError() As String
            Get
                Return ResourceManager.GetString("SupportedMediaError", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Select the folder where the backup will be saved..</summary>
        Friend ReadOnly Property SelectFolderDesc() As String
            Get
                Return ResourceManager.GetString("SelectFolderDesc", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Choose where the backup will be saved..</summary>
        Friend ReadOnly Property NoBackupLocation() As String
            Get
                Return ResourceManager.GetString("NoBackupLocation", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Missing input.</summary>
        Friend ReadOnly Property MissingInput() As String
            Get
                Return ResourceManager.GetString("MissingInput", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Generating the backup archive.</summary>
        Friend ReadOnly Property GeneratingBackupArchive() As String
            Get
                Return ResourceManager.GetString("GeneratingBackupArchive", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Backup in progress.</summary>
        Friend ReadOnly Property Backup_In_Progress() As String
            Get
                Return ResourceManager.GetString("Backup_In_Progress", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Starting.</summary>
        Friend ReadOnly Property Starting() As String
            Get
                Return ResourceManager.GetString("Starting", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to ....</summary>
        Friend ReadOnly Property Dots() As String
            Get
                Return ResourceManager.GetString("Dots", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Validating the media....</summary>
        Friend ReadOnly Property ValidatingMedia() As String
            Get
                Return ResourceManager.GetString("ValidatingMedia", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Formatting the media....</summary>
        Friend ReadOnly Property FormattingMedia() As String
            Get
                Return ResourceManager.GetString("FormattingMedia", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Initializing the hardware....</summary>
        Friend ReadOnly Property InitializingHardware() As String
            Get
                Return ResourceManager.GetString("InitializingHardware", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Optimizing the laser intensity....</summary>
        Friend ReadOnly Property OptimizingWrite() As String
            Get
                Return ResourceManager.GetString("OptimizingWrite", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Writing data....</summary>
        Friend ReadOnly Property WritingData() As String
            Get
                Return ResourceManager.GetString("WritingData", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Writing: {0}%.</summary>
        Friend ReadOnly Property WriteProgress() As String
            Get
                Return ResourceManager.GetString("WriteProgress", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Finalizing the write....</summary>
        Friend ReadOnly Property FinalizingWrite() As String
            Get
                Return ResourceManager.GetString("FinalizingWrite", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Completing....</summary>
        Friend ReadOnly Property Completing() As String
            Get
                Return ResourceManager.GetString("Completing", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The disc was written..</summary>
        Friend ReadOnly Property BurnCompleted() As String
            Get
                Return ResourceManager.GetString("BurnCompleted", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The disc could not be written..</summary>
        Friend ReadOnly Property BurnFailed() As String
            Get
                Return ResourceManager.GetString("BurnFailed", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The backup was created..</summary>
        Friend ReadOnly Property BackupCreationSuccessful() As String
            Get
                Return ResourceManager.GetString("BackupCreationSuccessful", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Backup complete.</summary>
        Friend ReadOnly Property BackupCreationIsOver() As String
            Get
                Return ResourceManager.GetString("BackupCreationIsOver", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The backup failed unexpectedly..</summary>
        Friend ReadOnly Property UnexpectedBackupFailure() As String
            Get
                Return ResourceManager.GetString("UnexpectedBackupFailure", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to There is not enough free space for the backup..</summary>
        Friend ReadOnly Property NotEnoughSpace() As String
            Get
                Return ResourceManager.GetString("NotEnoughSpace", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Choose another location.</summary>
        Friend ReadOnly Property ProvideDiffrentLocation() As String
            Get
                Return ResourceManager.GetString("ProvideDiffrentLocation", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The free space of the destination could not be read..</summary>
        Friend ReadOnly Property UnableComputeFreeDiskSpace() As String
            Get
                Return ResourceManager.GetString("UnableComputeFreeDiskSpace", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The backup parameters could not be prepared..</summary>
        Friend ReadOnly Property ErrorWhenPrepParams() As String
            Get
                Return ResourceManager.GetString("ErrorWhenPrepParams", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to An error occurred while writing the disc..</summary>
        Friend ReadOnly Property UnspecifiedWriteError() As String
            Get
                Return ResourceManager.GetString("UnspecifiedWriteError", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to An error occurred while burning the disc..</summary>
        Friend ReadOnly Property UnspecifiedBurnError() As String
            Get
                Return ResourceManager.GetString("UnspecifiedBurnError", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The backup is larger than the free space on the disc..</summary>
        Friend ReadOnly Property BackupContentInsufficientSpace() As String
            Get
                Return ResourceManager.GetString("BackupContentInsufficientSpace", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The disc file system could not be created..</summary>
        Friend ReadOnly Property CreateFSError() As String
            Get
                Return ResourceManager.GetString("CreateFSError", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The media information could not be read..</summary>
        Friend ReadOnly Property UnableReadMediaInfo() As String
            Get
                Return ResourceManager.GetString("UnableReadMediaInfo", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Adding .</summary>
        Friend ReadOnly Property AddingBackupFile() As String
            Get
                Return ResourceManager.GetString("AddingBackupFile", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to  to the disc image.</summary>
        Friend ReadOnly Property AddingBackupFileExt() As String
            Get
                Return ResourceManager.GetString("AddingBackupFileExt", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to eVUBackup_.</summary>
        Friend ReadOnly Property BackupFileName() As String
            Get
                Return ResourceManager.GetString("BackupFileName", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to yyyyMMdd_HHmmss.</summary>
        Friend ReadOnly Property DBBackupDateFormat() As String
            Get
                Return ResourceManager.GetString("DBBackupDateFormat", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to .sql.</summary>
        Friend ReadOnly Property DBBackupExtension() As String
            Get
                Return ResourceManager.GetString("DBBackupExtension", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to .iBackup.</summary>
        Friend ReadOnly Property ZipExtension() As String
            Get
                Return ResourceManager.GetString("ZipExtension", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to {1} {0} &lt; {2}.</summary>
        Friend ReadOnly Property MysqlRestoreArguments() As String
            Get
                Return ResourceManager.GetString("MysqlRestoreArguments", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to ~~~~~.</summary>
        Friend ReadOnly Property TildeRun() As String
            Get
                Return ResourceManager.GetString("TildeRun", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to  {2,}.</summary>
        Friend ReadOnly Property RepeatedSpaces() As String
            Get
                Return ResourceManager.GetString("RepeatedSpaces", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The scanned pages could not be split..</summary>
        Friend ReadOnly Property PageSplitFailed() As String
            Get
                Return ResourceManager.GetString("PageSplitFailed", resourceCulture)
            End Get
        End Property
        
    End Module
End Namespace
