' The constructor runs the whole vendor-creation flow: the menu text picks either a short dialog
' (name and phone) or a full dialog, and the entered values are read back once the modal dialog
' closes. Both branches share one SqlConnection and one reader field. Each branch first looks in
' Profile for a Vendor with the same last name and inserts a new row only when none is found. SQL
' and general errors are shown in a message box rather than thrown, and each Finally block closes
' the reader and connection on its way out.
Imports System.Data.SqlClient

Public Class AddNewVendor
#Region "Class Variables"
    Private _menuSelected As String
    Private _showAddVendorForm As Form
    Private _addVendorDataConnection As New EltaLio.Core.DataAccess.Connection(False)
    ''' <summary>
    ''' The connection string is built from the shared Connection settings when the object is
    ''' created; it is opened only for one check-and-insert.
    ''' </summary>
    Private _addVendorConn As New SqlConnection(("Persist Security Info = YES; Data Source = " & EltaLio.Core.DataAccess.Connection.Server & "; " & _
                   "Initial Catalog = " & EltaLio.Core.DataAccess.Connection.Database & "; " & _
                   "UID = " & EltaLio.Core.DataAccess.Connection.UserID & "; " & _
                   "Password = " & EltaLio.Core.DataAccess.Connection.Password))
    ''' <summary>
    ''' Held at class level so the Finally blocks can close it even after the early Exit Sub on a
    ''' duplicate name.
    ''' </summary>
    Private _addVendorCheck As SqlDataReader = Nothing
    ''' <summary>
    ''' Copied from the dialog's AddVendor property; the database is touched only when it is True.
    ''' </summary>
    Private _addVendor As Boolean = False
#End Region

    ''' <summary>
    ''' MenuSelected must exactly match one of the two Case labels; any other text shows no dialog
    ''' and writes nothing.
    ''' </summary>
    Public Sub New(ByVal MenuSelected As String)
        _menuSelected = MenuSelected

        ' Choose the correct form to be shown based on the value.
        Select Case _menuSelected
            Case "Quick Add Vendor"
                Dim myAddVendor As New QuickAddVendor
                Dim sVendorName, sPhone As String
                With myAddVendor
                    ' ShowDialog blocks until the dialog is dismissed, so the properties read next
                    ' hold the values the user finally entered.
                    .ShowDialog()
                    sVendorName = .VendorName
                    sPhone = .Phone
                    _addVendor = .AddVendor
                    .Close()
                End With
                ' An empty name ends the flow before any connection is opened, whatever AddVendor
                ' returned.
                If sVendorName.Length = 0 Then Exit Sub
                If _addVendor Then
                    Try
                        _addVendorConn.Open()
                        ' The match is exact on LastName among Vendor profiles; e.g. an existing
                        ' vendor "Acme" with profile 42 makes a new "Acme" report 42 and insert
                        ' nothing.
                        Dim _addVendorCMD As New SqlCommand("SELECT ProfileNumber, LastName FROM Profile WHERE LastName = @CheckName AND Type = 'Vendor'", _addVendorConn)
                        _addVendorCMD.Parameters.Add("@CheckName", sVendorName)
                        _addVendorCheck = _addVendorCMD.ExecuteReader
                        If _addVendorCheck.HasRows Then
                            ' Read moves to the first matching row so column 0 (ProfileNumber) can
                            ' be shown; if several vendors share the name, only the first is
                            ' reported.
                            _addVendorCheck.Read()
                            MessageBox.Show("Vendor '" & sVendorName & "' already exists under profile number " & Convert.ToString(_addVendorCheck(0)), "Vendor Exists", MessageBoxButtons.OK)
                            Exit Sub
                        Else
                            ' The reader must be closed before the same connection can run the
                            ' INSERT, since a SqlConnection allows one open reader at a time by
                            ' default.
                            _addVendorCheck.Close()
                        End If

                        ' The command is reused, so @CheckName stays in its parameter collection;
                        ' the INSERT text simply does not reference it.
                        With _addVendorCMD
                            ' Only the name, the Vendor type and an active flag are written; the
                            ' other Profile columns take their database defaults.
                            .CommandText = "INSERT INTO Profile (LastName, Type, Inactive) VALUES(@LastName, @Type, @Inactive)"
                            .Parameters.Add("@LastName", sVendorName)
                            .Parameters.Add("@Type", "Vendor")
                            .Parameters.Add("@Inactive", False)
                            .ExecuteNonQuery()
                        End With
                    Catch ex As SqlException
                        MessageBox.Show("There was an SQL Exception while attempting to add the vendor " & sVendorName & vbCrLf & ex.Message, "SQL Exception", MessageBoxButtons.OK)
                    Catch ex As Exception
                        MessageBox.Show("There was a general exception while attempting to add vendor " & sVendorName & vbCrLf & ex.Message, "General Exception", MessageBoxButtons.OK)
                    Finally
                        ' Finally also runs after the Exit Sub inside Try, so the reader is closed
                        ' in the duplicate case too.
                        If _addVendorCheck IsNot Nothing Then _addVendorCheck.Close()
                        If _addVendorConn.State = ConnectionState.Open Then _addVendorConn.Close()
                    End Try
                End If

            ' Same check-then-insert flow as above, but with the full set of address and terms
            ' fields.
            Case "Add Vendor"
                Dim myAddVendor As New AddVendor
                Dim Name As String = String.Empty
                Dim Phone As String = String.Empty
                Dim Address1 As String = String.Empty
                Dim Address2 As String = String.Empty
                Dim City As String = String.Empty
                Dim State As String = String.Empty
                Dim ZipCode As String = String.Empty
                Dim ProfitPercentage As Double
                Dim Terms As String = String.Empty
                Dim InvoiceDueDays, POsDueDays As Int32
                Dim Email As String = String.Empty

                With myAddVendor
                    .ShowDialog()
                    Name = .VendorName
                    Phone = .Phone
                    Address1 = .Address1
                    Address2 = .Address2
                    City = .City
                    State = .State
                    ZipCode = .ZipCode
                    ProfitPercentage = Convert.ToDouble(.ProfitPercentage)
                    Terms = .Terms
                    InvoiceDueDays = .InvoiceDueDays
                    POsDueDays = .POsDueDays
                    Email = .EmailAddress
                    _addVendor = .AddVendor
                    Email = .EmailAddress
                    .Close()
                End With

                ' Both an empty name and a cancelled dialog end the flow before the duplicate
                ' check.
                If Name.Length = 0 OrElse Not _addVendor Then Exit Sub
                Try
                    Dim _addVendorCMD As New SqlCommand("SELECT ProfileNumber, LastName FROM Profile WHERE LastName = @CheckName AND Type = 'Vendor'", _addVendorConn)
                    _addVendorCMD.Parameters.Add("@CheckName", Name)
                    _addVendorConn.Open()
                    _addVendorCheck = _addVendorCMD.ExecuteReader
                    If _addVendorCheck.HasRows Then
                        _addVendorCheck.Read()
                        MessageBox.Show("Vendor " & Name & " already exists under profile number " & Convert.ToString(_addVendorCheck(0)), "Vendor Exists", MessageBoxButtons.OK)
                        Exit Sub
                    Else
                        _addVendorCheck.Close()
                    End If

                    With _addVendorCMD
                        ' SortName gets the same text as LastName; the profit percentage goes to
                        ' GLDiscountLevel, invoice due days to DueDays and PO due days to
                        ' DaysTillLate.
                        .CommandText = "INSERT INTO Profile (LastName, SortName, PhonNum1, Add1L1, " & _
                            "Add1L2, Add1City, Add1State, Add1Zip, ProfileEA, Type, GLDiscountLevel, Terms, " & _
                            "DueDays, DaysTillLate, Inactive) VALUES (@LastName, @SortName, @PhonNum1, @Add1L1, " & _
                            "@Add1L2, @Add1City, @Add1State, @Add1Zip, @ProfileEA, @Type, @GLDiscountLevel, @Terms, " & _
                            "@DueDays, @DaysTillLate, @Inactive)"
                        .Parameters.Add("@LastName", Name)
                        .Parameters.Add("@SortName", Name)
                        .Parameters.Add("@PhonNum1", Phone)
                        .Parameters.Add("@Add1L1", Address1)
                        .Parameters.Add("@Add1L2", Address2)
                        .Parameters.Add("@Add1City", City)
                        .Parameters.Add("@Add1State", State)
                        .Parameters.Add("@Add1Zip", ZipCode)
                        .Parameters.Add("@ProfileEA", Email)
                        .Parameters.Add("@GLDiscountLevel", ProfitPercentage)
                        .Parameters.Add("@Terms", Terms)
                        .Parameters.Add("@DueDays", InvoiceDueDays)
                        .Parameters.Add("@DaysTillLate", POsDueDays)
                        .Parameters.Add("@Type", "Vendor")
                        .Parameters.Add("@Inactive", False)
                        .ExecuteNonQuery()
                    End With
                Catch ex As SqlException
                    MessageBox.Show("There was an SQL Exception while attempting to add the vendor " & Name & vbCrLf & ex.Message, "SQL Exception", MessageBoxButtons.OK)
                Catch ex As Exception
                    MessageBox.Show("There was a general exception while attempting to add the vendor " & Name & vbCrLf & ex.Message, "General Exception", MessageBoxButtons.OK)
                Finally
                    ' Runs on every exit from the Try, including the duplicate Exit Sub, leaving
                    ' the shared connection closed for the next use.
                    If _addVendorCheck IsNot Nothing Then _addVendorCheck.Close()
                    If _addVendorConn.State = ConnectionState.Open Then _addVendorConn.Close()
                End Try

        End Select
    End Sub
End Class
