<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmView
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
        Me.CloseButton = New DevExpress.XtraEditors.SimpleButton()
        Me.DocDisplay = New SystemUtilities.ucDisplayManager()
        Me.Acquisition = New Atalasoft.Twain.Acquisition()
        Me.WorkspaceViewer = New Atalasoft.Imaging.WinControls.WorkspaceViewer()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(755, 478)
        Me.CloseButton.Name = "btClose"
        Me.CloseButton.Size = New System.Drawing.Size(75, 23)
        Me.CloseButton.TabIndex = 0
        Me.CloseButton.Text = "Đóng"
        '
        'DocDisplay
        '
        Me.DocDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DocDisplay.Location = New System.Drawing.Point(2, 2)
        Me.DocDisplay.Name = "DocDisplay"
        Me.DocDisplay.Size = New System.Drawing.Size(828, 470)
        Me.DocDisplay.TabIndex = 1
        '
        'Acquisition
        '
        Me.Acquisition.ApplicationIdentity.Country = Atalasoft.Twain.CountryCode.Usa
        Me.Acquisition.ApplicationIdentity.Info = System.String.Empty
        Me.Acquisition.ApplicationIdentity.Language = Atalasoft.Twain.LanguageType.EnglishUSA
        Me.Acquisition.ApplicationIdentity.Manufacturer = "CỘNG HÒA XÃ HỘI CHỦ NGHĨA VIỆT NAM"
        Me.Acquisition.ApplicationIdentity.ProductFamily = "Kho dữ liệu điện tử văn bản đi/đến - eVUPro"
        Me.Acquisition.ApplicationIdentity.ProductName = "eVUPro"
        Me.Acquisition.ApplicationIdentity.ProtocolMajor = 1
        Me.Acquisition.ApplicationIdentity.ProtocolMinor = 9
        Me.Acquisition.ApplicationIdentity.SupportedGroups = Atalasoft.Twain.TwainDataGroupFlags.Image Or Atalasoft.Twain.TwainDataGroupFlags.Control Or Atalasoft.Twain.TwainDataGroupFlags.Audio
        Me.Acquisition.ApplicationIdentity.VersionMajor = 2
        Me.Acquisition.ApplicationIdentity.VersionMinor = 0
        Me.Acquisition.Parent = Me
        '
        'WorkspaceViewer
        '
        Me.WorkspaceViewer.AntialiasDisplay = Atalasoft.Imaging.WinControls.AntialiasDisplayMode.ScaleToGray
        Me.WorkspaceViewer.DisplayProfile = Nothing
        Me.WorkspaceViewer.Location = New System.Drawing.Point(233, 325)
        Me.WorkspaceViewer.Magnifier.BackColor = System.Drawing.Color.White
        Me.WorkspaceViewer.Magnifier.BorderColor = System.Drawing.Color.Black
        Me.WorkspaceViewer.Magnifier.Size = New System.Drawing.Size(100, 100)
        Me.WorkspaceViewer.Name = "WorkspaceViewer1"
        Me.WorkspaceViewer.OutputProfile = Nothing
        Me.WorkspaceViewer.ScrollPosition = New System.Drawing.Point(0, 0)
        Me.WorkspaceViewer.ScrollSize = New System.Drawing.Size(0, 0)
        Me.WorkspaceViewer.Selection = Nothing
        Me.WorkspaceViewer.Size = New System.Drawing.Size(240, 180)
        Me.WorkspaceViewer.TabIndex = 2
        Me.WorkspaceViewer.Text = "WorkspaceViewer1"
        Me.WorkspaceViewer.Visible = False
        '
        'frmView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(833, 504)
        Me.Controls.Add(Me.WorkspaceViewer)
        Me.Controls.Add(Me.DocDisplay)
        Me.Controls.Add(Me.CloseButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmView"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Xem văn bản"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CloseButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DocDisplay As SystemUtilities.ucDisplayManager
    Friend WithEvents Acquisition As Atalasoft.Twain.Acquisition
    Friend WithEvents WorkspaceViewer As Atalasoft.Imaging.WinControls.WorkspaceViewer
End Class
