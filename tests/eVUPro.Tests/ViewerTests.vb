Imports SystemUtilities

''' <summary>
''' A document is shown in the viewer of its stored type, locked while it is shown.
''' </summary>
Public Class ViewerTests
    Inherits DisplayTestBase

    Public Sub New(ByVal db As DatabaseFixture)
        MyBase.New("Viewing")
    End Sub

    ''' <summary>
    ''' The search is depth-first through nested controls, returning the first text box with text.
    ''' Nothing lets the search continue with the next sibling.
    ''' </summary>
    Private Shared Function TextShownBy(ByVal viewer As Control) As String
        For Each c As Control In viewer.Controls
            If TypeOf c Is TextBoxBase AndAlso c.Text <> "" Then Return c.Text
            Dim inner As String = TextShownBy(c)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub EachStoredTypeOpensInItsViewerLockedWhileShown()
        Using driver As New DialogDriver
            ' PNG and PDF files both open in the image viewer, each as a single image.
            For Each file As String In {"picture.png", "one-page.pdf"}
                Show(IO.Path.Combine("data", file))
                Assert.True(display.imageView.Visible, file)
                Assert.Equal(1, display.imageView.imageView.Images.Count)
            Next
            Dim text As docInfo = Show(IO.Path.Combine("data", "notes.txt"))
            Assert.True(display.textView.Visible)
            Assert.StartsWith("Plain text document", TextShownBy(display.textView))
            ' While notes.txt is shown, FileLock holds the current user for it.
            Assert.Equal(Environment.UserName, DBTools.ExecScalar("SELECT UserID FROM FileLock WHERE DocID=" & text.ID))
            Show(IO.Path.Combine("data", "letter.docx"))
            Assert.True(display.officeView.Visible)
            Assert.Contains("your order has shipped.", TextShownBy(display.officeView))
            Assert.Contains("Name: letter.docx", display.lblInfo.Text)
            ' Showing the next document must release the previous lock. After ClearDisplay, no
            ' lock at all may remain.
            Assert.Null(DBTools.ExecScalar("SELECT UserID FROM FileLock WHERE DocID=" & text.ID))
            display.ClearDisplay()
            Assert.Equal(0L, DBTools.ExecScalar("SELECT COUNT(*) FROM filelock"))
            ' No dialog may appear while any of these documents is shown.
            Assert.Empty(driver.Captions)
        End Using
    End Sub

    <Fact>
    Public Sub SecondPageOfATiffIsReachedThroughItsThumbnails()
        ' A two-page TIFF gives two thumbnails. DoEvents after Next lets the page label update.
        Show(IO.Path.Combine("data", "two-pages.tif"))
        Dim viewer As ucImageview = display.imageView
        Assert.Equal(2, viewer.thumbView.Items.Count)
        viewer.btNext.PerformClick()
        Application.DoEvents()
        Assert.Equal("Pág 2 / 2", viewer.lblInfo.Text)
        ' Rotating rewrites the file with both pages and reopens the second, now upright.
        viewer.btRotatePageCW.PerformClick()
        Assert.Equal({200, 300}, {viewer.imageView.Images(0).Width, viewer.imageView.Images(0).Height})
        ' The label still reads page 2 of 2, so rotating keeps the current page.
        Assert.Equal("Pág 2 / 2", viewer.lblInfo.Text)
    End Sub
End Class
