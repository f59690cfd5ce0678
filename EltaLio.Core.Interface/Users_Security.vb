' Holds one user's account details, display preferences and database connection settings, and
' shows them in a Setup_UsersSecurity dialog. Callers set the properties first, including the
' write-only server and credential values, and then call showSecurity. showSecurity copies the
' values into the dialog's controls and enables or disables the name and password fields depending
' on whether the object was built as a new user. It then queries the UserPrivs table for the user
' and shows the dialog modally. The dialog instance is created together with this object, and
' every showSecurity call reuses it.
Imports System.Data.SqlClient

Public Class Users_Security

    ''' <summary>
    ''' This constructor leaves _isNewUser False, so showSecurity treats the user as an existing
    ''' one.
    ''' </summary>
    Public Sub New(ByVal UserID As Short)
        Me._id = UserID
    End Sub

    ''' <summary>
    ''' Calling this without an argument gives existing-user mode, with _id left at 0.
    ''' </summary>
    Public Sub New(Optional ByVal IsNewUser As Boolean = False)
        Me._isNewUser = IsNewUser
    End Sub

    Public Structure Privileges
        Public _privilegeName As String
        Public _view As Boolean
        Public _print As Boolean
        Public _add As Boolean
        Public _modify As Boolean
        Public _delete As Boolean
        Public _created As DateTime
        Public _modified As DateTime
    End Structure

    Public Property ID() As Short
        Get
            Return _id
        End Get
        Set(ByVal Value As Short)
            _id = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal Value As String)
            _userName = Value
        End Set
    End Property

    Public Property LastLoggedIn() As DateTime
        Get
            Return _lastLoggedIn
        End Get

        Set(ByVal Value As DateTime)
            _lastLoggedIn = Value
        End Set
    End Property

    Public Property LastLoggedOut() As DateTime
        Get
            Return _lastLoggedOut
        End Get

        Set(ByVal Value As DateTime)
            _lastLoggedOut = Value
        End Set
    End Property

    Public Property TotalLogins() As Short
        Get
            Return _totalLogins
        End Get

        Set(ByVal Value As Short)
            _totalLogins = Value
        End Set
    End Property

    Public ReadOnly Property UserChanged() As Boolean
        Get
            Return _userChanged
        End Get
    End Property

    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal Value As String)
            _password = Value
        End Set
    End Property

    Public Property FullName() As String
        Get
            Return _fullName
        End Get
        Set(ByVal Value As String)
            _fullName = Value
        End Set
    End Property

    Public Property PinNavigator() As Boolean
        Get
            Return _pinNavigator
        End Get
        Set(ByVal Value As Boolean)
            _pinNavigator = Value
        End Set
    End Property

    Public Property UseGridColors() As Boolean
        Get
            Return _useGridColors
        End Get
        Set(ByVal Value As Boolean)
            _useGridColors = Value
        End Set
    End Property

    Public Property ShowPreview() As Boolean
        Get
            Return _showPreview
        End Get

        Set(ByVal Value As Boolean)
            _showPreview = Value
        End Set
    End Property

    Public Property ServerName() As String
        Get
            Return _serverName
        End Get

        Set(ByVal Value As String)
            _serverName = Value
        End Set
    End Property

    ''' <summary>
    ''' This value, together with the server name, server user name and database password, is read
    ''' only when displayUserPriveleges builds its connection string, so all four must be set before
    ''' showSecurity.
    ''' </summary>
    Public WriteOnly Property DatabaseName() As String
        Set(ByVal Value As String)
            _databaseName = Value
        End Set
    End Property

    Public WriteOnly Property ServerUserName() As String
        Set(ByVal Value As String)
            _serverUserName = Value
        End Set
    End Property

    Public WriteOnly Property DatabasePassword() As String
        Set(ByVal Value As String)
            _databasePassword = Value
        End Set
    End Property

    Public Sub Delete()

    End Sub

    Public Sub showSecurity()
        ' The wait cursor stays on while the controls are filled, the privilege query runs and the
        ' modal dialog is open; it is reset only after the dialog closes.
        Cursor.Current = Cursors.WaitCursor
        With _checkUserSecurity
            ' An unset date is DateTime.MinValue and shows in the current culture's short date
            ' format.
            .lblUserSecurity_LastLogIn.Text = _lastLoggedIn.ToShortDateString
            .lblUserSecurity_LastLogOut.Text = _lastLoggedOut.ToShortDateString
            .lblUserSecurity_TotalLogins.Text = _totalLogins.ToString
            ' UserName and FullName must be set before this call, because both fields start as
            ' Nothing and calling ToString on Nothing throws.
            .txtUserSecurity_UserName.Text = _userName.ToString
            .txtUserSecurity_FullName.Text = _fullName.ToString
            ' A new user gets editable name fields and a disabled new-password box. An existing
            ' user gets the reverse, and the dialog title also shows the full name.
            If _isNewUser = True Then
                .txtUserSecurity_FullName.Enabled = True
                .txtUserSecurity_UserName.Enabled = True
                .txtUserSecurity_NewPassword.Enabled = False
            Else
                .txtUserSecurity_FullName.Enabled = False
                .txtUserSecurity_UserName.Enabled = False
                .txtUserSecurity_NewPassword.Enabled = True
                .Text = "User Security for " & _fullName.ToString
            End If

            .lblUserSecurity_UserId.Text = _id.ToString
            .chkUserSecurity_PinMenu.Checked = _pinNavigator
            .chkUserSecurity_ShowPreview.Checked = _showPreview
            .chkUserSecurity_UseGridColors.Checked = _useGridColors
            ' Setting SelectedIndex to 0 requires the combo box to hold at least one item;
            ' otherwise it throws.
            .cbDefaultRoles.SelectedIndex = 0
            displayUserPriveleges()
            loadPriveleges()

            .ShowDialog()
            Cursor.Current = Cursors.Default 'reset pointer to default

        End With

    End Sub

    Public Sub SaveSettingsAndPriveleges()

    End Sub

    Private Sub displayUserPriveleges()
        Dim SQLCommand As SqlCommand
        Dim SQLConnection As SqlConnection
        Dim sqlSelect As String
        Dim sqlReader As SqlDataReader


        ' The connection string is assembled from the four values set through ServerName and the
        ' three write-only properties.
        SQLConnection = New SqlConnection("Persist Security Info = True; Data Source = " & _serverName & "; Initial Catalog = " & _databaseName & "; User ID = " & _serverUserName & "; Password = " & _databasePassword & ";")

        sqlSelect = "SELECT * FROM UserPrivs WHERE UserID = @UserID ORDER BY Privelege"
        SQLCommand = New SqlCommand(sqlSelect, SQLConnection)
        ' When _userName is Nothing, the If operator sends DBNull.Value as the parameter value
        ' instead.
        SQLCommand.Parameters.AddWithValue("@UserID", If(CObj(_userName), DBNull.Value))
        ' Starting the reader as Nothing lets the Finally block tell whether ExecuteReader ever
        ' ran before it closes the reader.
        sqlReader = Nothing

        Try
            SQLConnection.Open()
            sqlReader = SQLCommand.ExecuteReader()
            Do While sqlReader.Read()
            Loop

        Catch sqlExcept As SqlException

        Catch e As Exception

        Finally
            ' The reader is closed before the connection, and this runs whether the query
            ' succeeded or threw.
            If sqlReader IsNot Nothing Then sqlReader.Close()
            SQLConnection.Close()
        End Try
    End Sub

    Private Sub loadPriveleges()
    End Sub

    Private _id As Short
    Private _userName As String = Nothing
    Private _fullName As String = Nothing
    Private _totalLogins As Short = 0
    ''' <summary>
    ''' Assigning Nothing to a Date field gives DateTime.MinValue.
    ''' </summary>
    Private _lastLoggedIn As Date = Nothing
    Private _lastLoggedOut As Date = Nothing
    Private _password As String = Nothing

    Private _pinNavigator As Boolean = False
    Private _useGridColors As Boolean = False
    Private _showPreview As Boolean = False
    Private _userChanged As Boolean = False
    Private _isNewUser As Boolean = False
    ''' <summary>
    ''' One dialog form is created with each Users_Security instance, and every showSecurity call
    ''' fills and shows that same form.
    ''' </summary>
    Private _checkUserSecurity As New Setup_UsersSecurity
    Private _serverName As String
    Private _databaseName As String
    Private _serverUserName As String
    Private _databasePassword As String
    Private _privilegeSettings() As ArrayList
End Class
