<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRemEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.btOK = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.txtOtherReminder = New System.Windows.Forms.TextBox
        Me.cmbReminderDesc = New System.Windows.Forms.ComboBox
        Me.lblRemDesc = New System.Windows.Forms.Label
        Me.lblRemDate = New System.Windows.Forms.Label
        Me.dtReminderDate = New System.Windows.Forms.DateTimePicker
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.GroupControl1.Controls.Add(Me.CheckBox2)
        Me.GroupControl1.Controls.Add(Me.CheckBox1)
        Me.GroupControl1.Controls.Add(Me.btOK)
        Me.GroupControl1.Controls.Add(Me.btCancel)
        Me.GroupControl1.Controls.Add(Me.txtOtherReminder)
        Me.GroupControl1.Controls.Add(Me.cmbReminderDesc)
        Me.GroupControl1.Controls.Add(Me.lblRemDesc)
        Me.GroupControl1.Controls.Add(Me.lblRemDate)
        Me.GroupControl1.Controls.Add(Me.dtReminderDate)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(419, 139)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Edit Reminder"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(8, 54)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(139, 17)
        Me.CheckBox2.TabIndex = 15
        Me.CheckBox2.Text = "Non Date  Reminder"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(8, 26)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(130, 17)
        Me.CheckBox1.TabIndex = 14
        Me.CheckBox1.Text = "Date Based Reminder"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Enabled = False
        Me.btOK.Location = New System.Drawing.Point(254, 105)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 13
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(335, 105)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 12
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'txtOtherReminder
        '
        Me.txtOtherReminder.Location = New System.Drawing.Point(151, 79)
        Me.txtOtherReminder.Name = "txtOtherReminder"
        Me.txtOtherReminder.Size = New System.Drawing.Size(259, 20)
        Me.txtOtherReminder.TabIndex = 11
        Me.txtOtherReminder.Visible = False
        '
        'cmbReminderDesc
        '
        Me.cmbReminderDesc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReminderDesc.Enabled = False
        Me.cmbReminderDesc.FormattingEnabled = True
        Me.cmbReminderDesc.Items.AddRange(New Object() {"Call", "Email", "Meeting", "Other"})
        Me.cmbReminderDesc.Location = New System.Drawing.Point(151, 52)
        Me.cmbReminderDesc.Name = "cmbReminderDesc"
        Me.cmbReminderDesc.Size = New System.Drawing.Size(259, 21)
        Me.cmbReminderDesc.TabIndex = 10
        '
        'lblRemDesc
        '
        Me.lblRemDesc.Location = New System.Drawing.Point(5, 55)
        Me.lblRemDesc.Name = "lblRemDesc"
        Me.lblRemDesc.Size = New System.Drawing.Size(140, 16)
        Me.lblRemDesc.TabIndex = 9
        Me.lblRemDesc.Text = "Reminder Description"
        '
        'lblRemDate
        '
        Me.lblRemDate.Location = New System.Drawing.Point(5, 27)
        Me.lblRemDate.Name = "lblRemDate"
        Me.lblRemDate.Size = New System.Drawing.Size(111, 16)
        Me.lblRemDate.TabIndex = 7
        Me.lblRemDate.Text = "Reminder Date"
        '
        'dtReminderDate
        '
        Me.dtReminderDate.Enabled = False
        Me.dtReminderDate.Location = New System.Drawing.Point(151, 23)
        Me.dtReminderDate.Name = "dtReminderDate"
        Me.dtReminderDate.Size = New System.Drawing.Size(259, 20)
        Me.dtReminderDate.TabIndex = 8
        '
        'frmRemEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(419, 139)
        Me.Controls.Add(Me.GroupControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmRemEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmRemEdit"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents txtOtherReminder As System.Windows.Forms.TextBox
    Friend WithEvents cmbReminderDesc As System.Windows.Forms.ComboBox
    Friend WithEvents lblRemDesc As System.Windows.Forms.Label
    Friend WithEvents lblRemDate As System.Windows.Forms.Label
    Friend WithEvents dtReminderDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
End Class
