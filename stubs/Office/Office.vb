' Stand-in for the Office automation bridges (IFWORD, IFExcel, IFPOWERPOINT .Bridge.Interop) and
' Office's core enum. Office is a host program that is not here: these open an Office Open XML file
' (.docx, .xlsx, .pptx) with System.IO.Packaging and answer its text; only called members exist.
Imports System.IO
Imports System.IO.Packaging
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Xml.Linq

Namespace Office
    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
        msoTriStateMixed = -2
        msoTriStateToggle = -3
    End Enum

    ''' <summary>The XML parts of an Office Open XML package, by part name.</summary>
    Friend Module OpenXmlPackage
        Public Function ReadParts(ByVal fileName As String) As Dictionary(Of String, XDocument)
            Dim parts As New Dictionary(Of String, XDocument)
            Using pkg As Package = Package.Open(fileName, FileMode.Open, FileAccess.Read)
                For Each part As PackagePart In pkg.GetParts()
                    If part.Uri.OriginalString.EndsWith(".xml") Then
                        Using s As Stream = part.GetStream()
                            parts(part.Uri.OriginalString) = XDocument.Load(s)
                        End Using
                    End If
                Next
            End Using
            Return parts
        End Function

        ''' <summary>The text of every element named t (text runs) below the element.</summary>
        Public Function TextOf(ByVal element As XElement) As String
            Return String.Concat(element.Descendants().Where(Function(e) e.Name.LocalName = "t").Select(Function(e) e.Value))
        End Function

        ''' <summary>The paragraphs (elements named p) below the element, each ended by a carriage return.</summary>
        Public Function Paragraphs(ByVal element As XElement) As String
            Return String.Concat(element.Descendants().Where(Function(e) e.Name.LocalName = "p").Select(Function(p) TextOf(p) & vbCr))
        End Function

        ''' <summary>Parts named prefix + number + ".xml", in number order.</summary>
        Public Function Numbered(ByVal parts As Dictionary(Of String, XDocument), ByVal prefix As String) As List(Of XDocument)
            Return parts.Keys.Where(Function(k) k.StartsWith(prefix) AndAlso IsNumeric(k.Substring(prefix.Length, k.Length - prefix.Length - 4))) _
                .OrderBy(Function(k) CInt(k.Substring(prefix.Length, k.Length - prefix.Length - 4))).Select(Function(k) parts(k)).ToList()
        End Function
    End Module
End Namespace

