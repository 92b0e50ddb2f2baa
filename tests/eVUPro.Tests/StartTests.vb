Imports System.Reflection
Imports SystemUtilities

''' <summary>
''' Both programs start through mySystem.InitDesktop and the licence check, which refuses here.
''' </summary>
Public Class StartTests
    Implements IClassFixture(Of DatabaseFixture)

    ''' <summary>
    ''' The path is computed once, when the class is first used. The first-start test reads the
    ''' chosen server back from its db/db entry.
    ''' </summary>
    Private Shared ReadOnly IniPath As String = Path.Combine(mySystem.ApplicationDBPath, "system.ini")

    ''' <summary>Fills the server dialog with 127.0.0.1 and the port, and connects.</summary>
    Private Shared Function ConnectTo127(ByVal port As Integer) As Action(Of Form)
        ' Forms other than the server dialog fall through untouched. Port 3306 leaves the
        ' custom-port option unchecked, so the connection string carries the host alone. 3307
        ' checks it and gives host:port, as the two tests assert.
        Return Sub(f As Form)
                   Dim dlg = TryCast(f, frmServerSelect)
                   If dlg Is Nothing Then Return
                   dlg.ServerTextBox.Text = "127.0.0.1"
                   dlg.CustomPortRadio.Checked = port <> 3306
                   dlg.PortUpDown.Value = port
                   dlg.OkButton.PerformClick()
               End Sub
    End Function

    ''' <summary>The start's outcome is shared state; later tests start from a full system again.</summary>
    Private Shared Sub ResetStart()
        ' These private statics outlive a test, and a refused start leaves them changed. Resetting
        ' startup, the system-full flag and the server keeps later tests starting from a full
        ' system.
        GetType(mySystem).GetField("noStartup", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, False)
        GetType(mySystem).GetField("_boolSystemFull", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, True)
        DBTools.ServerString = "localhost"
    End Sub

    <Fact>
    Public Sub FirstStartAsksForTheServerThenEndsAtTheLicenceRefusal()
        Dim dbFolder As New DBFolderGuard
        Try
            Dim app As New eVU_Pro.My.MyApplication
            Dim args As New ApplicationServices.StartupEventArgs(New System.Collections.ObjectModel.ReadOnlyCollection(Of String)(New String() {}))
            Dim goOn As Boolean
            Using driver As New DialogDriver(ConnectTo127(port:=3306))
                ' OnStartup is protected on WindowsFormsApplicationBase, so it is fetched from
                ' that type and invoked on the app. Its Boolean result says whether startup
                ' continues, and here it must be False.
                goOn = CBool(GetType(ApplicationServices.WindowsFormsApplicationBase).GetMethod("OnStartup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, {args}))
                Assert.Equal({"Fatal Error"}, driver.Captions)
            End Using
            Assert.False(goOn)
            Assert.True(mySystem.StartUpError)
            Assert.False(mySystem.SystemFull)
            Assert.Equal("127.0.0.1", INIFile.GetValue("db", "db", IniPath))
            Assert.Contains("server=127.0.0.1;", DBTools.connectionstring)
        Finally
            ' ResetStart and the guard's Dispose sit in Finally, so shared state and the DB folder
            ' are restored even when an assertion fails.
            ResetStart()
            dbFolder.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ChangeServerWritesTheIniThatTheStartReads()
        ' The start (InitDesktop) has made the DB folder before the main window offers Change Server.
        Dim dbFolder As New DBFolderGuard
        Directory.CreateDirectory(mySystem.ApplicationDBPath)
        Try
            Using main As New eVU_Pro.frmMain, driver As New DialogDriver(ConnectTo127(port:=3307))
                main.ChangeServerMenuItem.PerformClick()
            End Using
            Assert.Contains("server=127.0.0.1:3307;", DBTools.connectionstring)
            Dim read As MethodInfo = GetType(mySystem).GetMethod("GetServerString", BindingFlags.NonPublic Or BindingFlags.Static)
            ' GetServerString is what the start reads, so a match shows that Change Server and the
            ' start agree on the stored value.
            Assert.Equal("127.0.0.1:3307", read.Invoke(Nothing, Nothing))
        Finally
            ResetStart()
            dbFolder.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the window's message loop as the program does; True when the window closed itself, False
    ''' when it was still open after five seconds.
    ''' </summary>
    Private Shared Function ClosesAsItStarts(ByVal main As Form) As Boolean
        ' The flag starts True and only the watchdog clears it, so True means the window closed
        ' within five seconds. The Tick handler runs inside the loop that Application.Run starts.
        Dim closedItself As Boolean = True
        Using watchdog As New Timer With {.Interval = 5000}
            AddHandler watchdog.Tick, Sub()
                                          closedItself = False
                                          main.Close()
                                      End Sub
            watchdog.Start()
            Application.Run(main)
        End Using
        Return closedItself
    End Function

    <Fact>
    Public Sub AcceptedLocalUpdateStartsInPlaceOfTheMainWindow()
        ' The temp name is unique. The script touches update & ".ran", and chmod makes it
        ' executable, so launching it leaves a visible trace.
        Dim update As String = Path.Combine(Path.GetTempPath(), "update-" & Guid.NewGuid().ToString("N"))
        Dim restart As String = Path.Combine(mySystem.ApplicationUpdateDir, "CleanRestart.txt")
        File.WriteAllText(update, "#!/bin/sh" & vbLf & "touch """ & update & ".ran""" & vbLf)
        Process.Start("chmod", "+x " & update).WaitForExit()
        Directory.CreateDirectory(mySystem.ApplicationUpdateDir)
        ' The marker file in the update folder holds the script's path. The Yes reply accepts the
        ' offer, after which frmMain must close itself.
        File.WriteAllText(restart, update)
        Try
            Using driver As New DialogDriver With {.Reply = "Yes"}
                Assert.True(ClosesAsItStarts(New eVU_Pro.frmMain))
            End Using
            ' The script runs as its own process, so the test polls every 100 ms for up to ten
            ' seconds before asserting.
            Dim until As Date = Now.AddSeconds(10)
            While Not File.Exists(update & ".ran") AndAlso Now < until
                Threading.Thread.Sleep(100)
            End While
            Assert.True(File.Exists(update & ".ran"))
        Finally
            ' The marker is deleted so that later frmMain instances do not find an update.
            File.Delete(restart)
        End Try
    End Sub

    <Fact>
    Public Sub SplashSetAfterConstructionClosesItself()
        ' IsSplash is set in the object initializer, after the constructor has run. The short
        ' interval and the DoEvents loop let the form's timer close and dispose it within the
        ' ten-second limit.
        Using splash As New eVU_Pro.frmAbout With {.IsSplash = True}
            splash.Timer1.Interval = 10
            splash.Show()
            Dim until As Date = Now.AddSeconds(10)
            While Not splash.IsDisposed AndAlso Now < until
                Application.DoEvents()
            End While
            Assert.True(splash.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub SplashIsGoneOnceTheMainWindowIsBuilt()
        Using main As New eVU_Pro.frmMain
            Assert.Empty(Application.OpenForms.OfType(Of eVU_Pro.frmAbout)())
        End Using
    End Sub

    <Fact>
    Public Sub MainWindowSearchesOnlyWithACabinetAndShowsTheTitle()
        ' Search stays disabled while no cabinet exists. With one cabinet, the combo holds two
        ' entries, which assumes the database had no other cabinets.
        Using empty As New eVU_Pro.frmMain
            Assert.False(empty.SearchButton.Enabled)
        End Using
        Dim cab As New cabInfo("Only", Now.ToString("yyyy-MM-dd hh:mm:ss"), "alice")
        Using main As New eVU_Pro.frmMain
            Assert.True(main.SearchButton.Enabled)
            Assert.Equal(2, main.CabinetCombo.Items.Count)
            Assert.Equal(mySystem.SystemTitle, main.Text)
        End Using
        cab.Delete()
    End Sub
End Class
