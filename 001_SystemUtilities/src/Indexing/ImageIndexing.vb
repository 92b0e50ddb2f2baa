Imports clrClassLib
Imports System.IO
Imports System.Windows.Forms
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.Codec.Tiff
Imports Atalasoft.Imaging

Namespace Indexing
''' <summary>
''' GetOCR drives the work. It reads the file set through FileName and rewrites it as one multi-page
''' 8-bit grayscale TIFF. It splits that TIFF into single-page files, OCRs each page, joins the
''' pages with "&lt;Page&gt;" and cleans the text with Formating.reFormatString.
''' </summary>
Public Class ImageIndexing
    Public WriteOnly Property FileName() As String
        Set(ByVal value As String)
            m_Filename = value
        End Set
    End Property
    ''' <summary>
    ''' Read only by GetOCR, so FileName must be set first.
    ''' </summary>
    Private m_Filename As String

    ''' <summary>
    ''' Builds text from the recognizer's character records for the file. Each character is preceded
    ''' by its blanks count of spaces. For example, code 65 with blanks 1 and formatting 64 gives "
    ''' A(i)".
    ''' </summary>
    Private Function ocrPG(ByVal sFileName As String) As String
        Dim sReturn As String
        Dim tmpStr As String = String.Empty
        Try
            Dim Last_OutputChar As clrClassLib.outputChar = Nothing
            For Each oChar As clrClassLib.outputChar In clrClassLib.recognizer.ocrFirstPage(sFileName)
                ' A failing record is skipped silently. When the failure comes before
                ' Last_OutputChar is updated, the next record is compared with the older one.
                Try
                    ' OrElse keeps the first record, when there is no previous one, from reaching
                    ' the box comparison. A record whose box equals the previous one emits "(+)"
                    ' instead of its character.
                    If Last_OutputChar Is Nothing OrElse (oChar.left <> Last_OutputChar.left _
                        Or oChar.right <> Last_OutputChar.right _
                        Or oChar.top <> Last_OutputChar.top _
                        Or oChar.bottom <> Last_OutputChar.bottom) Then

                        ' Codes 128 and above are written as "?".
                        If oChar.char_code < 128 Then
                            sReturn = Chr(oChar.char_code)
                        Else
                            sReturn = "?"
                        End If
                    Else
                        sReturn = "(+)"
                    End If
                    Last_OutputChar = oChar
                    ' Formatting bits 64 and 128 each append their own marker.
                    If (oChar.formatting And 64) <> 0 Then sReturn &= "(i)"
                    If (oChar.formatting And 128) <> 0 Then sReturn &= "(b)"
                    tmpStr &= Space(oChar.blanks) & sReturn
                Catch ex As Exception
                End Try
            Next
            Return tmpStr
        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Critical, , MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
            ' In GetOCR, & treats Nothing as empty, so a failed page contributes only its "<Page>"
            ' marker.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing when conversion, splitting or cleaning fails. If splitting returns Nothing,
    ''' the Nothing pagestr reaches reFormatString, which returns it unchanged.
    ''' </summary>
    Public Function GetOCR() As String
        Dim tifPages As Collection
        Dim FileName As String
        Dim iPage As Integer
        Dim pagestr As String = Nothing
        ' Called outside the Try, so an exception thrown before ConvToTIFFOnce's own Try passes to
        ' GetOCR's caller.
        FileName = ConvToTIFFOnce(m_Filename)
        ' This is a string comparison, so an empty path also counts as failure.
        If Not FileName = Nothing Then
            Try
                tifPages = SplitTIFFTheOldFashionedWay(FileName)
                If Not tifPages Is Nothing Then
                    For iPage = 1 To tifPages.Count  ' get text on each page of animage file
                        pagestr = pagestr & ocrPG(CStr(tifPages(iPage))) & "<Page>"
                        ' Each page file is deleted as soon as it has been read.
                        IO.File.Delete(CStr(tifPages(iPage)))
                    Next
                    If IO.File.Exists(FileName) Then
                        IO.File.Delete(FileName)
                    End If
                End If
                Return Formating.reFormatString(pagestr)
            Catch ex As Exception
                myLogging.LogError(ex, TraceEventType.Critical, , MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
                Return Nothing
            End Try
        Else
            Return Nothing
        End If  'filename is nothing; i.e. failure to deliver ocr'able input for this file
    End Function
    ''' <summary>
    ''' Chooses a decoder by extension, converts every frame to 8-bit grayscale and writes them to a
    ''' new temporary TIFF. Returns that path, or Nothing after a logged failure. For an unlisted
    ''' extension no case matches, so the empty AtalaImage created below is what the save step
    ''' receives.
    ''' </summary>
    Private Function ConvToTIFFOnce(ByVal sFileName As String) As String
        Dim bIsTiff As Boolean
        Dim colSelPages As Collection
        Dim strm As FileStream
        Dim Encoder As New TiffEncoder
        Dim strmTgt As FileStream = Nothing
        Dim atximg As AtalaImage
        Dim singstrm As FileStream
        Dim fi As System.IO.FileInfo
        Dim tiffPath As String
        ' Opened before the Try, so a file that cannot be opened throws straight out of this
        ' method.
        strm = New FileStream(sFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
        bIsTiff = False
        atximg = New AtalaImage
        colSelPages = New Collection
        ' A rooted ApplicationWorkingDir replaces the CommonApplicationData part, because
        ' Path.Combine keeps only a rooted second argument.
        tiffPath = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), mySystem.ApplicationWorkingDir)
        tiffPath = System.IO.Path.Combine(tiffPath, mySystem.GetTempFileName(extension_tif))

        Try
            fi = New System.IO.FileInfo(sFileName)
            Select Case fi.Extension.ToUpper
                Case ".BMP"
                    Dim dec As BmpDecoder = New BmpDecoder
                    atximg = GetGrayScaleImage(dec.Read(strm, Nothing))
                Case ".EMF"
                    Dim emfDec As New EmfDecoder
                    atximg = GetGrayScaleImage(emfDec.Read(strm, Nothing))
                Case ".GIF"
                    Dim dec As GifDecoder = New GifDecoder
                    atximg = GetGrayScaleImage(dec.Read(strm, Nothing))
                Case ".JPG", ".JPEG"
                    Dim dec As JpegDecoder = New JpegDecoder
                    atximg = GetGrayScaleImage(dec.Read(strm, Nothing))
                Case ".PCX"
                    Dim dec As PcxDecoder = New PcxDecoder
                    atximg = GetGrayScaleImage(dec.Read(strm, Nothing))
                Case ".PNG"
                    Dim dec As PngDecoder = New PngDecoder
                    atximg = GetGrayScaleImage(dec.Read(strm, Nothing))
                Case ".PSD"
                    Dim dec As PsdDecoder = New PsdDecoder
                    atximg = GetGrayScaleImage(dec.Read(strm, Nothing))
                Case ".TGA"
                    Dim dec As TgaDecoder = New TgaDecoder
                    atximg = GetGrayScaleImage(dec.Read(strm, Nothing))
                Case ".TIF", ".TIFF"    ' if its tiff..
                    bIsTiff = True
                    Dim dec As TiffDecoder = New TiffDecoder
                    ' Every frame is decoded and added in order; Collection indexes start at 1.
                    For i As Integer = 0 To (dec.GetFrameCount(strm) - 1)
                        colSelPages.Add(GetGrayScaleImage(dec.Read(strm, i, Nothing)))
                    Next
                Case ".TLA"
                    Dim dec As TlaDecoder = New TlaDecoder
                    atximg = GetGrayScaleImage(dec.Read(strm, Nothing))
                Case ".WBMP"
                    Dim dec As WbmpDecoder = New WbmpDecoder
                    atximg = GetGrayScaleImage(dec.Read(strm, Nothing))
                Case ".WMF"
                    Dim dec As WmfDecoder = New WmfDecoder
                    atximg = GetGrayScaleImage(dec.Read(strm, Nothing))
            End Select
        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Critical, , MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
            Return Nothing
        Finally
            ' Runs on both paths, including the early Return, so the source stream is always
            ' closed.
            strm.Close()
        End Try
        Try  ' Save doc to a TEMP location
            Encoder.Compression = TiffCompression.Default
            ' The file is created empty and reopened read/write, so the appending saves below work
            ' on a stream they can both read and write.
            singstrm = New FileStream(tiffPath, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            singstrm.Close()
            strmTgt = New FileStream(tiffPath, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
            If Not bIsTiff Then
                Encoder.Save(strmTgt, atximg, Nothing)
                strmTgt.Close()

            Else
                ' The first page is saved normally and later pages are appended. A TIFF with no
                ' frames throws here and ends in the Catch.
                Encoder.Save(strmTgt, CType(colSelPages(1), AtalaImage), Nothing)
                Encoder.Append = True
                For iPage As Integer = 2 To colSelPages.Count
                    ' Each append rewinds the stream, so the encoder receives the TIFF written so
                    ' far from its start.
                    strmTgt.Seek(0, System.IO.SeekOrigin.Begin)
                    Encoder.Save(strmTgt, CType(colSelPages(iPage), AtalaImage), Nothing)
                Next
                If Not strmTgt Is Nothing Then
                    strmTgt.Close()
                End If
            End If
            ' Assigning to the function name sets the return value.
            ConvToTIFFOnce = tiffPath

        Catch exx As Exception
            If strmTgt IsNot Nothing Then strmTgt.Close()
            myLogging.LogError(exx, TraceEventType.Critical, , MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Always returns a new image, converted or cloned, so the caller's image stays unchanged.
    ''' </summary>
    Private Function GetGrayScaleImage(ByVal anImage As AtalaImage) As AtalaImage
        If Not anImage.PixelFormat = PixelFormat.Pixel8bppGrayscale Then
            Return anImage.GetChangedPixelFormat(PixelFormat.Pixel8bppGrayscale)
        Else
            Return CType(anImage.Clone, AtalaImage)
        End If
    End Function
    ''' <summary>
    ''' Each TiffDirectory of the input is copied into its own new TiffFile and saved to a separate
    ''' temporary file. Returns the paths in page order, or Nothing after a logged failure.
    ''' </summary>
    Private Function SplitTIFFTheOldFashionedWay( _
    ByVal sFileName As String) _
    As Collection
        Dim tFile As New TiffFile
        Dim sTmpName As String
        Dim sTmpList As New Collection
        Try
            Using strmIn As Stream = New FileStream(sFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                tFile.Read(strmIn)
                For Each tdir As TiffDirectory In tFile.Images

                    sTmpName = System.IO.Path.Combine( _
                        Environment.GetFolderPath(
                        Environment.SpecialFolder.CommonApplicationData), _
                        mySystem.ApplicationWorkingDir)
                    sTmpName = System.IO.Path.Combine(sTmpName, mySystem.GetTempFileName(extension_tif))

                    ' FileMode.Create overwrites any file already at that name.
                    Using strmOut As Stream = New FileStream(sTmpName, FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
                        Dim f As New TiffFile()
                        f.Images.Add(tdir)
                        f.Save(strmOut)
                    End Using
                    sTmpList.Add(sTmpName)
                Next
            End Using
            Return sTmpList
        Catch ex As Exception
            myLogging.LogError(ex, TraceEventType.Critical, , MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
            Return Nothing
        End Try
    End Function

End Class
End Namespace
