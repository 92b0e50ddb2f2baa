' Holds an INI file in memory as an ordered list of sections with their keys, and converts between
' that model and text through Contents. LoadFile reads the file and assigns the text to Contents,
' whose setter parses it, and SaveFile writes out what the Contents getter builds. The find, set,
' delete and rename methods change only the in-memory list, so nothing reaches disk until
' SaveFile. Each shared overload loads the named file afresh and applies one change, and all of
' them except GetValue save it at once.
Imports System.IO
Imports System.Text


Public Class INIFile

    ' Characters defines
    Public SectionOpenChar As Char = "["
    Public SectionCloseChar As Char = "]"
    Public NameValueDelimChar As Char = "="
    Public CommentChar As Char = ";"

    ' Fields

    Public File As FileInfo
    Public Sections As List(Of Section) = New List(Of Section)()

    ' Constructors

    Public Sub New()

    End Sub

    Public Sub New(ByVal File As FileInfo)
        LoadFile(File)
    End Sub

    Public Sub New(ByVal FileName As String)
        LoadFile(FileName)
    End Sub

    ' Loading, saving, and modifying

    Public Sub LoadFile()

        ' Null or empty arguments to the other LoadFile overloads end up here. They reuse the File
        ' kept from the last load or save, or raise FileNotSpecifiedException if none was set.
        If File Is Nothing Then
            Throw New FileNotSpecifiedException()
        Else
            LoadFile(File)
        End If

    End Sub
    Public Sub LoadFile(ByVal FileName As String)

        If String.IsNullOrEmpty(FileName) Then
            LoadFile()
        Else
            LoadFile(New FileInfo(FileName))
        End If

    End Sub
    Public Sub LoadFile(ByVal File As FileInfo)

        If File Is Nothing Then
            LoadFile()
        Else
            Me.File = File
            Dim TheContents As String
            Using Reader As StreamReader = File.OpenText
                TheContents = Reader.ReadToEnd()
                Reader.Close()
            End Using
            Contents = TheContents
        End If

    End Sub

    Public Sub SaveFile()

        If File Is Nothing Then
            Throw New FileNotSpecifiedException()
        Else
            SaveFile(File)
        End If

    End Sub
    Public Sub SaveFile(ByVal FileName As String)

        If String.IsNullOrEmpty(FileName) Then
            SaveFile()
        Else
            SaveFile(New FileInfo(FileName))
        End If

    End Sub
    Public Sub SaveFile(ByVal File As FileInfo)

        If File Is Nothing Then
            SaveFile()
        Else
            Me.File = File
            ' CreateText replaces the whole file with the rebuilt text, so the original spacing is
            ' lost: empty lines are dropped on load, and one blank line follows each section on
            ' save.
            Using Writer As StreamWriter = File.CreateText
                Writer.Write(Contents)
                Writer.Flush()
                Writer.Close()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Compares names without regard to case by lower-casing both, and a null name matches only a
    ''' section whose name is null. A missing section raises ProcessingException instead of
    ''' returning Nothing, and SetValue catches that exception to create the section.
    ''' </summary>
    Public Function FindSection(ByVal SectionName As String) As Section

        For Each s As Section In Sections
            If s.Name Is Nothing Then
                If SectionName Is Nothing Then Return s
            ElseIf SectionName IsNot Nothing AndAlso s.Name.ToLower = SectionName.ToLower Then
                Return s
            End If
        Next

        Throw New ProcessingException(SectionName)

    End Function

    ' Find stuff

    Public Function FindKey(ByVal SectionName As String, ByVal KeyName As String) As Key

        ' FindSection throws for a missing section, so in that case FindKey, GetValue and
        ' RenameKey raise ProcessingException rather than returning Nothing.
        Dim sect As Section = FindSection(SectionName)

        If Not sect Is Nothing Then
            Return sect.FindKey(KeyName)
        End If

        Return Nothing

    End Function

    ' Get stuff

    Public Function GetValue(ByVal SectionName As String, ByVal KeyName As String) As String
        Dim key As Key = FindKey(SectionName, KeyName)

        If Not key Is Nothing Then
            Return key.Value
        End If

        Return Nothing
    End Function

    Public Shared Function GetValue(ByVal SectionName As String, ByVal KeyName As String, ByVal FileName As String) As String

        Dim File As New INIFile(FileName)
        Return File.GetValue(SectionName, KeyName)

    End Function

    ' Set

    Public Sub SetValue(ByVal SectionName As String, ByVal KeyName As String, ByVal Value As String)

        ' Only the key name is required. A null SectionName targets the nameless section, and a
        ' null Value is later written as "name=".
        If String.IsNullOrEmpty(KeyName) Then
            Throw New InitializationException(Nothing)
        Else
            Dim Key As Key
            Dim sect As Section

            ' The two Try blocks turn lookup failures into creation. A missing section is appended
            ' to Sections, and an InitializationException from Section.FindKey is taken as a
            ' missing key, which is appended to that section. Example: SetValue("Web", "Port",
            ' "80") with no [Web] adds a Web section holding Port=80 after the existing ones.
            Try
                sect = FindSection(SectionName)
            Catch e As ProcessingException
                sect = New Section(SectionName)
                Sections.Add(sect)
            End Try
            Try
                Key = sect.FindKey(KeyName)
            Catch KeyEx As InitializationException
                Key = New Key
                Key.Name = KeyName
                sect.Keys.Add(Key)
            End Try
            Key.Value = Value
        End If

    End Sub
    Public Shared Sub SetValue(ByVal SectionName As String, ByVal KeyName As String, ByVal Value As String, ByVal FileName As String)

        ' The constructor reads the file, so the file must already exist; SaveFile() then writes
        ' back to that same path.
        Dim File As New INIFile(FileName)
        File.SetValue(SectionName, KeyName, Value)
        File.SaveFile()

    End Sub

    ' Delete, rename, add, remove...

    Public Sub DeleteSection(ByVal SectionName As String)
        Dim s As Section = FindSection(SectionName)
        If Not s Is Nothing Then
            Sections.Remove(s)
        End If
    End Sub
    Public Shared Sub DeleteSection(ByVal SectionName As String, ByVal FileName As String)
        Dim File As New INIFile(FileName)
        File.DeleteSection(SectionName)
        File.SaveFile()
    End Sub
    Public Sub DeleteKey(ByVal SectionName As String, ByVal KeyName As String)
        Dim s As Section = FindSection(SectionName)
        If Not s Is Nothing Then
            Dim Key As Key = s.FindKey(KeyName)
            If Not Key Is Nothing Then
                s.Keys.Remove(Key)
            End If
        End If
    End Sub
    Public Shared Sub DeleteKey(ByVal SectionName As String, ByVal KeyName As String, ByVal FileName As String)
        Dim File As New INIFile(FileName)
        File.DeleteKey(SectionName, KeyName)
        File.SaveFile()
    End Sub
    Public Sub RenameSection(ByVal SectionName As String, ByVal NewName As String)
        Dim s As Section = FindSection(SectionName)
        If Not s Is Nothing Then
            ' Renaming to Nothing makes s the headerless section, which this code keeps at index
            ' 0. If Sections(0) is named, s moves to the front and loses its name; otherwise its
            ' keys join the nameless section already there and s is dropped. Example: with
            ' [A],[B], renaming B to Nothing gives B (no header) first, then A.
            If NewName Is Nothing Then
                If Sections(0).Name IsNot Nothing Then
                    Sections.Remove(s)
                    Sections.Insert(0, s)
                    s.Name = Nothing
                Else
                    Sections(0).Keys.AddRange(s.Keys)
                    Sections.Remove(s)
                End If
            Else
                s.Name = NewName
            End If
        End If
    End Sub
    Public Shared Sub RenameSection(ByVal SectionName As String, ByVal NewName As String, ByVal FileName As String)
        Dim File As New INIFile(FileName)
        File.RenameSection(SectionName, NewName)
        File.SaveFile()
    End Sub
    Public Sub RenameKey(ByVal SectionName As String, ByVal KeyName As String, ByVal NewName As String)
        Dim Key As Key = FindKey(SectionName, KeyName)
        If Not Key Is Nothing Then
            Key.Name = NewName
        End If
    End Sub
    Public Shared Sub RenameKey(ByVal SectionName As String, ByVal KeyName As String, ByVal NewName As String, ByVal FileName As String)
        Dim File As New INIFile(FileName)
        File.RenameKey(SectionName, KeyName, NewName)
        File.SaveFile()
    End Sub

    Public Property Contents() As String
        Get
            ' Writes sections in list order. Named sections get a header, comment keys are written
            ' as the comment char plus Value, and other keys as name, delimiter and value; a blank
            ' line follows each section. Example: section Web with Port=80 gives "[Web]",
            ' "Port=80", "".
            Dim SBuilder As New StringBuilder
            For Each sect As Section In Sections
                ' Write section headers
                If sect.Name IsNot Nothing Then
                    SBuilder.AppendLine(SectionOpenChar + sect.Name + SectionCloseChar)
                End If

                ' Write keys
                For Each key As Key In sect.Keys
                    If key.IsComment Then
                        SBuilder.AppendLine(CommentChar + key.Value)
                    Else
                        SBuilder.AppendLine(key.Name + NameValueDelimChar + key.Value)
                    End If
                Next

                ' Add a line after the keys
                SBuilder.AppendLine()
            Next
            Return SBuilder.ToString()
        End Get

        Set(ByVal Value As String)
            ' Empty INI?
            Sections.Clear()

            ' Sections are already cleared, so empty or null text leaves no sections.
            If String.IsNullOrEmpty(Value) Then
                Exit Property
            End If

            Using Reader As New StringReader(Value)
                Dim SLine As String = Reader.ReadLine.Trim
                Dim CleanLine As String = SLine.Trim()
                Dim CurSection As Section = Nothing

                Do
                    'Trim the line
                    CleanLine = SLine.Trim()

                    ' Ignore empty lines
                    If CleanLine.Length > 0 Then
                        Dim FirstChar As String = CleanLine.Substring(0, 1)

                        ' Section header?
                        If FirstChar = SectionOpenChar Then

                            If CleanLine.Contains(SectionCloseChar) Then
                                ' The header name is the untrimmed text between the open char and
                                ' the first close char, and anything after the close char is
                                ' dropped. For example, "[Db] ;x" gives "Db", and a header with no
                                ' close char, "[Db", also gives "Db".
                                CurSection = New Section(CleanLine.Substring(1, CleanLine.IndexOf(SectionCloseChar) - 1))
                            Else
                                CurSection = New Section(CleanLine.Substring(1, CleanLine.Length - 1))
                            End If

                            Sections.Add(CurSection)
                        ElseIf FirstChar = CommentChar Then
                            ' Lines before any header open a nameless section. Sections was
                            ' cleared and no header has been read yet, so this section lands at
                            ' index 0.
                            If CurSection Is Nothing Then
                                CurSection = New Section()
                                Sections.Add(CurSection)
                            End If
                            CurSection.Keys.Add(New Key(CleanLine.Substring(1)))
                        Else
                            Dim KeyName As String, KeyValue As String

                            ' CHeck for the name-value delimiter char
                            If CleanLine.Contains(NameValueDelimChar) Then
                                ' Yes->Get key name up to the first delim char occurrence
                                KeyName = CleanLine.Substring(0, CleanLine.IndexOf(NameValueDelimChar))
                                ' Name and value split at the first delimiter and are not trimmed
                                ' around it. For example, "a=b=c" gives name "a" and value "b=c",
                                ' and "a = b" gives "a " and " b".
                                KeyValue = CleanLine.Substring(KeyName.Length + 1)
                            Else
                                ' No->Then the key is a standalone key (i.e. No value)
                                KeyName = CleanLine
                                KeyValue = Nothing
                            End If

                            If CurSection Is Nothing Then
                                CurSection = New Section(Nothing)
                                Sections.Add(CurSection)
                            End If
                            CurSection.Keys.Add(New Key(KeyName, KeyValue))
                        End If
                    End If
                    'Load the next line if any
                    SLine = Reader.ReadLine
                Loop While SLine IsNot Nothing
                Reader.Close()
            End Using
        End Set
    End Property
End Class

''' <summary>
''' Holds one line of a section. It is either a name-value pair, or, when IsComment is set, a
''' comment whose text is kept in Value while Name stays unset.
''' </summary>
Public Class Key


    Public Name As String
    Public Value As String
    Public IsComment As Boolean

    Public Sub New(ByVal KeyName As String, ByVal Value As String)
        Me.Name = KeyName
        Me.Value = Value
        Me.IsComment = False
    End Sub
    Public Sub New(ByVal Comment As String)
        Me.Value = Comment
        Me.IsComment = True
    End Sub
    Public Sub New()

    End Sub

End Class
