' Pulls plain text out of a document for indexing, choosing an extractor by the icon index that
' mySystem.GetIconIndexValue gives for the file's extension. FileName must be set before
' OCROfficeDoc is called, since every extractor reads the stored path. The Word, Excel and
' PowerPoint extractors each start their own application instance through the interop bridges and
' read the text out of it; in Finally they close the document and quit the application, and any
' failure yields an empty string. Option Strict Off lets the late-bound Excel cell values convert
' to String implicitly.
Option Strict Off

Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports SystemUtilities.mySystem
Imports System.IO


Namespace Indexing
    Public Class OfficeIndexing

        Private _filename As String

        Private _returnvalue As String

        Public WriteOnly Property FileName() As String
            Set(ByVal Value As String)
                _filename = Value
            End Set
        End Property

        ''' <summary>
        ''' Picks the extractor from the icon index of the lower-cased extension. An index with no
        ''' Case gives an empty string. Every result, even an empty one, goes through
        ''' Formating.reFormatString.
        ''' </summary>
        Public Function OCROfficeDoc() As String
            Dim fi As System.IO.FileInfo = New FileInfo(_filename)
            _returnvalue = String.Empty
            Select Case mySystem.GetIconIndexValue(fi.Extension.ToLower)

                Case 3
                    'Word
                    _returnvalue = WordAsTxt()

                Case 4
                    'Excel
                    _returnvalue = ExcelAsTxt()


                Case 5
                    'PowerPoint
                    _returnvalue = PowerPointAsTxt()

                ' Both indexes go to OCROfficeDoc2Txt, which reads the file as text instead of
                ' through an Office application.
                Case 7, 8
                    'PDF
                    _returnvalue = OCROfficeDoc2Txt()

                ' Setting the empty string here gives the same result as an index with no matching
                ' Case.
                Case 9
                    'Text Files can be used directly
                    _returnvalue = String.Empty

            End Select

            Return Formating.reFormatString(_returnvalue)
        End Function

        Private Function WordAsTxt() As String

            Dim WordDoc As IFWORD.Bridge.Interop.Document = Nothing
            Dim WordApp As IFWORD.Bridge.Interop.Application = New IFWORD.Bridge.Interop.ApplicationClass()


            Try
                With WordApp
                    'When true, the document is opened for reading only.
                    With .Documents
                        WordDoc = .Open(_filename, False, False, False, String.Empty, String.Empty, False, String.Empty, String.Empty, IFWORD.Bridge.Interop.WdOpenFormat.wdOpenFormatAuto, 1252)
                    End With


                    ' The text is read from the first document of this application instance, the
                    ' one just opened. Returning inside Try still runs Finally, so the text is
                    ' captured before the document closes and Word quits.
                    Return WordApp.Documents.Item(1).Content.Text
                End With

            Catch ex As Exception
                Return String.Empty
            Finally
                ' Each Close and Quit sits in its own empty Catch, so a failure to close does not
                ' stop the quit or replace the value already returned.
                Windows.Forms.Cursor.Current = Cursors.Default

                If WordDoc IsNot Nothing Then
                    Try
                        WordDoc.Close()
                    Catch
                    End Try
                End If

                If WordApp IsNot Nothing Then
                    Try
                        WordApp.Quit()
                    Catch
                    End Try
                End If

                WordDoc = Nothing
                WordApp = Nothing
            End Try
        End Function

       
        Private Function ExcelAsTxt() As String


            Dim objExcel As IFExcel.Bridge.Interop.Application = New IFExcel.Bridge.Interop.ApplicationClass()
            Dim ObjWorkBook As IFExcel.Bridge.Interop.Workbook = Nothing
            Dim objWorkSheet As IFExcel.Bridge.Interop.Worksheet
            Dim objCells As IFExcel.Bridge.Interop.Range
            Dim vArray As Object(,)
            Dim x, y As Integer
            Dim sOutPutString As String = String.Empty
            Dim CurrentCellValue As String

            Try
                With objExcel
                    ' Alerts are turned off so that opening and closing the workbook show no
                    ' prompts that would block an unattended run.
                    .DisplayAlerts = False
                    ObjWorkBook = .Workbooks.Open(_filename, True)

                    For Each objWorkSheet In .ActiveWorkbook.Worksheets
                        objCells = objWorkSheet.UsedRange
                        ' UsedRange.Value is a 1-based two-dimensional array only when the range
                        ' holds more than one cell. A single cell gives a single value, so that
                        ' case reads the cell's Text instead.
                        If objCells.Count > 1 Then
                            vArray = objCells.Value

                            For x = 1 To objCells.Rows.Count
                                For y = 1 To objCells.Columns.Count
                                    ' Each cell is trimmed and appended after a space, row by row,
                                    ' and an empty cell adds just the space. Example: a 2x2 range
                                    ' holding A, B, blank, 4 gives " A B  4".
                                    CurrentCellValue = vArray(x, y)
                                    sOutPutString = sOutPutString & " " & Trim(CurrentCellValue)
                                Next
                            Next
                            objWorkSheet = Nothing
                            objCells = Nothing
                        Else
                            sOutPutString = sOutPutString & " " & Trim(objCells.Text)
                        End If
                    Next

                    Return sOutPutString

                End With

            Catch ex As Exception
                Return String.Empty
            Finally
                Windows.Forms.Cursor.Current = Cursors.Default

                If ObjWorkBook IsNot Nothing Then
                    Try
                        ObjWorkBook.Close()
                    Catch
                    End Try
                End If
                If objExcel IsNot Nothing Then
                    Try
                        objExcel.Quit()
                    Catch
                    End Try
                End If
                ObjWorkBook = Nothing
                objExcel = Nothing
            End Try

        End Function

       
        Private Function PowerPointAsTxt() As String

            Dim oPPT As IFPOWERPOINT.Bridge.Interop.Application
            Dim oPres As IFPOWERPOINT.Bridge.Interop.Presentation
            Dim sSlide As IFPOWERPOINT.Bridge.Interop.Slide
            Dim sShape As IFPOWERPOINT.Bridge.Interop.Shape
            Dim Slide As Integer
            Dim strText As String = String.Empty
            Dim strName As String = String.Empty

            oPPT = New IFPOWERPOINT.Bridge.Interop.ApplicationClass()
            oPres = Nothing
            Try
                With oPPT
                    oPres = .Presentations.Open(_filename, Office.MsoTriState.msoCTrue, Office.MsoTriState.msoFalse, Office.MsoTriState.msoFalse)

                    strName = oPres.Name

                    ' A presentation opened without a window is not the active one, so the slides
                    ' are read from oPres itself.
                    For Slide = 1 To oPres.Slides.Count
                        sSlide = oPres.Slides.Item(Slide)
                        For Each sShape In sSlide.Shapes

                            If sShape.HasTextFrame Then
                                With sShape.TextFrame
                                    If .HasText Then

                                        ' Slides are read in order, and text from each shape whose
                                        ' text frame holds text is appended after a space; shapes
                                        ' without text are skipped.
                                        strText = strText & " " & .TextRange.Text

                                    End If
                                End With
                            End If

                        Next
                    Next

                End With

                Return strText


            Catch ex As Exception
                Return String.Empty
            Finally

                Windows.Forms.Cursor.Current = Cursors.Default

                If oPres IsNot Nothing Then
                    Try
                        oPres.Close()
                    Catch
                    End Try
                End If
                If oPPT IsNot Nothing Then
                    Try
                        oPPT.Quit()
                    Catch
                    End Try
                End If
                oPres = Nothing
                oPPT = Nothing
            End Try

        End Function


        ''' <summary>
        ''' Reads the file as text and passes it through OCROfficeRTF2Txt. Errors are logged through
        ''' myLogging.LogError and give an empty string.
        ''' </summary>
        Private Function OCROfficeDoc2Txt() As String

            Try
                Dim sr As StreamReader = File.OpenText(_filename)
                Dim sOutPutString As String = sr.ReadToEnd
                sr.Close()
                sOutPutString = OCROfficeRTF2Txt(sOutPutString)
                Return sOutPutString

            Catch ex As Exception
                myLogging.LogError(ex, TraceEventType.Error, ResourceStrings.GetString(1182943636), MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
                Return String.Empty
            End Try

        End Function

        Private Function OCROfficeRTF2Txt(ByVal sOutPutTxt As String) As String

            ' The temporary file has a fixed name under ApplicationWorkingDir, so each call reuses
            ' one path. It is deleted before writing and again in Finally, whether the round trip
            ' succeeds or fails.
            Dim sFilePath As String = Path.Combine(ApplicationWorkingDir, "OCRToTextTmp.txt")
            If File.Exists(sFilePath) Then IO.File.Delete(sFilePath)

            ' CreateText is outside the Try, so a failure here escapes to OCROfficeDoc2Txt, whose
            ' Catch logs it.
            Dim sWriter As IO.StreamWriter = IO.File.CreateText(sFilePath)
            Try
                sWriter.AutoFlush = True
                sWriter.Write(sOutPutTxt)
                ' The writer is closed before the file is reopened, so the text read back is the
                ' complete text just written.
                sWriter.Close()

                Dim sr As StreamReader = File.OpenText(sFilePath)
                Dim fileCnt As String = sr.ReadToEnd
                sr.Close()

                Return fileCnt

            Catch ex As Exception
                myLogging.LogError(ex, TraceEventType.Error, ResourceStrings.GetString(1182943636), MessageBoxIcon.Hand, MessageBoxButtons.OK, True, False)
                Return String.Empty
            Finally
                If File.Exists(sFilePath) Then IO.File.Delete(sFilePath)
            End Try

        End Function

    End Class
End Namespace
