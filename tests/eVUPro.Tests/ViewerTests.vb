Imports SystemUtilities

''' <summary>
''' A document is shown in the viewer of its stored type, locked while it is shown.
''' </summary>
Public Class ViewerTests
    Implements IClassFixture(Of DatabaseFixture), IDisposable

    Private ReadOnly form As New Form With {.Width = 900, .Height = 650}
    Private ReadOnly display As New ucDisplayManager With {.Dock = DockStyle.Fill}
    Private ReadOnly folderId As Long

    Public Sub New(ByVal db As DatabaseFixture)
        Dim stamp As String = Now.ToString("yyyy-MM-dd hh:mm:ss")
        Dim drawer As New folderInfo(New cabInfo("Viewing", stamp, "alice").ID, "Drawer", stamp, "alice")
        folderId = New SubfolderInfo(drawer.ID, "Folder", stamp, "alice").ID
        form.Controls.Add(display)
        form.Show()
    End Sub

    Private Function Show(ByVal file As String) As docInfo
        Dim path As String = IO.Path.Combine("data", file)
        Dim doc As New docInfo(folderId, file, path, mySystem.GetIconIndexValue(IO.Path.GetExtension(path)), "")
        display.ClearDisplay()
        display.DisplayDoc = doc
        Application.DoEvents()
        Return doc
    End Function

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
            For Each file As String In {"picture.png", "one-page.pdf"}
                Show(file)
                Assert.True(display.imageView.Visible, file)
                Assert.Equal(1, display.imageView.imageView.Images.Count)
            Next
            Dim text As docInfo = Show("notes.txt")
            Assert.True(display.textView.Visible)
            Assert.StartsWith("Plain text document", TextShownBy(display.textView))
            Assert.Equal(Environment.UserName, DBTools.ExecScalar("SELECT UserID FROM FileLock WHERE DocID=" & text.ID))
            Show("letter.docx")
            Assert.True(display.officeView.Visible)
            Assert.Contains("your order has shipped.", TextShownBy(display.officeView))
            Assert.Contains("Name: letter.docx", display.lblInfo.Text)
            Assert.Null(DBTools.ExecScalar("SELECT UserID FROM FileLock WHERE DocID=" & text.ID))
            display.ClearDisplay()
            Assert.Equal(0L, DBTools.ExecScalar("SELECT COUNT(*) FROM filelock"))
            Assert.Empty(driver.Captions)
        End Using
    End Sub

    <Fact>
    Public Sub SecondPageOfATiffIsReachedThroughItsThumbnails()
        Show("two-pages.tif")
        Dim viewer As ucImageview = display.imageView
        Assert.Equal(2, viewer.thumbView.Items.Count)
        viewer.btNext.PerformClick()
        Application.DoEvents()
        Assert.Equal("Pág 2 / 2", viewer.lblInfo.Text)
        ' Rotating rewrites the file with both pages and reopens the second, now upright.
        viewer.btRotatePageCW.PerformClick()
        Assert.Equal({200, 300}, {viewer.imageView.Images(0).Width, viewer.imageView.Images(0).Height})
        Assert.Equal("Pág 2 / 2", viewer.lblInfo.Text)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        display.ClearDisplay()
        form.Dispose()
    End Sub
End Class
