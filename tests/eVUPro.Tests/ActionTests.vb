Imports System.Drawing.Printing
Imports System.IO.Packaging
Imports SystemUtilities

''' <summary>
''' The actions on a shown document (email, copy, print, Office edit) reach their results and are audited.
''' </summary>
Public Class ActionTests
    Inherits DisplayTestBase

    Public Sub New(ByVal db As DatabaseFixture)
        MyBase.New("Actions")
    End Sub

    ''' <summary>
    ''' Counts the audit_trail rows for the event. With a document, only rows whose info starts with
    ''' its description are counted, so a row written by any earlier call also passes.
    ''' </summary>
    Private Shared Function Audited(ByVal eventId As Integer, Optional ByVal doc As docInfo = Nothing) As Boolean
        Return CLng(DBTools.ExecScalar("SELECT COUNT(*) FROM audit_trail WHERE event_id = " & eventId &
            If(doc Is Nothing, "", " AND info LIKE '" & doc.Description & "%'"))) > 0
    End Function

    <Fact>
    Public Sub EmailDeliversTheDocumentToTheOutbox()
        ' Each run gets a fresh folder named with a GUID, so Single below sees only the mail this
        ' test sends.
        Dim outbox As String = IO.Path.Combine(IO.Path.GetTempPath(), "outbox-" & Guid.NewGuid().ToString("N"))
        Show(IO.Path.Combine("data", "notes.txt"))
        Environment.SetEnvironmentVariable("MAPI_OUTBOX", outbox)
        Try
            display.DocumentAction(0)
            Dim mail As String = File.ReadAllText(Directory.GetFiles(outbox).Single())
            Assert.Contains("filename=""notes.txt""", mail)
            ' Line breaks are dropped before the search because a base64 body in mail may be
            ' wrapped into lines.
            Assert.Contains(Convert.ToBase64String(File.ReadAllBytes(IO.Path.Combine("data", "notes.txt"))), mail.Replace(vbCrLf, ""))
            Assert.True(Audited(24))
        Finally
            ' The variable is cleared in Finally so the outbox setting does not reach later tests,
            ' even when an assertion fails.
            Environment.SetEnvironmentVariable("MAPI_OUTBOX", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub CopyPutsTheFileOnTheClipboard()
        Dim doc As docInfo = Show(IO.Path.Combine("data", "picture.png"))
        display.DocumentAction(1)
        Dim files As String() = CType(Clipboard.GetDataObject().GetData(DataFormats.FileDrop), String())
        Assert.EndsWith("picture.png", files(0))
        Assert.True(File.Exists(files(0)))
        Assert.True(Audited(25, doc))
    End Sub

    <Fact>
    Public Sub PrintRendersEachViewersPagesThroughItsPrintDocument()
        Dim text As docInfo = Show(IO.Path.Combine("data", "notes.txt"))
        Dim preview As New PreviewPrintController
        ' A PreviewPrintController renders pages into memory instead of sending them to a printer,
        ' and GetPreviewPageInfo then gives one entry per printed page.
        display.textView.PrintDocument1.PrintController = preview
        ' The driver lives only around this call, with DialogDriver.Accept as what it does to the
        ' dialog the print action raises.
        Using driver As New DialogDriver(AddressOf DialogDriver.Accept)
            display.DocumentAction(2)
        End Using
        Assert.Equal(1, preview.GetPreviewPageInfo().Length)
        Assert.True(Audited(26, text))

        ' Switching to a two-page TIFF routes the same action to the image viewer's own print
        ' document, which must give one page per frame.
        Show(IO.Path.Combine("data", "two-pages.tif"))
        Dim imagePreview As New PreviewPrintController
        display.imageView.imgPrintDoc.PrintController = imagePreview
        Using driver As New DialogDriver(AddressOf DialogDriver.Accept)
            display.DocumentAction(2)
        End Using
        Assert.Equal(2, imagePreview.GetPreviewPageInfo().Length)
        Using driver As New DialogDriver(AddressOf DialogDriver.Accept)
            ' Printing straight through the image viewer must also report success.
            Assert.True(display.imageView.PrintDocument())
        End Using
    End Sub

    <Fact>
    Public Sub SavingAnEditedDocxReindexesAndStoresIt()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "terms.docx")
        Using pkg As Package = Package.Open(path, FileMode.Create)
            ' This builds a minimal .docx: just the main document part and the package
            ' relationship to it, with one paragraph of text.
            Dim part As PackagePart = pkg.CreatePart(New Uri("/word/document.xml", UriKind.Relative), "application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml")
            Using w As New StreamWriter(part.GetStream())
                w.Write("<w:document xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main""><w:body><w:p><w:r><w:t>First terms</w:t></w:r></w:p></w:body></w:document>")
            End Using
            pkg.CreateRelationship(part.Uri, TargetMode.Internal, "http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument")
        End Using
        Dim indexing As New Indexing.OfficeIndexing With {.FileName = path}
        ' The expected CR ends the one paragraph.
        Assert.Equal("First terms" & vbCr, indexing.OCROfficeDoc())
        Assert.True(display.officeView.Display(path))

        Dim doc As docInfo = Show(path)
        Dim editor As TextBox = display.officeView.officeView.Controls.OfType(Of TextBox).Single()
        editor.Text = "Revised terms"
        ' The office view must hold a single TextBox and a single Button. Clicking the button
        ' saves the edit, and DoEvents lets queued messages run before the checks.
        display.officeView.officeView.Controls.OfType(Of Button).Single().PerformClick()
        Application.DoEvents()

        ' The new text must reach both the search index row and the stored file, and the view must
        ' show it again.
        Assert.Equal("Revised terms" & vbCr, DBTools.ExecScalar("SELECT content FROM S_srdIndex WHERE ID = " & doc.ID))
        Dim stored As New Indexing.OfficeIndexing With {.FileName = doc.filepath}
        Assert.Equal("Revised terms" & vbCr, stored.OCROfficeDoc())
        Assert.Equal("Revised terms", display.officeView.officeView.Controls.OfType(Of TextBox).Single().Text)
    End Sub
End Class
