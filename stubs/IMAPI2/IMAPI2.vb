' Stand-in for the IMAPI2 disc-burning interop (IMAPI2.Interop) and its file item helper
' (IMAPI2.MediaItem). A disc burner is a device that is not here; only the members the project
' calls exist.
Imports IStream = System.Runtime.InteropServices.ComTypes.IStream

Namespace IMAPI2.Interop
    <Flags>
    Public Enum FsiFileSystems
        FsiFileSystemNone = 0
        FsiFileSystemISO9660 = 1
        FsiFileSystemJoliet = 2
        FsiFileSystemUDF = 4
    End Enum

    Public Enum IMAPI_BURN_VERIFICATION_LEVEL
        IMAPI_BURN_VERIFICATION_NONE = 0
        IMAPI_BURN_VERIFICATION_QUICK = 1
        IMAPI_BURN_VERIFICATION_FULL = 2
    End Enum

    Public Enum IMAPI_FORMAT2_DATA_WRITE_ACTION
        IMAPI_FORMAT2_DATA_WRITE_ACTION_VALIDATING_MEDIA = 0
        IMAPI_FORMAT2_DATA_WRITE_ACTION_FORMATTING_MEDIA = 1
        IMAPI_FORMAT2_DATA_WRITE_ACTION_INITIALIZING_HARDWARE = 2
        IMAPI_FORMAT2_DATA_WRITE_ACTION_CALIBRATING_POWER = 3
        IMAPI_FORMAT2_DATA_WRITE_ACTION_WRITING_DATA = 4
        IMAPI_FORMAT2_DATA_WRITE_ACTION_FINALIZATION = 5
        IMAPI_FORMAT2_DATA_WRITE_ACTION_COMPLETED = 6
        IMAPI_FORMAT2_DATA_WRITE_ACTION_VERIFYING = 7
    End Enum

    Public Enum IMAPI_MEDIA_PHYSICAL_TYPE
        IMAPI_MEDIA_TYPE_UNKNOWN = 0
        IMAPI_MEDIA_TYPE_CDROM
        IMAPI_MEDIA_TYPE_CDR
        IMAPI_MEDIA_TYPE_CDRW
        IMAPI_MEDIA_TYPE_DVDROM
        IMAPI_MEDIA_TYPE_DVDRAM
        IMAPI_MEDIA_TYPE_DVDPLUSR
        IMAPI_MEDIA_TYPE_DVDPLUSRW
        IMAPI_MEDIA_TYPE_DVDPLUSR_DUALLAYER
        IMAPI_MEDIA_TYPE_DVDDASHR
        IMAPI_MEDIA_TYPE_DVDDASHRW
        IMAPI_MEDIA_TYPE_DVDDASHR_DUALLAYER
        IMAPI_MEDIA_TYPE_DISK
        IMAPI_MEDIA_TYPE_DVDPLUSRW_DUALLAYER
        IMAPI_MEDIA_TYPE_HDDVDROM
        IMAPI_MEDIA_TYPE_HDDVDR
        IMAPI_MEDIA_TYPE_HDDVDRAM
        IMAPI_MEDIA_TYPE_BDROM
        IMAPI_MEDIA_TYPE_BDR
        IMAPI_MEDIA_TYPE_BDRE
        IMAPI_MEDIA_TYPE_MAX = IMAPI_MEDIA_TYPE_BDRE
    End Enum

    Public Delegate Sub DiscFormat2Data_UpdateEventHandler(ByVal sender As Object, ByVal progress As Object)
    Public Delegate Sub DFileSystemImageEvents_UpdateEventHandler(ByVal sender As Object, ByVal currentFile As String, ByVal copiedSectors As Integer, ByVal totalSectors As Integer)

    Public Interface IBurnVerification
        Property BurnVerificationLevel As IMAPI_BURN_VERIFICATION_LEVEL
    End Interface

    Public Interface IDiscRecorder2
        ReadOnly Property ActiveDiscRecorder As String
        ReadOnly Property ProductId As String
        ReadOnly Property VolumePathNames As String()
    End Interface

    Public Interface MsftDiscRecorder2
        Inherits IDiscRecorder2
        Sub InitializeDiscRecorder(ByVal recorderUniqueId As String)
        Sub AcquireExclusiveAccess(ByVal force As Boolean, ByVal clientName As String)
        Sub ReleaseExclusiveAccess()
        Sub EjectMedia()
    End Interface

    Public Interface MsftDiscMaster2
        Inherits System.Collections.IEnumerable
        ReadOnly Property Count As Integer
        ReadOnly Property IsSupportedEnvironment As Boolean
    End Interface

    Public Interface IDiscFormat2DataEventArgs
        ReadOnly Property ElapsedTime As Integer
        ReadOnly Property RemainingTime As Integer
        ReadOnly Property TotalTime As Integer
        ReadOnly Property CurrentAction As IMAPI_FORMAT2_DATA_WRITE_ACTION
        ReadOnly Property StartLba As Integer
        ReadOnly Property SectorCount As Integer
        ReadOnly Property LastReadLba As Integer
        ReadOnly Property LastWrittenLba As Integer
        ReadOnly Property TotalSystemBuffer As Integer
        ReadOnly Property UsedSystemBuffer As Integer
        ReadOnly Property FreeSystemBuffer As Integer
    End Interface

    Public Interface IDiscFormat2Data
        Function IsRecorderSupported(ByVal recorder As IDiscRecorder2) As Boolean
        ReadOnly Property SupportedMediaTypes As IMAPI_MEDIA_PHYSICAL_TYPE()
        Sub CancelWrite()
    End Interface

    Public Interface MsftDiscFormat2Data
        Inherits IDiscFormat2Data
        Property Recorder As IDiscRecorder2
        Property ClientName As String
        Property ForceMediaToBeClosed As Boolean
        Function IsCurrentMediaSupported(ByVal recorder As IDiscRecorder2) As Boolean
        ReadOnly Property CurrentPhysicalMediaType As IMAPI_MEDIA_PHYSICAL_TYPE
        ReadOnly Property MediaHeuristicallyBlank As Boolean
        ReadOnly Property MultisessionInterfaces As Object()
        Sub Write(ByVal data As IStream)
        Event Update As DiscFormat2Data_UpdateEventHandler
    End Interface

    Public Interface IFsiDirectoryItem
        Sub AddFile(ByVal path As String, ByVal fileData As IStream)
    End Interface

    Public Interface IFileSystemImageResult
        ReadOnly Property ImageStream As IStream
    End Interface

    Public Interface MsftFileSystemImage
        Sub ChooseImageDefaults(ByVal recorder As IDiscRecorder2)
        Sub ChooseImageDefaultsForMediaType(ByVal value As IMAPI_MEDIA_PHYSICAL_TYPE)
        Property FileSystemsToCreate As FsiFileSystems
        Property VolumeName As String
        Property MultisessionInterfaces As Object()
        Sub ImportFileSystem()
        ReadOnly Property Root As IFsiDirectoryItem
        ReadOnly Property FreeMediaBlocks As Integer
        Function CreateResultImage() As IFileSystemImageResult
        Event Update As DFileSystemImageEvents_UpdateEventHandler
    End Interface

    ''' <summary>The machine's disc recorders: none here until the backup issue adds its stand-in.</summary>
    Public Class MsftDiscMaster2Class
        Implements MsftDiscMaster2

        Public ReadOnly Property Count As Integer Implements MsftDiscMaster2.Count
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property IsSupportedEnvironment As Boolean Implements MsftDiscMaster2.IsSupportedEnvironment
            Get
                Return False
            End Get
        End Property

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New String() {}.GetEnumerator()
        End Function
    End Class

    Public Class MsftDiscRecorder2Class
        Implements MsftDiscRecorder2

        Private _id As String = String.Empty

        Public ReadOnly Property ActiveDiscRecorder As String Implements IDiscRecorder2.ActiveDiscRecorder
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property ProductId As String Implements IDiscRecorder2.ProductId
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property VolumePathNames As String() Implements IDiscRecorder2.VolumePathNames
            Get
                Return New String() {}
            End Get
        End Property

        Public Sub InitializeDiscRecorder(ByVal recorderUniqueId As String) Implements MsftDiscRecorder2.InitializeDiscRecorder
            _id = recorderUniqueId
        End Sub

        Public Sub AcquireExclusiveAccess(ByVal force As Boolean, ByVal clientName As String) Implements MsftDiscRecorder2.AcquireExclusiveAccess
        End Sub

        Public Sub ReleaseExclusiveAccess() Implements MsftDiscRecorder2.ReleaseExclusiveAccess
        End Sub

        Public Sub EjectMedia() Implements MsftDiscRecorder2.EjectMedia
        End Sub
    End Class

    Public Class MsftDiscFormat2DataClass
        Implements MsftDiscFormat2Data, IBurnVerification

        Public Property Recorder As IDiscRecorder2 Implements MsftDiscFormat2Data.Recorder
        Public Property ClientName As String Implements MsftDiscFormat2Data.ClientName
        Public Property ForceMediaToBeClosed As Boolean Implements MsftDiscFormat2Data.ForceMediaToBeClosed
        Public Property BurnVerificationLevel As IMAPI_BURN_VERIFICATION_LEVEL Implements IBurnVerification.BurnVerificationLevel
        Public Event Update As DiscFormat2Data_UpdateEventHandler Implements MsftDiscFormat2Data.Update

        Public Function IsRecorderSupported(ByVal rec As IDiscRecorder2) As Boolean Implements IDiscFormat2Data.IsRecorderSupported
            Return False
        End Function

        Public Function IsCurrentMediaSupported(ByVal rec As IDiscRecorder2) As Boolean Implements MsftDiscFormat2Data.IsCurrentMediaSupported
            Return False
        End Function

        Public ReadOnly Property SupportedMediaTypes As IMAPI_MEDIA_PHYSICAL_TYPE() Implements IDiscFormat2Data.SupportedMediaTypes
            Get
                Return New IMAPI_MEDIA_PHYSICAL_TYPE() {}
            End Get
        End Property

        Public ReadOnly Property CurrentPhysicalMediaType As IMAPI_MEDIA_PHYSICAL_TYPE Implements MsftDiscFormat2Data.CurrentPhysicalMediaType
            Get
                Return IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_UNKNOWN
            End Get
        End Property

        Public ReadOnly Property MediaHeuristicallyBlank As Boolean Implements MsftDiscFormat2Data.MediaHeuristicallyBlank
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property MultisessionInterfaces As Object() Implements MsftDiscFormat2Data.MultisessionInterfaces
            Get
                Return New Object() {}
            End Get
        End Property

        Public Sub Write(ByVal data As IStream) Implements MsftDiscFormat2Data.Write
            Throw New System.Runtime.InteropServices.COMException("No disc recorder")
        End Sub

        Public Sub CancelWrite() Implements IDiscFormat2Data.CancelWrite
        End Sub
    End Class

    Public Class MsftFileSystemImageClass
        Implements MsftFileSystemImage

        Public Property FileSystemsToCreate As FsiFileSystems Implements MsftFileSystemImage.FileSystemsToCreate
        Public Property VolumeName As String Implements MsftFileSystemImage.VolumeName
        Public Property MultisessionInterfaces As Object() Implements MsftFileSystemImage.MultisessionInterfaces
        Public Event Update As DFileSystemImageEvents_UpdateEventHandler Implements MsftFileSystemImage.Update

        Public Sub ChooseImageDefaults(ByVal recorder As IDiscRecorder2) Implements MsftFileSystemImage.ChooseImageDefaults
        End Sub

        Public Sub ChooseImageDefaultsForMediaType(ByVal value As IMAPI_MEDIA_PHYSICAL_TYPE) Implements MsftFileSystemImage.ChooseImageDefaultsForMediaType
        End Sub

        Public Sub ImportFileSystem() Implements MsftFileSystemImage.ImportFileSystem
        End Sub

        Public ReadOnly Property Root As IFsiDirectoryItem Implements MsftFileSystemImage.Root
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property FreeMediaBlocks As Integer Implements MsftFileSystemImage.FreeMediaBlocks
            Get
                Return 0
            End Get
        End Property

        Public Function CreateResultImage() As IFileSystemImageResult Implements MsftFileSystemImage.CreateResultImage
            Throw New System.Runtime.InteropServices.COMException("No disc recorder")
        End Function
    End Class
End Namespace

Namespace IMAPI2.MediaItem
    ''' <summary>A file to be put on the disc.</summary>
    Public Class FileItem
        Private ReadOnly _path As String

        Public Sub New(ByVal path As String)
            _path = path
        End Sub

        Public ReadOnly Property SizeOnDisc As Long
            Get
                Dim len As Long = New System.IO.FileInfo(_path).Length
                Return ((len + 2047) \ 2048) * 2048
            End Get
        End Property

        Public Sub AddToFileSystem(ByVal root As Interop.IFsiDirectoryItem)
        End Sub
    End Class
End Namespace
