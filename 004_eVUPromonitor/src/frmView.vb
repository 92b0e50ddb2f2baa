Imports SystemUtilities

Public Class frmView

    Private dInfo As docInfo

    ''' <summary>
    ''' Must be set before the form loads, because Load passes dInfo to DocDisplay and dInfo is
    ''' Nothing until then.
    ''' </summary>
    Public WriteOnly Property DocID() As Long
        Set(ByVal value As Long)
            dInfo = New docInfo(value)
        End Set
    End Property

    Private Sub frmView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DocDisplay.DisplayDoc = dInfo
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        ' Clearing the display releases the document's lock.
        Me.DocDisplay.ClearDisplay()
        Me.Close()
    End Sub
End Class
