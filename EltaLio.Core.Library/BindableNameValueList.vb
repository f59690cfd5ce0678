Imports CSLA

Public Class BindableNameValueList
  Inherits NameValueList

  Private FBindableList As ArrayList

#Region " Constructors "
  Protected Sub New()
  End Sub  'New
  Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
#End Region
  Public ReadOnly Property BindableList() As ArrayList
    Get
      ' Built on first read and then cached, so entries added to the base list afterwards do not
      ' show up here.
      If FBindableList Is Nothing Then
        FBindableList = New ArrayList
        Dim s As String
        For Each s In MyBase.Keys
          ' Each entry pairs a key with its value, so a control can bind by Key and Value.
          FBindableList.Add(New System.Collections.DictionaryEntry(s, MyBase.Item(s)))
        Next
      End If
      Return FBindableList
    End Get
  End Property
End Class
