' Stand-in for Atalasoft DotImage codecs (Atalasoft.Imaging.Codec), which no registry serves.
' Decoding goes through System.Drawing; a format it cannot read fails as the codec would.
Imports System.IO
Imports System.Drawing.Imaging
Imports BitMiracle.LibTiff
Imports BitMiracle.LibTiff.Classic

Namespace Atalasoft.Imaging.Codec
    Public Enum TiffCompression
        [Default]
        NoCompression
        Lzw
        Group4FaxEncoding
    End Enum

    Public Class ImageDecoder
        Public Overridable Function Read(ByVal stream As Stream, ByVal progress As Object) As AtalaImage
            Return New AtalaImage(stream, 0, progress)
        End Function
    End Class

    Public Class BmpDecoder : Inherits ImageDecoder : End Class
    Public Class EmfDecoder : Inherits ImageDecoder : End Class
    Public Class GifDecoder : Inherits ImageDecoder : End Class
    Public Class JpegDecoder : Inherits ImageDecoder : End Class
    Public Class PcxDecoder : Inherits ImageDecoder : End Class
    Public Class PngDecoder : Inherits ImageDecoder : End Class
    Public Class PsdDecoder : Inherits ImageDecoder : End Class
    Public Class TgaDecoder : Inherits ImageDecoder : End Class
    Public Class TlaDecoder : Inherits ImageDecoder : End Class
    Public Class WbmpDecoder : Inherits ImageDecoder : End Class
    Public Class WmfDecoder : Inherits ImageDecoder : End Class

    Public Class TiffDecoder
        Inherits ImageDecoder

        Public Function GetFrameCount(ByVal stream As Stream) As Integer
            Return AtalaImage.FrameCount(stream)
        End Function

        Public Overloads Function Read(ByVal stream As Stream, ByVal frame As Integer, ByVal progress As Object) As AtalaImage
            Return New AtalaImage(stream, frame, progress)
        End Function
    End Class

    ''' <summary>Writes images in one System.Drawing format.</summary>
    Public Class ImageEncoder
        Protected Overridable ReadOnly Property Format As ImageFormat
            Get
                Return ImageFormat.Png
            End Get
        End Property

        Public Overridable Sub Save(ByVal stream As Stream, ByVal image As AtalaImage, ByVal progress As Object)
            image.Bitmap.Save(stream, Format)
        End Sub

        ''' <summary>Writes every image; formats with a single frame keep the first.</summary>
        Friend Overridable Sub SaveAll(ByVal stream As Stream, ByVal images As IList(Of AtalaImage))
            Save(stream, images(0), Nothing)
        End Sub
    End Class

    Public Class BmpEncoder : Inherits ImageEncoder
        Protected Overrides ReadOnly Property Format As ImageFormat
            Get
                Return ImageFormat.Bmp
            End Get
        End Property
    End Class
    Public Class EmfEncoder : Inherits ImageEncoder
        Protected Overrides ReadOnly Property Format As ImageFormat
            Get
                Return ImageFormat.Emf
            End Get
        End Property
    End Class
    Public Class GifEncoder : Inherits ImageEncoder
        Protected Overrides ReadOnly Property Format As ImageFormat
            Get
                Return ImageFormat.Gif
            End Get
        End Property
    End Class
    Public Class JpegEncoder : Inherits ImageEncoder
        Protected Overrides ReadOnly Property Format As ImageFormat
            Get
                Return ImageFormat.Jpeg
            End Get
        End Property
    End Class
    Public Class PcxEncoder : Inherits ImageEncoder : End Class
    Public Class PngEncoder : Inherits ImageEncoder : End Class
    Public Class PsdEncoder : Inherits ImageEncoder : End Class
    Public Class TgaEncoder : Inherits ImageEncoder : End Class
    Public Class TlaEncoder : Inherits ImageEncoder : End Class
    Public Class WbmpEncoder : Inherits ImageEncoder : End Class
    Public Class WmfEncoder : Inherits ImageEncoder
        Protected Overrides ReadOnly Property Format As ImageFormat
            Get
                Return ImageFormat.Wmf
            End Get
        End Property
    End Class

    ''' <summary>Writes TIFF files of one or more pages through LibTiff.NET.</summary>
    Public Class TiffEncoder
        Inherits ImageEncoder

        Public Property Compression As TiffCompression
        ''' <summary>Adds the image as a further page of the TIFF already in the stream.</summary>
        Public Property Append As Boolean

        Public Overrides Sub Save(ByVal stream As Stream, ByVal image As AtalaImage, ByVal progress As Object)
            Dim pages As New List(Of AtalaImage)
            If Append AndAlso stream.Length > 0 Then
                For i As Integer = 0 To AtalaImage.FrameCount(stream) - 1
                    pages.Add(New AtalaImage(stream, i, Nothing))
                Next
            End If
            pages.Add(image)
            SaveAll(stream, pages)
        End Sub

        Friend Overrides Sub SaveAll(ByVal stream As Stream, ByVal images As IList(Of AtalaImage))
            stream.SetLength(0)
            Using tif As Classic.Tiff = Classic.Tiff.ClientOpen("tiff", "w", stream, New OpenStream)
                For page As Integer = 0 To images.Count - 1
                    Dim bmp As New Bitmap(images(page).Bitmap)
                    tif.SetField(TiffTag.IMAGEWIDTH, bmp.Width)
                    tif.SetField(TiffTag.IMAGELENGTH, bmp.Height)
                    tif.SetField(TiffTag.SAMPLESPERPIXEL, 3)
                    tif.SetField(TiffTag.BITSPERSAMPLE, 8)
                    tif.SetField(TiffTag.PHOTOMETRIC, Photometric.RGB)
                    tif.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
                    tif.SetField(TiffTag.COMPRESSION, If(Compression = TiffCompression.NoCompression, Classic.Compression.NONE, Classic.Compression.LZW))
                    tif.SetField(TiffTag.ROWSPERSTRIP, bmp.Height)
                    tif.SetField(TiffTag.SUBFILETYPE, FileType.PAGE)
                    tif.SetField(TiffTag.PAGENUMBER, page, images.Count)
                    Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadOnly, Drawing.Imaging.PixelFormat.Format24bppRgb)
                    Dim row(bmp.Width * 3 - 1) As Byte
                    For y As Integer = 0 To bmp.Height - 1
                        Runtime.InteropServices.Marshal.Copy(data.Scan0 + y * data.Stride, row, 0, row.Length)
                        For x As Integer = 0 To row.Length - 3 Step 3
                            Dim blue As Byte = row(x)
                            row(x) = row(x + 2)
                            row(x + 2) = blue
                        Next
                        tif.WriteScanline(row, y)
                    Next
                    bmp.UnlockBits(data)
                    bmp.Dispose()
                    tif.WriteDirectory()
                Next
            End Using
        End Sub

        ''' <summary>LibTiff's stream access that leaves the caller's stream open.</summary>
        Private Class OpenStream
            Inherits TiffStream
            Public Overrides Sub Close(ByVal clientData As Object)
            End Sub
        End Class
    End Class
End Namespace

Namespace Atalasoft.Imaging.Codec.Tiff
    ''' <summary>One page (image file directory) of a TIFF file.</summary>
    Public Class TiffDirectory
        Friend Image As AtalaImage

        Friend Sub New(ByVal img As AtalaImage)
            Image = img
        End Sub
    End Class

    Public Class TiffFile
        Public ReadOnly Property Images As New List(Of TiffDirectory)

        Public Sub Read(ByVal stream As Stream)
            For i As Integer = 0 To AtalaImage.FrameCount(stream) - 1
                Images.Add(New TiffDirectory(New AtalaImage(stream, i, Nothing)))
            Next
        End Sub

        Public Sub Save(ByVal stream As Stream)
            Dim pages As New List(Of AtalaImage)
            For Each d As TiffDirectory In Images
                pages.Add(d.Image)
            Next
            Call New TiffEncoder().SaveAll(stream, pages)
        End Sub
    End Class
End Namespace
