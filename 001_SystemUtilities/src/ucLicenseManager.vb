' Manages licensing for this site from one control: it shows the current license owner and
' hardware details and lists the workstations registered as license users. Operators can install
' one or more .lic files or release another workstation's entry. An install reads each file, keys
' it by a hash of its contents plus its file name, and stores it in systemVariables only if that
' key is new. It then records the business name and email from the last file processed and raises
' LicenseChanged. The labels and the list are refilled from the database after each change.
Imports System.Security.Cryptography
Imports System.IO
Public Class ucLicenseManager

    Private m_IsChanged As Boolean = False

    ''' <summary>
    ''' Raised with True whenever the install loop finishes without an exception, even if no file
    ''' was actually installed.
    ''' </summary>
    Public Event LicenseChanged(ByVal IsChanged As Boolean)

    Sub New()
        InitializeComponent()

        ' Both loaders run after InitializeComponent, because they write into controls that it
        ' creates.
        ShowCurLic()
        ShowWks()

    End Sub

    ''' <summary>
    ''' The item's Tag holds the row ID set by ShowWks. After a successful delete, the list and the
    ''' labels are both reloaded so the freed seat shows at once.
    ''' </summary>
    Private Sub mnuReleaseLic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReleaseLic.Click
        'remove the license at the selected index
        If ExecNonQuery("DELETE FROM systemvariables WHERE ID = " & CInt(lstStations.SelectedItems(0).Tag) & "") Then
            AuditEvent(AuditValues.Workstation_removed_from_the_license_list, String.Empty)
            ShowWks()
            ShowCurLic()
        End If

    End Sub
    Private Sub lstStations_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstStations.MouseUp
        ' When SystemFull is False, right-clicking the list does nothing, so the release menu
        ' cannot be reached.
        If Not SystemFull Then Exit Sub

        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim selItem As ListViewItem = lstStations.GetItemAt(e.X, e.Y)
            If selItem Is Nothing Then
                Exit Sub
            End If
            'make sure it is not this workstation
            If Not CBool(selItem.Text.ToUpper = Environment.MachineName.ToUpper) Then
                ctxLicMaint.Show(lstStations, e.X, e.Y)
            Else
                MessageBox.Show("Cannot remove this application from the license list.", "Not Applicable", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
        End If

    End Sub

    Private Sub btInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btInstall.Click
        Dim p As clsPlugin = New clsPlugin
        oFD.FileName = String.Empty
        oFD.Multiselect = True
        oFD.Filter = "Licenses (*.lic)|*.lic"
        oFD.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        If oFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If oFD.FileNames.Length = 0 Then
                MessageBox.Show(String.Empty)
                Exit Sub
            End If
            Try
                Dim iPos As Long = 0
                Dim InvalidPosition As Long = 0
                ' Each file gets a fresh plugin initialised from its path. Trial licenses are
                ' skipped and count toward the mismatch total. For example, with three files where
                ' one is a trial and one is already installed, iPos ends at 1 and the message
                ' reports 2.
                For Each License As String In oFD.FileNames
                    p = New clsPlugin
                    p.DBInfo = License
                    p.Init()

                    If Not p.isTrial Then
                        If InstallThisLicense(License) Then
                            AuditEvent(AuditValues.License_installed, String.Empty)
                            iPos += 1
                        End If
                    End If
                Next

                'update the current business within the system settings
                SaveBizInfo(p)

                If iPos <> oFD.FileNames.Length Then
                    MessageBox.Show(oFD.FileNames.Length - iPos & " license(s) were not installed since they do not belong to this site.", "License File Mismatch", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                If iPos > 0 Then MessageBox.Show("License(s) Installed Successfully!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

                RaiseEvent LicenseChanged(True)

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
    End Sub

    Private Sub SaveBizInfo(ByVal p As clsPlugin)
        p.BizInfo()
        Dim iVar As String = "UPDATE SystemVariables SET DefaultValue = '" & SqlText(p.RegBizName) & "', ActualValue = '" & SqlText(p.RegBizEmail) & "' WHERE SystemValue = 'BizInfo' AND Description = 'CurrentBusiness'"
        ExecNonQuery(iVar)
    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes so the value fits inside a single-quoted SQL literal,
    ''' and turns Nothing into an empty string. For example, O'Brien becomes O''Brien.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns True only when a new row is inserted. It returns False when the hash already exists,
    ''' so the same file under a different name counts as a new license.
    ''' </summary>
    Private Function InstallThisLicense(ByVal InstalledFilePath As String) As Boolean
        'read the info from the passed in file
        'check to see if it is already installed, if so, return

        Dim fileContents As String = String.Empty
        Dim hashValue As String
        Dim LicenseFileName As String = New FileInfo(InstalledFilePath).Name
        Using sr As StreamReader = New StreamReader(InstalledFilePath)
            fileContents = sr.ReadToEnd()
        End Using

        hashValue = getMd5Hash(fileContents & LicenseFileName)

        ' Check to see whether the passed in file has already been installed, based off of the hash value
        If CLng(ExecScalar("SELECT COUNT(*) FROM systemVariables WHERE SystemValue='License' AND Description = '" & hashValue & "'")) = 0 Then
            ' This update runs before the insert, so it changes only the license rows that already
            ' exist and never the new one.
            UpdateExistingLics()
            Return ExecNonQuery("INSERT INTO systemVariables (SystemValue, ActualValue, Description, DefaultValue) VALUES ('License', '" & SqlText(fileContents) & "', '" & hashValue & "', 'True')")
        End If

        Return False

    End Function

    ''' <summary>
    ''' Sets ActualValue to 'False' on every row matching this SystemValue. No license type is
    ''' filtered on.
    ''' </summary>
    Private Sub UpdateExistingLics()
        'change any existing licenses of the same type to a "False" value in the system variables
        ExecNonQuery("UPDATE SystemVariables SET ActualValue = 'False' where systemvalue = 'LIcense'")

    End Sub

    ''' <summary>
    ''' Hashes the UTF-16 little-endian bytes of the input with MD5. The 16-byte digest becomes a
    ''' 24-character Base64 string that ends in "==", and this string is stored as the license key
    ''' in Description.
    ''' </summary>
    Private Function getMd5Hash(ByVal input As String) As String

        ' Create a new instance of the MD5CryptoServiceProvider object.
        Dim md5Hasher As New MD5CryptoServiceProvider()

        ' Convert the input string to a byte array and compute the hash.
        Dim myUnicode As New System.Text.UnicodeEncoding()
        Dim myByteArray() As Byte = myUnicode.GetBytes(input)
        Dim myHashByte() As Byte = md5Hasher.ComputeHash(myByteArray)

        Return Convert.ToBase64String(myHashByte)

    End Function

    Private Sub ShowCurLic()
        ' Only the owner row whose DefaultValue is 'True' is read. The other labels show each
        ' query's scalar result from systemhardware.
        lblCompanyName.Text = ExecScalar("SELECT ActualValue FROM systemvariables WHERE SystemValue = 'LicOwnerName' and DefaultValue='True'")
        lblEmailAddress.Text = ExecScalar("SELECT MContact FROM systemhardware")
        lblLicenses.Text = ExecScalar("SELECT Licenses FROM systemhardware")
        lblInstalled.Text = ExecScalar("SELECT ProductInstalledVersion FROM systemhardware")
    End Sub


    ''' <summary>
    ''' Adds one item per LicUser row: the Description becomes the item text (compared with the
    ''' machine name on right-click), and the ID is kept in Tag for release. If the query fails, the
    ''' list is left as it was, because Clear runs only after the query succeeds.
    ''' </summary>
    Private Sub ShowWks()
        Dim iSQL As String
        Dim idb As DataSet
        Dim itm As ListViewItem
        Try
            iSQL = "SELECT * FROM systemvariables WHERE SystemValue = 'LicUser'"
            idb = DBTools.ExecQuery(iSQL)
            Me.lstStations.Items.Clear()
            For Each r As DataRow In idb.Tables(0).Rows
                itm = New ListViewItem
                itm.Text = CType(r.Item("Description"), String)
                itm.Tag = r.Item("ID")
                itm.ToolTipText = "User connected from " & r.Item("ActualValue")
                itm.ImageIndex = 0
                Me.lstStations.Items.Add(itm)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK)
            Exit Sub
        End Try
    End Sub
End Class
