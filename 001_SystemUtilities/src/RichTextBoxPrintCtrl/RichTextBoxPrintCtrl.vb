Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Text

Namespace RichTextBoxPrintCtrl
''' <summary>
''' Print control to print RichTextBox.
''' </summary>
Public Class RichTextBoxPrintCtrl
    Inherits RichTextBox

    Private Declare Ansi Function SendMessage Lib "USER32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal msg As Integer, _
                            ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr

    ''' <summary>
    ''' Print the content of RichTextBox. Store the last printed character position.
    ''' </summary>
    ''' <param name="charFrom">Starting position of printing</param>
    ''' <param name="charTo">Ending position of printing</param>
    ''' <param name="e">PrintPageEventArgs object form the PrintPage event</param>
    ''' <returns>1 based index of the last printed character</returns>
    Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, _
                                ByVal e As PrintPageEventArgs) As Integer
        ' Mono has no USER32 to lay the rich text out on the printer, so the plain text is drawn.
        If Environment.OSVersion.Platform = PlatformID.Unix Then Return PrintPlainText(charFrom, charTo, e)
        ' Indicate character from to character to
        Dim cRange As CharRange
        cRange.StartPos = charFrom
        cRange.EndPos = charTo

        ' Calculate the area to render and print
        Dim rectToPrint As TwipRect
        rectToPrint.Top = CInt(e.MarginBounds.Top * LTWIP)
        rectToPrint.Bottom = CInt(e.MarginBounds.Bottom * LTWIP)
        rectToPrint.Left = CInt(e.MarginBounds.Left * LTWIP)
        rectToPrint.Right = CInt(e.MarginBounds.Right * LTWIP)

        ' Calculate the size of the page
        Dim rectPage As TwipRect
        rectPage.Top = CInt(e.PageBounds.Top * LTWIP)
        rectPage.Bottom = CInt(e.PageBounds.Bottom * LTWIP)
        rectPage.Left = CInt(e.PageBounds.Left * LTWIP)
        rectPage.Right = CInt(e.PageBounds.Right * LTWIP)

        Dim hdc As IntPtr = e.Graphics.GetHdc()

        Dim fmtRange As FormatRange
        fmtRange.CharRange = cRange
        fmtRange.Hdc = hdc                    ' Use the same DC for measuring and rendering
        fmtRange.HdcTarget = hdc              ' Point at printer hDC
        fmtRange.PageRect = rectToPrint       ' Indicate the area on page to print
        fmtRange.PrintRect = rectPage         ' Indicate size of page

        Dim res As IntPtr = IntPtr.Zero

        Dim wpar As IntPtr = IntPtr.Zero
        wpar = New IntPtr(1)

        Dim lpar As IntPtr = IntPtr.Zero
        lpar = Marshal.AllocCoTaskMem(Marshal.SizeOf(fmtRange))
        Marshal.StructureToPtr(fmtRange, lpar, False)

        res = SendMessage(Handle, EM_FORMATRANGE, wpar, lpar)
        Marshal.FreeCoTaskMem(lpar)

        e.Graphics.ReleaseHdc(hdc)

        Return res.ToInt32()
    End Function

    ''' <summary>
    ''' Draws as much of the plain text from charFrom as fits the page margins and returns the index
    ''' of the first character left over; used where EM_FORMATRANGE cannot be sent (Mono).
    ''' </summary>
    Private Function PrintPlainText(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As PrintPageEventArgs) As Integer
        Dim fmt As New StringFormat(StringFormatFlags.LineLimit)
        Dim rest As String = Text.Substring(charFrom, charTo - charFrom)
        Dim fitted, lines As Integer
        e.Graphics.MeasureString(rest, Font, e.MarginBounds.Size, fmt, fitted, lines)
        fitted = Math.Max(fitted, 1)
        e.Graphics.DrawString(rest.Substring(0, fitted), Font, Brushes.Black, e.MarginBounds, fmt)
        Return charFrom + fitted
    End Function

    Private Const WM_USER As Integer = &H400
    Private Const EM_FORMATRANGE As Integer = WM_USER + 57  ' Actual FormatRange Message
    Private Const LTWIP As Double = 14.4                        ' Measuring scale

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure TwipRect
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure CharRange
        Public StartPos As Integer        ' First character of range (0 for start of doc)
        Public EndPos As Integer          ' Last character of range (-1 for end of doc)
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure FormatRange
        Public Hdc As IntPtr                 ' Actual DC to draw on
        Public HdcTarget As IntPtr           ' Target DC for determining text formatting
        Public PageRect As TwipRect          ' Region of the DC to draw to (in twips)
        Public PrintRect As TwipRect         ' Region of the whole DC (page size) (in twips)
        Public CharRange As CharRange        ' Range of text to draw
    End Structure

End Class
End Namespace
