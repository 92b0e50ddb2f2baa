<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucOfficeview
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucOfficeview))
        Me.officeView = New AxDSOFramer.AxFramerControl()
        CType(Me.officeView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'officeView
        '
        Me.officeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.officeView.Enabled = True
        Me.officeView.Location = New System.Drawing.Point(0, 0)
        Me.officeView.Name = "officeView"
        Me.officeView.OcxState = CType(resources.GetObject("officeView.OcxState"), System.Windows.Forms.AxHost.State)
        Me.officeView.Size = New System.Drawing.Size(668, 381)
        Me.officeView.TabIndex = 0
        '
        'ucOfficeview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.officeView)
        Me.Name = "ucOfficeview"
        Me.Size = New System.Drawing.Size(668, 381)
        CType(Me.officeView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents officeView As AxDSOFramer.AxFramerControl
End Class
