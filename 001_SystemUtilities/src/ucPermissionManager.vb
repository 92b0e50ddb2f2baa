' Shows and stores system security settings: a master switch that turns on a group navigator grid,
' and three allow-all options for backup, restore and notify. The constructor loads the stored
' values through SetOptions while ignoreevents is True, so the shared CheckedChanged handler does
' not write them back. After that, each click writes a 1 or 0 to the database. Turning the master
' switch on also initialises the navigator groups and reloads the allow-all values. An error from
' the navigator unchecks the master switch, which after construction runs the same handler.
Imports System.ComponentModel

Public Class ucPermissionManager

    Private ignoreevents As Boolean = True
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        UcADNav1.Mode = SystemUtilities.ucADNav.OperationMode.CLIENT_ADMIN
        ' Groups load only when the stored flag is exactly 1, while SetOptions checks the box for
        ' any nonzero value, so a stored 2 shows the switch on without loading groups.
        If CInt(DBTools.ExecScalar(ResourceStrings.GetString(1182948959))) = 1 Then
            UcADNav1.InitGroups()
        End If

        SetOptions()
        ignoreevents = False
    End Sub

    Private Sub UcADNav1_ADError(ByVal iserror As Boolean) Handles UcADNav1.ADError
        Me.chkEnableSysSecurity.Checked = Not iserror
    End Sub


    Private Sub SecurityOption_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnableSysSecurity.CheckedChanged, _
                                            chkNotifyAllowAll.CheckedChanged, chkRestoreAllowAll.CheckedChanged, chkBackupAllowAll.CheckedChanged
        If ignoreevents Then Exit Sub

        If sender Is chkEnableSysSecurity Then
            Me.chkBackupAllowAll.Enabled = chkEnableSysSecurity.Checked
            Me.chkRestoreAllowAll.Enabled = chkEnableSysSecurity.Checked
            Me.chkNotifyAllowAll.Enabled = chkEnableSysSecurity.Checked
            UcADNav1.EnableGrid = chkEnableSysSecurity.Checked
            ' The flag goes into the command text as 1 or 0 between two resource strings, and the
            ' same closing string ends all four updates.
            DBTools.ExecNonQuery(ResourceStrings.GetString(1182932003) & IIf(Me.chkEnableSysSecurity.Checked, 1, 0) & _
                          ResourceStrings.GetString(1182939627))
            If chkEnableSysSecurity.Checked Then UcADNav1.InitGroups()
            ' The allow-all boxes show their stored settings once security is on.
            ignoreevents = True
            SetOptions()
            ignoreevents = False
        ElseIf sender Is chkBackupAllowAll Then

            DBTools.ExecNonQuery(ResourceStrings.GetString(1182932173) & IIf(Me.chkBackupAllowAll.Checked, 1, 0) & _
               ResourceStrings.GetString(1182939627))
        ElseIf sender Is chkRestoreAllowAll Then

            DBTools.ExecNonQuery(ResourceStrings.GetString(1182932122) & IIf(Me.chkRestoreAllowAll.Checked, 1, 0) & _
               ResourceStrings.GetString(1182939627))
        ElseIf sender Is chkNotifyAllowAll Then

            DBTools.ExecNonQuery(ResourceStrings.GetString(1182932134) & IIf(Me.chkNotifyAllowAll.Checked, 1, 0) & _
               ResourceStrings.GetString(1182939627))
        End If

    End Sub

    Private Sub SetOptions()
        Me.chkEnableSysSecurity.Checked = CInt(DBTools.ExecScalar(ResourceStrings.GetString(1182948959))) <> 0

        ' When security is off, nothing here touches the allow-all boxes, so they keep whatever
        ' Enabled and Checked state they already had.
        If Me.chkEnableSysSecurity.Checked Then
            Me.chkBackupAllowAll.Enabled = True
            Me.chkBackupAllowAll.Checked = CInt(DBTools.ExecScalar(ResourceStrings.GetString(1182946414))) <> 0

            Me.chkRestoreAllowAll.Enabled = True
            Me.chkRestoreAllowAll.Checked = CInt(DBTools.ExecScalar(ResourceStrings.GetString(1182946356))) <> 0

            Me.chkNotifyAllowAll.Enabled = True
            Me.chkNotifyAllowAll.Checked = CInt(DBTools.ExecScalar(ResourceStrings.GetString(1182946497))) <> 0

        End If

    End Sub

End Class
