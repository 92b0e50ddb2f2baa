' Loads the first PageCount pages of the image file named by FileName through Atalasoft. Each page
' is shrunk to 300 by 375 pixels with nearest-neighbour resampling and appended to FileList, a
' 1-based Visual Basic Collection. FileName and PageCount must be set before LoadFile.
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.ImageProcessing
Imports Atalasoft.Imaging.Codec

Imports System.IO
Imports SystemUtilities.mySystem

Public Class LoadTIFFImages
    Private _filename As String
    Private _batchpath As String

    Private _filelist As Collection
    Private _pagecount As Integer

    Public Sub New()
        _filelist = New Collection
    End Sub

    Public ReadOnly Property FileList() As Collection
        Get
            Return _filelist
        End Get
    End Property

    Public WriteOnly Property FileName() As String
        Set(ByVal Value As String)
            _filename = Value
        End Set
    End Property

    Public WriteOnly Property BatchPath() As String
        Set(ByVal Value As String)
            _batchpath = Value
        End Set
    End Property

    Public Property PageCount() As Integer
        Get
            Return _pagecount
        End Get
        Set(ByVal Value As Integer)
            _pagecount = Value
        End Set
    End Property

    Public Sub LoadFile()

        Try
            Using inputStream As Stream = New FileStream(_filename, FileMode.Open, FileAccess.Read, FileShare.Read)
                ' One read-only stream serves every page, and page i is decoded from it as frame
                ' i, so PageCount 0 adds nothing.
                For i As Integer = 0 To PageCount - 1
                    Dim TIFSize As New Size(300, 375)
                    Dim sizeCmd As New ResampleCommand(TIFSize, ResampleMethod.NearestNeighbor)
                    _filelist.Add(sizeCmd.ApplyToImage(New AtalaImage(inputStream, i, Nothing)))
                Next i
            End Using
        Catch ex As Exception
            ' Failures are rethrown with the same message and the original as the inner exception.
            Throw New Exception(ex.Message, ex)
        End Try
        
    End Sub



End Class