Namespace IFWORD.Bridge.Interop
    Public Enum WdOpenFormat
        wdOpenFormatAuto = 0
    End Enum

    Public Interface Range
        ReadOnly Property Text As String
    End Interface

    Public Interface Document
        ReadOnly Property Content As Range
        Sub Close()
    End Interface

    Public Interface Documents
        Function Open(ByVal FileName As Object, ByVal ConfirmConversions As Object, ByVal [ReadOnly] As Object, ByVal AddToRecentFiles As Object, ByVal PasswordDocument As Object, ByVal PasswordTemplate As Object, ByVal Revert As Object, ByVal WritePasswordDocument As Object, ByVal WritePasswordTemplate As Object, ByVal Format As Object, ByVal Encoding As Object) As Document
        Function Item(ByVal index As Object) As Document
    End Interface

    Public Interface Application
        ReadOnly Property Documents As Documents
        Sub Quit()
    End Interface

    ''' <summary>A document's text: its paragraphs, each ended by a carriage return as Word ends them.</summary>
    Friend Class DocumentClass
        Implements Document, Range

        Private ReadOnly _text As String

        Public Sub New(ByVal fileName As String)
            _text = Office.Paragraphs(Office.ReadParts(fileName)("/word/document.xml").Root)
        End Sub

        Public ReadOnly Property Content As Range Implements Document.Content
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Text As String Implements Range.Text
            Get
                Return _text
            End Get
        End Property

        ''' <summary>
        ''' Close does nothing in this stub, so the document stays where Item finds it, unlike Word,
        ''' where Close removes the document from Documents.
        ''' </summary>
        Public Sub Close() Implements Document.Close
        End Sub
    End Class

    Friend Class DocumentsClass
        Implements Documents

        Private ReadOnly _open As New List(Of Document)

        ''' <summary>
        ''' All arguments but FileName are ignored, and the file must be a .docx package, unlike
        ''' Word, which honours ReadOnly, the passwords and Format and opens other formats too.
        ''' </summary>
        Public Function Open(ByVal FileName As Object, ByVal ConfirmConversions As Object, ByVal [ReadOnly] As Object, ByVal AddToRecentFiles As Object, ByVal PasswordDocument As Object, ByVal PasswordTemplate As Object, ByVal Revert As Object, ByVal WritePasswordDocument As Object, ByVal WritePasswordTemplate As Object, ByVal Format As Object, ByVal Encoding As Object) As Document Implements Documents.Open
            Dim doc As New DocumentClass(CStr(FileName))
            _open.Add(doc)
            Return doc
        End Function

        Public Function Item(ByVal index As Object) As Document Implements Documents.Item
            Return _open(CInt(index) - 1)
        End Function
    End Class

    <ProgId("Word.Application")>
    Public Class ApplicationClass
        Implements Application

        Private ReadOnly _documents As New DocumentsClass

        Public ReadOnly Property Documents As Documents Implements Application.Documents
            Get
                Return _documents
            End Get
        End Property

        ''' <summary>
        ''' Quit does nothing here, unlike Word, which ends the application; the same holds for the
        ''' Excel and PowerPoint Quit below.
        ''' </summary>
        Public Sub Quit() Implements Application.Quit
        End Sub
    End Class
End Namespace

Namespace IFExcel.Bridge.Interop
    Public Interface Range
        ReadOnly Property Count As Integer
        ReadOnly Property Value As Object
        ReadOnly Property Rows As Range
        ReadOnly Property Columns As Range
        ReadOnly Property Text As Object
    End Interface

    Public Interface Worksheet
        ReadOnly Property UsedRange As Range
    End Interface

    Public Interface Workbook
        ReadOnly Property Worksheets As System.Collections.IEnumerable
        Sub Close()
    End Interface

    Public Interface Workbooks
        Function Open(ByVal Filename As String, ByVal UpdateLinks As Object) As Workbook
    End Interface

    Public Interface Application
        Property DisplayAlerts As Boolean
        ReadOnly Property Workbooks As Workbooks
        ReadOnly Property ActiveWorkbook As Workbook
        Sub Quit()
    End Interface

    ''' <summary>A block of cells, rows by columns, as Excel answers Value: 1-based in both dimensions.</summary>
    Friend Class RangeClass
        Implements Range

        Private ReadOnly _cells As Object(,)
        Private ReadOnly _count As Integer

        Public Sub New(ByVal cells As Object(,), Optional ByVal count As Integer = -1)
            _cells = cells
            _count = If(count >= 0, count, cells.Length)
        End Sub

        Public ReadOnly Property Count As Integer Implements Range.Count
            Get
                Return _count
            End Get
        End Property

        Public ReadOnly Property Value As Object Implements Range.Value
            Get
                Return If(_cells.Length = 1, _cells(1, 1), _cells)
            End Get
        End Property

        Public ReadOnly Property Rows As Range Implements Range.Rows
            Get
                Return New RangeClass(_cells, _cells.GetLength(0))
            End Get
        End Property

        Public ReadOnly Property Columns As Range Implements Range.Columns
            Get
                Return New RangeClass(_cells, _cells.GetLength(1))
            End Get
        End Property

        Public ReadOnly Property Text As Object Implements Range.Text
            Get
                Return If(_cells(1, 1), String.Empty).ToString()
            End Get
        End Property
    End Class

    ''' <summary>A sheet's cells from A1 (or its first used cell) to its last used row and column.</summary>
    Friend Class WorksheetClass
        Implements Worksheet

        Private ReadOnly _used As RangeClass

        Public Sub New(ByVal sheet As XDocument, ByVal sharedStrings As List(Of String))
            Dim values As New Dictionary(Of Tuple(Of Integer, Integer), Object)
            For Each c As XElement In sheet.Descendants().Where(Function(e) e.Name.LocalName = "c")
                Dim ref As String = c.Attribute("r").Value
                Dim letters As String = New String(ref.TakeWhile(Function(ch) Char.IsLetter(ch)).ToArray())
                Dim col As Integer = letters.Aggregate(0, Function(n, ch) n * 26 + (AscW(Char.ToUpper(ch)) - 64))
                Dim row As Integer = CInt(ref.Substring(letters.Length))
                Dim v As XElement = c.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "v")
                Dim kind As String = If(c.Attribute("t") Is Nothing, "n", c.Attribute("t").Value)
                Dim value As Object = Nothing
                If kind = "s" AndAlso v IsNot Nothing Then
                    value = sharedStrings(CInt(v.Value))
                ElseIf kind = "inlineStr" Then
                    value = Office.TextOf(c)
                ElseIf v IsNot Nothing Then
                    ' A value stays the text of its v element, so a number comes back as a String,
                    ' unlike Excel, whose Value gives numbers as Double.
                    value = v.Value
                End If
                values(Tuple.Create(row, col)) = value
            Next
            Dim rows As Integer = If(values.Count = 0, 1, values.Keys.Max(Function(k) k.Item1))
            Dim cols As Integer = If(values.Count = 0, 1, values.Keys.Max(Function(k) k.Item2))
            ' The array always starts at A1, unlike Excel, whose UsedRange starts at the first
            ' used cell, so leading empty rows and columns appear here as Nothing.
            Dim cells As Object(,) = CType(Array.CreateInstance(GetType(Object), {rows, cols}, {1, 1}), Object(,))
            For Each kv In values
                cells(kv.Key.Item1, kv.Key.Item2) = kv.Value
            Next
            _used = New RangeClass(cells)
        End Sub

        Public ReadOnly Property UsedRange As Range Implements Worksheet.UsedRange
            Get
                Return _used
            End Get
        End Property
    End Class

    Friend Class WorkbookClass
        Implements Workbook

        Private ReadOnly _sheets As New List(Of Worksheet)

        Public Sub New(ByVal fileName As String)
            Dim parts As Dictionary(Of String, XDocument) = Office.ReadParts(fileName)
            Dim sharedStrings As New List(Of String)
            If parts.ContainsKey("/xl/sharedStrings.xml") Then
                sharedStrings.AddRange(parts("/xl/sharedStrings.xml").Root.Elements().Select(Function(si) Office.TextOf(si)))
            End If
            ' Sheets follow their part numbers, unlike Excel, which orders worksheets by the sheet
            ' list in the workbook part.
            For Each sheet As XDocument In Office.Numbered(parts, "/xl/worksheets/sheet")
                _sheets.Add(New WorksheetClass(sheet, sharedStrings))
            Next
        End Sub

        Public ReadOnly Property Worksheets As System.Collections.IEnumerable Implements Workbook.Worksheets
            Get
                Return _sheets
            End Get
        End Property

        Public Sub Close() Implements Workbook.Close
        End Sub
    End Class

    Friend Class WorkbooksClass
        Implements Workbooks

        Public Active As Workbook

        Public Function Open(ByVal Filename As String, ByVal UpdateLinks As Object) As Workbook Implements Workbooks.Open
            Active = New WorkbookClass(Filename)
            Return Active
        End Function
    End Class

    <ProgId("Excel.Application")>
    Public Class ApplicationClass
        Implements Application

        Private ReadOnly _workbooks As New WorkbooksClass
        ''' <summary>
        ''' DisplayAlerts is only stored here, unlike Excel, where False suppresses its prompts.
        ''' </summary>
        Public Property DisplayAlerts As Boolean Implements Application.DisplayAlerts

        Public ReadOnly Property Workbooks As Workbooks Implements Application.Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook Implements Application.ActiveWorkbook
            Get
                Return _workbooks.Active
            End Get
        End Property

        Public Sub Quit() Implements Application.Quit
        End Sub
    End Class
