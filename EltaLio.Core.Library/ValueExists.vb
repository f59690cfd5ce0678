' Runs a caller-supplied scalar SQL query through the CSLA data portal and exposes the result.
' GetValueExists wraps the SQL in a serializable Criteria, and DataPortal.Fetch creates the object
' and calls DataPortal_Fetch, which fills Count and then Exists.
Imports EltaLio.Core.DataAccess

<Serializable()> Public Class ValueExists
  Inherits CSLA.ReadOnlyBase

#Region " Business Methods "

  Public Exists As Boolean = False
  Public Count As Integer = 0

#End Region

#Region " Criteria "

  <Serializable()> Private Class Criteria

    Public SQL As String

    Public Sub New(ByVal SQL As String)
      Me.SQL = SQL
    End Sub
  End Class

#End Region

#Region " Factory Methods "

  Public Shared Function GetValueExists( _
    ByVal SQL As String) As ValueExists

    Return DirectCast(CSLA.DataPortal.Fetch(New Criteria(SQL)), ValueExists)

  End Function

  Protected Sub New()
    'Require use of factory method
  End Sub

#End Region

#Region " Data Access "

  Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)

    Dim Critera As Criteria = DirectCast(Criteria, Criteria)
    Dim DB As New Connection(False)

    ' A scalar of 3 gives Count 3 and Exists True, while 0 gives Exists False.
    Count = CInt(DB.GetScalar(Critera.SQL))
    Exists = (Count > 0)

  End Sub

#End Region

End Class
