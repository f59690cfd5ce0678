' Collects a new vendor's name, address, contact and account terms in a Windows Forms dialog and
' checks the name against existing vendor profiles in SQL Server. Each public property's setter
' writes both its backing field and the matching control, so a caller can prefill the form. Typed
' input reaches the fields only through the LostFocus, SelectedIndexChanged and TextChanged
' handlers, so the getters return the last committed value, not the live text. On load, the state
' picker is filled from a comma-separated file if one exists; otherwise a plain text box is shown
' instead. The Add button sets the AddVendor flag and returns DialogResult.OK, after which the
' caller reads the properties.
Imports System.IO
Imports System.Data.SqlClient
Imports EltaLio.Core.DataAccess
Imports EltaLio.Core.Languages
Public Class AddVendor

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Interface properties..."

    Private _name As String = String.Empty
    ''' <summary>
    ''' Typing changes _name only when txtVendorName loses focus, so reading this while the box
    ''' still has focus returns the earlier value.
    ''' </summary>
    Public Property VendorName() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
            txtVendorName.Text = Value
        End Set
    End Property

    Private _address1 As String = String.Empty
    Public Property Address1() As String
        Get
            Return _address1
        End Get
        Set(ByVal Value As String)
            _address1 = Value
            txtAddress1.Text = Value
        End Set
    End Property

    Private _address2 As String = String.Empty
    Public Property Address2() As String
        Get
            Return _address2
        End Get
        Set(ByVal Value As String)
            _address2 = Value
            txtAddress2.Text = Value
        End Set
    End Property

    Private _city As String = String.Empty
    Public Property City() As String
        Get
            Return _city
        End Get
        Set(ByVal Value As String)
            _city = Value
            txtCity.Text = Value
        End Set
    End Property

    Private _state As String = String.Empty
    ''' <summary>
    ''' Unlike the other setters, this one writes only the field and puts nothing into cboStates or
    ''' txtState.
    ''' </summary>
    Public Property State() As String
        Get
            Return _state
        End Get
        Set(ByVal Value As String)
            _state = Value
        End Set
    End Property

    Private _zipCode As String = String.Empty
    Public Property ZipCode() As String
        Get
            Return _zipCode
        End Get
        Set(ByVal Value As String)
            _zipCode = Value
            txtZipCode.Text = Value
        End Set
    End Property

    Private _phone As String = String.Empty
    Public Property Phone() As String
        Get
            Return _phone
        End Get
        Set(ByVal Value As String)
            _phone = Value
            txtPhone.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0 until the setter or txtProfitPercent_LostFocus assigns it.
    ''' </summary>
    Private _profitPercentage As Decimal
    Public Property ProfitPercentage() As Decimal
        Get
            Return _profitPercentage
        End Get
        Set(ByVal Value As Decimal)
            _profitPercentage = Value
            txtProfitPercent.Text = Convert.ToString(Value)
        End Set
    End Property

    Private _terms As String = String.Empty
    Public Property Terms() As String
        Get
            Return _terms
        End Get
        Set(ByVal Value As String)
            _terms = Value
            txtTerms.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared Integer, but txtInvoicesDueIn_LostFocus parses with Int16, so typed values are
    ''' limited to -32768 through 32767.
    ''' </summary>
    Private _invoiceDueDays As Integer
    Public Property InvoiceDueDays() As Integer
        Get
            Return _invoiceDueDays
        End Get
        Set(ByVal Value As Integer)
            _invoiceDueDays = Value
            txtInvoicesDueIn.Text = Convert.ToString(Value)
        End Set
    End Property

    Private _poDueDays As Integer
    Public Property POsDueDays() As Integer
        Get
            Return _poDueDays
        End Get
        Set(ByVal Value As Integer)
            _poDueDays = Value
            txtPOsDueIn.Text = Convert.ToString(Value)
        End Set
    End Property

    Private _emailAddress As String = String.Empty
    Public Property EmailAddress() As String
        Get
            Return _emailAddress
        End Get
        Set(ByVal Value As String)
            _emailAddress = Value
            txtEmailAddress.Text = Value
        End Set
    End Property

#End Region

#Region "Val state (business processes methods)..."

    Private _checkExistingConnection As Connection
    ''' <summary>
    ''' Built from Connection's shared values when the form is constructed, so those values must be
    ''' set before the form is created; later changes to them do not reach this connection.
    ''' </summary>
    Private _checkExistingVendorConn As New System.Data.SqlClient.SqlConnection("Persist Security Info = YES; Data Source = " & Connection.Server & "; Initial Catalog = " & Connection.Database & "; UID = " & Connection.UserID & "; Password = " & Connection.Password)
    ''' <summary>
    ''' Replaced with a new command on every validation of the vendor name.
    ''' </summary>
    Private _checkExistingVendorComm As SqlCommand = Nothing

