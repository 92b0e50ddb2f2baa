' Shows an image file in a viewer control with page navigation, zoom modes, mouse tools, printing
' and page rotation. Display opens the file at page 0, counts its TIFF frames into PageCount and,
' for multi-page files, fills the thumbnail list. Navigation buttons only change the thumbnail
' selection, and the thumbnail selection handler then opens the page. Rotation rebuilds every page
' from disk, writes the result back over the same file and reopens the page that was showing.
' Every zoom change ends by switching auto-zoom off, so load, resize and page changes reapply the
' chosen mode.
Imports Atalasoft.Imaging.WinControls
Imports System.IO
Imports SystemUtilities.myLogging

Partial Public Class ucImageview

    ''' <summary>
    ''' Path of the shown file; it is reread for every page load, print and rotation, and rotations
    ''' overwrite it.
    ''' </summary>
    Dim CurrentFile As String
    ''' <summary>
    ''' Zero-based index of the page in imageView; the label shows it plus one.
    ''' </summary>
    Dim CurentImageIndex As Int32 = 0 ' Holds start Image
    ''' <summary>
    ''' Number of pages; Display sets it to 1 for files whose extension is not TIFF.
    ''' </summary>
    Dim PageCount As Integer = 0

    ''' <summary>
    ''' Rebuilt on each LoadThumbnails call to read the pages of CurrentFile as thumbnails.
    ''' </summary>
    Private WithEvents ThumbLoader As LoadTIFFImages

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#Region "Metodos"
    ''' <summary>
    ''' Returns True once the file is shown; on any exception it logs the error and returns False.
    ''' </summary>
    Public Function Display(ByVal FileName As String) As Boolean
        Try
            ' Tool buttons are unchecked and the thumbnail panel is collapsed, so the previous
            ' file leaves no tool or thumbnails behind.
            btZoomSelection.Checked = False
            btZoomWithClick.Checked = False
            btScroll.Checked = False
            SplitContainer1.Panel2Collapsed = True

            imageView.Images.Clear()
            CurrentFile = FileName
            ' 0 -first image in file

            CurentImageIndex = 0
            imageView.Open(CurrentFile, CurentImageIndex)
            imageView.Refresh()

            ' Only .tif and .tiff files are checked for extra pages; thumbnails appear only when
            ' there is more than one page.
            If IsTiffImage() Then
                Dim Decoder As New Atalasoft.Imaging.Codec.TiffDecoder
                ' The stream is opened with read sharing and closed by Using right after counting,
                ' so the file is not held open.
                Using TiffImage As Stream = New FileStream(CurrentFile, FileMode.Open, FileAccess.Read, FileShare.Read)
                    PageCount = Decoder.GetFrameCount(TiffImage)
                End Using

                If (PageCount > 1) Then
                    LoadThumbnails()
                End If
            Else
                PageCount = 1
            End If

            CheckSelectedButtons()
            ' Resets zoom to the first entry, fit to width, and applies it directly.
            cmbZoom.SelectedIndex = 0
            cmbZoom_SelectedIndexChanged(cmbZoom.SelectedIndex)
            Return True
        Catch ex As Exception
            LogError(ex, TraceEventType.Error, ResourceStrings.GetString(1182933786), MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True only after Print runs; if the dialog is cancelled or an error is logged, the
    ''' function ends without Return and yields False.
    ''' </summary>
    Public Function PrintDocument() As Boolean
        Try
            Dim imgcoll As New Atalasoft.Imaging.ImageCollection
            ' Loads every page of CurrentFile from disk, so what is printed is the saved file
            ' rather than the image in the viewer.
            For i As Integer = 0 To PageCount - 1
                imgcoll.Add(New Atalasoft.Imaging.AtalaImage(CurrentFile, i, Nothing))
            Next
            imgPrintDoc.SetImagesFromImageCollection(imgcoll)
            imgPrintDoc.ScaleMode = Atalasoft.Imaging.WinControls.PrintScaleMode.Manual
            imgPrintDoc.Center = False
            imgPrintDialog.Document = imgPrintDoc
            imgPrintDialog.PrinterSettings.FromPage = 1
            imgPrintDialog.PrinterSettings.ToPage = imgcoll.Count
            If imgPrintDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Try

                    imgPrintDoc.PrinterSettings = imgPrintDialog.PrinterSettings

                    ' For a page range, the images from FromPage to ToPage are copied into a new
                    ' collection. With 5 pages and a range of 2 to 4, indices 1 to 3 are copied,
                    ' giving three images.
                    If imgPrintDoc.PrinterSettings.PrintRange <> Printing.PrintRange.AllPages Then


                        Dim pageStart = imgPrintDialog.PrinterSettings.FromPage
                        Dim pageEnd = imgPrintDialog.PrinterSettings.ToPage

                        ' A range that starts at 0 or ends past the last page is ignored, and
                        ' every loaded page is printed.
                        If pageStart > 0 And pageEnd <= imgcoll.Count() Then


                            Dim j As Integer = 0
                            Dim newImages As New Atalasoft.Imaging.ImageCollection
                            For i As Integer = pageStart - 1 To pageEnd - 1
                                newImages.Insert(j, imgcoll(i))
                                j += 1
                            Next

                            imgPrintDoc.SetImagesFromImageCollection(newImages)

                        End If
                    End If


                    imgPrintDoc.Print()
                    Return True
                Catch ex As Exception
                    LogError(ex, TraceEventType.Error, ResourceStrings.GetString(1182933798), MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
                End Try
            End If
        Catch ex As Exception
            LogError(ex, TraceEventType.Error, ResourceStrings.GetString(1182933964), MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
        End Try


    End Function
    ''' <summary>
    ''' Empties both the viewer and the thumbnail list, then forces a garbage collection to release
    ''' the image memory.
    ''' </summary>
    Public Sub ClearDisplay()
        Try
            imageView.Images.Clear()
            thumbView.Clear()
            GC.Collect()
        Catch ex As Exception
            LogError(ex, TraceEventType.Error, ResourceStrings.GetString(1182933897), MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
        End Try
    End Sub
#End Region
#Region "Metodos Privados"

    ''' <summary>
    ''' Fills thumbView with one item per page of CurrentFile.
    ''' </summary>
    Private Sub LoadThumbnails()
        ThumbLoader = New LoadTIFFImages
        ThumbLoader.FileName = CurrentFile
        ThumbLoader.PageCount = PageCount
        ThumbLoader.LoadFile()
        thumbView.Clear()
        ' FileList is read with indices 1 through Count, so it is treated as one-based; items are
        ' labelled "Pág 1", "Pág 2", and so on.
        For i As Integer = 1 To ThumbLoader.FileList.Count
            thumbView.Add(CType(ThumbLoader.FileList(i), Atalasoft.Imaging.AtalaImage), "Pág " & i)
        Next
        ' The thumbnail panel is shown only here, so single-page files keep it collapsed.
        SplitContainer1.Panel2Collapsed = False
    End Sub

    ''' <summary>
    ''' The index is stored only after Open succeeds, so a failed open keeps the old page index.
    ''' Zoom is reapplied because the new page may have a different size.
    ''' </summary>
    Private Sub OpenImage(ByVal imageIndex As Int32)
        Try
            imageView.Open(CurrentFile, imageIndex)
            Me.CurentImageIndex = imageIndex
            cmbZoom_SelectedIndexChanged(cmbZoom.SelectedIndex)
            imageView.Refresh()
        Catch ex As Exception
            LogError(ex, TraceEventType.Error, ResourceStrings.GetString(1182933584), MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
        End Try


    End Sub

    ''' <summary>
    ''' Nothing is opened here. Moving the thumbnail selection raises
    ''' thumbView_SelectedIndexChanged, which opens the page and updates the buttons.
    ''' </summary>
    Private Sub ToolbarButtons_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFirst.Click, btPrevious.Click, btNext.Click, btLast.Click

        Try

            Dim selectedIndex As Int16

            If sender Is btFirst Then
                selectedIndex = 0
            ElseIf sender Is btLast Then
                ' Last page is PageCount - 1; with 5 pages this selects index 4.
                selectedIndex = PageCount - 1
            ElseIf sender Is btPrevious Then
                selectedIndex = CurentImageIndex - 1
            ElseIf sender Is btNext Then
                selectedIndex = CurentImageIndex + 1
            End If

            ' The old item is deselected first; the empty selection this may raise is ignored by
            ' the selection handler.
            thumbView.Items(CurentImageIndex).Selected = False
            thumbView.Items(selectedIndex).Selected = True

        Catch ex As Exception
            LogError(ex, System.Diagnostics.TraceEventType.Error, "Error en la imagen actual: " & CurentImageIndex, MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
        End Try


    End Sub

    Private Sub imageView_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imageView.MouseWheel
        ' The wheel delta is added to the vertical scroll position, and any positive result is
        ' clamped to 0. For example, Y = -50 with delta 120 gives 70, which becomes 0.
        Dim pt As New Point(imageView.ScrollPosition().X, imageView.ScrollPosition().Y + e.Delta)
        If pt.Y > 0 Then
            pt.Y = 0
        End If
        imageView.ScrollPosition = pt
    End Sub

    Private Sub cmbZoom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbZoom.SelectedIndexChanged
        cmbZoom_SelectedIndexChanged(cmbZoom.SelectedIndex)
    End Sub
    ''' <summary>
    ''' 0 fits to width, 1 fits to height, 2 is best fit, and 3 is twice the fit-to-width zoom. Any
    ''' other index changes nothing but still turns auto-zoom off.
    ''' </summary>
    Private Sub cmbZoom_SelectedIndexChanged(ByVal selectedItemIndex As Int32)

        Select Case selectedItemIndex
            Case 0
                imageView.AutoZoom = AutoZoomMode.FitToWidth

            Case 1
                imageView.AutoZoom = AutoZoomMode.FitToHeight

            Case 2
                imageView.AutoZoom = AutoZoomMode.BestFit

            Case 3
                ' Fit to width is applied first so Zoom holds the fitted value; auto-zoom is then
                ' switched off so the doubled value is kept.
                imageView.AutoZoom = AutoZoomMode.FitToWidth
                imageView.AutoZoom = AutoZoomMode.None
                imageView.Zoom = imageView.Zoom * 2

        End Select
        ' Each mode ends with auto-zoom off, so the zoom is fixed at the computed value until this
        ' method runs again on load, resize or page change.
        imageView.AutoZoom = AutoZoomMode.None
        imageView.Refresh()
    End Sub

    ''' <summary>
    ''' Rotates only the current page by 90 degrees, clockwise or counter-clockwise depending on the
    ''' button, and saves the whole file.
    ''' </summary>
    Private Sub RotatePage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRotatePageCCW.Click, btRotatePageCW.Click

        Dim rot As Atalasoft.Imaging.ImageProcessing.Transforms.RotateCommand = Nothing
        Dim currSelect As Int32
        Dim ws As New Atalasoft.Imaging.Workspace
        ' The page index is saved so the same page can be reopened after the file is rewritten.
        currSelect = CurentImageIndex

        If sender Is btRotatePageCW Then
            rot = New Atalasoft.Imaging.ImageProcessing.Transforms.RotateCommand(90, Atalasoft.Imaging.ImageProcessing.InterpolationMode.NearestNeighbor, Color.White)

        ElseIf sender Is btRotatePageCCW Then
            rot = New Atalasoft.Imaging.ImageProcessing.Transforms.RotateCommand(-90, Atalasoft.Imaging.ImageProcessing.InterpolationMode.NearestNeighbor, Color.White)
        End If

        Try

            ws.AutoDispose = False

            ' Every page is reloaded from disk, and only the page at CurentImageIndex is rotated.
            ' The others are added unchanged, so the rewritten file keeps all its pages in order.
            For i As Int32 = 0 To PageCount - 1
                If i = CurentImageIndex Then
                    ws.Images.Add(rot.ApplyToImage(New Atalasoft.Imaging.AtalaImage(CurrentFile, i, Nothing)))
                Else
                    ws.Images.Add(New Atalasoft.Imaging.AtalaImage(CurrentFile, i, Nothing))
                End If
            Next

            Me.imageView.Images.Clear()
            Me.imageView.Refresh()
            For i As Int32 = 0 To ws.Images.Count - 1
                imageView.Images.Add(ws.Images(i))
            Next
            ' Writes the pages now in imageView back to CurrentFile, using the encoder that
            ' matches its extension.
            SaveImageAll()
            Me.CurentImageIndex = 0

            ' Reopens the saved page from the rewritten file, which also sets CurentImageIndex
            ' back to it.
            OpenImage(currSelect)
            cmbZoom_SelectedIndexChanged(cmbZoom.SelectedIndex)
            CheckSelectedButtons()
        Catch ex As Exception
            LogError(ex, TraceEventType.Error, ResourceStrings.GetString(1182933615), MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
        End Try

    End Sub
    ''' <summary>
    ''' Works like RotatePage_Click, except that every page is rotated before the file is saved.
    ''' </summary>
    Private Sub RotateImageAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RotateAllCCW.Click, RotateAllCw.Click
        Dim rot As Atalasoft.Imaging.ImageProcessing.Transforms.RotateCommand = Nothing
        Dim currSelect As Int32
        Dim ws As New Atalasoft.Imaging.Workspace
        currSelect = CurentImageIndex

        If sender Is RotateAllCw Then
            rot = New Atalasoft.Imaging.ImageProcessing.Transforms.RotateCommand(90, Atalasoft.Imaging.ImageProcessing.InterpolationMode.NearestNeighbor, Color.White)

        ElseIf sender Is RotateAllCCW Then
            rot = New Atalasoft.Imaging.ImageProcessing.Transforms.RotateCommand(-90, Atalasoft.Imaging.ImageProcessing.InterpolationMode.NearestNeighbor, Color.White)

        End If
        Try

            ws.AutoDispose = False
            For i As Int32 = 0 To PageCount - 1
                ws.Images.Add(rot.ApplyToImage(New Atalasoft.Imaging.AtalaImage(CurrentFile, i, Nothing)))
            Next

            Me.imageView.Images.Clear()
            Me.imageView.Refresh()
            For i As Int32 = 0 To ws.Images.Count - 1
                imageView.Images.Add(ws.Images(i))
            Next

            SaveImageAll()
            Me.CurentImageIndex = 0

            OpenImage(currSelect)
            cmbZoom_SelectedIndexChanged(cmbZoom.SelectedIndex)
            CheckSelectedButtons()
        Catch ex As Exception
            LogError(ex, TraceEventType.Error, ResourceStrings.GetString(1182933519), MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Decides by extension alone, ignoring case. On an exception it logs and returns Nothing,
    ''' which is False for a Boolean.
    ''' </summary>
    Private Function IsTiffImage() As Boolean
        Dim FileIn As New FileInfo(CurrentFile)
        Try
            If FileIn.Extension.ToUpper() = ".TIF" Or FileIn.Extension.ToUpper() = ".TIFF" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogError(ex, TraceEventType.Error, ResourceStrings.GetString(1182933714), MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Saves only when the viewer holds images; a failed save is logged and leaves the rotated
    ''' images on screen.
    ''' </summary>
    Private Sub SaveImageAll()
        Try
            If imageView.Images.Count <> 0 Then
                imageView.Save(CurrentFile, GetEncoder())
            End If
        Catch ex As Exception
            LogError(ex, TraceEventType.Error, ResourceStrings.GetString(1182933754), MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
        End Try

    End Sub
    ''' <summary>
    ''' Picks the encoder from the file extension, ignoring case; any extension not listed returns
    ''' Nothing.
    ''' </summary>
    Private Function GetEncoder() As Atalasoft.Imaging.Codec.ImageEncoder
        ' Return encodificador
        Dim FileIn As New FileInfo(CurrentFile)
        Select Case FileIn.Extension.ToUpper()
            Case ".BMP"
                Return (New Atalasoft.Imaging.Codec.BmpEncoder())
            Case ".EMF"
                Return (New Atalasoft.Imaging.Codec.EmfEncoder())
            Case ".GIF"
                Return (New Atalasoft.Imaging.Codec.GifEncoder())
            Case ".JPEG", ".JPG"
                Return (New Atalasoft.Imaging.Codec.JpegEncoder())
            Case ".PCX"
                Return (New Atalasoft.Imaging.Codec.PcxEncoder())
            Case ".PNG"
                Return (New Atalasoft.Imaging.Codec.PngEncoder())
            Case ".PSD"
                Return (New Atalasoft.Imaging.Codec.PsdEncoder())
            Case ".TGA"
                Return (New Atalasoft.Imaging.Codec.TgaEncoder())
            Case ".TIF", ".TIFF"
                Return (New Atalasoft.Imaging.Codec.TiffEncoder())
            Case ".TLA"
                Return (New Atalasoft.Imaging.Codec.TlaEncoder())
            Case ".WBM"
                Return (New Atalasoft.Imaging.Codec.WbmpEncoder())
            Case ".WMF"
                Return (New Atalasoft.Imaging.Codec.WmfEncoder())
            Case Else
                Return (Nothing)
        End Select
    End Function
    ''' <summary>
    ''' All four buttons are disabled first, so a single-page file leaves them all disabled. With 5
    ''' pages: on index 0 only Next and Last are enabled, on index 4 only First and Previous, and on
    ''' any other page all four.
    ''' </summary>
    Private Sub CheckSelectedButtons()
        ' Verificar que botones activar
        SetIndexOnLabel()
        btFirst.Enabled = False
        btPrevious.Enabled = False
        btNext.Enabled = False
        btLast.Enabled = False
        If PageCount > 1 Then
            If Me.CurentImageIndex = 0 Then
                btFirst.Enabled = False
                btPrevious.Enabled = False
                If PageCount > 1 Then
                    btNext.Enabled = True
                    btLast.Enabled = True
                End If
            ElseIf Me.CurentImageIndex = PageCount - 1 Then
                btNext.Enabled = False
                btLast.Enabled = False
                If PageCount > 1 Then
                    btFirst.Enabled = True
                    btPrevious.Enabled = True
                End If
            Else
                btFirst.Enabled = True
                btPrevious.Enabled = True
                btNext.Enabled = True
                btLast.Enabled = True
            End If
        End If
    End Sub
    Private Sub SetIndexOnLabel()
        ' Colocar la informacion de las imagenes del plugin 
        lblInfo.Text = "Pág " & CStr(CurentImageIndex + 1) & " / " & PageCount
    End Sub
    ''' <summary>
    ''' Makes the three tools mutually exclusive. Unchecking another button runs this handler for
    ''' it, which sets MouseTool to None, so the chosen tool is assigned only after the others are
    ''' unchecked.
    ''' </summary>
    Private Sub btZoomSelection_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btZoomWithClick.CheckedChanged, btScroll.CheckedChanged, btZoomSelection.CheckedChanged


        If sender Is btScroll Then
            ' El Scroll ya está activado
            If btScroll.Checked Then
                btZoomSelection.Checked = False
                btZoomWithClick.Checked = False
                imageView.MouseTool = MouseToolType.Pan
            Else
                imageView.MouseTool = MouseToolType.None
            End If
        ElseIf sender Is btZoomSelection Then
            If btZoomSelection.Checked Then
                btScroll.Checked = False
                btZoomWithClick.Checked = False
                imageView.MouseTool = MouseToolType.ZoomArea
            Else
                imageView.MouseTool = MouseToolType.None
            End If
        ElseIf sender Is btZoomWithClick Then
            If btZoomWithClick.Checked Then
                btScroll.Checked = False
                btZoomSelection.Checked = False
                imageView.MouseTool = MouseToolType.Magnifier
            Else
                imageView.MouseTool = MouseToolType.None
            End If
        End If
    End Sub
    ''' <summary>
    ''' Ignores events that leave nothing selected; otherwise it opens the first selected page,
    ''' scrolls it into view and updates the buttons.
    ''' </summary>
    Private Sub thumbView_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles thumbView.SelectedIndexChanged
        If thumbView.SelectedIndices.Count > 0 Then
            OpenImage(thumbView.SelectedIndices(0))
            thumbView.EnsureVisible(thumbView.SelectedIndices(0))
            CheckSelectedButtons()
        End If

    End Sub
    ''' <summary>
    ''' Starts the zoom list at fit to width.
    ''' </summary>
    Private Sub ucImageview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbZoom.SelectedIndex = 0
        cmbZoom_SelectedIndexChanged(cmbZoom.SelectedIndex)
    End Sub


    ''' <summary>
    ''' Reapplies the zoom mode because auto-zoom is off and a fitted zoom would not follow the new
    ''' size.
    ''' </summary>
    Private Sub ucImageview_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        cmbZoom_SelectedIndexChanged(cmbZoom.SelectedIndex)
    End Sub
#End Region
End Class
