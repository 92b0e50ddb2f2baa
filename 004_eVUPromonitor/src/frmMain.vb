Imports SystemUtilities
Imports DevExpress.XtraEditors

Public Class frmMain

#Region "Form Functions"
    Private Sub CloseDisplayButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseDisplayButton.Click
        ' When the form is shown with ShowDialog, setting DialogResult closes it and hands OK back
        ' to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rScreen As Rectangle = SystemInformation.WorkingArea
        ' Puts the form's bottom-right corner on the working area's bottom-right corner, e.g. a
        ' 1920x1040 area at 0,0 and a 400x300 form give (1520, 740).
        Dim loc_x As Integer = rScreen.Left + rScreen.Width - Me.Width
        Dim loc_y As Integer = rScreen.Top + rScreen.Height - Me.Height
        Me.Location = New Point(loc_x, loc_y)

        Me.ReminderView.ShowView = True
    End Sub

    ''' <summary>
    ''' Each document ID raised by ReminderView opens its own modal viewer, which blocks this form
    ''' until it closes.
    ''' </summary>
    Private Sub ReminderView_DocID(ByVal DocID As Long) Handles ReminderView.DocID
        Dim DocView As New frmView
        DocView.DocID = DocID

        DocView.StartPosition = FormStartPosition.CenterScreen
        DocView.ShowDialog(Me)
        ' A form closed after ShowDialog is not disposed automatically, so it is disposed here.
        DocView.Dispose()
    End Sub
#End Region

End Class
