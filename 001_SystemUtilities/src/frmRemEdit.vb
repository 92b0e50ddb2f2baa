' Edits the description and/or date of a stored reminder. Setting ReminderID loads both stored
' values from the Reminder table into the combo box and date picker. The two check boxes choose
' which values the dialog returns. On OK, each checked value is validated and copied into
' ReminderDesc or ReminderDate (the date as DATE_FORMAT text); an unchecked one stays Nothing.
' Callers set ReminderID before showing the form and read the properties after it closes with OK.
Imports System.Windows.Forms
Public Class frmRemEdit


    Private _ReminderDesc As String = Nothing
    Private _ReminderDate As String = Nothing
    Private _ReminderID As Int64

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Assigning the ID reloads the controls at once, so it must happen before the user edits
    ''' anything.
    ''' </summary>
    Public Property ReminderID() As Int64
        Get
            Return _ReminderID
        End Get
        Set(ByVal value As Int64)
            _ReminderID = value
            FillReminderDate(_ReminderID)
        End Set
    End Property

    Public ReadOnly Property ReminderDesc() As String
        Get
            Return _ReminderDesc
        End Get
    End Property

    Public ReadOnly Property ReminderDate() As String
        Get
            Return _ReminderDate
        End Get
    End Property

    Private Sub cmbReminderDesc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbReminderDesc.SelectedIndexChanged
        ' Choosing "Other" shows the free-text box for a description that is not in the list.
        If cmbReminderDesc.SelectedItem.ToString = "Other" Then
            txtOtherReminder.Visible = True
            txtOtherReminder.Focus()
        Else
            txtOtherReminder.Visible = False
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        If CheckBox2.Checked = True Then
            If cmbReminderDesc.SelectedItem.ToString = "Other" And txtOtherReminder.Text = String.Empty Then
                MessageBox.Show("Please enter reminder description!", "Edit Reminder Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' A valid description comes either from the free text or from the selected list item.
            If cmbReminderDesc.SelectedItem.ToString = "Other" Then
                _ReminderDesc = txtOtherReminder.Text
            Else
                _ReminderDesc = cmbReminderDesc.SelectedItem.ToString
            End If
        End If

        If CheckBox1.Checked = True Then
            ' Both dates are taken without their time of day, so any time today gives 0 and passes.
            ' Only earlier days are rejected.
            If DateDiff(DateInterval.Day, Today, dtReminderDate.Value.Date) < 0 Then
                MessageBox.Show("The date in the past cannot be chosen!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            _ReminderDate = dtReminderDate.Value.ToString(DATE_FORMAT)
        End If

        ' Setting DialogResult closes the modal form; each Exit Sub above leaves it open so the
        ' user can correct input.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        dtReminderDate.Enabled = CheckBox1.Checked
        
        SetBtOKEnableState()
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        cmbReminderDesc.Enabled = CheckBox2.Checked
        txtOtherReminder.Enabled = CheckBox2.Checked

        SetBtOKEnableState()
    End Sub

    Private Sub SetBtOKEnableState()
        ' OK needs at least one checked box, so an accepted dialog always returns at least one
        ' value.
        btOK.Enabled = CheckBox1.Checked Or CheckBox2.Checked
    End Sub

    Private Sub FillReminderDate(ByVal RemID As Int64)
        Dim RemDesc As String = CStr(DBTools.ExecScalar("select ReminderDesc from Reminder where ReminderID=" & CStr(RemID)))
        dtReminderDate.Value = CDate(DBTools.ExecScalar("select ReminderDate from Reminder where ReminderID=" & CStr(RemID)))

        'Поиск по списку
        For i = 0 To cmbReminderDesc.Items.Count - 1
            ' The loop does not stop at a match, so if items repeat, the last equal one is
            ' selected.
            If CStr(cmbReminderDesc.Items(i)) = RemDesc Then
                cmbReminderDesc.SelectedIndex = i
            End If
        Next

        ' No list item matched, so the last item is selected and the stored text is placed in the
        ' free-text box.
        If cmbReminderDesc.SelectedIndex = -1 Then
            cmbReminderDesc.SelectedIndex = cmbReminderDesc.Items.Count - 1
            txtOtherReminder.Enabled = False
            txtOtherReminder.Text = RemDesc
        End If

    End Sub

End Class
