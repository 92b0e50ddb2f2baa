''' <summary>
''' Every form and user control that reads no database in its constructor can be built.
''' </summary>
Public Class FormsTests
    ''' <summary>These read the database in their constructors; the database tests build them.</summary>
    Private Shared ReadOnly ReadsDatabase As String() = {"frmAddDocument", "frmSysAdmin", "ucAuditManager",
        "ucLicenseManager", "ucPermissionManager", "ucRepositoryManager", "frmReporting", "eVU_Pro.frmMain"}

    <Fact>
    Public Sub EveryFormAndControlConstructs()
        Dim failed As New List(Of String)
        Dim built As Integer = 0
        For Each asm In {GetType(SystemUtilities.mySystem).Assembly, GetType(eVU_Pro.frmAbout).Assembly, GetType(eVUPro_monitor.AppLauncher).Assembly}
            For Each t As Type In asm.GetTypes()
                If Not GetType(Control).IsAssignableFrom(t) OrElse t.GetConstructor(Type.EmptyTypes) Is Nothing Then Continue For
                If Array.Exists(ReadsDatabase, Function(n) t.FullName.EndsWith("." & n) OrElse t.FullName = n) Then Continue For
                Try
                    CType(Activator.CreateInstance(t), Control).Dispose()
                    built += 1
                Catch ex As Exception
                    failed.Add(t.FullName & ": " & ex.GetBaseException().Message)
                End Try
            Next
        Next
        Assert.Empty(failed)
        Assert.True(built >= 20, built & " forms and controls built")
    End Sub

    <Fact>
    Public Sub DocumentIconsCoverEveryDocumentType()
        ' ucDisplayManager shows FileImage(TypeID - 3) for the types 3 to 9.
        Using display As New SystemUtilities.ucDisplayManager
            Assert.Equal(7, display.FileImage.Images.Count)
        End Using
    End Sub
End Class
