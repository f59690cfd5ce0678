Imports System.Data.SqlClient
Imports System.Security.Principal
Imports CSLA.Data
Imports EltaLio.Core.DataAccess

Namespace Security
<Serializable()> _
Public Class BusinessIdentity
  Inherits CSLA.ReadOnlyBase
  Implements IIdentity

#Region " Business Properties and Methods "

  Private mUsername As String
  ''' <summary>
  ''' Role names read in DataPortal_Fetch; IsInRole matches them with ArrayList.Contains, so a role
  ''' must match exactly, including case.
  ''' </summary>
  Private mRoles As New ArrayList

  Public ReadOnly Property IsAuthenticated() As Boolean Implements System.Security.Principal.IIdentity.IsAuthenticated
    Get
      ' Len treats Nothing as zero, so an identity whose fetch never set the username reports
      ' itself as not authenticated.
      Return (Len(mUsername) > 0)
    End Get
  End Property

  Public ReadOnly Property AuthenticationType() As String Implements System.Security.Principal.IIdentity.AuthenticationType
    Get
      Return "CSLA"
    End Get
  End Property

  ''' <summary>
  ''' Gets the user name to be used by this
  ''' application.
  ''' </summary>
  Public ReadOnly Property Name() As String Implements System.Security.Principal.IIdentity.Name
    Get
      Return mUsername
    End Get
  End Property

  Friend Function IsInRole(ByVal Role As String) As Boolean
    Return mRoles.Contains(Role)
  End Function

#End Region

#Region " Shared Factory Methods "

  ''' <summary>
  ''' Gets the identity of a user.
  ''' </summary>
  Friend Shared Function LoadIdentity( _
    ByVal UserName As String, ByVal Password As String, ByVal Server As String, ByVal Database As String) As BusinessIdentity

    ' Mind the order: the Criteria constructor takes Database before Server, while this method
    ' receives Server before Database.
    Return CType(CSLA.DataPortal.Fetch( _
      New Criteria(UserName, Password, Database, Server)), BusinessIdentity)

  End Function

#End Region

#Region " Constructor "

  <Serializable()> _
  Private Class Criteria
    Public Username As String
    Public Password As String
    Public Server As String
    Public Database As String
    Public Sub New(ByVal Username As String, ByVal Password As String, ByVal Database As String, ByVal Server As String)
      Me.Username = Username
      Me.Password = Password
      Me.Database = Database
      Me.Server = Server
    End Sub
  End Class

  ''' <summary>
  ''' Private, so instances come only from the data portal through LoadIdentity.
  ''' </summary>
  Private Sub New()
    ' Prevent direct creation
  End Sub

#End Region

#Region " Data Access "

  Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)

    ' map the Criteria to a Criteria object
    Dim userinfo As Criteria = CType(Criteria, Criteria)

    ' create a datareader to get the
    ' role of the user
    Dim dataConnection As Connection
    Dim cmdStatement As SqlCommand

    ' Cleared first so that roles from an earlier load of this object never mix in.
    mRoles.Clear()

    ' The connection is built from the caller's own username, password, database and server, not
    ' from the Connection(False) form the lists use.
    dataConnection = New Connection(userinfo.Username, userinfo.Password, userinfo.Database, userinfo.Server, False)

    cmdStatement = New SqlCommand
    cmdStatement.CommandText = "dbo.getUserPrivs"
    cmdStatement.CommandType = CommandType.StoredProcedure
    ' Declared as VarChar of size 10, so SqlClient sends no more than the first 10 characters of
    ' the username.
    cmdStatement.Parameters.Add("@UserID", SqlDbType.VarChar, 10)
    cmdStatement.Parameters("@UserID").Value = userinfo.Username
    Try
      ' get a reader
      Dim dr As SafeDataReader = dataConnection.GetReader(cmdStatement)
      Try
        ' save the username and read out the role(s)
        mUsername = userinfo.Username
        Do While dr.Read
          ' Each row adds the string in its first column as one role.
          mRoles.Add(dr.GetString(0))
        Loop
      Finally
        dataConnection.CloseReader(dr)
      End Try
    Finally
    End Try

  End Sub

#End Region

End Class
End Namespace
