Imports System.IO
Imports System.Security.Principal
Imports System.Runtime.InteropServices
Imports System.DirectoryServices
Imports Microsoft.Win32

Public Class mySystem
    Private Shared mySystemTitle As String
    Private Shared cAppName As String = "Zalrovia"
    ''' <summary>
    ''' All three folders sit in a subfolder named by cAppName under the all-users application data
    ''' folder. InitDesktop creates them.
    ''' </summary>
    Private Shared AppUpdatePath As String = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), cAppName), "updates")
    Private Shared AppDBPath As String = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), cAppName), "db")
    Private Shared AppWorkingDir As String = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), cAppName), "wd")
    ''' <summary>
    ''' Starts True and is cleared only by InitDesktop, on an expired trial, no spare seat or an
    ''' init error.
    ''' </summary>
    Private Shared _boolSystemFull As Boolean = True
    ''' <summary>
    ''' Set by InitDesktop when the start has to stop; callers see it through StartUpError.
    ''' </summary>
    Private Shared noStartup As Boolean = False

    Public Shared ReadOnly Property ApplicationName() As String
        Get
            Return cAppName
        End Get
    End Property

    Public Shared ReadOnly Property ApplicationDBPath() As String
        Get
            Return AppDBPath
        End Get
    End Property

    Public Shared ReadOnly Property ApplicationWorkingDir() As String
        Get
            Return AppWorkingDir
        End Get
    End Property

    Public Shared ReadOnly Property ApplicationUpdateDir() As String
        Get
            Return AppUpdatePath
        End Get
    End Property

    Public Shared ReadOnly Property SystemTitle() As String
        Get
            ' mySystemTitle is Nothing until InitDesktop sets it, and concatenating Nothing adds
            ' nothing, so before that the title is just the application name.
            Return cAppName + mySystemTitle
        End Get
    End Property

    Public Shared ReadOnly Property SystemFull() As Boolean
        Get
            Return _boolSystemFull
        End Get
    End Property

    Public Shared ReadOnly Property StartUpError() As Boolean
        Get
            Return noStartup
        End Get
    End Property

    Public Shared Sub TriggerTask(ByVal itype As TriggerType)
        Select Case itype
            Case TriggerType.CheckForUpdates
                CheckForUpdates()
            Case TriggerType.Blog
                OpenWebSite("https://blog.zalrovia.example/posts")
            Case TriggerType.EmailSupport
                OpenWebSite("mailto:support@zalrovia.example")
            Case TriggerType.GoogleGroup
                OpenWebSite("https://groups.google.com/d/forum/zalrovia")
            Case TriggerType.helpFile
                ' The help file path goes through the same shell launch as the web addresses, so
                ' it opens with whatever handler the system has for that file type.
                OpenWebSite(Path.Combine(Application.StartupPath, "watchHelp.chm"))
            Case TriggerType.OpenWebSite
                OpenWebSite("http://www.zalrovia.example")
            Case TriggerType.Buylicense
                OpenWebSite("http://www.zalrovia.example/HowtoBuy.php")
        End Select
    End Sub

    Private Shared Sub CheckForUpdates()
        ' The downloader is given the check address, the running version and the update folder
        ' before GetUpdates is asked.
        Dim myDownProp As New clsAutoDownload
        With myDownProp
            .RemotePath = "http://updates.zalrovia.example/checkversion.php"
            .ProductVersionInfo = My.Application.Info.Version.ToString
            .AppTempPath = AppUpdatePath
        End With
        Try
            If myDownProp.GetUpdates Then
                If MessageBox.Show("A Service Pack is available and can be installed now, if you proceed this application will be closed and the update will start" + vbNewLine + vbNewLine +
                        "Do you want to install it now" + vbNewLine + vbNewLine + "or would you like to be asked when the application closes?", _
                        "Service Pack available", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' Yes restarts into the update and exits. No calls PrepareForRestart, matching
                    ' the prompt's offer to ask again when the application closes.
                    myDownProp.CleanRestart()
                    Application.Exit()
                Else
                    myDownProp.PrepareForRestart()
                End If
            End If
        Catch ex As Exception
            ' Errors from the update check are logged and shown but do not stop the application.
            LogError(ex, TraceEventType.Error, mcErrMsgBoxCaption, MessageBoxIcon.Error, MessageBoxButtons.OK)
        End Try

    End Sub

    Private Shared Sub OpenWebSite(ByVal itarget As String)
        Try
            ' Mono's shell execute reaches no handler for a URL or document; xdg-open is the desktop's.
            If Environment.OSVersion.Platform = PlatformID.Unix Then System.Diagnostics.Process.Start("xdg-open", """" & itarget & """") Else System.Diagnostics.Process.Start(itarget)
        Catch ex As Exception
            ' Launch failures are reported under the help caption rather than thrown to the
            ' caller.
            LogError(ex, TraceEventType.Error, mcErrMsgBoxHelpCaption, MessageBoxIcon.Error, MessageBoxButtons.OK)
        End Try
    End Sub

    ' Start SUBS/FUNCTIONS 
    ''' <summary>
    ''' Initialises Startup data on this system
    ''' </summary>
    ''' <remarks>Initialises Folder Structure, DB and Licence information and sets the application title.</remarks>
    Public Shared Function InitDesktop() As Integer

        'Create the application working directory
        If Not Directory.Exists(ApplicationWorkingDir) Then
            Directory.CreateDirectory(ApplicationWorkingDir)
        End If

        'Create the application Update directory
        If Not Directory.Exists(ApplicationUpdateDir) Then
            Directory.CreateDirectory(ApplicationUpdateDir)
        End If

        'Create the application DB directory
        If Not Directory.Exists(ApplicationDBPath) Then
            ' A missing DB folder marks a first run, where a server must be chosen. On cancel the
            ' folder is removed again, so the prompt returns on the next start.
            Directory.CreateDirectory(ApplicationDBPath)
            If Not ConnectToServer() Then
                Directory.Delete(ApplicationDBPath)
                Application.Exit()
                ' No message loop runs yet, so the start is ended through StartUpError.
                noStartup = True
                ' The result here is 0, the same as a normal start, so StartUpError is what tells
                ' the two apart.
                Exit Function
            End If
        End If

        'From INI file read server info
        ServerString = GetServerString()

        ' The licence outcome sets the title and flags. Info "12" gives " Client (Trial, 12 days
        ' left)" after the name. EVAL_EXPIRED returns 2 and leaves noStartup False but SystemFull
        ' False. LIC_STARTUP changes nothing, while NO_SPARE_LICENSE and INIT_ERROR set noStartup.
        ' Every path without Return gives 0.
        Select Case myAuthLib.Startup
            Case myAuthLib.StartupActions.EVAL_STARTUP
                mySystemTitle = " Client (Trial, " + myAuthLib.Info + " days left)"
            Case myAuthLib.StartupActions.EVAL_EXPIRED
                mySystemTitle = " Client (Trial expired)"
                _boolSystemFull = False
                Return 2
            Case myAuthLib.StartupActions.LIC_STARTUP
            Case myAuthLib.StartupActions.NO_SPARE_LICENSE
                MessageBox.Show("System Full, All licensed seat are used", "Client Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _boolSystemFull = False
                noStartup = True
            Case myAuthLib.StartupActions.INIT_ERROR
                _boolSystemFull = False
                noStartup = True
        End Select

    End Function

    Private Shared Function GetServerString() As String
        ' Reads key db of section db from system.ini in the DB folder, the same entry that
        ' ConnectToServer writes.
        Dim iFile As New INIFile(Path.Combine(ApplicationDBPath, "system.ini"))
        Dim myVal As String

        myVal = iFile.GetValue("db", "db")
        Return myVal
    End Function

    Private Shared Function ConnectToServer() As Boolean
        Dim iSect As Section
        Dim iKey As Key
        Dim iFile As INIFile
        Dim MachineDBSrv As String = String.Empty

        ' Only the presence of db.ip beside the executable is tested. It pre-fills the dialog with
        ' DBSERVER, and the file's content is not read.
        If File.Exists(Path.Combine(Application.StartupPath, "db.ip")) Then
            MachineDBSrv = "DBSERVER"
        End If

        Dim mySrv As New frmServerSelect

        If Not MachineDBSrv = String.Empty Then
            mySrv.Server = MachineDBSrv
        End If

        If mySrv.ShowDialog = DialogResult.OK Then
            MachineDBSrv = mySrv.Server

            ' Port 3306 is left off the stored value, and any other port is appended, e.g. server
            ' SRV with port 3307 is stored as SRV:3307.
            If Not mySrv.ServerPort = 3306 Then
                MachineDBSrv = MachineDBSrv & ":" & mySrv.ServerPort
            End If

            mySrv.Dispose()
        Else
            MessageBox.Show("No connection, the application is not capable of opening the connection to the server, try manually", _
                            "Info", MessageBoxButtons.OK, MessageBoxIcon.Error)
            mySrv.Dispose()
            Return False
        End If

        ' The INI is built from scratch with only section db holding key db, whose value is the
        ' chosen server string.
        iFile = New INIFile
        iSect = New Section("db")

        iKey = New Key
        iKey.Name = "db"
        iKey.Value = MachineDBSrv

        iSect.Keys.Add(iKey)
        iFile.Sections.Add(iSect)
        iFile.SaveFile(Path.Combine(ApplicationDBPath, "system.ini"))

        Return True
    End Function

    Public Shared Function GetAllowedProfileSQL() As String
        Try
            Dim allowedProfiles As String = String.Empty

            ' Looks for a person account whose name equals the Windows user name, loading only its
            ' memberOf values.
            Dim Dse As New DirectorySearcher
            Dse.Filter = "(&(objectClass=user)(objectCategory=person)(name=" & Environment.UserName & "))"
            Dse.PropertiesToLoad.Add("memberOf")
            Dim sr As SearchResult = Dse.FindOne

            With sr
                For Each prName As String In .Properties.PropertyNames
                    For iP As Integer = 0 To .Properties(prName).Count - 1
                        If prName.ToLower.StartsWith("memberof") Then
                            ' Each memberOf entry is a distinguished name. Splitting on commas and
                            ' keeping the cn= parts yields group names, e.g.
                            ' CN=Sales,OU=Groups,DC=corp gives <Sales>, and each name is added
                            ' once.
                            For Each ist As String In .Properties(prName)(iP).ToString.Split(",")
                                If ist.ToLower.StartsWith("cn=") Then
                                    If Not allowedProfiles.Contains("<" + ist.Replace("CN=", String.Empty) + ">") Then
                                        allowedProfiles = allowedProfiles + "<" + ist.Replace("CN=", String.Empty) + ">,"
                                    End If
                                Else
                                    Continue For
                                End If
                            Next
                        End If
                    Next
                Next
            End With

            ' The trailing comma is cut, so groups Sales and Admins give "<Sales>,<Admins>". No
            ' groups gives Nothing, and a failed search is logged and also gives Nothing.
            If Not allowedProfiles.Length = 0 Then
                Return allowedProfiles.Substring(0, allowedProfiles.Length - 1)
            End If

            Return Nothing
        Catch ex As Exception
            LogError(ex, TraceEventType.Error, mcErrMsgQueryCaption, MessageBoxIcon.Error, MessageBoxButtons.OK)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gets a string containing the MySQL path from the INI file in DBPath
    ''' </summary>
    ''' <returns>String the mysql Server Path or String.Empty</returns>
    ''' <remarks>If not present, a default path is returned</remarks>
    Public Shared Function GetMySQLPATH() As String
        Dim iFile As New INIFile(Path.Combine(ApplicationDBPath, "system.ini"))
        Try
            Return iFile.GetValue("mysql", C_DEFMYSQLPATH)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    Public Shared Function GetTempFileName(ByVal FileExtension As String) As String
        ' The empty file that GetTempFileName creates is deleted at once, and only its name is
        ' reused with the new extension, e.g. tmp1A2B.tmp with "pdf" gives tmp1A2B.pdf. The name
        ' comes back without a folder, and nothing is left on disk.
        Dim myDummyFileName As String = Path.GetTempFileName

        Try
            File.Delete(myDummyFileName)
            Dim myFile As New FileInfo(myDummyFileName)

            Return myFile.Name.Replace(myFile.Extension, "." + FileExtension)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Function GetIconIndexValue(ByVal FileExtension As String) As Integer
        ' Case and leading dots are ignored, so ".DOCX" and "docx" both give 3, and unlisted
        ' extensions give -1.
        Select Case FileExtension.ToLower.TrimStart("."c)
            Case "doc", "docx", "dot", "dotx"
                Return 3
            Case "xls", "xlsx", "xlt", "xlam", "xlsb", "xlsm", "xltm", "xlw"
                Return 4
            Case "ppt", "pptx", "pps", "ppsx", "pptm", "potx", "pot"
                Return 5
            Case "pdf", "jpg", "png", "tif", "tiff", "bmp", "jpeg", "gif"
                Return 6
            Case "txt", "rtf", "xml"
                Return 7
            Case "zip", "rar"
                Return 8
            Case "msg"
                Return 9
            Case Else
                Return -1
        End Select
    End Function

    Public Shared Function SupportedFileExtensions() As String
        ' Each entry is wrapped in angle brackets and followed by a comma. The Office groups are
        ' added only when their registry association exists, so with only Word present the result
        ' runs "<pdf>,<doc>,…,<dotm>,<rtf>,…,<ps>".
        Dim allExtensions As String = "<pdf>,"
        Dim wordExtensions As String = "<doc>,<docx>,<docm>,<dotx>,<dotm>,"
        Dim excelExtensions As String = "<xls>,<xlsx>,<xlsm>,<xltx>,<xlam>,"
        Dim powerPointExtensions As String = "<ppt>,<pptx>,<pptm>,<potx>,<potm>,"
        Dim rtfExtensions As String = "<rtf>,<txt>,<rtx>,<xml>,<xsd>,<zip>,<rar>,<eml>,<msg>,"
        Dim imageExtensions As String = "<tiff>,<tif>,<jpg>,<jpeg>,<jpe>,<gif>,<gfa>,<bmp>,<dib>,<png>,<ps>,"

        Dim tmpAck As String = Nothing

        tmpAck = allExtensions

        If CheckForAssociation(OfficeApp.Word) Then
            tmpAck = tmpAck + wordExtensions
        End If
        If CheckForAssociation(OfficeApp.Excel) Then
            tmpAck = tmpAck + excelExtensions
        End If
        If CheckForAssociation(OfficeApp.PowerPoint) Then
            tmpAck = tmpAck + powerPointExtensions
        End If

        tmpAck = tmpAck + rtfExtensions + imageExtensions

        ' The string always starts with pdf and always ends with the image group's comma, so
        ' removing one character removes exactly that trailing comma.
        Return tmpAck.Substring(0, tmpAck.Length - 1)
    End Function

    Public Enum OfficeApp As Integer
        Word = 0
        Excel = 1
        PowerPoint = 2
    End Enum

    Private Shared Function CheckForAssociation(ByVal Appl As OfficeApp) As Boolean
        Dim ans As Boolean
        Dim objs As RegistryKey
        Dim Officekey As RegistryKey
        Dim registrar As String = String.Empty

        ' Each Office application maps to a ProgID under HKEY_CLASSES_ROOT. Only the key's
        ' existence is tested, and the key is closed right after.
        Select Case Appl
            Case OfficeApp.Word
                registrar = "Word.Document.12"
            Case OfficeApp.Excel
                registrar = "Excel.Sheet.12"
            Case OfficeApp.PowerPoint
                registrar = "PowerPoint.Show.12"
        End Select

        objs = Registry.ClassesRoot
        Officekey = objs.OpenSubKey(registrar)

        If Officekey Is Nothing Then
            ans = False
        Else
            ans = True
        End If

        If Officekey IsNot Nothing Then Officekey.Close()
        objs.Close()

        Return ans
    End Function

    ''' <summary>
    ''' Public entry to the same registry test, so callers can ask whether an Office type has an
    ''' association.
    ''' </summary>
    Public Shared Function CanDisplay(ByVal AppType As OfficeApp) As Boolean
        Return CheckForAssociation(AppType)
    End Function

    Public Enum TriggerType As Integer
        helpFile = 0
        Blog = 1
        GoogleGroup = 2
        EmailSupport = 4
        CheckForUpdates = 5
        OpenWebSite = 6
        Buylicense = 7
    End Enum
End Class
