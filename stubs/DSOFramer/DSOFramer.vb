' Stand-in for the DSO Framer ActiveX control (AxDSOFramer, DSOFramer), which hosts Office, a host
' program that is not here. Only the members the project calls exist.
Imports System.ComponentModel
Imports System.IO
Imports System.IO.Compression
Imports System.Linq
Imports System.Xml.Linq

Namespace DSOFramer
    Public Enum dsoFileCommandType
        dsoFileNew = 0
        dsoFileOpen = 1
        dsoFileClose = 2
        dsoFileSave = 3
        dsoFileSaveAs = 4
        dsoFilePrint = 5
    End Enum

    Public Enum dsoShowDialogType
        dsoDialogNew = 0
        dsoDialogOpen = 1
        dsoDialogSave = 2
        dsoDialogSaveCopy = 3
        dsoDialogPrint = 4
        dsoDialogPageSetup = 5
        dsoDialogProperties = 6
    End Enum
End Namespace

Namespace AxDSOFramer
    Public Class _DFramerCtlEvents_OnSaveCompletedEvent
        Public ReadOnly docName As String
        Public ReadOnly location As String

        Public Sub New(ByVal docName As String, ByVal location As String)
            Me.docName = docName
            Me.location = location
        End Sub
    End Class

    Public Delegate Sub _DFramerCtlEvents_OnSaveCompletedEventHandler(ByVal sender As Object, ByVal e As _DFramerCtlEvents_OnSaveCompletedEvent)

    ''' <summary>
    ''' Holds one open document: shows its name and its text (plain text, or the text of an Office Open
    ''' XML file) for editing; Save writes the text back and raises OnSaveCompleted.
    ''' </summary>
    Public Class AxFramerControl
        Inherits Control
        Implements ISupportInitialize

        Public Property OcxState As AxHost.State
        Public Property EventsEnabled As Boolean
        Public Event OnSaveCompleted As _DFramerCtlEvents_OnSaveCompletedEventHandler
        Private _fileName As String
        Private ReadOnly _commands As New Dictionary(Of DSOFramer.dsoFileCommandType, Boolean)
        Private ReadOnly _name As New Label With {.Dock = DockStyle.Top, .Height = 20}
        Private ReadOnly _save As New Button With {.Dock = DockStyle.Top, .Text = "Save"}
        Friend ReadOnly DocumentText As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Both}

        Public Sub New()
            Controls.Add(DocumentText)
            Controls.Add(_save)
            Controls.Add(_name)
            AddHandler _save.Click, Sub() Save()
        End Sub

        ''' <summary>
        ''' The argument is taken as a file path and its text is shown in a plain text box, unlike
        ''' the real control, which opens the document in its Office host inside itself.
        ''' </summary>
        Public Sub Open(ByVal document As Object)
            Dim text As String = ReadText(CStr(document))
            _fileName = CStr(document)
            _name.Text = Path.GetFileName(_fileName)
            DocumentText.Text = text
        End Sub

        Public Sub Close()
            _fileName = Nothing
            _name.Text = String.Empty
            DocumentText.Text = String.Empty
        End Sub

        ''' <summary>Writes the edited text into the open file and reports the save.</summary>
        Public Sub Save()
            If _fileName Is Nothing Then Return
            ' A .docx has its body replaced by one unformatted paragraph per line, and other
            ' Office Open XML files are not written at all, yet the save is still reported; the
            ' real control saves the whole document through Office.
            If Not IsOpenXml(_fileName) Then
                File.WriteAllText(_fileName, DocumentText.Text)
            ElseIf _fileName.ToLower.EndsWith(".docx") Then
                Dim w As XNamespace = "http://schemas.openxmlformats.org/wordprocessingml/2006/main"
                Using zip As ZipArchive = ZipFile.Open(_fileName, ZipArchiveMode.Update)
                    zip.GetEntry("word/document.xml").Delete()
                    Using part As Stream = zip.CreateEntry("word/document.xml").Open()
                        Call New XDocument(New XElement(w + "document", New XElement(w + "body",
                            From line In DocumentText.Lines Select New XElement(w + "p", New XElement(w + "r", New XElement(w + "t", line)))))).Save(part)
                    End Using
                End Using
            End If
            If EventsEnabled Then RaiseEvent OnSaveCompleted(Me, New _DFramerCtlEvents_OnSaveCompletedEvent(Path.GetFileName(_fileName), _fileName))
        End Sub

        Private Shared Function IsOpenXml(ByVal fileName As String) As Boolean
            Using f As FileStream = File.OpenRead(fileName)
                Return f.ReadByte() = &H50 AndAlso f.ReadByte() = &H4B
            End Using
        End Function

        ''' <summary>The file's text: each paragraph (or shared cell text) of an Office Open XML file on a line.</summary>
        Private Shared Function ReadText(ByVal fileName As String) As String
            If Not IsOpenXml(fileName) Then Return File.ReadAllText(fileName)
            Dim lines As New List(Of String)
            Using zip As ZipArchive = ZipFile.OpenRead(fileName)
                For Each entry As ZipArchiveEntry In zip.Entries
                    If entry.FullName = "word/document.xml" OrElse entry.FullName = "xl/sharedStrings.xml" OrElse
                        (entry.FullName.StartsWith("ppt/slides/slide") AndAlso entry.FullName.EndsWith(".xml")) Then
                        Using part As Stream = entry.Open()
                            For Each p As XElement In XDocument.Load(part).Descendants().Where(Function(e) e.Name.LocalName = "p" OrElse e.Name.LocalName = "si")
                                lines.Add(String.Concat(p.Descendants().Where(Function(t) t.Name.LocalName = "t").Select(Function(t) t.Value)))
                            Next
                        End Using
                    End If
                Next
            End Using
            Return String.Join(Environment.NewLine, lines)
        End Function

        ''' <summary>Prints the shown text through a print dialog.</summary>
        Public Sub ShowDialog(ByVal dialog As DSOFramer.dsoShowDialogType)
            ' Only the print dialog does anything here; the real control shows each of these
            ' Office dialogs.
            If dialog <> DSOFramer.dsoShowDialogType.dsoDialogPrint OrElse _fileName Is Nothing Then Return
            Using job As New Printing.PrintDocument, dlg As New PrintDialog With {.Document = job}
                Dim rest As String = DocumentText.Text
                AddHandler job.PrintPage, Sub(sender As Object, e As Printing.PrintPageEventArgs)
                                              Dim fitted, lines As Integer
                                              e.Graphics.MeasureString(rest, Font, e.MarginBounds.Size, StringFormat.GenericDefault, fitted, lines)
                                              e.Graphics.DrawString(rest.Substring(0, fitted), Font, Brushes.Black, e.MarginBounds)
                                              rest = rest.Substring(fitted)
                                              e.HasMorePages = fitted > 0 AndAlso rest.Length > 0
                                          End Sub
                If dlg.ShowDialog() = DialogResult.OK Then job.Print()
            End Using
        End Sub

        Public Sub set_EnableFileCommand(ByVal item As DSOFramer.dsoFileCommandType, ByVal value As Boolean)
            ' The setting is only stored and has no effect, unlike the real control, where it
            ' enables or disables that file command.
            _commands(item) = value
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
