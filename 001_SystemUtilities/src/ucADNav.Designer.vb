<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucADNav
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
      Me.ADList = New System.Windows.Forms.CheckedListBox
      Me.SuspendLayout()
      '
      'ADList
      '
      Me.ADList.Dock = System.Windows.Forms.DockStyle.Fill
      Me.ADList.FormattingEnabled = True
      Me.ADList.Location = New System.Drawing.Point(0, 0)
      Me.ADList.Name = "ADList"
      Me.ADList.Size = New System.Drawing.Size(427, 319)
      Me.ADList.TabIndex = 0
      '
      'ucADNav
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.Controls.Add(Me.ADList)
      Me.Name = "ucADNav"
      Me.Size = New System.Drawing.Size(427, 321)
      Me.ResumeLayout(False)

   End Sub
   Friend WithEvents ADList As System.Windows.Forms.CheckedListBox

End Class
