Imports System.Reflection
Imports SystemUtilities

''' <summary>
''' The tray monitor: its timer pops the reminders up once a period, and a reminded document is viewed.
''' </summary>
Public Class MonitorTests
    Implements IClassFixture(Of DatabaseFixture)

    ''' <summary>
    ''' xUnit builds the class for each test, so every test gets its own cabinet, document and
    ''' reminder.
    ''' </summary>
    Private ReadOnly doc As docInfo

    Public Sub New(ByVal db As DatabaseFixture)
        Dim stamp As String = Now.ToString("yyyy-MM-dd hh:mm:ss")
        Dim folder As New SubfolderInfo(New folderInfo(New cabInfo("Monitored", stamp, "alice").ID, "Drawer", stamp, "alice").ID, "Folder", stamp, "alice")
        doc = New docInfo(folder.ID, "Due notes", Path.Combine("data", "notes.txt"), 7, "")
        ' The reminder is due today, so the popup lists at least one entry.
        Dim due As New SchedulerInfo(Today, "Call ", doc.ID)
    End Sub

    <Fact>
    Public Sub TimerPopsTheRemindersUpOncePerPeriod()
        ' TrayComponents and its Shared _Timer1_Tick handler are private. They are reached by
        ' reflection, and the tick is invoked directly instead of waiting for the timer.
        Dim tray As Type = GetType(eVUPro_monitor.AppLauncher).Assembly.GetType("eVUPro_monitor.TrayComponents")
        Dim tick As MethodInfo = tray.GetMethod("_Timer1_Tick", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim shown As New List(Of Integer)
        Using driver As New DialogDriver(Sub(f As Form)
                                             Dim popup = TryCast(f, eVUPro_monitor.frmMain)
                                             If popup Is Nothing Then Return
                                             shown.Add(popup.ReminderView.lstReminderList.Items.Count)
                                             popup.CloseDisplayButton.PerformClick()
                                         End Sub)
            ' Two ticks in a row show the popup only once.
            tick.Invoke(Nothing, {Nothing, EventArgs.Empty})
            tick.Invoke(Nothing, {Nothing, EventArgs.Empty})
            Assert.True(shown.Count = 1 AndAlso shown(0) > 0)
            ' Setting the private _lastCheck two hours back makes the next tick count as a new
            ' period, so the popup shows again.
            tray.GetField("_lastCheck", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Now.AddHours(-2))
            tick.Invoke(Nothing, {Nothing, EventArgs.Empty})
            Assert.Equal(2, shown.Count)
        End Using
        ' The tray icon resource must load.
        Assert.NotNull(eVUPro_monitor.AppResources.TrayIcon)
    End Sub

    <Fact>
    Public Sub ViewDocumentShowsTheRemindedDocumentLockedUntilClosed()
        Dim shownLabel As String = Nothing, lockedWhileShown As Object = Nothing
        Using popup As New eVUPro_monitor.frmMain
            popup.Show()
            Application.DoEvents()
            ' The first reminder is selected so that ctxViewDoc has a document to open.
            popup.ReminderView.lstReminderList.Items(0).Selected = True
            ' While the view is modal, the handler reads its label and the FileLock row, then
            ' closes it with its own button.
            Using driver As New DialogDriver(Sub(f As Form)
                                                 Dim view = TryCast(f, eVUPro_monitor.frmView)
                                                 If view Is Nothing Then Return
                                                 shownLabel = view.DocDisplay.lblInfo.Text
                                                 lockedWhileShown = DBTools.ExecScalar("SELECT UserID FROM FileLock WHERE DocID = " & doc.ID)
                                                 view.CloseButton.PerformClick()
                                             End Sub)
                popup.ReminderView.ctxViewDoc.PerformClick()
            End Using
        End Using
        Assert.Contains("Name: Due notes", shownLabel)
        ' The document is locked under the current user's name while shown, and the lock row is
        ' gone once the view closes.
        Assert.Equal(Environment.UserName, lockedWhileShown)
        Assert.Null(DBTools.ExecScalar("SELECT UserID FROM FileLock WHERE DocID = " & doc.ID))
    End Sub
End Class
