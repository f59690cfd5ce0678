' A small modal dialog that collects a vendor name and phone number for its caller. When the name
' box is validated, it checks the database, and an existing vendor with the same last name blocks
' leaving the field. The caller can prefill both boxes through VendorName and Phone, show the
' form, and then read AddVendor. AddVendor turns True only when the Add button closed the dialog
' with OK. Labels and the button caption come from LanguageService on Load.
Option Explicit On 
Imports System.ComponentModel
Imports EltaLio.Core.DataAccess
Imports EltaLio.Core.Languages
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Public Class QuickAddVendor
	Inherits System.Windows.Forms.Form

    Dim _name As String = ""
    Dim _phone As String = ""

    Dim _checkVendorExistsConnection As EltaLio.Core.DataAccess.Connection
    ''' <summary>
    ''' Built once per form from the shared Connection settings. Each validation opens it, and the
    ''' Finally block closes it again.
    ''' </summary>
    Dim _checkVendorExistsConn As New System.Data.SqlClient.SqlConnection("Persist Security Info = YES; Data Source = " & _
        EltaLio.Core.DataAccess.Connection.Server & "; Initial Catalog = " & EltaLio.Core.DataAccess.Connection.Database & _
        "; UID = " & EltaLio.Core.DataAccess.Connection.UserID & "; Password = " & EltaLio.Core.DataAccess.Connection.Password)

    Dim _checkVendorExistsComm As System.Data.SqlClient.SqlCommand
    Dim _checkVendorExists As SqlDataReader = Nothing
    ''' <summary>
    ''' Stays False if the dialog is closed any way other than the Add button.
    ''' </summary>
    Dim boolAddVendor As Boolean = False

    Public Sub New()
        MyBase.New()

        '        This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property VendorName() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
            ' Setting the box also fires TextChanged, so SetAdd updates the Add button.
            txtVendorName.Text = Value
        End Set
    End Property

    Public Property Phone() As String
        Get
            Return _phone
        End Get
        Set(ByVal Value As String)
            _phone = Value
            txtVendorPhone.Text = Value
        End Set
    End Property

    Public ReadOnly Property AddVendor() As Boolean
        Get
            Return boolAddVendor
        End Get
    End Property

    Private Sub txtVendorName_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtVendorName.LostFocus
        ' Copies the typed name back, so VendorName reflects edits made in the box.
        _name = txtVendorName.Text
    End Sub

    Private Sub SetAdd(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVendorName.TextChanged, txtVendorPhone.TextChanged
        ' Only the name decides here. Phone edits rerun the check, but an empty phone never
        ' disables Add.
        If txtVendorName.Text.Length > 0 Then
            cmdAddVendor.Enabled = True
        Else
            cmdAddVendor.Enabled = False
        End If
    End Sub

    Private Sub cmdAddVendor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddVendor.Click
        boolAddVendor = True
        ' Setting DialogResult closes a form shown with ShowDialog and returns OK to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub txtVendorName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVendorName.GotFocus
        txtVendorName.SelectAll()
    End Sub

    Private Sub txtVendorPhone_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVendorPhone.GotFocus
        txtVendorPhone.SelectAll()
    End Sub

    Private Sub txtVendorName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVendorName.Validating
        Try

            ' A new command is made on each validation. The name is passed as a parameter, and
            ' only Profile rows whose Type is 'Vendor' count.
            _checkVendorExistsComm = New System.Data.SqlClient.SqlCommand("SELECT ProfileNumber FROM Profile WHERE LastName = @LastName AND Type = 'Vendor'", _checkVendorExistsConn)
            _checkVendorExistsComm.Parameters.AddWithValue("@LastName", txtVendorName.Text)

            'open connection to check vendor existence
            _checkVendorExistsConn.Open()

            ' set vendor existence Reader
            _checkVendorExists = _checkVendorExistsComm.ExecuteReader()

            ' When several vendors share the name, only the first matching row's profile number is
            ' shown.
            If _checkVendorExists.HasRows Then
                ' vendor exists: display message
                _checkVendorExists.Read()
                MessageBox.Show(("Vendor '" + txtVendorName.Text + "' exists under profile number " & _
                              Convert.ToString(_checkVendorExists.Item(0))), "Vendor Exists", MessageBoxButtons.OK)
                ' Cancelling keeps focus in the name box until the name is changed to one that is
                ' not found.
                e.Cancel = True

            Else
                ' vendor doesn't exist
                e.Cancel = False

            End If

        Catch SqlExc As System.Data.SqlClient.SqlException
            ' On any error e.Cancel keeps its default of False, so focus may leave the box after
            ' the message.
            MessageBox.Show("There was an SQL Exception while searching for vendor name." & vbCrLf + SqlExc.Message, "SQL Exception", MessageBoxButtons.OK)

        Catch Exc As Exception
            MessageBox.Show("There was a general exception while searching for vendor name." & vbCrLf + Exc.Message, "General Exception", MessageBoxButtons.OK)

        Finally
            If _checkVendorExists IsNot Nothing Then _checkVendorExists.Close()
            ' Checking State avoids closing a connection when Open failed.
            If _checkVendorExistsConn.State = ConnectionState.Open Then _checkVendorExistsConn.Close()

        End Try
    End Sub

    Private Sub QuickAddVendor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim language As New LanguageService
        language.SetLocaleNow()
        '    after setting the locale, get the strings.
        Label1.Text = language.GetString("QuickAddVendor_Name")
        Label2.Text = language.GetString("QuickAddVendor_Phone")
        cmdAddVendor.Text = language.GetString("QuickAddVendor_Add")
    End Sub
End Class
