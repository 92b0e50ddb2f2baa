''' <summary>
''' Scan dialog: acquires pages from the selected scanner into ImageCollection.
''' </summary>
Public Class frmScan
    Inherits Form

    Private _images As New Collection

    ''' <summary>The ProductName of the scanner to acquire from.</summary>
    Public Property SelectedDevice() As String

    ''' <summary>The pages of the last scan as AtalaImage, 1-based.</summary>
    Public ReadOnly Property ImageCollection() As Collection
        Get
            Return _images
        End Get
    End Property
End Class
