' Stand-in for Atalasoft.Twain, the TWAIN scanner interface, which no registry serves. A scanner is a
' device that is not here: this offers one stand-in device whose acquisition yields, as scanned
' pages, the image files (every frame of each) of the folder that the environment variable
' TWAIN_SCAN_FOLDER names, in file-name order; none when it is unset.
Imports System.ComponentModel
Imports System.IO
Imports Atalasoft.Imaging

Namespace Atalasoft.Twain
    Public Enum CountryCode As Short
        Usa = 1
    End Enum

    Public Enum LanguageType As Short
        EnglishUSA = 13
    End Enum

    <Flags>
    Public Enum TwainDataGroupFlags
        Control = 1
        Image = 2
        Audio = 4
    End Enum

    Public Class Identity
        Public Property Country As CountryCode
        Public Property Info As String
        Public Property Language As LanguageType
        Public Property Manufacturer As String
        Public Property ProductFamily As String
        Public Property ProductName As String
        Public Property ProtocolMajor As Short
        Public Property ProtocolMinor As Short
        Public Property SupportedGroups As TwainDataGroupFlags
        Public Property VersionMajor As Short
        Public Property VersionMinor As Short
    End Class

    Public Class Device
        Public ReadOnly Property Identity As New Identity With {.ProductName = "Stand-in scanner"}

        ''' <summary>Scans the pages waiting in the scan folder.</summary>
        Public Function Acquire() As List(Of AtalaImage)
            Dim pages As New List(Of AtalaImage)
            Dim folder As String = Environment.GetEnvironmentVariable("TWAIN_SCAN_FOLDER")
            If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Return pages
            Dim files As String() = Directory.GetFiles(folder)
            Array.Sort(files, StringComparer.Ordinal)
            For Each f As String In files
                Using s As New FileStream(f, FileMode.Open, FileAccess.Read)
                    For frame As Integer = 0 To AtalaImage.FrameCount(s) - 1
                        pages.Add(New AtalaImage(s, frame, Nothing))
                    Next
                End Using
            Next
            Return pages
        End Function
    End Class

    Public Class Acquisition
        Inherits Component

        Public ReadOnly Property ApplicationIdentity As New Identity
        Public ReadOnly Property Devices As New List(Of Device) From {New Device}
        Public Property Parent As Control

        Public Sub New()
        End Sub

        Public Sub New(ByVal owner As Control)
            Parent = owner
        End Sub
    End Class
End Namespace
