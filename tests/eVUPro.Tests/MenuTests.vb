Imports SystemUtilities

''' <summary>
''' The Help and File menus: links reach the desktop's opener (stubs/xdg-open, first on the PATH of
''' the test run), updates come from a server on this machine (the update server's name points here
''' in /etc/hosts), and About.
''' </summary>
Public Class MenuTests
    Implements IClassFixture(Of DatabaseFixture)

    <Fact>
    Public Sub HelpMenuLinksReachTheOpener()
        ' XDG_OPEN_LOG names the file each opener call writes its argument to. The Finally block
        ' clears it again.
        Dim log As String = Path.Combine(Path.GetTempPath(), "opened-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", log)
        Try
            Using main As New eVU_Pro.frmMain
                ' Five items are clicked, and the form is disposed right after while the opener
                ' processes may still be running.
                For Each item As ToolStripMenuItem In {main.WebSiteMenuItem, main.SupportMenuItem, main.mnuGoogleGroup, main.BlogMenuItem, main.OpenHelpMenuItem}
                    item.PerformClick()
                Next
            End Using
            ' Polls for up to ten seconds until the log has five lines, because the openers run as
            ' separate processes.
            Dim until As Date = Now.AddSeconds(10)
            While (Not File.Exists(log) OrElse File.ReadAllLines(log).Length < 5) AndAlso Now < until
                Threading.Thread.Sleep(100)
            End While
            ' Both lists are sorted because the processes may finish in any order. The help file
            ' is expected in the application's start folder.
            Assert.Equal({"http://www.zalrovia.example", "mailto:support@zalrovia.example", "https://groups.google.com/d/forum/zalrovia",
                          "https://blog.zalrovia.example/posts", Path.Combine(Application.StartupPath, "watchHelp.chm")}.OrderBy(Function(t) t), File.ReadAllLines(log).OrderBy(Function(t) t))
        Finally
            Environment.SetEnvironmentVariable("XDG_OPEN_LOG", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub UpdatesAreFoundDownloadedAndLeftForTheNextStart()
        Dim site As String = Path.Combine(Path.GetTempPath(), "site-" & Guid.NewGuid().ToString("N"))
        Dim temp As String = Path.Combine(Path.GetTempPath(), "updates-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(site)
        ' The update check asks for the remote path with updates.txt appended, and http.server
        ' maps that onto this file name. The file holds the version and a relative download path,
        ' separated by |.
        File.WriteAllText(Path.Combine(site, "checkversion.phpupdates.txt"), "9.0.0.0|files/update.sh")
        Directory.CreateDirectory(Path.Combine(site, "checkversion.phpfiles"))
        File.WriteAllText(Path.Combine(site, "checkversion.phpfiles", "update.sh"), "echo updated")
        ' Serves the site folder on port 80 of the loopback address. The server is killed in
        ' Finally.
        Dim server As Process = Process.Start(New ProcessStartInfo("python3", "-m http.server 80 --bind 127.0.0.1 --directory " & site) With {.UseShellExecute = False, .RedirectStandardError = True})
        Try
            ' Gives the server time to start listening before the first request.
            Threading.Thread.Sleep(1500)
            Dim updater As New clsAutoDownload With {.RemotePath = "http://updates.zalrovia.example/checkversion.php", .ProductVersionInfo = "1.0.0.0", .AppTempPath = temp}
            Directory.CreateDirectory(temp)
            ' The driver answers the offer's message box with Yes, so the download goes ahead.
            Using driver As New DialogDriver With {.Reply = "Yes"}
                Assert.True(updater.GetUpdates())
            End Using
            ' The file is downloaded into AppTempPath under its own name.
            Assert.Equal(Path.Combine(temp, "update.sh"), updater.LocalPath)
            Assert.Equal("echo updated", File.ReadAllText(updater.LocalPath))
            ' A new instance with only AppTempPath set finds the update PrepareForRestart left, as
            ' a later start of the program would.
            updater.PrepareForRestart()
            Assert.True(New clsAutoDownload With {.AppTempPath = temp}.CheckForLocalUpdate())

            Dim current As New clsAutoDownload With {.RemotePath = updater.RemotePath, .ProductVersionInfo = "9.0.0.0", .AppTempPath = temp}
            Using driver As New DialogDriver
                ' Once the product has the served version, GetUpdates returns False and shows a
                ' single "Software updates" box.
                Assert.False(current.GetUpdates())
                Assert.Equal({"Software updates"}, driver.Captions)
            End Using
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheTitle()
        Dim about As String = Nothing
        ' The handler keeps the About dialog's caption and closes it, so PerformClick returns.
        Using main As New eVU_Pro.frmMain, driver As New DialogDriver(Sub(f As Form)
                                                                          about = f.Text
                                                                          f.Close()
                                                                      End Sub)
            main.AboutMenuItem.PerformClick()
        End Using
        Assert.Equal("About " & My.Application.Info.Title, about)
    End Sub
End Class
