' Declares half of a partial Windows Forms class for a user's security and settings screen,
' holding the component container, the control fields and the two constructors. Both constructors
' call InitializeComponent, but only the one taking an Integer records a user ID in _userID.
Partial Public Class Setup_UsersSecurity
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Nothing check covers a components container that was never assigned, and disposing
        ' is False on a finalizer call, so the components are released only on an explicit
        ' Dispose.
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form and its controls still get released even
        ' when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

#Region "Constructors"

    ''' <summary>
    ''' _userID stays at its default of 0 on this path.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' InitializeComponent runs before the ID is stored, and UserID is kept as given, with no range
    ''' check.
    ''' </summary>
    Public Sub New(ByVal UserID As Integer)
        MyBase.New()

        InitializeComponent()

        Me._userID = UserID

    End Sub

#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses bind to these controls' events; assigning a new
    ''' control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents lblUserSecurity_UserId As System.Windows.Forms.Label
    Friend WithEvents lblUserSecurity_LastLogIn As System.Windows.Forms.Label
    Friend WithEvents lblUserSecurity_LastLogOut As System.Windows.Forms.Label
    Friend WithEvents lblUserSecurity_TotalLogins As System.Windows.Forms.Label
    Friend WithEvents tbpStats As System.Windows.Forms.TabPage
    Friend WithEvents tbpPriveleges As System.Windows.Forms.TabPage
    Friend WithEvents imgUserSecurity As System.Windows.Forms.ImageList
    Friend WithEvents chkUserSecurity_PinMenu As System.Windows.Forms.CheckBox
    Friend WithEvents chkUserSecurity_UseGridColors As System.Windows.Forms.CheckBox
    Friend WithEvents chkUserSecurity_ShowPreview As System.Windows.Forms.CheckBox
    Friend WithEvents cmdUserSecurity_SaveNewPassword As System.Windows.Forms.Button
    Friend WithEvents txtUserSecurity_UserName As System.Windows.Forms.TextBox
    Friend WithEvents txtUserSecurity_FullName As System.Windows.Forms.TextBox
    Friend WithEvents txtUserSecurity_ConfirmNewPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUserSecurity_NewPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUserSecurity_OldPassword As System.Windows.Forms.TextBox
    Friend WithEvents cmdUserSecurity_UserPriveleges_Clear As System.Windows.Forms.Button

    ''' <summary>
    ''' This is 0 when the form is built with the parameterless constructor.
    ''' </summary>
    Private _userID As Integer

End Class
