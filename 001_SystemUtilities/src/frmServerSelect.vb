Public Class frmServerSelect
#Region "Class level fields and properties"
    Private _Server As String = String.Empty
    ''' <summary>
    ''' Matches PortUpDown's starting value. It is replaced only when the custom port is chosen at
    ''' Connect.
    ''' </summary>
    Private _ServerPort As Long = 3306
    ''' <summary>
    ''' Passed straight to ServerTextBox.Enabled, so True leaves the box editable.
    ''' </summary>
    Private serverEditable As Boolean = True
    ''' <summary>
    ''' Get/Set the value of the text in the server textbox
    ''' </summary>
    Public Property Server() As String
        Get
            ' Holds the preset value until Connect is clicked. Typing alone does not change it.
            Return _Server
        End Get
        Set(ByVal value As String)
            _Server = value
            ' Locks the server textbox, but only if set before the form loads, since Load reads
            ' this flag once.
            serverEditable = False
        End Set
    End Property
    ''' <summary>
    ''' Gets the currently selected server port
    ''' Port returned will be default or a custom port
    ''' if the default port is on it will return 3306 and if the 
    ''' custom port is enabled the current port number will be returned
    ''' </summary>
    Public ReadOnly Property ServerPort() As Long
        Get
            Return _ServerPort
        End Get
    End Property
#End Region
#Region "Form Code"
    ''' <summary>
    ''' Enable or disable the server port input
    ''' </summary>
    Private Sub radioChecked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomPortRadio.CheckedChanged
        ' we check the custom radio button and depending on the state of that control
        ' we enable or disable the custom port number.
        PortUpDown.Enabled = CustomPortRadio.Checked
    End Sub
    ''' <summary>
    ''' Enable or disable the OK button if there is text or no text in the ServerTextBox textbox
    ''' </summary>
    Private Sub checkText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ServerTextBox.TextChanged
        ' the server name must be provided in order to go to the login screen
        If ServerTextBox.Text.Length = 0 Then
            OkButton.Enabled = False
        Else
            OkButton.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Get the relevant data from the form and set it to be used by the login functions
    ''' </summary>
    Private Sub processDataConnection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' the server name must be retrieved
        _Server = ServerTextBox.Text
        ' the server port must be retrieved based up which radio button is selected
        ' if the custom port is checked then we need to retrive it from the input
        ' else we can just assume that it is the default 3306
        If CustomPortRadio.Checked Then
            ' The value is bounded by the control's Maximum of 50000.
            _ServerPort = CType(PortUpDown.Value, Long)
        Else
            _ServerPort = 3306
        End If
        ' Now we need to set the dialog results to OK so that the login screen is shown
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Load the textbox to accept the keyed in servername
    ''' </summary>
    Private Sub frmServerSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Setting the text here fires checkText, so a preset server name enables Connect straight
        ' away. An empty one leaves it disabled.
        ServerTextBox.Text = _Server
        ServerTextBox.Enabled = serverEditable
    End Sub
#End Region
End Class
