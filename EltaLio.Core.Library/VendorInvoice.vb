' Represents one vendor invoice of a work order as a CSLA child object that owns a VILines
' collection and references a vendor profile. DataPortal_Create ties a new invoice to its
' Workorder, copies the vendor's ID and profit percent, dates it today, starts an empty line list
' and records the vendor as preferred for the vehicle's make. Fetch loads one reader row, then
' loads the vendor profile and the lines. Rules check that the number is unique, present and short
' enough, that the dates parse and that the lines are valid; line changes and dirty changes are
' relayed to the parent work order. Amount, OtherCost and Qty are recomputed on each read. Update
' writes the invoice row, then saves the vendor and the lines.
Imports CSLA
Imports CSLA.Data
Imports CSLA.BrokenRules
Imports EltaLio.Core.DataAccess

<Serializable()> _
Public Class VendorInvoice
    Inherits BusinessBase

    Private mCostingID As Integer = 0
    Private mVendorID As Integer = 0
    Private mInvoiceNo As String = ""
    ''' <summary>
    ''' An empty SmartDate means no date. Update sends it through DBValue.
    ''' </summary>
    Private mVInvoiceDate As New SmartDate("")
    Private mInvoiceClosed As Boolean = False
    Private mDatePosted As New SmartDate("")
    Private mWOEntry As Integer = 0
    Private mPOIndexNo As Integer = 0
    ''' <summary>
    ''' A whole percentage: 20 means 20 percent.
    ''' </summary>
    Private mProfitPct As Integer = 0

    'Child Properties
    Private mVendor As IProfileVendor
    ''' <summary>
    ''' WithEvents lets ChildCollection_ListChanged handle the collection's ListChanged event.
    ''' </summary>
    Private WithEvents mLines As VILines
    'Parent Properties
    <NonSerialized()> <NotUndoable()> Private mParent As Workorder

    'Public Properties
    Public ReadOnly Property Name() As String
        Get
            ' Returns an empty name when no vendor profile is attached.
            If Me.Vendor Is Nothing Then
                Return ""
            Else
                Return Me.Vendor.CompanyName
            End If
        End Get
    End Property
    Public ReadOnly Property ID() As Integer
        Get
            Return mCostingID
        End Get
    End Property
    Public ReadOnly Property Vendor() As IProfileVendor
        Get
            Return mVendor
        End Get
    End Property
    Public Property Number() As String
        Get
            Return mInvoiceNo
        End Get
        Set(ByVal Value As String)
            If mInvoiceNo <> Value Then
                mInvoiceNo = Value
                ' The rule name here must match the name used in AddBusinessRules, so that only
                ' the number rules are rerun.
                BrokenRules.CheckRules("Invoice Number")
                MarkDirty()
            End If
        End Set
    End Property
    Public Property [Date]() As String
        Get
            Return mVInvoiceDate.Text
        End Get
        Set(ByVal Value As String)
            ' The comparison uses the date's text form, so an unchanged value does not mark the
            ' invoice dirty.
            If mVInvoiceDate.Text <> Value Then
                mVInvoiceDate.Text = Value
                BrokenRules.CheckRules("Invoice Date")
                MarkDirty()
            End If
        End Set
    End Property
    Public ReadOnly Property DateSmart() As SmartDate
        Get
            Return mVInvoiceDate
        End Get
    End Property
    Public ReadOnly Property Amount() As Decimal
        Get
            Dim mAmount As Decimal = 0
            Dim x As Integer
            ' Needs mLines to be set. Lines of 10.126 and 5.5 sum to 15.626, which the "0.00"
            ' format turns into 15.63.
            For x = 0 To Me.mLines.Count - 1
                mAmount += Me.mLines(x).ExtendedCost
            Next
            Return CDec(Format(mAmount, "0.00"))
        End Get
    End Property
    Public ReadOnly Property OtherCost() As Decimal
        Get
            Dim mCost As Decimal = 0
            Dim x As Integer
            ' Costs are matched to this invoice by number text only, so renaming the invoice
            ' changes which of the parent's other costs are counted. Needs mParent.
            For x = 0 To mParent.OtherCosts.Count - 1
                If mParent.OtherCosts(x).InvoiceNumber = Me.Number Then
                    mCost += mParent.OtherCosts(x).ExtendedCost
                End If
            Next
            Return CDec(Format(mCost, "0.00"))
        End Get
    End Property
    Public ReadOnly Property GrandTotal() As Decimal
        Get
            Return Me.Amount + Me.OtherCost
        End Get
    End Property
    Public ReadOnly Property Closed() As Boolean
        Get
            Return mInvoiceClosed
        End Get
    End Property
    Public Sub MarkClosed()
        mInvoiceClosed = True
    End Sub
    Public Sub MarkOpen()
        mInvoiceClosed = False
    End Sub
    Public Property Posted() As String
        Get
            Return mDatePosted.Text
        End Get
        Set(ByVal Value As String)
            If mDatePosted.Text <> Value Then
                mDatePosted.Text = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public ReadOnly Property PostedSmart() As SmartDate
        Get
            Return mDatePosted
        End Get
    End Property
    ''' <summary>
    ''' Received quantities are summed and rounded to two places through the same format step.
    ''' </summary>
    Public ReadOnly Property Qty() As Double
        Get
            Dim mQty As Double = 0
            Dim x As Integer
            For x = 0 To mLines.Count - 1
                mQty += mLines(x).QtyReceived
            Next
            Return CDbl(Format(mQty, "0.00"))
        End Get
    End Property
    Public ReadOnly Property WOID() As Integer
        Get
            Return mWOEntry
        End Get
    End Property
    Public ReadOnly Property POID() As Integer
        Get
            Return mPOIndexNo
        End Get
    End Property
    Public ReadOnly Property Lines() As VILines
        Get
            Return mLines
        End Get
    End Property
    Public Property ProfitPct() As Integer
        Get
            Return mProfitPct
        End Get
        Set(ByVal Value As Integer)
            ' Each line is repriced from its list price as Cost = round((1 - pct/100) * List, 2).
            ' At 20 percent, a List of 50 gives 0.8 * 50 = 40.00.
            If mProfitPct <> Value Then
                mProfitPct = Value
                Dim intCount As Integer
                For intCount = 0 To Me.Lines.Count - 1
                    Me.Lines(intCount).Cost = _
                    Math.Round(CDec((1 - (Me.mProfitPct / 100)) * Convert.ToDouble(Me.Lines(intCount).List)), 2)
                Next
                Me.MarkDirty()
            End If
        End Set
    End Property
    Public ReadOnly Property Parent() As Workorder
        Get
            Return mParent
        End Get
    End Property

    'Private Business Methods
    <Description("{3} has a non-unique invoice number")> _
    Private Function IsValidInvoiceNumber(ByVal target As Object, ByVal e As RuleArgs) As Boolean
        ' blnIsValid is set when a duplicate is found, and the function returns its negation, so a
        ' True result means the number is unique.
        Dim blnIsValid As Boolean = False
        ' Uniqueness is checked per vendor, so without a vendor the rule reports a broken number.
        If Me.Vendor Is Nothing Then Return False
        ' Single quotes in the number are doubled so that they stay inside the SQL literal. A new
        ' invoice still has CostingID 0 here.
        Dim objCount As ValueExists = _
            ValueExists.GetValueExists("SELECT COUNT(InvoiceNo) FROM Costing WHERE InvoiceNo = '" & _
                    Replace(Me.Number, "'", "''") & "' AND VendorID = " & Me.Vendor.VendorID & _
                    " AND CostingID <> " & mCostingID)
        ' A saved invoice's own row is excluded by CostingID, so any other match is a duplicate.
        ' A new invoice has no row yet, so any match is one.
        If Not Me.IsNew Then
            blnIsValid = objCount.Count > 0
        Else
            blnIsValid = objCount.Exists
        End If
        ' Unsaved sibling invoices are not yet in the table, so the parent's new invoices are
        ' compared by number, regardless of vendor. A new invoice also matches itself, so two new
        ' invoices numbered "A1" reach a count of 2 and are treated as duplicates.
        If Not Me.Parent Is Nothing AndAlso Not Me.Parent.VendorInvoices Is Nothing Then
            Dim count As Integer = 0
            Dim intCount As Integer
            For intCount = 0 To Me.Parent.VendorInvoices.Count - 1
                If Me.Parent.VendorInvoices(intCount).IsNew Then
                    If Me.Parent.VendorInvoices(intCount).Number = Me.Number Then
                        count += 1
                        If count >= 2 Then
                            blnIsValid = True
                            Exit For
                        End If
                    End If
                End If
            Next intCount
        End If
        Return Not blnIsValid

    End Function
    <Description("There are invalid line items on this invoice.")> _
    Private Function LinesAreValid(ByVal target As Object, ByVal e As RuleArgs) As Boolean
        ' mLines is Nothing while the constructor first runs the rules, so a missing collection
        ' counts as valid.
        Return Me.mLines Is Nothing OrElse Me.mLines.IsValid
    End Function


    'Business Methods
    Protected Overrides Sub AddBusinessRules()
      ' These rule names must match the names passed to CheckRules by the setters and by the
      ' ListChanged handler. The posted date rule runs only when all rules are checked, for
      ' example through IsValid.
      With BrokenRules
        .SetTargetObject(Me)

        .AddRule( _
            AddressOf IsValidInvoiceNumber, _
            "Invoice Number", "Number")
        .AddRule( _
          AddressOf ValueRequired, _
          "Invoice Number", "Number")
        .AddRule( _
          AddressOf ValueMaxLength, _
          "Invoice Number", New MaxLengthArgs(25, "Number"))
        .AddRule( _
          AddressOf ValueIsDate, _
          "Invoice Date", "Date")
        .AddRule( _
          AddressOf LinesAreValid, _
          "Lines")
        .AddRule( _
          AddressOf ValueIsDateOrEmpty, _
          "Date Posted", "Posted")
        ' This runs from the constructor, before any vendor is set, so the new invoice starts with
        ' a broken number rule until DataPortal_Create or Fetch checks the rules again.
        .CheckRules()
      End With
    End Sub
    Private Sub ChildCollection_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles mLines.ListChanged
        ' Any add, remove or edit in the lines reruns the line rule and tells the work order.
        ' Needs Parent to be set.
        BrokenRules.CheckRules("Lines")
        Me.Parent.OnChildDirtyChanged(sender, e)
    End Sub
    ''' <summary>
    ''' Lets child lines relay dirty changes upward. It does nothing when no parent is set.
    ''' </summary>
    Friend Sub OnChildDirtyChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not Parent Is Nothing Then
            Parent.OnChildDirtyChanged(sender, e)
        End If
    End Sub
    Private Sub Child_IsDirtyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.IsDirtyChanged
        Me.Parent.OnChildDirtyChanged(sender, e)
    End Sub
    Public Overrides ReadOnly Property IsValid() As Boolean
        Get
            ' Every read reruns all rules, including the uniqueness query against the database,
            ' before the lines and the vendor are checked. The vendor must be a Profile, or the
            ' cast throws.
            Me.BrokenRules.CheckRules()
            If Not MyBase.IsValid Then Return False
            If Not Me.mLines.IsValid Then Return False
            If Not CType(Me.mVendor, Profile).IsValid Then Return False
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property IsDirty() As Boolean
        Get
            ' Edits to the vendor profile or to any line also make the invoice dirty, so Update
            ' then runs dbo.updateVI.
            If Not MyBase.IsDirty AndAlso Not mLines.IsDirty AndAlso Not CType(mVendor, Profile).IsDirty Then Return False
            Return True
        End Get
    End Property
    Public Overrides Function ToString() As String
        If Me.mVendor Is Nothing Then
            Return Me.Number
        Else
            Return Me.Number & " " & mVendor.CompanyName
        End If
    End Function
    Public Overloads Function Equals(ByVal obj As VendorInvoice) As Boolean
        ' Compares the other invoice's private fields directly, which is allowed within the same
        ' class.
        Return Me.mCostingID = obj.mCostingID AndAlso Me.mVendorID = obj.mVendorID AndAlso _
            Me.mInvoiceNo = obj.mInvoiceNo AndAlso Me.mPOIndexNo = obj.mPOIndexNo
    End Function
    Public Overrides Function GetHashCode() As Integer
        ' Fields are joined as text before hashing. CostingID 12, VendorID 3, InvoiceNo "A1" and
        ' POIndexNo 0 hash the string "123A10". Equals compares these fields, so it follows edits
        ' to the invoice number.
        Return (Me.mCostingID & Me.mVendorID & Me.mInvoiceNo & Me.mPOIndexNo).GetHashCode
    End Function

    'Factory Methods
    Friend Shared Function NewVendorInvoice(ByRef Parent As Workorder, ByVal Vendor As IProfileVendor, ByVal PO As PurchaseOrder) As VendorInvoice
        ' A vendor is required because DataPortal_Create reads its ID and profit percent. The
        ' purchase order may be Nothing.
        Dim mVendorInvoice As VendorInvoice = CType(CSLA.DataPortal.Create(New Criteria(Parent, Vendor, PO)), VendorInvoice)
        Return mVendorInvoice
    End Function


    Friend Shared Function GetVendorInvoice(ByRef Parent As Workorder, ByVal dr As SafeDataReader) As VendorInvoice
        ' The reader must be positioned on the invoice's row. Fetch opens its own reader for the
        ' lines.
        Dim mVendorInvoice As New VendorInvoice()
        mVendorInvoice.mParent = Parent
        mVendorInvoice.Fetch(dr)
        Return mVendorInvoice
    End Function

    'Private Constructors
    Protected Sub New()
        ' MarkAsChild means the invoice is saved through the work order, not by its own Save.
        MarkAsChild()
        AddBusinessRules()
    End Sub
    'Data Access
    <Serializable()> _
    Private Class Criteria
        Public Parent As Workorder
        Public Vendor As IProfileVendor
        Public PO As PurchaseOrder
        Public Sub New(ByRef Parent As Workorder, ByVal Vendor As IProfileVendor, ByVal PO As PurchaseOrder)
            Me.Parent = Parent
            Me.Vendor = Vendor
            Me.PO = PO
        End Sub
    End Class
    Protected Overrides Sub DataPortal_Create(ByVal Criteria As Object)
        Dim mCriteria As Criteria = CType(Criteria, Criteria)
        mParent = mCriteria.Parent
        mVendor = mCriteria.Vendor
        ' The vendor's profit percent becomes this invoice's starting percent. No lines exist yet,
        ' so they are not repriced.
        mVendorID = mCriteria.Vendor.VendorID
        mProfitPct = mCriteria.Vendor.ProfitPct
        ' Without a purchase order, POIndexNo stays 0.
        If Not mCriteria.PO Is Nothing Then mPOIndexNo = mCriteria.PO.ID
        mVInvoiceDate = New SmartDate(Date.Today.ToShortDateString)
        mWOEntry = mParent.WOID
        ' The line collection receives this invoice as its owner.
        mLines = VILines.NewVILines(Me)
        'Evaluate Preferred Vendors here
        Dim objPV As PreferredVendors
        ' Needs the parent's Vehicle. A make of "ford" is looked up as "FORD".
        Dim strMake As String = Parent.Vehicle.Make.ToUpper()
        objPV = PreferredVendors.GetCollection(strMake)
        ' The preferred-vendor entry is saved as soon as the invoice is created, independent of
        ' whether the invoice is ever saved.
        If objPV.Contains(Vendor.VendorID, strMake) = False Then
            objPV.Add(Vendor.VendorID, strMake)
            objPV.Save()
        End If
        ' Rules are rerun now that the vendor and lines exist. An empty number still breaks the
        ' required rule.
        BrokenRules.CheckRules()
    End Sub
    Private Sub Fetch(ByVal dr As SafeDataReader)
        With dr
            mCostingID = .GetInt32("CostingID")
            mVendorID = .GetInt32("VendorID")
            mInvoiceNo = .GetString("InvoiceNo")
            mVInvoiceDate = .GetSmartDate("VInvoiceDate")
            ' A nonzero stored value means closed, and 0 means open.
            mInvoiceClosed = CBool(.GetInt16("InvoiceClosed"))
            mDatePosted = .GetSmartDate("DatePosted")
            mWOEntry = .GetInt32("WOEntry")
            mPOIndexNo = .GetInt32("POIndexNo")
            mProfitPct = .GetInt32("ProfitPct")
        End With
        ' The vendor profile is loaded by ID in a separate fetch.
        mVendor = Profile.GetProfile(mVendorID)
        Dim db As New Connection(False)
        ' The lines come from dbo.getVILines for this CostingID. The Finally block closes that
        ' reader even if GetVILines throws.
        Dim cmdSQL As New SqlClient.SqlCommand("dbo.getVILines")
        cmdSQL.CommandType = CommandType.StoredProcedure
        cmdSQL.Parameters.Add("@CostingID", mCostingID)
        Dim dr1 As SafeDataReader = db.GetReader(cmdSQL)
        Try
            mLines = VILines.GetVILines(Me, dr1)
        Finally
            db.CloseReader(dr1)
        End Try
        ' MarkOld runs after the lines are loaded, so the freshly fetched invoice starts clean.
        MarkOld()
        BrokenRules.CheckRules()
    End Sub
    Friend Sub Update(ByRef Parent As Workorder)

        Dim db As New Connection(False)
        Dim cmdSQL As New SqlClient.SqlCommand
        cmdSQL.CommandType = CommandType.StoredProcedure
        ' Reassigning the parent restores the reference, which is not serialized, and copies the
        ' work order's current WOID into the row.
        mParent = Parent
        mWOEntry = mParent.WOID
        If Me.IsDeleted Then
            If Not Me.IsNew() Then
                cmdSQL.CommandText = "dbo.deleteVI"
                cmdSQL.Parameters.Add("@CostingID", mCostingID)
                db.ExecuteSQL(cmdSQL)
            End If
            ' A deleted invoice that was never inserted needs no delete call. Either way, it
            ' becomes new again.
            MarkNew()
        Else
            With cmdSQL.Parameters
                .Add("@CostingID", SqlDbType.Int)
                .Add("@VendorID", mVendorID)
                .Add("@Number", Me.Number)
                ' CSLA's SmartDate.DBValue sends DBNull for an empty date.
                .Add("@VInvoiceDate", mVInvoiceDate.DBValue)
                .Add("@Closed", Me.Closed)
                .Add("@DatePosted", mDatePosted.DBValue)
                .Add("@WOID", Me.WOID)
                .Add("@POID", Me.POID)
                .Add("@ProfitPct", Me.ProfitPct)
            End With
            ' The insert returns the new CostingID through the output parameter.
            If Me.IsNew Then
                cmdSQL.CommandText = "dbo.addVI"
                cmdSQL.Parameters("@CostingID").Direction = ParameterDirection.Output
                db.ExecuteSQL(cmdSQL)
                mCostingID = CInt(cmdSQL.Parameters("@CostingID").Value)
            ElseIf Me.IsDirty Then
                cmdSQL.CommandText = "dbo.updateVI"
                cmdSQL.Parameters("@CostingID").Value = mCostingID
                db.ExecuteSQL(cmdSQL)
            End If
            ' Save returns a new object, so the field is replaced with the returned profile.
            mVendor = CType(mVendor.Save(), Profile)
            ' This runs after the insert, so mCostingID already holds the new ID when the lines
            ' are written.
            mLines.Update(Me)
            Try
                MarkOld()
            Catch
                Try
                    MarkOld()
                Catch ex As Exception
                    Throw ex
                End Try
            End Try
        End If
    End Sub

End Class
