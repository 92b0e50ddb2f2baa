<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWebview
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents webView As System.Windows.Forms.WebBrowser

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.webView = New System.Windows.Forms.WebBrowser
        Me.SuspendLayout()
        '
        'webView
        '
        Me.webView.AllowWebBrowserDrop = False
        Me.webView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webView.IsWebBrowserContextMenuEnabled = False
        Me.webView.Location = New System.Drawing.Point(0, 0)
        Me.webView.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webView.Name = "webView"
        Me.webView.Size = New System.Drawing.Size(553, 383)
        Me.webView.TabIndex = 0
        Me.webView.WebBrowserShortcutsEnabled = False
        '
        'ucWebview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.webView)
        Me.Name = "ucWebview"
        Me.Size = New System.Drawing.Size(553, 383)
        Me.ResumeLayout(False)

    End Sub

End Class