#End Region

#Region "Properties..."

    ''' <summary>
    ''' Stays False unless cmdAddVendor_Click runs.
    ''' </summary>
    Private boolAddVendor As Boolean = False
    Public ReadOnly Property AddVendor() As Boolean
        Get
            Return boolAddVendor
        End Get
    End Property

#End Region

#Region "Form events..."

    Private Sub AddVendor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The list file is looked up next to the executable, not in the current working directory.
        If File.Exists(Path.Combine(Application.StartupPath, "stateList.txt")) Then
            Dim stateList As StreamReader 'stores the list of states read from the file.
            stateList = New StreamReader(Path.Combine(Application.StartupPath, "stateList.txt"))
            Try
                Dim line1 As String
                Dim lines() As String
                Dim onestate As String
                'Read one line of the text file - it is one, long, comma delimited, string.
                line1 = stateList.ReadLine
                'Split this one big string into an array of strings (one array cell for one state).
                lines = line1.Split(Convert.ToChar(","))
                'Load a combo box using the array of strings.
                For Each onestate In lines
                    cboStates.Items.Add(onestate)
                Next

            Catch ex As Exception
                MessageBox.Show("There was a general exception while attempting to read the state list text file." & ControlChars.NewLine & ex.Message)
            Finally
                ' Runs on both success and failure, so the file handle is released even when
                ' reading or splitting throws.
                stateList.Close()
            End Try
        Else
            ' With no list file, free-text entry replaces the combo, and txtState_LostFocus
            ' supplies _state instead of the combo handlers.
            cboStates.Visible = False
            txtState.Visible = True
        End If

    End Sub

    'Capture key properties for data entry objects...
    Private Sub txtAddress1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddress1.LostFocus
        _address1 = txtAddress1.Text
    End Sub

    Private Sub txtAddress2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddress2.LostFocus
        _address2 = txtAddress2.Text
    End Sub

    Private Sub txtCity_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCity.LostFocus
        _city = txtCity.Text
    End Sub

    Private Sub txtInvoicesDueIn_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInvoicesDueIn.LostFocus
        Dim days As Short
        ' Empty text resets to 0. Text that fails to parse, such as "abc" or "40000", leaves the
        ' previous value in place and leaves the box showing the typed text.
        If txtInvoicesDueIn.Text.Length = 0 Then
            _invoiceDueDays = 0
        ElseIf Int16.TryParse(txtInvoicesDueIn.Text, days) Then
            _invoiceDueDays = days
        End If
    End Sub

    Private Sub txtPhone_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhone.LostFocus

        ' Counts only the digit characters, so "(555) 123-4567" yields "5551234567", which has 10
        ' digits and passes.
        Dim sNumeric As String = ""
        For x As Integer = 0 To txtPhone.Text.Length - 1
            If IsNumeric(txtPhone.Text.Substring(x, 1)) Then
                sNumeric = sNumeric & txtPhone.Text.Substring(x, 1)
            End If
        Next
        ' On failure, focus goes back to the box and the method exits before _phone is assigned,
        ' so the property keeps its last accepted number.
        If sNumeric.Length < 7 Or sNumeric.Length > 10 Then
            MessageBox.Show("The phone number must be >6 and <11 numbers in length.", "Phone Number Invalid", MessageBoxButtons.OK)
            txtPhone.Select()
            Exit Sub
        End If

        ' The case is chosen by the length of the whole text, not the digit count. "5551234"
        ' becomes "555-1234" and "5551234567" becomes "(555) 123-4567", while already punctuated
        ' text such as "(555) 123-4567" (length 14) is kept as typed.
        Select Case txtPhone.Text.Length
            Case 7
                txtPhone.Text = String.Format("{0}-{1}", txtPhone.Text.Substring(0, 3), txtPhone.Text.Substring(3))
            Case 10
                txtPhone.Text = String.Format("({0}) {1}-{2}", txtPhone.Text.Substring(0, 3), txtPhone.Text.Substring(3, 3), txtPhone.Text.Substring(6))
        End Select
        _phone = txtPhone.Text
    End Sub

    Private Sub txtPOsDueIn_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPOsDueIn.LostFocus
        Dim days As Short
        If txtPOsDueIn.Text.Length = 0 Then
            _poDueDays = 0
        ElseIf Int16.TryParse(txtPOsDueIn.Text, days) Then
            _poDueDays = days
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rules as the day fields: empty text gives 0, and unparseable text keeps the
    ''' previous value.
    ''' </summary>
    Private Sub txtProfitPercent_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProfitPercent.LostFocus
        Dim percent As Decimal
        If txtProfitPercent.Text.Length = 0 Then
            _profitPercentage = 0
        ElseIf Decimal.TryParse(txtProfitPercent.Text, percent) Then
            _profitPercentage = percent
        End If
        ' Rewrites the box from the field, not from the typed text. "12.345" shows "12.3", and "x"
        ' shows the earlier value, for example "0.0".
        txtProfitPercent.Text = String.Format("{0:#0.0}", _profitPercentage)
        ' Processes pending window messages so the reformatted text is painted before focus
        ' finishes moving.
        Application.DoEvents()
    End Sub

    Private Sub txtTerms_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTerms.LostFocus
        _terms = txtTerms.Text
    End Sub

    Private Sub txtVendorName_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVendorName.LostFocus
        _name = txtVendorName.Text
    End Sub

    Private Sub txtZipCode_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtZipCode.LostFocus
        _zipCode = txtZipCode.Text
    End Sub

    Private Sub txtState_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtState.LostFocus
        _state = txtState.Text
    End Sub

    Private Sub cboStates_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStates.LostFocus
        _state = cboStates.Text
    End Sub

    ''' <summary>
    ''' Captures a choice made from the drop-down list right away, without waiting for the combo to
    ''' lose focus.
    ''' </summary>
    Private Sub cboStates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStates.SelectedIndexChanged
        _state = cboStates.Text
    End Sub

    ''' <summary>
    ''' Handles TextChanged for both the name and phone boxes, but only the vendor name decides
    ''' whether Add is enabled. Clearing the name disables the button.
    ''' </summary>
    Private Sub SetAdd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVendorName.TextChanged, txtPhone.TextChanged
        If txtVendorName.Text.Length > 0 Then
            cmdAddVendor.Enabled = True
        Else
            cmdAddVendor.Enabled = False
        End If
    End Sub

    Private Sub txtPhone_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhone.GotFocus
        Me.txtPhone.SelectAll()
    End Sub

    Private Sub txtAddress1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddress1.GotFocus
        Me.txtAddress1.SelectAll()
    End Sub

    Private Sub txtAddress2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddress2.GotFocus
        Me.txtAddress2.SelectAll()
    End Sub

    Private Sub txtCity_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCity.GotFocus
        Me.txtCity.SelectAll()
    End Sub

    Private Sub txtInvoicesDueIn_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInvoicesDueIn.GotFocus
        Me.txtInvoicesDueIn.SelectAll()
    End Sub

    Private Sub txtPOsDueIn_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPOsDueIn.GotFocus
        Me.txtPOsDueIn.SelectAll()
    End Sub

    Private Sub txtProfitPercent_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProfitPercent.GotFocus
        Me.txtProfitPercent.SelectAll()
    End Sub

    Private Sub txtState_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtState.GotFocus
        Me.txtState.SelectAll()
    End Sub

    Private Sub txtTerms_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTerms.GotFocus
        Me.txtTerms.SelectAll()
    End Sub

    Private Sub txtVendorName_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVendorName.GotFocus
        Me.txtVendorName.SelectAll()
    End Sub

    Private Sub txtZipCode_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtZipCode.GotFocus
        Me.txtZipCode.SelectAll()
    End Sub

    Private Sub txtEmailAddress_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmailAddress.GotFocus
        Me.txtEmailAddress.SelectAll()
    End Sub

    Private Sub txtEmailAddress_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmailAddress.LostFocus
        _emailAddress = txtEmailAddress.Text
    End Sub

    Private Sub cboStates_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStates.GotFocus
        ' Setting the index raises SelectedIndexChanged, so each time the combo gets focus, _state
        ' is reset to the first list entry before the list opens.
        cboStates.SelectedIndex = 0
        If cboStates.DroppedDown = False Then
            cboStates.DroppedDown = True
        End If
    End Sub

    ' Check for vendor name availability...

    Private Sub txtVendorName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVendorName.Validating

        ' Looks for a vendor profile whose LastName equals the typed name. The value is passed as
        ' a parameter rather than joined into the SQL text.
        _checkExistingVendorComm = New SqlCommand("SELECT ProfileNumber FROM Profile WHERE LastName = @LastName AND Type = 'Vendor'", _checkExistingVendorConn)
        _checkExistingVendorComm.Parameters.AddWithValue("@LastName", txtVendorName.Text)
        Dim reader As SqlDataReader = Nothing
        Try
            _checkExistingVendorConn.Open()
            reader = _checkExistingVendorComm.ExecuteReader()
            ' Only the first matching row is reported. Setting Cancel to True keeps focus in
            ' txtVendorName until the name no longer matches.
            If reader.HasRows Then
                reader.Read()
                MessageBox.Show("Vendor " & txtVendorName.Text & " already exists under profile number " & Convert.ToString(reader(0)), "Vendor Exists", MessageBoxButtons.OK)
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        Catch sqlex As SqlException
            Dim sql As SqlException = CType(sqlex, SqlException)
            MessageBox.Show("There was an SQL Exception while searching for existing vendor name." & ControlChars.NewLine & sql.Message, "SQL Exception", MessageBoxButtons.OK)
        Catch ex As Exception
            MessageBox.Show("There was a general exception while searching for existing vendor name." & ControlChars.NewLine & ex.Message, "General Exception", MessageBoxButtons.OK)
        Finally
            ' The reader is closed before the connection, and only when the connection actually
            ' opened, because a failed Open leaves reader as Nothing.
            If _checkExistingVendorConn.State = ConnectionState.Open Then
                If reader IsNot Nothing Then reader.Close()
                _checkExistingVendorConn.Close()
            End If
        End Try

        ' Label and button captions are reloaded through LanguageService every time the vendor
        ' name is validated, whether or not a match was found.
        Dim strService As New LanguageService
        strService.SetLocaleNow()
        Label1.Text = strService.GetString("AddVendor_Name")
        Label2.Text = strService.GetString("AddVendor_Address")
        Label3.Text = strService.GetString("AddVendor_Address")
        Label4.Text = strService.GetString("AddVendor_City")
        Label5.Text = strService.GetString("AddVendor_State")
        Label6.Text = strService.GetString("AddVendor_Zip")
        Label11.Text = strService.GetString("AddVendor_Phone")
        Label12.Text = strService.GetString("AddVendor_Email")
        GroupBox1.Text = strService.GetString("AddVendor_AcountInfo")
        Label7.Text = strService.GetString("AddVendor_ProfitPercentage")
        Label8.Text = strService.GetString("AddVendor_Terms")
        Label9.Text = strService.GetString("AddVendor_InvoicesDueIn")
        Label10.Text = strService.GetString("AddVendor_POsDueIn")
        cmdAddVendor.Text = strService.GetString("AddVendor_Add")
    End Sub

#End Region

#Region "Private methods..."

    ''' <summary>
    ''' Sets the flag before DialogResult so the flag is already True when the dialog closes and the
    ''' caller checks it.
    ''' </summary>
    Private Sub cmdAddVendor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddVendor.Click
        ' DialogResult rather than Close ends the dialog and keeps its properties readable by the
        ' caller. A dialog dismissed any other way leaves this False.
        boolAddVendor = True
        Me.DialogResult = DialogResult.OK
    End Sub

#End Region

End Class
