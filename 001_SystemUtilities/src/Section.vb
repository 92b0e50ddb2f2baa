Public Class Section
   Public Keys As New List(Of Key)
   Public Name As String

   ''' <summary>
   ''' Creates a new instance of the Section class with specific Name.
   ''' </summary>
   Public Sub New(ByVal SectionName As String)
      Me.Name = SectionName
   End Sub

   ''' <summary>
   ''' Creates a new instance of the Section class.
   ''' </summary>
   Public Sub New()
      MyBase.New()
   End Sub

   ''' <summary>
   ''' Finds the key with the specific name.
   ''' </summary>
   ''' <param name="KeyName">Search key.</param>
   ''' <returns>The Key, if found. Throws an InitializationException otherwise.</returns>
   Public Function FindKey(ByVal KeyName As String) As Key
      ' The match ignores case and skips keys whose Name is Nothing. With duplicate names, the
      ' first key in the list wins.
      For Each k As Key In Keys
         If Not k.Name Is Nothing AndAlso k.Name.ToLower = KeyName.ToLower Then
            Return k
         End If
      Next
      ' This never returns Nothing. Callers must handle the exception for a missing key.
      Throw New InitializationException(KeyName)
   End Function

End Class
