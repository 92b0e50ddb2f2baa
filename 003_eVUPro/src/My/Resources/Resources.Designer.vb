Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>Returns the cached ResourceManager instance used by this class.</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("eVU_Pro.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>Looks up a localized string similar to About {0}.</summary>
        Friend ReadOnly Property AboutTitle() As String
            Get
                Return ResourceManager.GetString("AboutTitle", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Version {0}.</summary>
        Friend ReadOnly Property VersionText() As String
            Get
                Return ResourceManager.GetString("VersionText", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
