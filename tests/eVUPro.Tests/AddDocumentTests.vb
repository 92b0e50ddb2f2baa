Imports System.IO.Packaging
Imports SystemUtilities
Imports SystemUtilities.Indexing

''' <summary>
''' Adding a document: OCR of drawn text, splitting of scans, and the wizard storing a searchable,
''' reminded document.
''' </summary>
Public Class AddDocumentTests
    Implements IClassFixture(Of DatabaseFixture)

    Public Sub New(ByVal db As DatabaseFixture)
        ' Tests below count and write files in the working folder, so it must exist first;
        ' CreateDirectory does nothing if it already exists.
        Directory.CreateDirectory(mySystem.ApplicationWorkingDir)
    End Sub

    ''' <summary>A white page with the word drawn on it, or a blank page for Nothing.</summary>
    Private Shared Function Page(ByVal word As String) As Bitmap
        ' The page is 800 by 300 pixels, and any word is drawn in black 48-point sans serif
        ' starting at (40, 100).
        Dim bmp As New Bitmap(800, 300)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            If word IsNot Nothing Then g.DrawString(word, New Font(FontFamily.GenericSansSerif, 48), Brushes.Black, 40, 100)
        End Using
        Return bmp
    End Function

    Private Shared Function Saved(ByVal bmp As Bitmap) As String
        ' Each image gets a GUID name in the temp folder, so tests never clash; the files are left
        ' there.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
        bmp.Save(path, Imaging.ImageFormat.Png)
        Return path
    End Function

    <Fact>
    Public Sub RecognizerReadsADrawnWordBack()
        ' ocrFirstPage answers one item per recognized character, and each char_code is turned
        ' back into a character to rebuild the word.
        Dim text As String = String.Concat(clrClassLib.recognizer.ocrFirstPage(Saved(Page("INVOICE"))).Select(Function(c) ChrW(c.char_code)))
        Assert.Equal("INVOICE", text)
    End Sub

    <Fact>
    Public Sub OcrOfATwoPageTiffHoldsBothPages()
        Dim tiff As String = IO.Path.Combine("data", "two-pages.tif")
        Dim ocr As New ImageIndexing With {.FileName = tiff}
        ' Counting the TIFFs before and after shows that GetOCR leaves no page files behind in the
        ' working folder.
        Dim pageFiles As Integer = Directory.GetFiles(mySystem.ApplicationWorkingDir, "*.tif").Length
        Dim text As String = ocr.GetOCR()
        ' Each page's text must appear in order, and each must be followed by a <Page> marker.
        Assert.Matches("Page one.*<Page>.*Page two.*<Page>", text)
        Assert.Equal(pageFiles, Directory.GetFiles(mySystem.ApplicationWorkingDir, "*.tif").Length)
        ' Opening with FileShare.None throws if any handle to the TIFF is still open, so this
        ' passes only once OCR has released the file.
        Using alone As New FileStream(tiff, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        End Using
    End Sub

    <Fact>
    Public Sub BlankPageSplitsAScanInTwo()
        Dim scan As New Atalasoft.Imaging.Workspace
        ' The pages are FIRST, blank, SECOND. With the blank as the separator, the split gives two
        ' parts of one frame each, so the blank page itself is in neither.
        For Each word As String In {"FIRST", Nothing, "SECOND"}
            scan.Images.Add(New Atalasoft.Imaging.AtalaImage(Saved(Page(word)), 0, Nothing))
        Next
        Dim prep As New DocumentPrep With {.ImgInfo = scan}
        Dim parts As Collection = prep.PerformSplit(DocumentPrep.eSplitType.blankPage)
        Assert.Equal(2, parts.Count)
        Dim decoder As New Atalasoft.Imaging.Codec.TiffDecoder
        For Each part As String In parts
            Using s As New FileStream(part, FileMode.Open)
                Assert.Equal(1, decoder.GetFrameCount(s))
            End Using
        Next
        ' Splitting the same scan every one page gives three parts, blank page included.
        Assert.Equal(3, prep.PerformSplit(DocumentPrep.eSplitType.nPages, 1).Count)

        Dim leadingBlanks As New Atalasoft.Imaging.Workspace
        ' A leading blank and two blanks in a row must not yield empty parts, so the split still
        ' gives two.
        For Each word As String In {Nothing, "FIRST", Nothing, Nothing, "SECOND"}
            leadingBlanks.Images.Add(New Atalasoft.Imaging.AtalaImage(Saved(Page(word)), 0, Nothing))
        Next
        Assert.Equal(2, New DocumentPrep With {.ImgInfo = leadingBlanks}.PerformSplit(DocumentPrep.eSplitType.blankPage).Count)
    End Sub
    <Fact>
    Public Sub PresentationTextIsIndexedWithItsOneLetterWords()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pptx")
        Using pkg As Package = Package.Open(path, FileMode.Create)
            Dim part As PackagePart = pkg.CreatePart(New Uri("/ppt/slides/slide1.xml", UriKind.Relative), "application/vnd.openxmlformats-officedocument.presentationml.slide+xml")
            Using w As New StreamWriter(part.GetStream())
                w.Write("<p:sld xmlns:p=""http://schemas.openxmlformats.org/presentationml/2006/main"" xmlns:a=""http://schemas.openxmlformats.org/drawingml/2006/main""><p:cSld><p:spTree><p:sp><p:txBody><a:p><a:r><a:t>Plan A and I agree</a:t></a:r></a:p></p:txBody></p:sp></p:spTree></p:cSld></p:sld>")
            End Using
        End Using
        Assert.Equal(" Plan A and I agree", New OfficeIndexing With {.FileName = path}.OCROfficeDoc())
        File.Delete(path)
    End Sub

    <Fact>
    Public Sub WizardAsksForASubfolderWhenTheDrawerHasNone()
        Dim stamp As String = Now.ToString("yyyy-MM-dd HH:mm:ss")
        Dim cab As New cabInfo("No folders", stamp, "alice")
        ' The drawer is made with no subfolder, which is the case the wizard must refuse.
        Dim drawer As New folderInfo(cab.ID, "Empty drawer", stamp, "alice")
        Using wizard As New frmAddDocument, driver As New DialogDriver
            wizard.Show()
            wizard.btNext.PerformClick()
            wizard.cmbCabinets.SelectedValue = CInt(cab.ID)
            wizard.btNext.PerformClick()
            ' The driver must have seen just one dialog, captioned Subfolder Required.
            Assert.Equal({"Subfolder Required"}, driver.Captions)
        End Using
    End Sub

    <Fact>
    Public Sub WizardStoresAScannedDocumentThatSearchFindsWithItsReminder()
        Dim stamp As String = Now.ToString("yyyy-MM-dd hh:mm:ss")
        Dim cab As New cabInfo("Scans", stamp, "alice")
        Dim drawer As New folderInfo(cab.ID, "Drawer", stamp, "alice")
        Dim folder As New SubfolderInfo(drawer.ID, "Folder", stamp, "alice")
        Dim scans As String = IO.Path.Combine(IO.Path.GetTempPath(), "scans-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(scans)
        Page("RECEIPT").Save(IO.Path.Combine(scans, "page1.png"), Imaging.ImageFormat.Png)
        ' The scan source is pointed at a folder holding one drawn page; Finally clears the
        ' setting even if the wizard fails.
        Environment.SetEnvironmentVariable("TWAIN_SCAN_FOLDER", scans)
        Dim docId As Long
        Try
            Using wizard As New frmAddDocument, driver As New DialogDriver
                wizard.Show()
                wizard.rbTWAIN.Checked = True
                wizard.btNext.PerformClick()
                wizard.cmbCabinets.SelectedValue = CInt(cab.ID)
                wizard.btNext.PerformClick()
                wizard.chkDescription.Checked = True
                wizard.txtDescription.Text = "Receipt"
                wizard.chkReminder.Checked = True
                wizard.dtReminderDate.Value = Today.AddDays(7)
                wizard.btNext.PerformClick()
                ' The wizard finishes its work after the last Next, so the loop pumps messages
                ' until it sets DialogResult or 60 seconds pass; the assert then tells a timeout
                ' from success.
                Dim until As Date = Now.AddSeconds(60)
                While wizard.DialogResult = DialogResult.None AndAlso Now < until
                    Application.DoEvents()
                End While
                Assert.Equal(DialogResult.OK, wizard.DialogResult)
                docId = wizard.DocItem.ID
            End Using
        Finally
            Environment.SetEnvironmentVariable("TWAIN_SCAN_FOLDER", Nothing)
        End Try

        ' The document must land in the one subfolder of the chosen cabinet's drawer.
        Assert.Equal(CInt(folder.ID), DBTools.ExecScalar("SELECT SFID FROM document WHERE DocID = " & docId))
        ' The reminder row with eventCode -2 must point at the new document.
        Assert.Equal(CInt(docId), DBTools.ExecScalar("SELECT documentID FROM tblReminder WHERE eventCode = -2"))
        Using main As New eVU_Pro.frmMain
            main.SearchTextBox.Text = "RECEIPT"
            main.SearchButton.PerformClick()
            ' Search results appear in the vault tree as nodes keyed x plus the document ID, found
            ' at any depth.
            Assert.NotEmpty(main.Vault.vaultList.Nodes.Find("x" & docId, True))
        End Using
    End Sub
End Class
