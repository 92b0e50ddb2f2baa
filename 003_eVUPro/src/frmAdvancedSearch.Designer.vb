<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdvancedSearch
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
        Me.LblAnd = New System.Windows.Forms.Label
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.CmbOperator = New System.Windows.Forms.ComboBox
        Me.CmbFolders = New System.Windows.Forms.ComboBox
        Me.CmbCabinets = New System.Windows.Forms.ComboBox
        Me.TxtSearchField = New System.Windows.Forms.TextBox
        Me.ChkUseDate = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtCancel = New System.Windows.Forms.Button
        Me.BtOk = New System.Windows.Forms.Button
        Me.CmbSubFolders = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmbSubFolders)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox1.Controls.Add(Me.LblAnd)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox1.Controls.Add(Me.CmbOperator)
        Me.GroupBox1.Controls.Add(Me.CmbFolders)
        Me.GroupBox1.Controls.Add(Me.CmbCabinets)
        Me.GroupBox1.Controls.Add(Me.TxtSearchField)
        Me.GroupBox1.Controls.Add(Me.ChkUseDate)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(498, 160)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Advanced Search Criteria"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(369, 135)
        Me.DateTimePicker2.Name = "DateTimePicker1"
        Me.DateTimePicker2.Size = New System.Drawing.Size(123, 20)
        Me.DateTimePicker2.TabIndex = 10
        Me.DateTimePicker2.Visible = False
        '
        'LblAnd
        '
        Me.LblAnd.AutoSize = True
        Me.LblAnd.Location = New System.Drawing.Point(337, 139)
        Me.LblAnd.Name = "Label2"
        Me.LblAnd.Size = New System.Drawing.Size(26, 13)
        Me.LblAnd.TabIndex = 9
        Me.LblAnd.Text = "and"
        Me.LblAnd.Visible = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Enabled = False
        Me.DateTimePicker1.Location = New System.Drawing.Point(208, 135)
        Me.DateTimePicker1.Name = "DateTimePicker2"
        Me.DateTimePicker1.Size = New System.Drawing.Size(123, 20)
        Me.DateTimePicker1.TabIndex = 8
        '
        'CmbOperator
        '
        Me.CmbOperator.Enabled = False
        Me.CmbOperator.FormattingEnabled = True
        Me.CmbOperator.Items.AddRange(New Object() {"On", "On or Before", "On or After", "Between"})
        Me.CmbOperator.Location = New System.Drawing.Point(112, 134)
        Me.CmbOperator.Name = "cmbOperator"
        Me.CmbOperator.Size = New System.Drawing.Size(90, 21)
        Me.CmbOperator.TabIndex = 7
        '
        'CmbFolders
        '
        Me.CmbFolders.Enabled = False
        Me.CmbFolders.FormattingEnabled = True
        Me.CmbFolders.Location = New System.Drawing.Point(112, 78)
        Me.CmbFolders.Name = "cmbFolders"
        Me.CmbFolders.Size = New System.Drawing.Size(380, 21)
        Me.CmbFolders.TabIndex = 6
        '
        'CmbCabinets
        '
        Me.CmbCabinets.FormattingEnabled = True
        Me.CmbCabinets.Location = New System.Drawing.Point(112, 49)
        Me.CmbCabinets.Name = "cmbCabinets"
        Me.CmbCabinets.Size = New System.Drawing.Size(380, 21)
        Me.CmbCabinets.TabIndex = 5
        '
        'TxtSearchField
        '
        Me.TxtSearchField.Location = New System.Drawing.Point(112, 23)
        Me.TxtSearchField.Name = "txtSearchField"
        Me.TxtSearchField.Size = New System.Drawing.Size(380, 20)
        Me.TxtSearchField.TabIndex = 4
        '
        'ChkUseDate
        '
        Me.ChkUseDate.Location = New System.Drawing.Point(9, 137)
        Me.ChkUseDate.Name = "chkUseDate"
        Me.ChkUseDate.Size = New System.Drawing.Size(97, 17)
        Me.ChkUseDate.TabIndex = 3
        Me.ChkUseDate.Text = "Created Date "
        Me.ChkUseDate.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Folders"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 57)
        Me.Label2.Name = "Label1"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Cabinets"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 30)
        Me.Label1.Name = "Label5"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Search for:"
        '
        'BtCancel
        '
        Me.BtCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Location = New System.Drawing.Point(435, 178)
        Me.BtCancel.Name = "btCancel"
        Me.BtCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtCancel.TabIndex = 1
        Me.BtCancel.Text = "Cancel"
        Me.BtCancel.UseVisualStyleBackColor = True
        '
        'BtOk
        '
        Me.BtOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtOk.Location = New System.Drawing.Point(354, 178)
        Me.BtOk.Name = "btOK"
        Me.BtOk.Size = New System.Drawing.Size(75, 23)
        Me.BtOk.TabIndex = 2
        Me.BtOk.Text = "OK"
        Me.BtOk.UseVisualStyleBackColor = True
        '
        'CmbSubFolders
        '
        Me.CmbSubFolders.Enabled = False
        Me.CmbSubFolders.FormattingEnabled = True
        Me.CmbSubFolders.Location = New System.Drawing.Point(112, 106)
        Me.CmbSubFolders.Name = "cmbSubFolders"
        Me.CmbSubFolders.Size = New System.Drawing.Size(380, 21)
        Me.CmbSubFolders.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Subfolders"
        '
        'frmAdvancedSearch
        '
        Me.AcceptButton = Me.BtOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(519, 213)
        Me.ControlBox = False
        Me.Controls.Add(Me.BtOk)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdvancedSearch"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Advanced Search"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtCancel As System.Windows.Forms.Button
    Friend WithEvents BtOk As System.Windows.Forms.Button
    Friend WithEvents LblAnd As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbOperator As System.Windows.Forms.ComboBox
    Friend WithEvents CmbFolders As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCabinets As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSearchField As System.Windows.Forms.TextBox
    Friend WithEvents ChkUseDate As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbSubFolders As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
