Imports System.Threading
Imports System.Security.Principal

Namespace Security
<Serializable()> _
Public Class BusinessPrincipal
  Implements IPrincipal

#Region " Private Data "

  Private mIdentity As BusinessIdentity

#End Region

#Region " IPrincipal Interface "

  ''' <summary>
  ''' Gets the client identity object
  ''' </summary>
  ''' <remarks>
  ''' Business code should call this method to get
  ''' information about the client's identity.
  ''' </remarks>
  Public ReadOnly Property Identity() As System.Security.Principal.IIdentity Implements System.Security.Principal.IPrincipal.Identity
    Get
      Return mIdentity
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the client's identity
  ''' is valid and in the requested role.
  ''' </summary>
  ''' <param name="Role">Role to check</param>
  Public Function IsInRole(ByVal Role As String) As Boolean Implements System.Security.Principal.IPrincipal.IsInRole
    Return mIdentity.IsInRole(Role)
  End Function

#End Region

#Region " Login "

  ''' <summary>
  ''' Logs the client user in.
  ''' </summary>
  ''' <param name="Username">The client user name.</param>
  ''' <param name="Password">The client password.</param>
  ''' <remarks>
  ''' Business and UI code can call this method
  ''' to log the client on to a  business application.
  ''' </remarks>
  Public Shared Sub Login(ByVal Username As String, ByVal Password As String, ByVal Database As String, ByVal Server As String)

    ' create principal and identity objects
    Dim principal As New BusinessPrincipal(Username, Password, Database, Server)

  End Sub

#End Region

#Region " Constructor "

  ' Constructor is private to enforce the
  ' use of the Login method
  Private Sub New(ByVal Username As String, ByVal Password As String, ByVal Database As String, ByVal Server As String)

    Dim dom As AppDomain
    Dim oldPrincipal As System.Security.Principal.IPrincipal

    ' save the current principal
    dom = Thread.GetDomain

    ' next line only required if not using app domain setting to specify
    dom.SetPrincipalPolicy(System.Security.Principal.PrincipalPolicy.UnauthenticatedPrincipal)
    oldPrincipal = Thread.CurrentPrincipal

    ' set the principal to the new value
    Thread.CurrentPrincipal = Me
    Try
      If Not TypeOf oldPrincipal Is BusinessPrincipal Then
        ' inform the app domain of the change
        ' in principal
        dom.SetThreadPrincipal(Me)
      End If
    Catch
      ' if I can't set the principal, just ignore
      ' the error
    End Try

    ' get identity
    Try
      mIdentity = BusinessIdentity.LoadIdentity(Username, Password, Server, Database)
    Catch
      ' restore the previous principal on this thread
      Thread.CurrentPrincipal = oldPrincipal
      Throw
    End Try

  End Sub

#End Region

End Class
End Namespace
