' Stand-in for Atalasoft DotImage WinForms controls (Atalasoft.Imaging.WinControls), which no
' registry serves. The viewer paints its current image; the thumbnails are a ListView.
Imports System.IO
Imports System.Drawing.Printing

Namespace Atalasoft.Imaging.WinControls
    Public Enum AntialiasDisplayMode
        None
        ReductionOnly
        ScaleToGray
        Full
    End Enum

    Public Enum AutoZoomMode
        None
        BestFit
        BestFitShrinkOnly
        FitToWidth
        FitToHeight
    End Enum

    Public Enum MouseToolType
        None
        Pan
        ZoomArea
        Magnifier
        Zoom
    End Enum

    Public Enum PrintScaleMode
        Manual
        ShrinkToFit
        FitToPage
    End Enum

    Public Enum ThumbLoadMethod
        Sequential
        ThreadPool
    End Enum

    Public Class Magnifier
        Public Property BackColor As Color
        Public Property BorderColor As Color
        Public Property Size As Size
    End Class

    ''' <summary>Shows the current image of Images at Zoom.</summary>
    Public Class WorkspaceViewer
        Inherits Control

        Public ReadOnly Property Images As New ImageCollection
        Public ReadOnly Property Magnifier As New Magnifier
        Public Property AntialiasDisplay As AntialiasDisplayMode
        Public Property DisplayProfile As Object
        Public Property OutputProfile As Object
        Public Property Selection As Object
        Public Property MouseTool As MouseToolType
        Public Property ScrollPosition As Point
        Public Property ScrollSize As Size
        Public Property Zoom As Double = 1.0
        Private _autoZoom As AutoZoomMode

        Public Sub New()
            DoubleBuffered = True
        End Sub

        Public Property AutoZoom As AutoZoomMode
            Get
                Return _autoZoom
            End Get
            Set(ByVal value As AutoZoomMode)
                _autoZoom = value
                If Images.Count = 0 OrElse value = AutoZoomMode.None Then Return
                Dim img As AtalaImage = Images(0)
                Dim zw As Double = Width / img.Width, zh As Double = Height / img.Height
                Select Case value
                    Case AutoZoomMode.FitToWidth : Zoom = zw
                    Case AutoZoomMode.FitToHeight : Zoom = zh
                    Case Else : Zoom = Math.Min(zw, zh)
                End Select
                Invalidate()
            End Set
        End Property

        ''' <summary>Opens one frame of a file as the image shown.</summary>
        Public Sub Open(ByVal fileName As String, ByVal frame As Integer)
            Images.Clear()
            Images.Add(New AtalaImage(fileName, frame, Nothing))
            Invalidate()
        End Sub

        ''' <summary>Writes all images to a file with the encoder.</summary>
        Public Sub Save(ByVal fileName As String, ByVal encoder As Codec.ImageEncoder)
            Using s As New FileStream(fileName, FileMode.Create, FileAccess.ReadWrite)
                encoder.SaveAll(s, Images)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Images.Count = 0 Then Return
            Dim img As AtalaImage = Images(0)
            e.Graphics.DrawImage(img.Bitmap, ScrollPosition.X, ScrollPosition.Y, CSng(img.Width * Zoom), CSng(img.Height * Zoom))
        End Sub
    End Class

    ''' <summary>Page thumbnails; each item is one page.</summary>
    Public Class ThumbnailView
        Inherits ListView

        Public Property ErrorImage As AtalaImage
        Public Property HighlightTextColor As Color
        Public Property LoadErrorMessage As String
        Public Property LoadMethod As ThumbLoadMethod
        Public Property ThumbnailSize As Size

        ''' <summary>Adds a page's thumbnail with its caption.</summary>
        Public Sub Add(ByVal image As AtalaImage, ByVal caption As String)
            If LargeImageList Is Nothing Then
                LargeImageList = New ImageList With {.ColorDepth = ColorDepth.Depth24Bit,
                    .ImageSize = New Size(Math.Min(ThumbnailSize.Width, 256), Math.Min(ThumbnailSize.Height, 256))}
            End If
            LargeImageList.Images.Add(image.Bitmap)
            Items.Add(caption, LargeImageList.Images.Count - 1)
        End Sub

        ''' <summary>Removes every thumbnail.</summary>
        Public Shadows Sub Clear()
            MyBase.Clear()
            If LargeImageList IsNot Nothing Then LargeImageList.Images.Clear()
        End Sub
    End Class

    ''' <summary>Prints each image of a collection on its own page.</summary>
    Public Class ImagePrintDocument
        Inherits PrintDocument

        Public Property ScaleMode As PrintScaleMode
        Public Property Center As Boolean
        Private _images As New List(Of AtalaImage)
        Private _page As Integer

        Public Sub SetImagesFromImageCollection(ByVal images As ImageCollection)
            _images = New List(Of AtalaImage)(images)
        End Sub

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            _page = 0
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            If _page < _images.Count Then
                Dim bmp As Bitmap = _images(_page).Bitmap
                Dim r As Rectangle = e.MarginBounds
                If ScaleMode <> PrintScaleMode.Manual Then
                    Dim f As Double = Math.Min(r.Width / bmp.Width, r.Height / bmp.Height)
                    r.Size = New Size(CInt(bmp.Width * f), CInt(bmp.Height * f))
                Else
                    r.Size = bmp.Size
                End If
                e.Graphics.DrawImage(bmp, r)
            End If
            _page += 1
            e.HasMorePages = _page < _images.Count
        End Sub
    End Class
End Namespace
