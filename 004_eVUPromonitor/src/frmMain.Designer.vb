<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.GroupDisplay = New DevExpress.XtraEditors.GroupControl()
        Me.ReminderView = New SystemUtilities.ucReminderView()
        Me.CloseDisplayButton = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.GroupDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupDisplay.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupDisplay
        '
        Me.GroupDisplay.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.GroupDisplay.Controls.Add(Me.ReminderView)
        Me.GroupDisplay.Controls.Add(Me.CloseDisplayButton)
        Me.GroupDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupDisplay.Location = New System.Drawing.Point(0, 0)
        Me.GroupDisplay.Name = "grpDisplay"
        Me.GroupDisplay.Size = New System.Drawing.Size(337, 377)
        Me.GroupDisplay.TabIndex = 0
        Me.GroupDisplay.Text = "Nhắc việc"
        '
        'ReminderView
        '
        Me.ReminderView.Location = New System.Drawing.Point(5, 23)
        Me.ReminderView.Name = "UcReminderView1"
        Me.ReminderView.Size = New System.Drawing.Size(326, 322)
        Me.ReminderView.TabIndex = 1
        '
        'CloseDisplayButton
        '
        Me.CloseDisplayButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseDisplayButton.Location = New System.Drawing.Point(257, 349)
        Me.CloseDisplayButton.Name = "btHideDisplay"
        Me.CloseDisplayButton.Size = New System.Drawing.Size(75, 23)
        Me.CloseDisplayButton.TabIndex = 0
        Me.CloseDisplayButton.Text = "Đóng"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(337, 377)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupDisplay)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMain"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Nhắc việc"
        CType(Me.GroupDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupDisplay.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupDisplay As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ReminderView As SystemUtilities.ucReminderView
    Friend WithEvents CloseDisplayButton As DevExpress.XtraEditors.SimpleButton

End Class
