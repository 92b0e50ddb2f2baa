Imports System.Net
Imports System.IO

Public Class clsAutoDownload

    Private _remotepath As String = String.Empty
    ''' <summary>
    ''' Name of the version file read from RemotePath. GetUpdates expects its content as
    ''' version|file, with the version in four dot-separated parts.
    ''' </summary>
    Private _updatefile As String = "updates.txt"
    Private _errormsg As String = String.Empty
    Private _productInfo As String = String.Empty
    ''' <summary>
    ''' Full path of the downloaded installer. GetUpdates or CheckForLocalUpdate sets it,
    ''' CleanRestart starts it, and PrepareForRestart saves it across restarts.
    ''' </summary>
    Private _localPath As String = String.Empty
    Private _AppTempPath As String = String.Empty


    ''' <summary>
    ''' Deletes the marker written by PrepareForRestart and starts the program at LocalPath, so a
    ''' call that sets LocalPath must come first.
    ''' </summary>
    Public Sub CleanRestart()
        If File.Exists(Path.Combine(AppTempPath, "CleanRestart.txt")) Then
            File.Delete(Path.Combine(AppTempPath, "CleanRestart.txt"))
        End If
        Process.Start(_localPath)
    End Sub

    ''' <summary>
    ''' Reads the path stored in CleanRestart.txt into LocalPath and returns True only when that
    ''' file exists. A missing marker or missing file returns Nothing, which is False, though
    ''' LocalPath is still replaced whenever the marker exists.
    ''' </summary>
    Public Function CheckForLocalUpdate() As Boolean

        If File.Exists(Path.Combine(AppTempPath, "CleanRestart.txt")) Then
            'PrepareForRestart caught
            Dim rd As New StreamReader(Path.Combine(AppTempPath, "CleanRestart.txt"))
            Dim restartpath As String = rd.ReadToEnd()
            rd.Close()
            _localPath = restartpath
            If File.Exists(_localPath) Then Return True
        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' Creates AppTempPath if needed and replaces the marker with the current LocalPath, so a later
    ''' CheckForLocalUpdate can find the download.
    ''' </summary>
    Public Sub PrepareForRestart()
        If Not Directory.Exists(AppTempPath) Then Directory.CreateDirectory(AppTempPath)
        If File.Exists(Path.Combine(AppTempPath, "CleanRestart.txt")) Then
            File.Delete(Path.Combine(AppTempPath, "CleanRestart.txt"))
        End If
        Dim rd As New StreamWriter(Path.Combine(AppTempPath, "CleanRestart.txt"))
        rd.Write(_localPath)
        rd.Close()
    End Sub
    Public Function GetUpdates() As Boolean

        Dim wc As New WebClient
        Dim versioninfo As String
        Try
            versioninfo = wc.DownloadString(RemotePath & UpdateFileName)
            ' Removing line breaks keeps a trailing newline out of the file name after the bar.
            versioninfo = Replace(versioninfo, vbNewLine, String.Empty)
            Dim updateinfo() As String = Split(versioninfo, "|")
            If convToNumber(updateinfo(0)) > convToNumber(ProductVersionInfo) Then
                If MessageBox.Show("Updates detected in version [" & updateinfo(0) & "], proceed to update?", "Software updates", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    _localPath = Path.Combine(AppTempPath, Path.GetFileName(updateinfo(1)))
                    ' The download is saved in AppTempPath under the last part of the remote name.
                    ' Declining, or having no newer version, reaches End Function and returns
                    ' False.
                    Return GetUpdate(RemotePath & updateinfo(1), _localPath)
                End If

            Else
                MessageBox.Show("There aren't any updates currently.", "Software updates", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' Errors are rethrown as a new exception with the same message and the original as
            ' InnerException.
            Throw New Exception(ex.Message, ex)
        Finally
            wc.Dispose()
        End Try
    End Function

    Private Function GetUpdate(ByVal remotefile As String, ByVal localfile As String) As Boolean
        Dim length As Integer
        Const bufferlen As Integer = 1024
        Dim buffer(bufferlen - 1) As Byte
        Dim objWReq As WebRequest = Nothing
        Dim objWResp As WebResponse = Nothing
        Dim objReader As Stream = Nothing
        Dim downloadcount As Integer
        Dim objWriter As Stream = Nothing
        Dim p As New frmProgress

        Try
            objWReq = WebRequest.Create(remotefile)
            objWResp = objWReq.GetResponse()

            objReader = objWResp.GetResponseStream()
            ' The progress bar is sized to the reported content length, and Value only moves while
            ' it is below Maximum, so it stays in range.
            p.GetProgressBar().Maximum = CInt(objWResp.ContentLength)
            p.GetProgressBar().Value = 0
            downloadcount = 0

            p.TopMost = True
            p.Show()
            objWriter = File.Create(localfile)
            Do
                length = objReader.Read(buffer, 0, bufferlen)
                If length <= 0 Then Exit Do
                objWriter.Write(buffer, 0, length)
                downloadcount += length
                If downloadcount < p.GetProgressBar().Maximum Then p.GetProgressBar().Value = downloadcount
                ' DoEvents lets the progress form repaint while the 1024-byte chunks are copied on
                ' the calling thread.
                Application.DoEvents()
            Loop
            objReader.Close()
            objWriter.Close()
            p.Dispose()
            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If objReader IsNot Nothing Then objReader.Dispose()
            If objWriter IsNot Nothing Then objWriter.Dispose()
            p.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Needs at least four dot-separated numeric parts, and fewer raise an index error. Each part
    ''' is padded to five digits.
    ''' </summary>
    Private Function convToNumber(ByVal _s As String) As String
        Dim avNumbers() As String = Split(_s, ".")
        Dim formatString As String = "{0:00000}{1:00000}{2:00000}{3:00000}"
        Return String.Format(formatString, Int(avNumbers(0)), Int(avNumbers(1)), Int(avNumbers(2)), Int(avNumbers(3)))
    End Function

    Public Property AppTempPath() As String
        Get
            Return _AppTempPath
        End Get
        Set(ByVal value As String)
            _AppTempPath = value
        End Set
    End Property
    Public ReadOnly Property LocalPath() As String
        Get
            Return _localPath
        End Get
    End Property

    Public Property ProductVersionInfo() As String
        Get
            Return _productInfo
        End Get
        Set(ByVal value As String)
            _productInfo = value
        End Set
    End Property

    Public Property RemotePath() As String
        Get
            Return _remotepath
        End Get
        Set(ByVal value As String)
            _remotepath = value
        End Set
    End Property
    Public Property UpdateFileName() As String
        Get
            Return _updatefile
        End Get
        Set(ByVal value As String)
            _updatefile = value
        End Set
    End Property
    Public Property ErrorMessage() As String
        Get
            Return _errormsg
        End Get
        Set(ByVal value As String)
            _errormsg = value
        End Set
    End Property
End Class
