''' <summary>
''' Works the modal dialogs a test reaches: a WinForms timer ticks inside their modal loop, closes
''' message boxes (keeping their captions) and hands every other dialog to the test.
''' </summary>
Public NotInheritable Class DialogDriver
    Implements IDisposable

    Private WithEvents _timer As New Timer With {.Interval = 300}
    Private ReadOnly _handler As Action(Of Form)
    Public ReadOnly Captions As New List(Of String)
    '''<summary>The button a message box is answered with (for example "Yes"); closed when Nothing.</summary>
    Public Property Reply As String

    Public Sub New(Optional ByVal handler As Action(Of Form) = Nothing)
        _handler = handler
        _timer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        Dim forms As New List(Of Form)
        For Each f As Form In Application.OpenForms
            forms.Add(f)
        Next
        For Each f As Form In forms
            If Not f.Modal Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Captions.Add(f.Text)
                Dim answer As Button = Nothing
                For Each c As Control In f.Controls
                    If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = Reply Then answer = CType(c, Button)
                Next
                If answer IsNot Nothing Then answer.PerformClick() Else f.Close()
            ElseIf _handler IsNot Nothing Then
                _handler(f)
            End If
        Next
    End Sub

    '''<summary>Accepts a dialog through its OK button.</summary>
    Public Shared Sub Accept(ByVal dialog As Control)
        For Each c As Control In dialog.Controls
            Dim b = TryCast(c, Button)
            If b IsNot Nothing AndAlso (b.DialogResult = DialogResult.OK OrElse b.Text.Replace("&", "") = "OK") Then
                b.PerformClick()
                Return
            End If
            Accept(c)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
