' Stand-in for the Office automation bridges (IFWORD, IFExcel, IFPOWERPOINT .Bridge.Interop) and
' Office's core enum. Office is a host program that is not here; only called members exist.
Imports System.Runtime.InteropServices

Namespace Office
    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
        msoTriStateMixed = -2
        msoTriStateToggle = -3
    End Enum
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

    <ProgId("Word.Application")>
    Public Class ApplicationClass
        Implements Application

        Public ReadOnly Property Documents As Documents Implements Application.Documents
            Get
                Throw New COMException("Word is not installed")
            End Get
        End Property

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

    <ProgId("Excel.Application")>
    Public Class ApplicationClass
        Implements Application

        Public Property DisplayAlerts As Boolean Implements Application.DisplayAlerts

        Public ReadOnly Property Workbooks As Workbooks Implements Application.Workbooks
            Get
                Throw New COMException("Excel is not installed")
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook Implements Application.ActiveWorkbook
            Get
                Throw New COMException("Excel is not installed")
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
        ReadOnly Property ActivePresentation As Presentation
        Sub Quit()
    End Interface

    <ProgId("PowerPoint.Application")>
    Public Class ApplicationClass
        Implements Application

        Public ReadOnly Property Presentations As Presentations Implements Application.Presentations
            Get
                Throw New COMException("PowerPoint is not installed")
            End Get
        End Property

        Public ReadOnly Property ActivePresentation As Presentation Implements Application.ActivePresentation
            Get
                Throw New COMException("PowerPoint is not installed")
            End Get
        End Property

        Public Sub Quit() Implements Application.Quit
        End Sub
    End Class
End Namespace
