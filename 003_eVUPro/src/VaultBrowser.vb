Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.Guid

Partial Public NotInheritable Class VaultBrowser
    Inherits UserControl

#Region " Declarations"
    Dim CurrNode As TreeNode
    Dim boolVaultDataLoaded As Boolean
    Dim longSelectedVaultID As Long

    Dim strCurrentVaultTypeCaption As String = String.Empty
    Dim isRefreshed As Boolean = False

    Dim longSelectedVaultTypeID As Long = 0
    Dim longSelectedVaultCount As Long = 0
    Dim longSelectedSubVaultID As Long = 0
    Dim dsVaults As New DataSet
    Dim intVaultCount As Long

    Dim currentFont As New Font(FontFamily.GenericSansSerif, 8.25, FontStyle.Regular, GraphicsUnit.Point)
    Dim longPrevSubVaultID As Long
    Dim MyClickedNode As TreeNode
    Dim prevNodeSelectedVaultID As Long
    Dim prevNodeSelectedVaultTypeID As Long
    Dim prevNodeSubVaultID As Long
    Dim blnIsNodeExpanded As Boolean = False

    'Vault Actions
    Public Delegate Sub BoolHandler(ByVal isModified As Boolean)
    ''' <summary>
    ''' The count is passed as Integer, so a Long value such as intVaultCount must fit the Integer
    ''' range when the event is raised.
    ''' </summary>
    Public Delegate Sub IntHandler(ByVal LoadCompleteCount As Integer)
    Public Event DataModified As BoolHandler
    Public Event DataLoadComplete As IntHandler
    Public Event SelectionChanged(ByVal hasDocument As Boolean)
    Public Event ActionRequested(ByVal action As Integer)

#End Region

    ''' <summary>
    ''' InitializeComponent must run before anything else here, because designer fields such as
    ''' vaultList and ctxVaultActions stay Nothing until it does.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public ReadOnly Property SelectedNode() As TreeNode
        Get
            Return vaultList.SelectedNode
        End Get
    End Property

    Public Sub SetCabinet(ByVal cabinetId As Long)
        longSelectedVaultID = cabinetId
    End Sub

    Public Sub Search(ByVal text As String)
    End Sub

    Public Sub AdvancedSearch(ByVal criteria As SystemUtilities.advSearch)
    End Sub

    Public Sub ClearResults()
        vaultList.Nodes.Clear()
    End Sub

    Public Sub ShowDocument(ByVal docId As Long)
    End Sub

End Class
