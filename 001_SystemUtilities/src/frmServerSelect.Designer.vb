<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServerSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServerSelect))
        Me.InstructionsLabel = New System.Windows.Forms.Label
        Me.PortLabel = New System.Windows.Forms.Label
        Me.ServerLabel = New System.Windows.Forms.Label
        Me.PortUpDown = New System.Windows.Forms.NumericUpDown
        Me.DefaultPortRadio = New System.Windows.Forms.RadioButton
        Me.CustomPortRadio = New System.Windows.Forms.RadioButton
        Me.PortGroup = New System.Windows.Forms.GroupBox
        Me.ServerTextBox = New System.Windows.Forms.TextBox
        Me.CancelBtn = New System.Windows.Forms.Button
        Me.OkButton = New System.Windows.Forms.Button
        CType(Me.PortUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PortGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'InstructionsLabel
        '
        Me.InstructionsLabel.Location = New System.Drawing.Point(12, 9)
        Me.InstructionsLabel.Name = "Label1"
        Me.InstructionsLabel.Size = New System.Drawing.Size(406, 79)
        Me.InstructionsLabel.TabIndex = 0
        Me.InstructionsLabel.Text = resources.GetString("Label1.Text")
        '
        'PortLabel
        '
        Me.PortLabel.AutoSize = True
        Me.PortLabel.Location = New System.Drawing.Point(13, 63)
        Me.PortLabel.Name = "Label2"
        Me.PortLabel.Size = New System.Drawing.Size(50, 13)
        Me.PortLabel.TabIndex = 1
        Me.PortLabel.Text = "Database"
        '
        'ServerLabel
        '
        Me.ServerLabel.AutoSize = True
        Me.ServerLabel.Location = New System.Drawing.Point(13, 31)
        Me.ServerLabel.Name = "Label3"
        Me.ServerLabel.Size = New System.Drawing.Size(38, 13)
        Me.ServerLabel.TabIndex = 2
        Me.ServerLabel.Text = "Server"
        '
        'PortUpDown
        '
        Me.PortUpDown.Enabled = False
        Me.PortUpDown.Location = New System.Drawing.Point(296, 87)
        Me.PortUpDown.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.PortUpDown.Name = "DBPort"
        Me.PortUpDown.Size = New System.Drawing.Size(71, 20)
        Me.PortUpDown.TabIndex = 3
        Me.PortUpDown.Value = New Decimal(New Integer() {3306, 0, 0, 0})
        '
        'DefaultPortRadio
        '
        Me.DefaultPortRadio.AutoSize = True
        Me.DefaultPortRadio.Checked = True
        Me.DefaultPortRadio.Location = New System.Drawing.Point(89, 61)
        Me.DefaultPortRadio.Name = "rbDefPort"
        Me.DefaultPortRadio.Size = New System.Drawing.Size(269, 17)
        Me.DefaultPortRadio.TabIndex = 1
        Me.DefaultPortRadio.TabStop = True
        Me.DefaultPortRadio.Text = "Use default Port (do not change unless requested)"
        Me.DefaultPortRadio.UseVisualStyleBackColor = True
        '
        'CustomPortRadio
        '
        Me.CustomPortRadio.AutoSize = True
        Me.CustomPortRadio.Location = New System.Drawing.Point(89, 87)
        Me.CustomPortRadio.Name = "rbCustPort"
        Me.CustomPortRadio.Size = New System.Drawing.Size(201, 17)
        Me.CustomPortRadio.TabIndex = 2
        Me.CustomPortRadio.Text = "Use custom port (port must be valid)"
        Me.CustomPortRadio.UseVisualStyleBackColor = True
        '
        'PortGroup
        '
        Me.PortGroup.Controls.Add(Me.ServerTextBox)
        Me.PortGroup.Controls.Add(Me.PortUpDown)
        Me.PortGroup.Controls.Add(Me.CustomPortRadio)
        Me.PortGroup.Controls.Add(Me.PortLabel)
        Me.PortGroup.Controls.Add(Me.DefaultPortRadio)
        Me.PortGroup.Controls.Add(Me.ServerLabel)
        Me.PortGroup.Location = New System.Drawing.Point(12, 101)
        Me.PortGroup.Name = "GroupBox1"
        Me.PortGroup.Size = New System.Drawing.Size(406, 124)
        Me.PortGroup.TabIndex = 6
        Me.PortGroup.TabStop = False
        Me.PortGroup.Text = "Server Settings"
        '
        'ServerTextBox
        '
        Me.ServerTextBox.Location = New System.Drawing.Point(89, 28)
        Me.ServerTextBox.Name = "txtServer"
        Me.ServerTextBox.Size = New System.Drawing.Size(278, 20)
        Me.ServerTextBox.TabIndex = 0
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(343, 238)
        Me.CancelBtn.Name = "btCancel"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 5
        Me.CancelBtn.Text = "Cancel"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Enabled = False
        Me.OkButton.Location = New System.Drawing.Point(262, 238)
        Me.OkButton.Name = "btOK"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 4
        Me.OkButton.Text = "Connect"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'frmServerSelect
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(430, 273)
        Me.ControlBox = False
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.PortGroup)
        Me.Controls.Add(Me.InstructionsLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmServerSelect"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Connect to the iMonitor application database..."
        CType(Me.PortUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PortGroup.ResumeLayout(False)
        Me.PortGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents InstructionsLabel As System.Windows.Forms.Label
    Friend WithEvents PortLabel As System.Windows.Forms.Label
    Friend WithEvents ServerLabel As System.Windows.Forms.Label
    Friend WithEvents PortUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents DefaultPortRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CustomPortRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PortGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ServerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
End Class
