Imports Microsoft.Win32
Imports System.Security.Permissions
Imports System.IO
Imports System.IO.Path
Imports System.Windows.Forms.Application

Public Class clsPlugin

    Private _app_reg As Microsoft.Win32.RegistryKey
    Private _keyLocation As String
    Private _DBInfo As String
    Private _HBInfo As iMonitor.HeartBeatInfo
    Private _vinfo As String
    Private _trial As Boolean
    Private _trialSpan As Integer
    Private _regName As String
    Private _regEmail As String

    Public Sub New()
        ' The registry root is ClassesRoot and the key file is iMonitor.inf beside the executable.
        ' DBInfo must be set before Init, BizInfo or Update.
        Me._app_reg = Microsoft.Win32.Registry.ClassesRoot
        Me._keyLocation = Combine(StartupPath, "iMonitor.inf")
        Me._HBInfo = New iMonitor.HeartBeatInfo
        Me._trial = False
        Me._regName = String.Empty
        Me._regEmail = String.Empty
    End Sub

    Public ReadOnly Property DaysLeft() As Integer
        Get
            Return _trialSpan
        End Get
    End Property
    Public ReadOnly Property isTrial() As Boolean
        Get
            Return _trial
        End Get
    End Property
    Public WriteOnly Property DBInfo() As String
        Set(ByVal value As String)
            Me._DBInfo = value
        End Set
    End Property
    Public ReadOnly Property vInfo() As String
        Get
            Return _vinfo
        End Get
    End Property
    Public ReadOnly Property RegBizName() As String
        Get
            Return _regName
        End Get
    End Property
    Public ReadOnly Property RegBizEmail() As String
        Get
            Return _regEmail
        End Get
    End Property

    ''' <summary>
    ''' Fills the HeartBeatInfo with the DBInfo file, the key file, the hive, the key's name and
    ''' "AuthObj", then asks HeartBeat in turn for InitStatus, isAlive and CanRun.
    ''' </summary>
    Public Function Init() As Boolean
        Me._HBInfo.HBInfo = New System.IO.FileInfo(Me._DBInfo)
        Me._HBInfo.KeyHole = New System.IO.FileInfo(Me._keyLocation)
        Me._HBInfo.Root = RegistryHive.ClassesRoot
        Me._HBInfo.path = Me._app_reg.ToString
        Me._HBInfo.name = "AuthObj"

        Dim _hbID As New iMonitor.HeartBeat
        _hbID.OneOneThousand = 30
        _hbID.TwoOneThousand = Me._HBInfo
        Try
            If _hbID.InitStatus() = True Then
                If _hbID.isAlive() Then
                    If _hbID.CanRun() Then
                        Me._vinfo = extractREG(Me._HBInfo.HBInfo.FullName)

                        ' vInfo has already been built from the DBInfo file. A Job of 1 marks a
                        ' trial and DaysLeft takes RetireIn; any other Job leaves the trial flag
                        ' as it was.
                        If _hbID.Job = 1 Then
                            Me._trial = True
                            Me._trialSpan = _hbID.RetireIn
                        End If

                        Return True
                    Else
                        ' When CanRun is False, this sets trial with DaysLeft -1 and returns
                        ' False. A False InitStatus or isAlive falls through to End Function,
                        ' which also returns False and leaves vInfo unchanged.
                        Me._trial = True
                        Me._vinfo = "Error reading registration from database."
                        Me._trialSpan = -1
                        Return Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            ' The exception is not thrown on; its message goes to vInfo and Init returns False.
            Me._vinfo = ex.Message
            Return Nothing
        Finally
            ' The FileInfo references are cleared on every path, and the next Init sets them
            ' again.
            Me._HBInfo.KeyHole = Nothing
            Me._HBInfo.HBInfo = Nothing
            _hbID = Nothing
        End Try

    End Function
    Public Sub BizInfo()
        Dim dsinfo As iMonitor.RegDetails = New iMonitor.RegDetails
        dsinfo.ReadXml(Me._DBInfo)
        ' Takes name and email from the first row of the DBInfo XML; a file with no rows throws.
        Me._regName = CType(dsinfo.Tables(0).Rows(0), iMonitor.RegDetails.RegDetailsRow).name
        Me._regEmail = CType(dsinfo.Tables(0).Rows(0), iMonitor.RegDetails.RegDetailsRow).email

    End Sub

    Private Function extractREG(ByVal RegInfo As String) As String
        Dim dsREG As iMonitor.RegDetails = New iMonitor.RegDetails
        dsREG.ReadXml(RegInfo)
        Dim drREG As iMonitor.RegDetails.RegDetailsRow = dsREG.Tables(0).Rows(0)
        Dim sREG As String = String.Empty
        ' An empty trans_id gives the error text. Otherwise the text lists name and email and the
        ' vInfo column minus one, so a stored 3 shows as registered for 2.
        If drREG.trans_id = String.Empty Then
            sREG = "There was an error retrieving registration information."
        Else
            sREG += "Copy protected to[" & vbNewLine
            sREG += "Name:" & drREG.name & vbNewLine
            sREG += "Email:" & drREG.email & vbNewLine
            sREG += "]" & vbNewLine
            sREG += "License registered for " & CInt(drREG.vInfo) - 1 & vbNewLine
        End If
        Return sREG
    End Function

    Public Function Update(ByVal sFilePath As String) As Boolean
        Dim permToSave As FileIOPermission
        Try
            permToSave = New FileIOPermission(FileIOPermissionAccess.Write, Me._DBInfo)
            ' Write permission on DBInfo is asserted before the supplied file overwrites it, and
            ' Init runs again so the status and vInfo reflect the new file.
            permToSave.Assert()

            File.Copy(sFilePath, Me._DBInfo, True)
            Return Init()
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
    End Function

End Class
