' Stand-in for the DevExpress WinForms controls (XtraEditors, LookAndFeel), which no registry serves.
' The controls derive from the matching WinForms controls; only the members the project calls exist.
Imports System.ComponentModel

Namespace DevExpress.LookAndFeel
    Public Enum LookAndFeelStyle
        Flat
        UltraFlat
        Style3D
        Office2003
        Skin
    End Enum

    Public Class UserLookAndFeel
        Public Property UseDefaultLookAndFeel As Boolean = True
        Public Property UseWindowsXPTheme As Boolean
        Public Property Style As LookAndFeelStyle = LookAndFeelStyle.Skin
        Public Property SkinName As String = String.Empty
    End Class
End Namespace

Namespace DevExpress.Utils
    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
    End Class

    ''' <summary>Colours of a control; the back colour is applied to its owner.</summary>
    Public Class AppearanceObject
        Private ReadOnly _owner As Control
        Public ReadOnly Property Options As New AppearanceOptions
        Public Property BackColor2 As Color

        Public Sub New(ByVal owner As Control)
            _owner = owner
        End Sub

        Public Property BackColor As Color
            Get
                Return _owner.BackColor
            End Get
            Set(ByVal value As Color)
                _owner.BackColor = value
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Public ReadOnly Property Appearance As Utils.AppearanceObject
        ''' <summary>
        ''' These look-and-feel settings are only stored, and nothing here applies a skin or style,
        ''' unlike DevExpress, where they decide how the panel is painted.
        ''' </summary>
        Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel

        Public Sub New()
            Appearance = New Utils.AppearanceObject(Me)
            BorderStyle = BorderStyle.FixedSingle
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize

        Public ReadOnly Property Appearance As Utils.AppearanceObject

        Public Sub New()
            Appearance = New Utils.AppearanceObject(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SimpleButton
        Inherits Button
    End Class
End Namespace
