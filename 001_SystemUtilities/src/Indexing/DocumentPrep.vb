Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.ImageProcessing
Imports Atalasoft.Imaging.Codec.Tiff

Namespace Indexing
''' <summary>
''' This class subdivides pages that have a "blank page" between them
''' </summary>
Public Class DocumentPrep
    ''' <summary>
    ''' With none, isBlank returns the Boolean default False for every page, so all pages end up in
    ''' one part.
    ''' </summary>
    Public Enum eSplitType
        blankPage
        nPages
        none
    End Enum
    Private m_ImgInfo As Workspace
    ''' <summary>
    ''' Must be set before PerformSplit; its Images are the pages that get split.
    ''' </summary>
    Public WriteOnly Property ImgInfo() As Workspace
        Set(ByVal value As Workspace)
            m_ImgInfo = value
        End Set
    End Property
    ''' <summary>
    ''' Returns one temporary TIFF path per part, in page order. PageSplitValue is read only for
    ''' nPages.
    ''' </summary>
    Public Function PerformSplit(SplitType As eSplitType, Optional ByVal PageSplitValue As Integer = -1) As Collection
        Return PerformSplit_Private(SplitType, PageSplitValue)
    End Function
    ''' <summary>
    ''' The blank test compares histogram entries: a page counts as blank when thresholds(0) is
    ''' below 0.5% of thresholds(0)+thresholds(1). For example, 30 and 9970 give a sum of 10000 and
    ''' a limit of 50, so 30 &lt; 50 and the page is blank.
    ''' </summary>
    Private Function isBlank(ByVal img As AtalaImage, ByVal splitType As eSplitType) As Boolean
        Dim atxImg As AtalaImage = Nothing
        Try
            'Sample to check
            atxImg = GetGrayScaleImage(img)
            'Create histogram
            Select Case splitType
                Case eSplitType.blankPage
                    Dim histo As New Histogram(atxImg)
                    Dim thresholds() As Integer = histo.GetDocumentHistogram
                    Dim tenths As Single = (thresholds(0) + thresholds(1)) * 0.005F
                    Return thresholds(0) < tenths
                Case Else
                    'do nothing right now for other page split types
            End Select
        Finally
            ' The grayscale image is always a new object, either converted or cloned. Disposing it
            ' here, even after the Return, leaves the caller's page untouched.
            If Not atxImg Is Nothing Then
                atxImg.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' nPages trace with PageSplitValue 2 and five pages: pages 1 and 2 raise count to 3; page 3
    ''' closes [1,2] and starts a new part; page 5 closes [3,4]; the end adds [5]. The result is
    ''' [1,2],[3,4],[5].
    ''' </summary>
    Private Function PerformSplit_Private(SplitType As eSplitType, Optional ByVal PageSplitValue As Integer = -1) As Collection
        Dim tempSplitColl As New Collection 'returned value file path to each split
        Dim sTempName As String
        Dim wTempfile As New Workspace
        Dim wsImages As New Collection 'collection of wspaces
        Dim count As Integer = 1
        Try
            For Each anImage As AtalaImage In m_ImgInfo.Images
                'New File... 2+ pages Or blank page
                If SplitType = eSplitType.nPages Then
                    If count <= PageSplitValue Then
                        wTempfile.Images.Add(anImage)
                        count = count + 1
                    Else
                        wsImages.Add(wTempfile)
                        wTempfile = New Workspace
                        wTempfile.Images.Add(anImage)
                        ' The new part already holds one page, so the next page is counted as the
                        ' second.
                        count = 2
                    End If
                Else
                    ' A blank page ends the current part and is itself placed in no part.
                    If Not isBlank(anImage, SplitType) Then
                        wTempfile.Images.Add(anImage)
                    Else
                        ' A leading blank page, or a second blank in a row, starts no empty part.
                        If wTempfile.Images.Count > 0 Then wsImages.Add(wTempfile)
                        wTempfile = New Workspace
                    End If
                End If
            Next
            ' The final part is added without a count check, so it is empty when the last page was
            ' blank.
            wsImages.Add(wTempfile)
            'Save the workspaces as tiffs.
            For count = 1 To wsImages.Count
                ' Path.Combine returns its second argument when that argument is rooted, so a
                ' rooted working folder replaces the CommonApplicationData part.
                sTempName = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), System.IO.Path.Combine(mySystem.ApplicationWorkingDir, mySystem.GetTempFileName(extension_tif)))
                CType(wsImages.Item(count), Workspace).Save(sTempName, ImageType.Tiff)
                tempSplitColl.Add(sTempName)
            Next

            Return tempSplitColl
        Catch ex As Exception
            ' Wraps any failure, keeping it as the inner exception. No paths are returned, even
            ' for files already saved.
            Throw New Exception(My.Resources.PageSplitFailed, ex)
        End Try
    End Function
    Private Function GetGrayScaleImage(ByVal anImage As AtalaImage) As AtalaImage
        If Not anImage.PixelFormat = PixelFormat.Pixel8bppGrayscale Then
            Return anImage.GetChangedPixelFormat(PixelFormat.Pixel8bppGrayscale)
        Else
            Return CType(anImage.Clone, AtalaImage)
        End If
    End Function

End Class
End Namespace
