Imports System.Drawing.Drawing2D

Public Class frmAbout
    Dim strAboutTitle As String = String.Format(My.Resources.AboutTitle, My.Application.Info.Title)  '"About {0}"
    Dim strVersion As String = String.Format(My.Resources.VersionText, My.Application.Info.Version.ToString) '"Version {0}"
    Dim blnIsSplash As Boolean = False
    Dim isManuallyClosed As Boolean = False
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        Me.Text = strAboutTitle
        Me.version.Text = strVersion

        If blnIsSplash Then
            isManuallyClosed = True
            Me.Timer1.Enabled = True
        End If
    End Sub
    Public WriteOnly Property IsSplash() As Boolean
        Set(value As Boolean)
            blnIsSplash = value
            ' Set after the constructor has run, so the timer is started here.
            isManuallyClosed = value
            Me.Timer1.Enabled = value
        End Set
    End Property

    Public ReadOnly Property GetOkButton() As Button
        Get
            Return OKButton
        End Get
    End Property

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' A tick with the flag set only clears it, so disposal happens on the next tick. At the
        ' 20000 ms interval that is 40 seconds after the timer starts.
        If isManuallyClosed Then
            isManuallyClosed = False
        Else
            ' Dispose closes the form and frees it, so this instance cannot be shown again.
            Me.Dispose()
        End If
    End Sub
End Class
