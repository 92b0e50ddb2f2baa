Module TrayComponents
    Friend WithEvents _icon As New System.Windows.Forms.NotifyIcon
    Friend WithEvents _Timer1 As New System.Windows.Forms.Timer
    Friend WithEvents frmNotify As New eVUPro_monitor.frmMain

    Private _lastCheck As DateTime
    Dim _Resseted As Boolean = False

End Module
