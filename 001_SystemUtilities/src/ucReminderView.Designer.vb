<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucReminderView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucReminderView))
        Me.lstReminderList = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.IconList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctxReminder = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RescheduleReminderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteReminderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxViewDoc = New System.Windows.Forms.ToolStripMenuItem
        Me.split1 = New System.Windows.Forms.ToolStripSeparator
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ctxReminder.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstReminderList
        '
        Me.lstReminderList.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstReminderList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lstReminderList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstReminderList.FullRowSelect = True
        Me.lstReminderList.GridLines = True
        Me.lstReminderList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstReminderList.HideSelection = False
        Me.lstReminderList.Location = New System.Drawing.Point(0, 0)
        Me.lstReminderList.MultiSelect = False
        Me.lstReminderList.Name = "lstReminderList"
        Me.lstReminderList.ShowGroups = False
        Me.lstReminderList.ShowItemToolTips = True
        Me.lstReminderList.Size = New System.Drawing.Size(326, 322)
        Me.lstReminderList.SmallImageList = Me.IconList
        Me.lstReminderList.TabIndex = 0
        Me.lstReminderList.UseCompatibleStateImageBehavior = False
        Me.lstReminderList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 31
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Reminder"
        Me.ColumnHeader2.Width = 201
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Reminder Date"
        Me.ColumnHeader3.Width = 84
        '
        'IconList
        '
        Me.IconList.ImageStream = CType(resources.GetObject("IconList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        Me.IconList.Images.SetKeyName(0, "DocIcon.ico")
        Me.IconList.Images.SetKeyName(1, "PDoc.ico")
        Me.IconList.Images.SetKeyName(2, "XFDOc.ico")
        Me.IconList.Images.SetKeyName(3, "FileCab.ico")
        Me.IconList.Images.SetKeyName(4, "ShelfDoc.ico")
        Me.IconList.Images.SetKeyName(5, "WordDoc.ico")
        '
        'ctxReminder
        '
        Me.ctxReminder.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxViewDoc, Me.split1, Me.RescheduleReminderToolStripMenuItem, Me.ToolStripMenuItem1, Me.DeleteReminderToolStripMenuItem})
        Me.ctxReminder.Name = "ctxReminder"
        Me.ctxReminder.Size = New System.Drawing.Size(198, 104)
        '
        'RescheduleReminderToolStripMenuItem
        '
        Me.RescheduleReminderToolStripMenuItem.Name = "RescheduleReminderToolStripMenuItem"
        Me.RescheduleReminderToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.RescheduleReminderToolStripMenuItem.Text = "Reschedule Reminder..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(194, 6)
        '
        'DeleteReminderToolStripMenuItem
        '
        Me.DeleteReminderToolStripMenuItem.Name = "DeleteReminderToolStripMenuItem"
        Me.DeleteReminderToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.DeleteReminderToolStripMenuItem.Text = "Delete Reminder"
        '
        'ctxViewDoc
        '
        Me.ctxViewDoc.Name = "ctxViewDoc"
        Me.ctxViewDoc.Size = New System.Drawing.Size(197, 22)
        Me.ctxViewDoc.Text = "View Document"
        Me.ctxViewDoc.Visible = False
        '
        'split1
        '
        Me.split1.Name = "split1"
        Me.split1.Size = New System.Drawing.Size(194, 6)
        Me.split1.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 100000
        '
        'ucReminderView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lstReminderList)
        Me.Name = "ucReminderView"
        Me.Size = New System.Drawing.Size(326, 322)
        Me.ctxReminder.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstReminderList As System.Windows.Forms.ListView
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ctxReminder As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RescheduleReminderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteReminderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxViewDoc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents split1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
