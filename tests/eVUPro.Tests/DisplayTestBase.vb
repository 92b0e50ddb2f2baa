Imports SystemUtilities

''' <summary>
''' A shown ucDisplayManager, and a folder of the test database that holds the documents it shows.
''' </summary>
Public MustInherit Class DisplayTestBase
    Implements IClassFixture(Of DatabaseFixture), IDisposable

    Protected ReadOnly form As New Form With {.Width = 900, .Height = 650}
    Protected ReadOnly display As New ucDisplayManager With {.Dock = DockStyle.Fill}
    Private ReadOnly folderId As Long

    Protected Sub New(ByVal cabinet As String)
        Dim stamp As String = Now.ToString("yyyy-MM-dd hh:mm:ss")
        Dim drawer As New folderInfo(New cabInfo(cabinet, stamp, "alice").ID, "Drawer", stamp, "alice")
        folderId = New SubfolderInfo(drawer.ID, "Folder", stamp, "alice").ID
        form.Controls.Add(display)
        form.Show()
    End Sub

    ''' <summary>Stores the file as a document of its type, labelled with its name, and shows it.</summary>
    Protected Function Show(ByVal path As String) As docInfo
        Dim doc As New docInfo(folderId, IO.Path.GetFileName(path), path, mySystem.GetIconIndexValue(IO.Path.GetExtension(path)), "")
        display.ClearDisplay()
        display.DisplayDoc = doc
        Application.DoEvents()
        Return doc
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        display.ClearDisplay()
        form.Dispose()
    End Sub
End Class
