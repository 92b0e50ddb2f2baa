' Stand-in for Atalasoft DotImage image processing (Atalasoft.Imaging.ImageProcessing), which no
' registry serves. The commands work on the System.Drawing bitmaps of the images.
Namespace Atalasoft.Imaging.ImageProcessing
    Public Enum ResampleMethod
        [Default]
        NearestNeighbor
        BiCubic
    End Enum

    Public Enum InterpolationMode
        [Default]
        NearestNeighbor
        BiLinear
    End Enum

    Public Class ResampleCommand
        Private ReadOnly _size As Size

        Public Sub New(ByVal size As Size, ByVal method As ResampleMethod)
            _size = size
        End Sub

        Public Function ApplyToImage(ByVal image As AtalaImage) As AtalaImage
            Return New AtalaImage(New Bitmap(image.Bitmap, _size))
        End Function
    End Class

    ''' <summary>Counts of dark (index 0) and light (index 1) pixels of a document image.</summary>
    Public Class Histogram
        Private ReadOnly _image As AtalaImage

        Public Sub New(ByVal image As AtalaImage)
            _image = image
        End Sub

        Public ReadOnly Property GetDocumentHistogram As Integer()
            Get
                Dim counts(1) As Integer
                Dim bmp As Bitmap = _image.Bitmap
                For y As Integer = 0 To bmp.Height - 1
                    For x As Integer = 0 To bmp.Width - 1
                        counts(If(bmp.GetPixel(x, y).GetBrightness() < 0.5F, 0, 1)) += 1
                    Next
                Next
                Return counts
            End Get
        End Property
    End Class
End Namespace

Namespace Atalasoft.Imaging.ImageProcessing.Transforms
    ''' <summary>Rotates by a multiple of 90 degrees.</summary>
    Public Class RotateCommand
        Private ReadOnly _angle As Integer

        Public Sub New(ByVal angle As Integer, ByVal mode As InterpolationMode, ByVal fill As Color)
            _angle = angle
        End Sub

        Public Function ApplyToImage(ByVal image As AtalaImage) As AtalaImage
            Dim bmp As New Bitmap(image.Bitmap)
            Select Case ((_angle Mod 360) + 360) Mod 360
                Case 90 : bmp.RotateFlip(RotateFlipType.Rotate90FlipNone)
                Case 180 : bmp.RotateFlip(RotateFlipType.Rotate180FlipNone)
                Case 270 : bmp.RotateFlip(RotateFlipType.Rotate270FlipNone)
            End Select
            Return New AtalaImage(bmp)
        End Function
    End Class
End Namespace
