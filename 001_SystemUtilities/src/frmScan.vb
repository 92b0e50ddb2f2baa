Imports Atalasoft.Twain

''' <summary>
''' Scan dialog: acquires pages from the selected scanner into ImageCollection, then closes with OK,
''' or with Cancel when the scanner gave no page.
''' </summary>
Public Class frmScan
    Inherits Form

    Private _images As New Collection
    Private ReadOnly lblStatus As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Text = "Scan"
        Size = New Size(320, 120)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(lblStatus)
    End Sub

    ''' <summary>The ProductName of the scanner to acquire from.</summary>
    Public Property SelectedDevice() As String

    ''' <summary>The pages of the last scan as AtalaImage, 1-based.</summary>
    Public ReadOnly Property ImageCollection() As Collection
        Get
            Return _images
        End Get
    End Property

    Private Sub frmScan_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        lblStatus.Text = "Scanning from " & SelectedDevice & "..."
        Application.DoEvents()
        _images = New Collection
        Using scanner As New Acquisition(Me)
            For Each source As Device In scanner.Devices
                If source.Identity.ProductName = SelectedDevice Then
                    For Each page As Atalasoft.Imaging.AtalaImage In source.Acquire()
                        _images.Add(page)
                    Next
                End If
            Next
        End Using
        DialogResult = If(_images.Count > 0, DialogResult.OK, DialogResult.Cancel)
    End Sub
End Class
