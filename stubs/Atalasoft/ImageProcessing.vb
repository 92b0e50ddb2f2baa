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
                Using bmp As New Bitmap(_image.Bitmap.Width, _image.Bitmap.Height, Drawing.Imaging.PixelFormat.Format24bppRgb)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.DrawImage(_image.Bitmap, 0, 0, bmp.Width, bmp.Height)
                    End Using
                    Dim data As Drawing.Imaging.BitmapData = bmp.LockBits(New Rectangle(Point.Empty, bmp.Size), Drawing.Imaging.ImageLockMode.ReadOnly, bmp.PixelFormat)
                    Dim row(bmp.Width * 3 - 1) As Byte
                    For y As Integer = 0 To bmp.Height - 1
                        Runtime.InteropServices.Marshal.Copy(data.Scan0 + y * data.Stride, row, 0, row.Length)
                        For x As Integer = 0 To row.Length - 3 Step 3
                            counts(If(CInt(row(x)) + row(x + 1) + row(x + 2) < 384, 0, 1)) += 1
                        Next
                    Next
                    bmp.UnlockBits(data)
                End Using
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
