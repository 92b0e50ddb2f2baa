' Stand-in for the IMAPI2 disc-burning interop (IMAPI2.Interop) and its file item helper
' (IMAPI2.MediaItem). A disc burner is a device that is not here: this offers one recorder, present
' while the environment variable IMAPI2_DISC_FOLDER names a folder, whose blank DVD+R accepts the
' file-system image (an ISO 9660/Joliet image built by Debian's genisoimage) and writes it to an
' .iso file in that folder. Only the members the project calls exist.
Imports IStream = System.Runtime.InteropServices.ComTypes.IStream
Imports System.Diagnostics
Imports System.IO
Imports System.Runtime.InteropServices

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

    ''' <summary>A COM stream over a .NET stream, as IMAPI hands images and files around.</summary>
    Public Class ComStream
        Implements IStream

        Private ReadOnly _stream As Stream

        Public Sub New(ByVal stream As Stream)
            _stream = stream
        End Sub

        Public Sub Read(ByVal pv() As Byte, ByVal cb As Integer, ByVal pcbRead As IntPtr) Implements IStream.Read
            Dim n As Integer = _stream.Read(pv, 0, cb)
            If pcbRead <> IntPtr.Zero Then Runtime.InteropServices.Marshal.WriteInt32(pcbRead, n)
        End Sub

        Public Sub Write(ByVal pv() As Byte, ByVal cb As Integer, ByVal pcbWritten As IntPtr) Implements IStream.Write
            _stream.Write(pv, 0, cb)
            If pcbWritten <> IntPtr.Zero Then Runtime.InteropServices.Marshal.WriteInt32(pcbWritten, cb)
        End Sub

        Public Sub Seek(ByVal dlibMove As Long, ByVal dwOrigin As Integer, ByVal plibNewPosition As IntPtr) Implements IStream.Seek
            Dim pos As Long = _stream.Seek(dlibMove, CType(dwOrigin, SeekOrigin))
            If plibNewPosition <> IntPtr.Zero Then Runtime.InteropServices.Marshal.WriteInt64(plibNewPosition, pos)
        End Sub

        Public Sub SetSize(ByVal libNewSize As Long) Implements IStream.SetSize
            _stream.SetLength(libNewSize)
        End Sub

        Public Sub Stat(ByRef pstatstg As Runtime.InteropServices.ComTypes.STATSTG, ByVal grfStatFlag As Integer) Implements IStream.Stat
            pstatstg = New Runtime.InteropServices.ComTypes.STATSTG With {.cbSize = _stream.Length, .type = 2}
        End Sub

        Public Sub CopyTo(ByVal pstm As IStream, ByVal cb As Long, ByVal pcbRead As IntPtr, ByVal pcbWritten As IntPtr) Implements IStream.CopyTo
            Throw New NotSupportedException()
        End Sub

        Public Sub Commit(ByVal grfCommitFlags As Integer) Implements IStream.Commit
            _stream.Flush()
        End Sub

        Public Sub Revert() Implements IStream.Revert
        End Sub

        Public Sub LockRegion(ByVal libOffset As Long, ByVal cb As Long, ByVal dwLockType As Integer) Implements IStream.LockRegion
        End Sub

        Public Sub UnlockRegion(ByVal libOffset As Long, ByVal cb As Long, ByVal dwLockType As Integer) Implements IStream.UnlockRegion
        End Sub

        Public Sub Clone(ByRef ppstm As IStream) Implements IStream.Clone
            Throw New NotSupportedException()
        End Sub

        ''' <summary>Everything from the stream's start.</summary>
        Friend Shared Function ReadAll(ByVal data As IStream) As Byte()
            Dim all As New MemoryStream, buffer(65535) As Byte
            Dim count As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(4)
            Try
                data.Seek(0, 0, IntPtr.Zero)
                Do
                    data.Read(buffer, buffer.Length, count)
                    Dim n As Integer = Runtime.InteropServices.Marshal.ReadInt32(count)
                    If n = 0 Then Exit Do
                    all.Write(buffer, 0, n)
                Loop
            Finally
                Runtime.InteropServices.Marshal.FreeHGlobal(count)
            End Try
            Return all.ToArray()
        End Function
    End Class

    ''' <summary>The one stand-in recorder, present while IMAPI2_DISC_FOLDER names its output folder.</summary>
    Friend Module StandInRecorder
        Public Const Id As String = "stand-in-recorder"

        Public ReadOnly Property Folder As String
            Get
                Return Environment.GetEnvironmentVariable("IMAPI2_DISC_FOLDER")
            End Get
        End Property
    End Module

    Public Class MsftDiscMaster2Class
        Implements MsftDiscMaster2

        Public ReadOnly Property Count As Integer Implements MsftDiscMaster2.Count
            Get
                Return If(String.IsNullOrEmpty(StandInRecorder.Folder), 0, 1)
            End Get
        End Property

        ''' <summary>
        ''' This is True even when Count is 0, unlike IMAPI2, where it reports whether any optical
        ''' device is present and may be used.
        ''' </summary>
        Public ReadOnly Property IsSupportedEnvironment As Boolean Implements MsftDiscMaster2.IsSupportedEnvironment
            Get
                Return True
            End Get
        End Property

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return If(Count = 0, New String() {}, New String() {StandInRecorder.Id}).GetEnumerator()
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
                Return "Stand-in disc recorder"
            End Get
        End Property

        Public ReadOnly Property VolumePathNames As String() Implements IDiscRecorder2.VolumePathNames
            Get
                Return New String() {StandInRecorder.Folder}
            End Get
        End Property

        ''' <summary>
        ''' Any id is accepted without a check, unlike IMAPI2, which fails for an id that no
        ''' attached drive has.
        ''' </summary>
        Public Sub InitializeDiscRecorder(ByVal recorderUniqueId As String) Implements MsftDiscRecorder2.InitializeDiscRecorder
            _id = recorderUniqueId
        End Sub

        ''' <summary>
        ''' Exclusive access and ejecting do nothing here; IMAPI2 locks the drive for this client
        ''' and ejects the disc.
        ''' </summary>
        Public Sub AcquireExclusiveAccess(ByVal force As Boolean, ByVal clientName As String) Implements MsftDiscRecorder2.AcquireExclusiveAccess
        End Sub

        Public Sub ReleaseExclusiveAccess() Implements MsftDiscRecorder2.ReleaseExclusiveAccess
        End Sub

        Public Sub EjectMedia() Implements MsftDiscRecorder2.EjectMedia
        End Sub
    End Class

    ''' <summary>Writes data to the blank DVD+R in the stand-in recorder: an .iso file in its folder.</summary>
    Public Class MsftDiscFormat2DataClass
        Implements MsftDiscFormat2Data, IBurnVerification

        Public Property Recorder As IDiscRecorder2 Implements MsftDiscFormat2Data.Recorder
        Public Property ClientName As String Implements MsftDiscFormat2Data.ClientName
        Public Property ForceMediaToBeClosed As Boolean Implements MsftDiscFormat2Data.ForceMediaToBeClosed
        Public Property BurnVerificationLevel As IMAPI_BURN_VERIFICATION_LEVEL Implements IBurnVerification.BurnVerificationLevel
        Public Event Update As DiscFormat2Data_UpdateEventHandler Implements MsftDiscFormat2Data.Update

        ''' <summary>
        ''' Both checks only test for Nothing, so every recorder and medium passes; IMAPI2 asks the
        ''' drive and the loaded disc.
        ''' </summary>
        Public Function IsRecorderSupported(ByVal rec As IDiscRecorder2) As Boolean Implements IDiscFormat2Data.IsRecorderSupported
            Return rec IsNot Nothing
        End Function

        Public Function IsCurrentMediaSupported(ByVal rec As IDiscRecorder2) As Boolean Implements MsftDiscFormat2Data.IsCurrentMediaSupported
            Return rec IsNot Nothing
        End Function

        Public ReadOnly Property SupportedMediaTypes As IMAPI_MEDIA_PHYSICAL_TYPE() Implements IDiscFormat2Data.SupportedMediaTypes
            Get
                Return New IMAPI_MEDIA_PHYSICAL_TYPE() {IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_DVDPLUSR}
            End Get
        End Property

        Public ReadOnly Property CurrentPhysicalMediaType As IMAPI_MEDIA_PHYSICAL_TYPE Implements MsftDiscFormat2Data.CurrentPhysicalMediaType
            Get
                Return IMAPI_MEDIA_PHYSICAL_TYPE.IMAPI_MEDIA_TYPE_DVDPLUSR
            End Get
        End Property

        ''' <summary>
        ''' The medium always looks blank, with no earlier session, unlike a real disc, which may
        ''' already hold data.
        ''' </summary>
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

        ''' <summary>
        ''' The whole stream is copied into a new .iso file named after the current second. No
        ''' Update progress is raised, and ForceMediaToBeClosed and BurnVerificationLevel are
        ''' ignored, unlike IMAPI2, which reports progress while burning.
        ''' </summary>
        Public Sub Write(ByVal data As IStream) Implements MsftDiscFormat2Data.Write
            File.WriteAllBytes(Path.Combine(StandInRecorder.Folder, "disc-" & DateTime.Now.ToString("yyyyMMdd-HHmmss") & ".iso"), ComStream.ReadAll(data))
        End Sub

        Public Sub CancelWrite() Implements IDiscFormat2Data.CancelWrite
        End Sub
    End Class

    ''' <summary>The root folder of the image: the files added to it.</summary>
    Friend Class DirectoryItem
        Implements IFsiDirectoryItem

        Public ReadOnly Files As New Dictionary(Of String, Byte())

        Public Sub AddFile(ByVal path As String, ByVal fileData As IStream) Implements IFsiDirectoryItem.AddFile
            ' The bytes are copied at once, so the caller may close its stream as soon as AddFile
            ' returns; IMAPI2 keeps the stream and reads it only when the image is produced.
            Files(path) = ComStream.ReadAll(fileData)
        End Sub
    End Class

    Friend Class ResultImage
        Implements IFileSystemImageResult

        Private ReadOnly _image As IStream

        Public Sub New(ByVal image As IStream)
            _image = image
        End Sub

        Public ReadOnly Property ImageStream As IStream Implements IFileSystemImageResult.ImageStream
            Get
                Return _image
            End Get
        End Property
    End Class

    ''' <summary>Builds an ISO 9660/Joliet image of the added files with genisoimage.</summary>
    Public Class MsftFileSystemImageClass
        Implements MsftFileSystemImage

        Private ReadOnly _root As New DirectoryItem
        Public Property FileSystemsToCreate As FsiFileSystems Implements MsftFileSystemImage.FileSystemsToCreate
        Public Property VolumeName As String Implements MsftFileSystemImage.VolumeName
        Public Property MultisessionInterfaces As Object() Implements MsftFileSystemImage.MultisessionInterfaces
        Public Event Update As DFileSystemImageEvents_UpdateEventHandler Implements MsftFileSystemImage.Update

        ''' <summary>
        ''' Choosing defaults and importing a file system change nothing here; IMAPI2 sets the image
        ''' limits from the recorder or media type and reads the files of the previous session.
        ''' </summary>
        Public Sub ChooseImageDefaults(ByVal recorder As IDiscRecorder2) Implements MsftFileSystemImage.ChooseImageDefaults
        End Sub

        Public Sub ChooseImageDefaultsForMediaType(ByVal value As IMAPI_MEDIA_PHYSICAL_TYPE) Implements MsftFileSystemImage.ChooseImageDefaultsForMediaType
        End Sub

        Public Sub ImportFileSystem() Implements MsftFileSystemImage.ImportFileSystem
        End Sub

        Public ReadOnly Property Root As IFsiDirectoryItem Implements MsftFileSystemImage.Root
            Get
                Return _root
            End Get
        End Property

        ''' <summary>The 2048-byte blocks of a blank single-layer DVD+R.</summary>
        Public ReadOnly Property FreeMediaBlocks As Integer Implements MsftFileSystemImage.FreeMediaBlocks
            Get
                ' The count is fixed, whatever recorder or media type the defaults were chosen
                ' for.
                Return 2295104
            End Get
        End Property

        Public Function CreateResultImage() As IFileSystemImageResult Implements MsftFileSystemImage.CreateResultImage
            Dim work As String = Path.Combine(Path.GetTempPath(), "imapi2-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Path.Combine(work, "root"))
            For Each f In _root.Files
                ' Update fires once per file, with zero sectors copied and zero in total, before
                ' the image is built; IMAPI2 reports real sector progress while it writes the
                ' image.
                RaiseEvent Update(Me, f.Key, 0, 0)
                File.WriteAllBytes(Path.Combine(work, "root", f.Key), f.Value)
            Next
            Dim iso As String = Path.Combine(work, "image.iso")
            ' FileSystemsToCreate is never read, because genisoimage always builds ISO 9660 with
            ' Joliet and Rock Ridge, so a UDF request gives no UDF, unlike IMAPI2.
            Dim psi As New ProcessStartInfo("genisoimage", String.Format("-quiet -J -r -V ""{0}"" -o ""{1}"" ""{2}""", VolumeName, iso, Path.Combine(work, "root"))) With {.UseShellExecute = False}
            Using p As Process = Process.Start(psi)
                p.WaitForExit()
                If p.ExitCode <> 0 Then Throw New COMException("The file system image could not be built")
            End Using
            Return New ResultImage(New ComStream(New MemoryStream(File.ReadAllBytes(iso))))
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
            Using data As System.IO.Stream = System.IO.File.OpenRead(_path)
                root.AddFile(System.IO.Path.GetFileName(_path), New Interop.ComStream(data))
            End Using
        End Sub
    End Class
End Namespace
