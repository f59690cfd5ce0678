' Drives a setup form that shows one settings panel at a time and lists database users for
' security editing. Each navigation label's click passes its Tag, as a Short, to swapPanel.
' swapPanel moves the previously shown panel off-screen and un-bolds its label, then calls
' showPanel to bring the chosen panel into view and bold its label. The four connection fields are
' set by the constructor or the write-only properties. They must all be non-Nothing when the form
' loads, because Load then runs fillSecurityUsers, which adds one list item and one Users entry
' per row. Opening a listed user copies the same connection fields into that user's object before
' calling showSecurity.
Option Strict Off
Option Explicit On

Partial Public Class AutoFocus_Setup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The write-only setters replace a connection value given to the constructor. A change reaches
    ''' the user list only if it is made before the Load event. The user-opening handlers read the
    ''' value current at the time of the click.
    ''' </summary>
    Public WriteOnly Property ServerName() As String
        Set(ByVal Value As String)
            _serverName = Value
        End Set
    End Property
    Public WriteOnly Property DatabaseName() As String
        Set(ByVal Value As String)
            _databaseName = Value
        End Set
    End Property
    Public WriteOnly Property UserName() As String
        Set(ByVal Value As String)
            _userName = Value
        End Set
    End Property
    Public WriteOnly Property Password() As String
        Set(ByVal Value As String)
            _password = Value
        End Set
    End Property

    ''' <summary>
    ''' Every label handler works the same way. The label's Tag must convert with CShort to a number
    ''' from 1 to 13 that matches the panel cases in swapPanel and showPanel. A Tag that cannot be
    ''' converted throws here.
    ''' </summary>
    Private Sub lblSetup_CompanyInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup_CompanyInfo.Click
        swapPanel(CShort(lblSetup_CompanyInfo.Tag))
    End Sub

    Private Sub lblSetup_Departments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup_Departments.Click
        swapPanel(CShort(lblSetup_Departments.Tag))
    End Sub

    Private Sub lblSetup_FileLocations_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup_FileLocations.Click
        swapPanel(CShort(lblSetup_FileLocations.Tag))
    End Sub

    Private Sub lblSetup_GeneralLedgerCodes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup_GeneralLedgerCodes.Click
        swapPanel(CShort(lblSetup_GeneralLedgerCodes.Tag))
    End Sub

    Private Sub lblSetup_ImportTranslation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup_ImportTranslation.Click
        swapPanel(CShort(lblSetup_ImportTranslation.Tag))
    End Sub

    Private Sub lblSetup_Invoice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup_Invoice.Click
        swapPanel(CShort(lblSetup_Invoice.Tag))
    End Sub

    Private Sub lblSetup_PO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup_PO.Click
        swapPanel(CShort(lblSetup_PO.Tag))
    End Sub

    Private Sub lblSetup_Scheduling_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup_Scheduling.Click
        swapPanel(CShort(lblSetup_Scheduling.Tag))
    End Sub

    Private Sub lblSetup_Security_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup_Security.Click
        swapPanel(CShort(lblSetup_Security.Tag))
    End Sub

    Private Sub lblSetup_Settings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup_Settings.Click
        swapPanel(CShort(lblSetup_Settings.Tag))
    End Sub

    Private Sub lblSetup_UserDefinedFields_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup_UserDefinedFields.Click
        swapPanel(CShort(lblSetup_UserDefinedFields.Tag))
    End Sub

    Private Sub lblSetup_ZipCodes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup_ZipCodes.Click
        swapPanel(CShort(lblSetup_ZipCodes.Tag))
    End Sub

    Private Sub lblSetup_AutoComplete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup_AutoComplete.Click
        swapPanel(CShort(lblSetup_AutoComplete.Tag))
    End Sub

    ''' <summary>
    ''' Hides the panel remembered from the previous call, then shows the requested one.
    ''' </summary>
    Private Sub swapPanel(ByVal _newPanelNumber As Short)
        ' Static keeps the value between calls. Because it starts at 1, the first swap treats the
        ' company info panel as the one on display. For example, clicking a label whose Tag is 2
        ' first hides panel 1 at x -12000. showPanel(2) then places the security panel at (184,
        ' 8), and 2 is remembered.
        Static _oldPanelNumber As Short = 1
        ' If the same panel is clicked again, it is hidden and then shown at once, so nothing
        ' changes visibly. A number outside 1 to 13 hides nothing here and shows nothing in
        ' showPanel. It is still remembered, so the next swap also hides nothing.
        Select Case _oldPanelNumber
            Case 1
                ' An x of -12000 pushes the panel far left of the client area, which hides it
                ' without touching Visible. The y of 8 is kept.
                pnSetup_CompanyInfo.Location = New Point(-12000, 8)
                ' Builds a new Font from the label's current font with Regular style, which undoes
                ' the Bold set by showPanel.
                lblSetup_CompanyInfo.Font = New Font(lblSetup_CompanyInfo.Font, FontStyle.Regular)
            Case 2
                pnSetup_Security.Location = New Point(-12000, 8)
                lblSetup_Security.Font = New Font(lblSetup_Security.Font, FontStyle.Regular)
            Case 3
                pnSetup_GeneralLedger.Location = New Point(-12000, 8)
                lblSetup_GeneralLedgerCodes.Font = New Font(lblSetup_GeneralLedgerCodes.Font, FontStyle.Regular)
            Case 4
                pnSetup_FileLocations.Location = New Point(-12000, 8)
                lblSetup_FileLocations.Font = New Font(lblSetup_FileLocations.Font, FontStyle.Regular)
            Case 5
                pnSetup_Invoice.Location = New Point(-12000, 8)
                lblSetup_Invoice.Font = New Font(lblSetup_Invoice.Font, FontStyle.Regular)
            Case 6
                pnSetup_Departments.Location = New Point(-12000, 8)
                lblSetup_Departments.Font = New Font(lblSetup_Departments.Font, FontStyle.Regular)
            Case 7
                pnSetup_PurchaseOrder.Location = New Point(-12000, 8)
                lblSetup_PO.Font = New Font(lblSetup_PO.Font, FontStyle.Regular)
            Case 8
                pnSetup_AutoComplete.Location = New Point(-12000, 8)
                lblSetup_AutoComplete.Font = New Font(lblSetup_AutoComplete.Font, FontStyle.Regular)
            Case 9
                pnSetup_ZipCodes.Location = New Point(-12000, 8)
                lblSetup_ZipCodes.Font = New Font(lblSetup_ZipCodes.Font, FontStyle.Regular)
            Case 10
                pnSetup_UserDefinedFields.Location = New Point(-12000, 8)
                lblSetup_UserDefinedFields.Font = New Font(lblSetup_UserDefinedFields.Font, FontStyle.Regular)
            Case 11
                pnSetup_ImportTranslation.Location = New Point(-12000, 8)
                lblSetup_ImportTranslation.Font = New Font(lblSetup_ImportTranslation.Font, FontStyle.Regular)
            Case 12
                pnSetup_Scheduling.Location = New Point(-12000, 8)
                lblSetup_Scheduling.Font = New Font(lblSetup_Scheduling.Font, FontStyle.Regular)
            Case 13
                pnSetup_Settings.Location = New Point(-12000, 8)
                lblSetup_Settings.Font = New Font(lblSetup_Settings.Font, FontStyle.Regular)
        End Select
        ' Hiding comes before showing, so a repeat click on the current panel still ends with it
        ' on screen. The number is saved only after showPanel returns.
        showPanel(_newPanelNumber)
        _oldPanelNumber = _newPanelNumber

    End Sub

    ''' <summary>
    ''' Places the numbered panel at x 184 in view and bolds its label. An unmatched number changes
    ''' nothing.
    ''' </summary>
    Private Sub showPanel(ByVal _panelNumber As Short)
        Select Case _panelNumber
            Case 1
                pnSetup_CompanyInfo.Location = New Point(184, 8)
                lblSetup_CompanyInfo.Font = New Font(lblSetup_CompanyInfo.Font, FontStyle.Bold)
            Case 2
                pnSetup_Security.Location = New Point(184, 8)
                lblSetup_Security.Font = New Font(lblSetup_Security.Font, FontStyle.Bold)
            Case 3
                pnSetup_GeneralLedger.Location = New Point(184, 8)
                lblSetup_GeneralLedgerCodes.Font = New Font(lblSetup_GeneralLedgerCodes.Font, FontStyle.Bold)
            Case 4
                pnSetup_FileLocations.Location = New Point(184, 8)
                lblSetup_FileLocations.Font = New Font(lblSetup_FileLocations.Font, FontStyle.Bold)
            Case 5
                pnSetup_Invoice.Location = New Point(184, 8)
                lblSetup_Invoice.Font = New Font(lblSetup_Invoice.Font, FontStyle.Bold)
            Case 6
                pnSetup_Departments.Location = New Point(184, 8)
                lblSetup_Departments.Font = New Font(lblSetup_Departments.Font, FontStyle.Bold)
            Case 7
                pnSetup_PurchaseOrder.Location = New Point(184, 8)
                lblSetup_PO.Font = New Font(lblSetup_PO.Font, FontStyle.Bold)
            Case 8
                pnSetup_AutoComplete.Location = New Point(184, 8)
                lblSetup_AutoComplete.Font = New Font(lblSetup_AutoComplete.Font, FontStyle.Bold)
            Case 9
                pnSetup_ZipCodes.Location = New Point(184, 8)
                lblSetup_ZipCodes.Font = New Font(lblSetup_ZipCodes.Font, FontStyle.Bold)
            Case 10
                pnSetup_UserDefinedFields.Location = New Point(184, 8)
                lblSetup_UserDefinedFields.Font = New Font(lblSetup_UserDefinedFields.Font, FontStyle.Bold)
            Case 11
                ' This is the only panel placed at y 4 instead of 8.
                pnSetup_ImportTranslation.Location = New Point(184, 4)
                lblSetup_ImportTranslation.Font = New Font(lblSetup_ImportTranslation.Font, FontStyle.Bold)
            Case 12
                pnSetup_Scheduling.Location = New Point(184, 8)
                lblSetup_Scheduling.Font = New Font(lblSetup_Scheduling.Font, FontStyle.Bold)
            Case 13
                pnSetup_Settings.Location = New Point(184, 8)
                lblSetup_Settings.Font = New Font(lblSetup_Settings.Font, FontStyle.Bold)
        End Select
    End Sub
    ''' <summary>
    ''' Takes the four connection values up front so that Load can fill the user list without any
    ''' further setup.
    ''' </summary>
    Public Sub New(ByVal Server As String, ByVal Database As String, ByVal UserName As String, ByVal Password As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _serverName = Server
        _databaseName = Database
        _userName = UserName
        _password = Password

    End Sub

    Private Sub AutoFocus_Setup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If any of the four values is Nothing, no connection is attempted and the user list stays
        ' empty. Empty strings still pass this check.
        If _serverName IsNot Nothing AndAlso _databaseName IsNot Nothing AndAlso _userName IsNot Nothing AndAlso _password IsNot Nothing Then
            fillSecurityUsers()
        End If
    End Sub

    Private Sub fillSecurityUsers()
        ' The connection string is built by concatenating the four stored values.
        Dim _sqlConnection As New SqlClient.SqlConnection("Persist Security Info = True; Data Source = " & _serverName & _
                "; Initial Catalog = " & _databaseName & "; User ID = " & _userName & "; Password = " & _password & ";")
        ' SELECT * is read below by fixed column positions, so the Users table's column order must
        ' match those ordinals. Four account IDs are left out of the list.
        Dim _sqlCommand As New SqlClient.SqlCommand("SELECT * FROM Users WHERE UserID NOT IN ('admin','webview','jobtrack','sa')", _sqlConnection)
        Dim _sqlDataReader As SqlClient.SqlDataReader
        Dim _newUser As ListViewItem
        Dim _counter As Integer
        Dim _usersSecurity As Users_Security

        Try
            _sqlConnection.Open()
            _sqlDataReader = _sqlCommand.ExecuteReader
            _counter = 0
            ' Each row becomes one ListViewItem and one Users_Security object, added in the same
            ' order.
            While _sqlDataReader.Read
                ' Column 3 supplies both the list text and the UserName property.
                _newUser = lsvSetup_Security_Users.Items.Add(_sqlDataReader.GetString(3))
                _usersSecurity = New Users_Security(False)
                With _usersSecurity
                    ' Column 0 is read as Int32 and narrowed with CShort. An ID above 32767 raises
                    ' an OverflowException, which the general handler reports. Rows read before
                    ' that point stay in the list.
                    .ID = CShort(_sqlDataReader.GetInt32(0))
                    ' When one of these nullable columns is DBNull, its property keeps whatever
                    ' value the new object already had.
                    If Not IsDBNull(_sqlDataReader.GetValue(5)) Then .FullName = _sqlDataReader.GetString(5)
                    If Not IsDBNull(_sqlDataReader.GetValue(4)) Then .Password = _sqlDataReader.GetString(4)
                    If Not IsDBNull(_sqlDataReader.GetValue(6)) Then .LastLoggedIn = _sqlDataReader.GetDateTime(6)
                    If Not IsDBNull(_sqlDataReader.GetValue(7)) Then .LastLoggedOut = _sqlDataReader.GetDateTime(7)
                    If Not IsDBNull(_sqlDataReader.GetValue(8)) Then .TotalLogins = CShort(_sqlDataReader.GetInt32(8))
                    If Not IsDBNull(_sqlDataReader.GetValue(3)) Then .UserName = _sqlDataReader.GetString(3)
                    ' The three Boolean columns are read in the order 10, 9, 11 and map to grid
                    ' colors, navigator pinning and preview.
                    .UseGridColors = _sqlDataReader.GetBoolean(10)
                    .PinNavigator = _sqlDataReader.GetBoolean(9)
                    .ShowPreview = _sqlDataReader.GetBoolean(11)
                End With
                Users.Add(_usersSecurity)
                ' The Tag records the position at which this row's object was added to Users. The
                ' user handlers use that Tag as the Users index, so the list and Users must stay
                ' in step.
                _newUser.Tag = _counter
                _counter += 1

                ' Every user item gets image 2 from the list view's image list.
                _newUser.ImageIndex = CType(2, Integer)
            End While
        Catch ex As SqlClient.SqlException
            ' Errors are shown in a message box rather than rethrown, and any users already added
            ' remain listed.
            MessageBox.Show("There was an error attempting to look for the user names in the database." & vbNewLine & ex.Message, "SQL Exception", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            MessageBox.Show("There was an general exception while attempting to look for user names in the database." & vbNewLine & ex.Message, "General Exception", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The connection is closed only if Open succeeded, since a failed Open leaves it
            ' closed.
            If _sqlConnection.State = ConnectionState.Open Then
                _sqlConnection.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Finds the selected user's object through the item's Tag and hands it the form's current
    ''' connection details before opening its security view. It reads SelectedItems(0) without a
    ''' count check.
    ''' </summary>
    Private Sub lsvSetup_Security_Users_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvSetup_Security_Users.DoubleClick
        Dim _usersSecurity As New Users_Security(False)
        ' The Users entry is cast back to Users_Security, which replaces the object created on the
        ' line above.
        _usersSecurity = CType(Users(CShort(lsvSetup_Security_Users.SelectedItems(0).Tag)), Users_Security)
        With _usersSecurity
            .ServerName = _serverName
            .DatabaseName = _databaseName
            .ServerUserName = _userName
            .DatabasePassword = _password

            .showSecurity()
        End With
    End Sub

    ''' <summary>
    ''' Opens the same security view as the double-click, for the first selected item.
    ''' </summary>
    Private Sub mnuUserSecurity_ModifyUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUserSecurity_ModifyUser.Click
        Dim _usersSecurity As New Users_Security(False)
        ' Unlike the double-click handler, this menu item does nothing when no list item is
        ' selected.
        If lsvSetup_Security_Users.SelectedItems.Count = 0 Then Exit Sub
        ' Uses the same Tag-to-Users lookup as the double-click handler, so it depends on the same
        ' order kept by fillSecurityUsers.
        _usersSecurity = CType(Users(CShort(lsvSetup_Security_Users.SelectedItems(0).Tag)), Users_Security)
        With _usersSecurity
            .ServerName = _serverName
            .DatabaseName = _databaseName
            .ServerUserName = _userName
            .DatabasePassword = _password

            ' The connection details are copied just before showSecurity is called, so that it
            ' works with the values current at the time of the click.
            .showSecurity()
        End With
    End Sub
End Class
