Imports MySql.Data.MySqlClient

Module TrayComponents
    Friend WithEvents _icon As New System.Windows.Forms.NotifyIcon
    Friend WithEvents _Timer1 As New System.Windows.Forms.Timer
    Friend WithEvents frmNotify As New eVUPro_monitor.frmMain

    Private _lastCheck As DateTime
    Dim _Notified As Boolean = False

    ''' <summary>How long a shown pop-up keeps the reminders from popping up again.</summary>
    Private ReadOnly CheckPeriod As TimeSpan = TimeSpan.FromHours(1)

    ''' <summary>
    ''' Shows the tray icon, with its menu, and starts the reminder checks.
    ''' </summary>
    Friend Sub Start()
        _icon.Icon = AppResources.TrayIcon
        _icon.Text = "eVUPro monitor"
        _icon.ContextMenuStrip = New ContextMenuStrip
        _icon.ContextMenuStrip.Items.Add("Show reminders", Nothing, Sub() ShowReminders())
        _icon.ContextMenuStrip.Items.Add("Exit", Nothing, Sub()
                                                               _icon.Visible = False
                                                               Application.Exit()
                                                           End Sub)
        _icon.Visible = True
        _Timer1.Interval = 60000
        _Timer1.Start()
    End Sub

    ''' <summary>
    ''' Once a check period has passed the pop-up may show again; it shows when reminders are due.
    ''' </summary>
    Private Sub _Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _Timer1.Tick
        If Now >= _lastCheck.Add(CheckPeriod) Then
            _lastCheck = Now
            _Notified = False
        End If
        If _Notified OrElse frmNotify.Visible Then Exit Sub
        If DueReminders() > 0 Then
            _Notified = True
            ShowReminders()
        End If
    End Sub

    Private Sub _icon_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles _icon.DoubleClick
        ShowReminders()
    End Sub

    ''' <summary>The pop-up in the bottom-right corner, listing the reminders anew.</summary>
    Private Sub ShowReminders()
        If frmNotify.Visible Then Exit Sub
        frmNotify.Dispose()
        frmNotify = New eVUPro_monitor.frmMain
        frmNotify.ShowDialog()
    End Sub

    ''' <summary>The number of reminders due today or earlier.</summary>
    Private Function DueReminders() As Long
        Using cn As New MySqlConnection(SystemUtilities.DBTools.connectionstring),
              cmd As New MySqlCommand("SELECT COUNT(*) FROM tblReminder WHERE eventCode = -2 AND reminderDateTime <= @today", cn)
            cmd.Parameters.AddWithValue("@today", Today.ToString("yyyy-MM-dd"))
            cn.Open()
            Return CLng(cmd.ExecuteScalar())
        End Using
    End Function
End Module
