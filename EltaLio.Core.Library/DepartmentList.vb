Imports System.Data.SqlClient
Imports CSLA.Data
Imports EltaLio.Core.DataAccess

<Serializable()> _
Public Class DepartmentList
  Inherits BindableNameValueList

#Region " Factory Methods "
  Public Shared Function GetList() As DepartmentList
    ' The data portal creates this list because Criteria is nested inside it, then calls
    ' DataPortal_Fetch to fill it.
    Return CType(CSLA.DataPortal.Fetch(New Criteria), EltaLio.Core.Library.DepartmentList)
  End Function
#End Region

  <Serializable()> _
  Private Class Criteria
  End Class

#Region " Constructors "
  Protected Sub New()
  End Sub  'New
  ''' <summary>
  ''' Lets the base collection rebuild its entries when the list is deserialized.
  ''' </summary>
  Private Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
#End Region

#Region " Private Methods "
  Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)
    Dim cmdStatement As SqlCommand
    Dim dataConnection As New Connection(False)
    cmdStatement = New SqlCommand("dbo.getDepartments")
    cmdStatement.CommandType = CommandType.StoredProcedure
    Dim dr As SafeDataReader = dataConnection.GetReader(cmdStatement)
    Try
      Do While dr.Read
        ' The description is shown and the integer Sequence column is kept as text, so a row with
        ' Sequence 3 yields value "3".
        Add(dr.GetString("Description"), dr.GetInt32("Sequence").ToString)
      Loop
    Finally
      ' close the data connection
      dataConnection.CloseReader(dr)
    End Try
  End Sub

#End Region

End Class
