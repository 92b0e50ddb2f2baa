Imports System.Reflection
Imports SystemUtilities

''' <summary>
''' Backup to a folder and restore, run behind the hidden Options gate through the controls
''' themselves, with the MariaDB tools' stand-ins (stubs/mysql-tools) named in system.ini.
''' </summary>
Public Class BackupTests
    Implements IClassFixture(Of DatabaseFixture), IDisposable

    Private ReadOnly form As New Form With {.Width = 700, .Height = 500}
    Private ReadOnly iniPath As String = Path.Combine(mySystem.ApplicationDBPath, "system.ini")
    ''' <summary>
    ''' Field initializers run before the constructor body, so the program's existing DB folder is
    ''' moved aside before the constructor writes system.ini and my.cnf into a new one.
    ''' </summary>
    Private ReadOnly dbFolder As New DBFolderGuard
    ''' <summary>
    ''' Goes five folders up from the test assembly's folder to the stubs/mysql-tools folder. The
    ''' trailing slash lets later code join file names to it by plain concatenation.
    ''' </summary>
    Private ReadOnly tools As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(BackupTests).Assembly.Location), "../../../../../stubs/mysql-tools/"))

    Public Sub New(ByVal db As DatabaseFixture)
        Directory.CreateDirectory(mySystem.ApplicationWorkingDir)
        Directory.CreateDirectory(mySystem.ApplicationDBPath)
        ' In system.ini, the [mysql] path tells the program where its tools are, and [db] names
        ' the server host.
        File.WriteAllText(iniPath, "[db]" & vbLf & "db=localhost" & vbLf & "[mysql]" & vbLf & "path=" & tools & vbLf)
        File.WriteAllText(Path.Combine(mySystem.ApplicationDBPath, "my.cnf"), "[mysqld]" & vbLf)
        ' Controls added to this shown form are created and laid out when the tests pump messages
        ' with Application.DoEvents.
        form.Show()
    End Sub

    Private Shared Function NewFolder(ByVal prefix As String) As String
        ' The GUID in N format makes each folder name unique, so tests never find another run's
        ' files in their target.
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), prefix & Guid.NewGuid().ToString("N"))).FullName
    End Function

    ''' <summary>The backup control on the form, set to back up to the folder.</summary>
    Private Function FolderBackup(ByVal target As String) As ucBackup
        Dim backup As New ucBackup With {.Dock = DockStyle.Fill}
        form.Controls.Add(backup)
        ' The control's load handling runs here first, and only then does the test set the radio,
        ' the path and the button.
        Application.DoEvents()
        backup.MagneticRadio.Checked = True
        backup.DestinationTextBox.Text = target
        backup.BackupButton.Enabled = True
        Return backup
    End Function

    <Fact>
    Public Sub FolderBackupRestoresTheCabinetIntoAnEmptiedServer()
        Dim stamp As String = Now.ToString("yyyy-MM-dd hh:mm:ss")
        ' Each constructor stores its row and returns the ID the next item hangs under. The
        ' restore is later checked against these IDs.
        Dim cab As New cabInfo("Archived cabinet", stamp, "alice")
        Dim folder As New SubfolderInfo(New folderInfo(cab.ID, "Drawer", stamp, "alice").ID, "Folder", stamp, "alice")
        Dim doc As New docInfo(folder.ID, "Picture", Path.Combine("data", "picture.png"), 6, "")
        Dim target As String = NewFolder("backup-")
        Dim backup As ucBackup = FolderBackup(target)
        ' The driver closes message boxes inside the click's modal loop and keeps their captions.
        ' Exactly one box must appear, the completion one.
        Using driver As New DialogDriver
            backup.BackupButton.PerformClick()
            Assert.Equal({SystemUtilities.My.Resources.BackupCreationIsOver}, driver.Captions)
        End Using
        ' Single fails unless the backup wrote exactly one .iBackup file.
        Dim archive As String = Directory.GetFiles(target, "*.iBackup").Single()
        ' The archive holds one encrypted entry. Extracting it into memory and finding the cabinet
        ' name in its text shows the database dump went into it.
        Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(archive), dump As New MemoryStream
            Dim entry As Ionic.Zip.ZipEntry = zip.Entries.Single()
            Assert.True(entry.UsesEncryption)
            entry.ExtractWithPassword(dump, "ZIP_PASSWORD_PLACEHOLDER")
            Assert.Contains("Archived cabinet", Text.Encoding.UTF8.GetString(dump.ToArray()))
        End Using
        Assert.True(CLng(DBTools.ExecScalar("SELECT COUNT(*) FROM audit_trail WHERE event_id = 7")) > 0)

        ' Both databases the fixture loaded are dropped, so anything read afterwards can only come
        ' from the restore.
        DBTools.ExecNonQuery("DROP DATABASE iMonitor")
        DBTools.ExecNonQuery("DROP DATABASE corruser")
        Dim restore As New ucRestore With {.Dock = DockStyle.Fill}
        form.Controls.Add(restore)
        Application.DoEvents()
        ' mBackupFile is private, so the archive is handed to the restore control by reflection
        ' instead of through its UI.
        restore.GetType().GetField("mBackupFile", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(restore, New FileInfo(archive))
        restore.Password0Box.Text = "secret"
        restore.Password1Box.Text = "secret"
        Dim restored As Boolean = False
        ' This handler is the test's only sign that the restore reported success.
        AddHandler restore.RepRestored, Sub() restored = True
        Using driver As New DialogDriver
            restore.RestoreButton.PerformClick()
        End Using
        Assert.True(restored)
        Assert.Equal("Archived cabinet", DBTools.ExecScalar("SELECT name FROM tblcabinet WHERE autoid = " & cab.ID))
        ' The docInfo is reloaded by ID, so its filepath comes from the restored database. The
        ' file there must match the source picture byte for byte.
        Assert.Equal(File.ReadAllBytes(Path.Combine("data", "picture.png")), File.ReadAllBytes(New docInfo(doc.ID).filepath))
        ' The permissions row and the licence query read the same as they do on a freshly loaded
        ' schema.
        Assert.Equal(0, DBTools.ExecScalar("SELECT per_holder FROM iMonitor.permissions WHERE per_func_name = 'ACCESS'"))
        Assert.Equal("0", DBTools.ExecScalar(mcQ & "999"))
    End Sub

    <Fact>
    Public Sub FailedBackupsAreNotReportedAsCreatedAndLeaveTheControlsUsable()
        Dim target As String = NewFolder("backup-")
        ' An empty file already has the name a backup labelled Monthly would get, so that backup
        ' collides with it.
        File.WriteAllText(Path.Combine(target, "Monthly" & SystemUtilities.My.Resources.DBBackupExtension & SystemUtilities.My.Resources.ZipExtension), "")
        Dim backup As ucBackup = FolderBackup(target)
        ' With automatic labelling off, the label box's text becomes the archive's base name.
        backup.AutoLabelCheck.Checked = False
        backup.BackupLabelTextBox.Text = "Monthly"
        Using log As New ProgramLogGuard, driver As New DialogDriver
            backup.BackupButton.PerformClick()
            ' Only the unexpected-failure box appears, never the completion one.
            Assert.Equal({SystemUtilities.My.Resources.UnexpectedBackupFailure}, driver.Captions)
        End Using
        ' After the failure the destination group is enabled again, so the controls stay usable.
        Assert.True(backup.DestinationGroup.Enabled)

        ' The dump tool's option file gives a wrong password, which the server refuses.
        Dim refused As String = NewFolder("tools-") & "/"
        ' Only mysqldump.exe is copied into the new tools folder, next to a my.cnf of its own.
        File.Copy(tools & "mysqldump.exe", refused & "mysqldump.exe")
        File.WriteAllText(refused & "my.cnf", "[client]" & vbLf & "host=127.0.0.1" & vbLf & "password=wrong" & vbLf)
        ' Rewriting system.ini makes the next backup take its tools from that folder.
        File.WriteAllText(iniPath, "[db]" & vbLf & "db=localhost" & vbLf & "[mysql]" & vbLf & "path=" & refused & vbLf)
        ' A new label avoids the earlier collision. The path and button are set again, as
        ' FolderBackup does.
        backup.BackupLabelTextBox.Text = "Weekly"
        backup.DestinationTextBox.Text = target
        backup.BackupButton.Enabled = True
        Using driver As New DialogDriver
            backup.BackupButton.PerformClick()
            ' A refused dump shows no message box at all, neither completion nor failure.
            Assert.Empty(driver.Captions)
        End Using
        ' Only the pre-made Monthly file remains, so no Weekly archive was written.
        Assert.Single(Directory.GetFiles(target))
    End Sub

    <Fact>
    Public Sub RestoreOfADumpTheServerRefusesIsNotComplete()
        Dim archive As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".iBackup")
        Using zip As New Ionic.Zip.ZipFile
            ' The archive is encrypted as a real backup is, but its single entry is text the
            ' server rejects as SQL.
            zip.Password = "ZIP_PASSWORD_PLACEHOLDER"
            zip.AddEntry("bad.sql", "this is not SQL;")
            zip.Save(archive)
        End Using
        ' ImportBackup is driven without the restore control. Create runs the import, and
        ' StatusComplete must stay False when the dump is refused.
        Dim import As New ImportBackup With {.BackupFile = New FileInfo(archive), .Password = "secret"}
        import.Create()
        Assert.False(import.StatusComplete)
        File.Delete(archive)
    End Sub

    <Fact>
    Public Sub DiscBackupWritesAnImageThroughTheRecorder()
        ' The .iso image is expected in this fresh folder after the backup. The Finally block
        ' clears the variable so later tests do not see it.
        Dim discs As String = Path.Combine(Path.GetTempPath(), "discs-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(discs)
        Environment.SetEnvironmentVariable("IMAPI2_DISC_FOLDER", discs)
        Try
            Dim backup As New ucBackup With {.Dock = DockStyle.Fill}
            form.Controls.Add(backup)
            Application.DoEvents()
            ' Optical is already the control's choice when it loads, so no radio is set here.
            Assert.True(backup.OpticalRadio.Checked)
            Using driver As New DialogDriver
                backup.BackupButton.Enabled = True
                backup.BackupButton.PerformClick()
                Assert.Equal({SystemUtilities.My.Resources.BackupCreationIsOver}, driver.Captions)
            End Using
            ' Exactly one .iso is written. Its bytes, read as ASCII, contain the backup file name,
            ' which shows the archive went into the image.
            Dim image As Byte() = File.ReadAllBytes(Directory.GetFiles(discs, "*.iso").Single())
            Assert.Contains(SystemUtilities.My.Resources.BackupFileName, Text.Encoding.ASCII.GetString(image))
        Finally
            Environment.SetEnvironmentVariable("IMAPI2_DISC_FOLDER", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Disposing the form also disposes the controls the tests added. The guard then deletes the
    ''' test's DB folder and moves the original back.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        dbFolder.Dispose()
    End Sub
End Class