End Namespace

Namespace IFPOWERPOINT.Bridge.Interop
    Public Interface TextRange
        ReadOnly Property Text As String
    End Interface

    Public Interface TextFrame
        ReadOnly Property HasText As Office.MsoTriState
        ReadOnly Property TextRange As TextRange
    End Interface

    Public Interface Shape
        ReadOnly Property HasTextFrame As Office.MsoTriState
        ReadOnly Property TextFrame As TextFrame
    End Interface

    Public Interface Slide
        ReadOnly Property Shapes As System.Collections.IEnumerable
    End Interface

    Public Interface Slides
        ReadOnly Property Count As Integer
        Function Item(ByVal index As Object) As Slide
    End Interface

    Public Interface Presentation
        ReadOnly Property Name As String
        ReadOnly Property Slides As Slides
        Sub Close()
    End Interface

    Public Interface Presentations
        Function Open(ByVal FileName As String, ByVal [ReadOnly] As Office.MsoTriState, ByVal Untitled As Office.MsoTriState, ByVal WithWindow As Office.MsoTriState) As Presentation
    End Interface

    Public Interface Application
        ReadOnly Property Presentations As Presentations
        Sub Quit()
    End Interface

    ''' <summary>A shape of a slide; one with a text body has a text frame holding its paragraphs.</summary>
    Friend Class ShapeClass
        Implements Shape, TextFrame, TextRange

        Private ReadOnly _body As XElement

        Public Sub New(ByVal shape As XElement)
            _body = shape.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "txBody")
        End Sub

        Public ReadOnly Property HasTextFrame As Office.MsoTriState Implements Shape.HasTextFrame
            Get
                Return If(_body Is Nothing, Office.MsoTriState.msoFalse, Office.MsoTriState.msoTrue)
            End Get
        End Property

        Public ReadOnly Property TextFrame As TextFrame Implements Shape.TextFrame
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property HasText As Office.MsoTriState Implements TextFrame.HasText
            Get
                Return If(Office.TextOf(_body) = String.Empty, Office.MsoTriState.msoFalse, Office.MsoTriState.msoTrue)
            End Get
        End Property

        Public ReadOnly Property TextRange As TextRange Implements TextFrame.TextRange
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Text As String Implements TextRange.Text
            Get
                Return Office.Paragraphs(_body).TrimEnd(vbCr(0))
            End Get
        End Property
    End Class

    Friend Class SlideClass
        Implements Slide

        Private ReadOnly _shapes As New List(Of Shape)

        Public Sub New(ByVal slide As XDocument)
            ' Every sp element becomes a shape, including those inside groups, unlike PowerPoint,
            ' whose Shapes also holds pictures and tables and lists a group as one shape.
            For Each sp As XElement In slide.Descendants().Where(Function(e) e.Name.LocalName = "sp")
                _shapes.Add(New ShapeClass(sp))
            Next
        End Sub

        Public ReadOnly Property Shapes As System.Collections.IEnumerable Implements Slide.Shapes
            Get
                Return _shapes
            End Get
        End Property
    End Class

    Friend Class PresentationClass
        Implements Presentation, Slides, Presentations

        Private ReadOnly _name As String
        Private ReadOnly _slides As New List(Of Slide)

        Public Sub New()
        End Sub

        Public Sub New(ByVal fileName As String)
            _name = Path.GetFileName(fileName)
            ' Slides follow their part numbers, unlike PowerPoint, which orders them by the slide
            ' list in the presentation part.
            For Each slide As XDocument In Office.Numbered(Office.ReadParts(fileName), "/ppt/slides/slide")
                _slides.Add(New SlideClass(slide))
            Next
        End Sub

        ''' <summary>
        ''' Open ignores ReadOnly, Untitled and WithWindow, which PowerPoint honours.
        ''' </summary>
        Public Function Open(ByVal FileName As String, ByVal [ReadOnly] As Office.MsoTriState, ByVal Untitled As Office.MsoTriState, ByVal WithWindow As Office.MsoTriState) As Presentation Implements Presentations.Open
            Return New PresentationClass(FileName)
        End Function

        Public ReadOnly Property Name As String Implements Presentation.Name
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property Slides As Slides Implements Presentation.Slides
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Count As Integer Implements Slides.Count
            Get
                Return _slides.Count
            End Get
        End Property

        Public Function Item(ByVal index As Object) As Slide Implements Slides.Item
            Return _slides(CInt(index) - 1)
        End Function

        Public Sub Close() Implements Presentation.Close
        End Sub
    End Class

    <ProgId("PowerPoint.Application")>
    Public Class ApplicationClass
        Implements Application

        Public ReadOnly Property Presentations As Presentations Implements Application.Presentations
            Get
                Return New PresentationClass
            End Get
        End Property

        Public Sub Quit() Implements Application.Quit
        End Sub
    End Class
End Namespace
