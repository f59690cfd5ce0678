' Represents one work order as a CSLA editable business object. It loads a header row and its
' child collections from one stored-procedure call, and its property setters flag the object dirty
' when a value changes. It writes the header and the children back in one update pass.
' GetWorkorder sends a Criteria through the data portal to DataPortal_Fetch, which reads several
' result sets in a fixed order; Save leads to DataPortal_Update, which saves the header first so
' the entry number is known before each child is updated. Validity and dirtiness combine the
' header with every child, and child change events are relayed so bound views refresh.
Imports System.Data.SqlClient
Imports EltaLio.Core.DataAccess
Imports CSLA
Imports CSLA.Data
Imports System.IO

<Serializable()> Public Class Workorder
    Inherits BusinessBase
#Region " Class data and properties "
#Region " Fields "
    ''' <summary>
    ''' Database entry number; zero until a fetch or insert assigns it, then used as the key for
    ''' update, delete, child saves and the returns link.
    ''' </summary>
    Dim mWOID As Integer = 0
    ''' <summary>
    ''' Assigning Nothing to an Integer gives zero, so an order that was never loaded reports Number
    ''' 0.
    ''' </summary>
    Dim mNumber As Integer = Nothing
    Dim mPartStatus As String = ""
    Dim mStatus As String = ""
    Dim mCategory As String = ""
    Dim mDeptSequence As Integer = 0
    Dim mProgress As String = ""
    Dim mGrandTotal As Decimal = 0D
    Dim mCustomerL1 As String = ""
    Dim mCustomerL2 As String = ""
    Dim mCustomerL3 As String = ""
    Dim mCustomerP1 As String = ""
    Dim mCustomerP2 As String = ""
    Dim mServiceRep As String = ""
    Dim mPONumber As String = ""
    ''' <summary>
    ''' Dates start as SmartDates built from an empty string, so their Text stays empty until a
    ''' value is set or loaded.
    ''' </summary>
    Dim mArrived As New SmartDate("")
    Dim mScheduledOut As New SmartDate("")
    Dim mClosed As New SmartDate("")
    Dim mClaimNumber As String = ""
    Dim mInsuranceL1 As String = ""
    Dim mInsuranceL2 As String = ""
    Dim mInsuranceL3 As String = ""
    Dim mInsuranceP1 As String = ""
    Dim mInsuranceP2 As String = ""
    Dim mInternalNotes As String = ""
    Dim mExternalNotes As String = ""

    ''' <summary>
    ''' Shared lookup lists are loaded once, when the class is first used, and every instance reads
    ''' the same lists.
    ''' </summary>
    Private Shared mStatusList As StatusList = StatusList.GetList
    Private Shared mCategoryList As CategoryList = CategoryList.GetList
    Private Shared mProgressList As ProgressList = ProgressList.GetList
    Private Shared mDepartmentList As DepartmentList = DepartmentList.GetList

    'Child data
    Private WithEvents mVehicle As Vehicle
    ''' <summary>
    ''' Children are declared WithEvents so the handlers further down can relay their change events
    ''' as dirty notifications of the order.
    ''' </summary>
    Private WithEvents mLineitems As Lineitems
    Private WithEvents mVendorInvoices As VendorInvoices
    Private WithEvents mPurchaseOrders As PurchaseOrders
    Private WithEvents mReturnLines As ReturnLines
    Private WithEvents mOtherCosts As OtherCosts
#End Region

    Public Shared ReadOnly Property Statuses() As StatusList
        Get
            Return mStatusList
        End Get
    End Property
    Public Shared ReadOnly Property Categories() As CategoryList
        Get
            Return mCategoryList
        End Get
    End Property
    Public Shared ReadOnly Property Progresses() As ProgressList
        Get
            Return mProgressList
        End Get
    End Property
    Public Shared ReadOnly Property Departments() As DepartmentList
        Get
            Return mDepartmentList
        End Get
    End Property

    ''' <summary>
    ''' The default status is the first entry of the shared list, or an empty string when the list
    ''' is empty; Count is tested as a Boolean, so any nonzero count is true.
    ''' </summary>
    Public Shared ReadOnly Property DefaultStatus() As String
        Get
            If mStatusList.Count Then Return mStatusList.Item(0)
            Return ""
        End Get
    End Property
    Public Shared ReadOnly Property DefaultCategory() As String
        Get
            If mCategoryList.Count Then Return mCategoryList.Item(0)
            Return ""
        End Get
    End Property
    Public Shared ReadOnly Property DefaultProgress() As String
        Get
            If mProgressList.Count Then Return mProgressList.Item(0)
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' The default department is a fixed sequence number and is not read from the department list.
    ''' </summary>
    Public Shared ReadOnly Property DefaultDepartment() As Integer
        Get
            Return 1
        End Get
    End Property

    Public Property InternalNotes() As String
        Get
            Return mInternalNotes
        End Get
        Set(ByVal Value As String)
            ' Each setter marks the object dirty only when the value really changes, so assigning
            ' the same text leaves IsDirty untouched.
            If mInternalNotes <> Value Then
                mInternalNotes = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Property ExternalNotes() As String
        Get
            Return mExternalNotes
        End Get
        Set(ByVal Value As String)
            If mExternalNotes <> Value Then
                mExternalNotes = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property InsuranceL1() As String
        Get
            Return mInsuranceL1
        End Get
        Set(ByVal Value As String)
            If mInsuranceL1 <> Value Then
                mInsuranceL1 = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Property InsuranceL2() As String
        Get
            Return mInsuranceL2
        End Get
        Set(ByVal Value As String)
            If mInsuranceL2 <> Value Then
                mInsuranceL2 = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Property InsuranceL3() As String
        Get
            Return mInsuranceL3
        End Get
        Set(ByVal Value As String)
            If mInsuranceL3 <> Value Then
                mInsuranceL3 = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Property InsuranceP1() As String
        Get
            Return mInsuranceP1
        End Get
        Set(ByVal Value As String)
            If mInsuranceP1 <> Value Then
                mInsuranceP1 = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Property InsuranceP2() As String
        Get
            Return mInsuranceP2
        End Get
        Set(ByVal Value As String)
            If mInsuranceP2 <> Value Then
                mInsuranceP2 = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public ReadOnly Property WOID() As Integer
        Get
            Return mWOID
        End Get
    End Property
    Public ReadOnly Property Number() As Integer
        Get
            Return mNumber
        End Get
    End Property
    Public ReadOnly Property PONumber() As String
        Get
            Return mPONumber
        End Get
    End Property
    Public ReadOnly Property ServiceRep() As String
        Get
            Return mServiceRep
        End Get
    End Property
    ''' <summary>
    ''' Customer name lines are kept as loaded and converted to proper case on each read, so a
    ''' stored 'JOHN SMITH' is returned as 'John Smith'; this first line has no setter.
    ''' </summary>
    Public ReadOnly Property CustomerL1() As String
        Get
            Return StrConv(mCustomerL1, VbStrConv.ProperCase)
        End Get
    End Property
    Public Property CustomerL2() As String
        Get
            Return StrConv(mCustomerL2, VbStrConv.ProperCase)
        End Get
        Set(ByVal Value As String)
            ' The comparison uses the raw stored text, so writing back the proper-cased form of an
            ' uppercase name counts as a change and marks the order dirty.
            If mCustomerL2 <> Value Then
                mCustomerL2 = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Property CustomerL3() As String
        Get
            Return StrConv(mCustomerL3, VbStrConv.ProperCase)
        End Get
        Set(ByVal Value As String)
            If mCustomerL3 <> Value Then
                mCustomerL3 = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Property CustomerP1() As String
        Get
            Return mCustomerP1
        End Get
        Set(ByVal Value As String)
            If mCustomerP1 <> Value Then
                mCustomerP1 = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Property CustomerP2() As String
        Get
            Return mCustomerP2
        End Get
        Set(ByVal Value As String)
            If mCustomerP2 <> Value Then
                mCustomerP2 = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Property PartStatus() As String
        Get
            Return mPartStatus
        End Get
        Set(ByVal Value As String)
            If mPartStatus <> Value Then
                mPartStatus = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public ReadOnly Property Vehicle() As Vehicle
        Get
            Return mVehicle
        End Get
    End Property
    Public ReadOnly Property Lineitems() As Lineitems
        Get
            Return mLineitems
        End Get
    End Property
    Public ReadOnly Property PurchaseOrders() As PurchaseOrders
        Get
            Return mPurchaseOrders
        End Get
    End Property
    Public ReadOnly Property VendorInvoices() As VendorInvoices
        Get
            Return mVendorInvoices
        End Get
    End Property
    Public ReadOnly Property ReturnLines() As ReturnLines
        Get
            Return mReturnLines
        End Get
    End Property
    Public ReadOnly Property OtherCosts() As OtherCosts
        Get
            Return mOtherCosts
        End Get
    End Property
    Public ReadOnly Property GrandTotal() As Decimal
        Get
            Return mGrandTotal
        End Get
    End Property
    Public ReadOnly Property PartCost() As Decimal
        Get
            ' Sums Cost over all line items on each read, giving 0 when there are none; the same
            ' figure is sent to the database as PartCost when saving.
            Dim total As Decimal = 0D
            For index As Integer = 0 To Lineitems.Count - 1
                total += Lineitems(index).Cost
            Next
            Return total
        End Get
    End Property
    Public Property Status() As String
        Get
            Return mStatus
        End Get
        Set(ByVal Value As String)
            If mStatus <> Value Then
                mStatus = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Property Category() As String
        Get
            Return mCategory
        End Get
        Set(ByVal Value As String)
            If mCategory <> Value Then
                mCategory = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Property Progress() As String
        Get
            Return mProgress
        End Get
        Set(ByVal Value As String)
            If mProgress <> Value Then
                mProgress = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Property Department() As String
        Get
            ' The department is stored as a sequence number, and the getter maps it to a name
            ' through the department list's Key lookup.
            Return Departments.Key(mDeptSequence)
        End Get
        Set(ByVal Value As String)
            If Departments.Key(mDeptSequence) <> Value Then
                ' The setter maps the name back through Item and stores the resulting number,
                ' which is what gets saved as DeptSequence.
                mDeptSequence = CInt(Departments.Item(Value))
                MarkDirty()
            End If
        End Set
    End Property
    Public Property ScheduledOut() As String
        Get
            Return mScheduledOut.Text
        End Get
        Set(ByVal Value As String)
            ' Dates are edited as text through the SmartDate, whose Text setter parses the string;
            ' an empty string gives an empty date. The matching Smart properties expose the
            ' SmartDate itself.
            If mScheduledOut.Text <> Value Then
                mScheduledOut.Text = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public ReadOnly Property ScheduledOutSmart() As SmartDate
        Get
            Return mScheduledOut
        End Get
    End Property
    Public Property Closed() As String
        Get
            Return mClosed.Text
        End Get
        Set(ByVal Value As String)
            If mClosed.Text <> Value Then
                mClosed.Text = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public ReadOnly Property ClosedSmart() As SmartDate
        Get
            Return mClosed
        End Get
    End Property
    Public Property Arrived() As String
        Get
            Return mArrived.Text
        End Get
        Set(ByVal Value As String)
            If mArrived.Text <> Value Then
                mArrived.Text = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public ReadOnly Property ArrivedSmart() As SmartDate
        Get
            Return mArrived
        End Get
    End Property

    Public Property ClaimNumber() As String
        Get
            Return mClaimNumber
        End Get
        Set(ByVal Value As String)
            If mClaimNumber <> Value Then
                mClaimNumber = Value
                MarkDirty()
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Looks up the working folder through a stored procedure and makes sure Documents\&lt;work
    ''' order number&gt; exists under it. It creates any subfolders listed in a documentfolders.txt
    ''' inside that folder, then opens the folder in Explorer. If the working folder does not exist,
    ''' nothing is created or shown.
    ''' </summary>
    Public Sub ShowDocumentsFolder()
        Dim db As New Connection(False)
        Dim cm As New SqlCommand("dbo.GetWorkingFolder")
        cm.CommandType = CommandType.StoredProcedure
        Dim Path As String = db.GetScalar(cm).ToString
        ' A bare drive letter becomes a drive root, so 'D' becomes 'D:\'. A rooted two-character
        ' value such as 'D:' gets a trailing backslash so it names the root rather than the
        ' drive's current directory.
        If Not IO.Path.IsPathRooted(Path) Then
            Select Case Path.Length
                Case 1 : Path &= ":\"
                Case 2 : Path &= "\"
            End Select
        ElseIf Path.Length = 2 Then
            Path &= "\"
        End If
        If IO.Directory.Exists(Path) Then
            Path = IO.Path.Combine(Path, "Documents")
            If Not IO.Directory.Exists(Path) Then IO.Directory.CreateDirectory(Path)
            ' Number is an Integer converted to text here, so order 1042 uses the folder
            ' Documents\1042.
            Path = IO.Path.Combine(Path, Number)
            If Not IO.Directory.Exists(Path) Then IO.Directory.CreateDirectory(Path)
            If IO.File.Exists(IO.Path.Combine(Path, "documentfolders.txt")) Then
                Dim reader As IO.TextReader = IO.File.OpenText(IO.Path.Combine(Path, "documentfolders.txt"))
                ' Each CRLF-separated line names one subfolder. An empty line combines to the
                ' order folder itself, which already exists, so CreateDirectory leaves it as is.
                Dim folders As String() = Split(reader.ReadToEnd, vbCrLf)
                reader.Close()
                For i As Integer = LBound(folders) To UBound(folders)
                    IO.Directory.CreateDirectory(IO.Path.Combine(Path, folders(i)))
                Next
            End If
            ' The path is quoted so that folders whose names contain spaces still open.
            Shell("explorer """ & Path & """", AppWinStyle.NormalFocus)
        End If
    End Sub

#Region " Validation Rules "

    ''' <summary>
    ''' Points the broken-rules collection at this object and evaluates its rules; this runs from
    ''' the constructor and again after a fetch.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        With BrokenRules
            .SetTargetObject(Me)
            .CheckRules()
        End With
    End Sub

#End Region

#Region " Is Dirty / Is Valid / Child Handlers "

    Public Overrides ReadOnly Property IsValid() As Boolean
        Get
            ' The order is valid only if the header and every child collection are valid. The
            ' vehicle is optional and counts as valid when absent, since a newly created order has
            ' none.
            Return MyBase.IsValid _
                    AndAlso mLineitems.IsValid _
                    AndAlso (mVehicle Is Nothing OrElse mVehicle.IsValid) _
                    AndAlso mVendorInvoices.IsValid _
                    AndAlso mPurchaseOrders.IsValid _
                    AndAlso mReturnLines.IsValid _
                    AndAlso mOtherCosts.IsValid
        End Get
    End Property
    Public Overrides ReadOnly Property IsDirty() As Boolean
        Get
            ' The order is dirty if the header or any child is dirty, so an edit to a child alone
            ' makes the update's IsDirty check pass. An absent vehicle never makes the order
            ' dirty.
            Return MyBase.IsDirty _
                    OrElse mLineitems.IsDirty _
                    OrElse (mVehicle IsNot Nothing AndAlso mVehicle.IsDirty) _
                    OrElse mVendorInvoices.IsDirty _
                    OrElse mPurchaseOrders.IsDirty _
                    OrElse mReturnLines.IsDirty _
                    OrElse mOtherCosts.IsDirty
        End Get
    End Property
    ''' <summary>
    ''' Raises the order's own dirty-changed notification whenever a child reports a change, so
    ''' anything bound to the order notices child edits.
    ''' </summary>
    Friend Sub OnChildDirtyChanged(ByVal sender As Object, ByVal e As EventArgs)
        OnIsDirtyChanged()
    End Sub
    ''' <summary>
    ''' Every list change in the five child collections, adds and removals included, is forwarded as
    ''' a dirty change.
    ''' </summary>
    Private Sub ChildCollection_ListChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles mLineitems.ListChanged, mVendorInvoices.ListChanged, mPurchaseOrders.ListChanged, mReturnLines.ListChanged, mOtherCosts.ListChanged
        OnChildDirtyChanged(sender, e)
    End Sub

    Private Sub Child_IsDirtyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mVehicle.IsDirtyChanged
        OnChildDirtyChanged(sender, e)
    End Sub
#End Region

#Region " Object To String "
    ''' <summary>
    ''' The order displays as its work order number, for example '1042', not as its entry number.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Number.ToString
    End Function
#End Region

#Region " Equals method and GetHashCode "

    ''' <summary>
    ''' Two orders are equal only when both the entry number and the work order number match.
    ''' </summary>
    Public Overloads Function Equals(ByVal obj As Workorder) As Boolean
        Return Me.WOID = obj.WOID AndAlso Me.Number = obj.Number
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' This hashes the same two values that Equals compares, so orders that compare equal also
        ' hash alike.
        Dim str As String = Me.WOID.ToString & "|" & Me.Number.ToString
        Return str.GetHashCode
    End Function

#End Region

#Region " Shared factory methods "

    ''' <summary>
    ''' Wraps the entry number in a Criteria and lets the data portal create the object and run
    ''' DataPortal_Fetch.
    ''' </summary>
    Public Shared Function GetWorkorder(ByVal WOID As Integer) As Workorder
        Return CType(DataPortal.Fetch(New Criteria(WOID)), Workorder)
    End Function

    ''' <summary>
    ''' Passes straight to the base Save, which runs DataPortal_Update and returns the saved object;
    ''' that object may be a different instance from the caller's.
    ''' </summary>
    Public Overrides Function Save() As BusinessBase
        Try
            Return MyBase.Save()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Protected, so instances come only from the factory and the data portal; the rules are set up
    ''' before any data is loaded.
    ''' </summary>
    Protected Sub New()
        AddBusinessRules()
    End Sub
#End Region

#Region " Data Access "
    ''' <summary>
    ''' Carries only the entry number and is serializable so it can pass through the data portal.
    ''' </summary>
    <Serializable()> Private Class Criteria
        Public WOID As Integer
        Public Sub New(ByVal WOID As Integer)
            Me.WOID = WOID
        End Sub
    End Class

    ''' <summary>
    ''' Runs on the client without any database call and gives a new order empty child collections.
    ''' No vehicle is created, which is why the validity and dirty checks allow a missing vehicle.
    ''' </summary>
    <RunLocal()> Protected Overrides Sub DataPortal_Create(ByVal Criteria As Object)
        Dim crit As Criteria = CType(Criteria, Criteria)
        With crit
            mLineitems = Lineitems.NewLineitems(Me)
            mPurchaseOrders = PurchaseOrders.NewPurchaseOrders(Me)
            mVendorInvoices = VendorInvoices.NewVendorInvoices(Me)
            mReturnLines = ReturnLines.NewReturnLines(Me)
            mOtherCosts = OtherCosts.NewOtherCosts(Me)
        End With
    End Sub

    ''' <summary>
    ''' Reads everything through one stored procedure that returns several result sets in a fixed
    ''' order: header, line items, vehicle, purchase orders, vendor invoices, return lines, other
    ''' costs. Reordering the procedure's output or these NextResult calls would hand each child the
    ''' wrong rows.
    ''' </summary>
    Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)
        Dim crit As Criteria = CType(Criteria, Criteria)
        Dim db As New Connection(False)
        Dim cm As New SqlCommand("dbo.getWorkorder")
        cm.CommandType = CommandType.StoredProcedure
        cm.Parameters.Add("@EntryNumber", crit.WOID)
        Dim dr As SafeDataReader = Nothing
        Try
            dr = db.GetReader(cm)
            ' The header fields take their values from the last row read; if no row comes back
            ' they keep their defaults and mWOID stays 0.
            While dr.Read
                With dr
                    mWOID = .GetInt32("EntryNumber")
                    mNumber = .GetInt32("WorkOrderNumber")
                    mPartStatus = .GetString("PartStatus")
                    mGrandTotal = .GetDecimal("GrandTotal")
                    mPONumber = .GetString("PONumber")
                    mServiceRep = .GetString("ServiceRep")
                    mStatus = .GetString("Status")
                    mCategory = .GetString("Category")
                    mProgress = .GetString("Progress")
                    mDeptSequence = .GetInt32("DeptSequence")
                    mClaimNumber = .GetString("ClaimNumber")
                    mArrived = .GetSmartDate("Arrived")
                    mClosed = .GetSmartDate("Closed")
                    mScheduledOut = .GetSmartDate("ScheduledOut")
                    mInsuranceL1 = .GetString("InsuranceDescriptionL1")
                    mInsuranceL2 = .GetString("InsuranceDescriptionL2")
                    mInsuranceL3 = .GetString("InsuranceDescriptionL3")
                    mInsuranceP1 = .GetString("InsuranceDescriptionP1")
                    mInsuranceP2 = .GetString("InsuranceDescriptionP2")
                    mCustomerL1 = .GetString("ProfileDescriptionL1")
                    mCustomerL2 = .GetString("ProfileDescriptionL2")
                    mCustomerL3 = .GetString("ProfileDescriptionL3")
                    mCustomerP1 = .GetString("ProfileDescriptionP1")
                    mCustomerP2 = .GetString("ProfileDescriptionP2")
                    mInternalNotes = .GetString("InternalNotes")
                    mExternalNotes = .GetString("ExternalNotes")
                End With
            End While
            ' Each NextResult moves to the next result set before a child reads from the shared
            ' reader.
            dr.NextResult()
            mLineitems = Lineitems.GetLineitems(Me, dr)
            dr.NextResult()
            ' With no vehicle row, mVehicle stays Nothing; with several rows, the last one wins.
            While dr.Read
                mVehicle = Vehicle.GetVehicle(Me, dr)
            End While
            dr.NextResult()
            mPurchaseOrders = PurchaseOrders.GetPurchaseOrders(Me, dr)
            dr.NextResult()
            mVendorInvoices = VendorInvoices.GetVendorInvoices(Me, dr)
            dr.NextResult()
            mReturnLines = ReturnLines.GetReturnLines(Me, dr)
            dr.NextResult()
            mOtherCosts = OtherCosts.GetOtherCosts(Me, dr)
            ' Marking the object old makes the next Save update rather than insert; the rules are
            ' then rechecked against the loaded values.
            MarkOld()
            BrokenRules.CheckRules()
        Finally
            ' The reader is closed even when a read or a child load throws.
            db.CloseReader(dr)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the header first, then each child, then links returns to costing rows. The children
    ''' run after the header so that, for a new order, they can use the entry number just assigned.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
        Dim db As New Connection(False)
        Dim cm As New SqlCommand
        cm.CommandType = CommandType.StoredProcedure
        ' A deleted order that was never saved needs no database call; either way it is then
        ' marked new, so a later save would insert it.
        If IsDeleted Then
            If Not IsNew Then
                cm.CommandText = "dbo.deleteWorkorder"
                cm.Parameters.Add("@EntryNumber", mWOID)
                db.ExecuteSQL(cm)
            End If
            MarkNew()
        Else
            With cm.Parameters
                ' The entry number is added with a type but no value; it becomes an output
                ' parameter for inserts and is given mWOID for updates.
                .Add("@EntryNumber", SqlDbType.Int)
                .Add("@WorkOrderNumber", Number)
                .Add("@PartStatus", mPartStatus)
                .Add("@GrandTotal", mGrandTotal)
                .Add("@PONumber", mPONumber)
                .Add("@ServiceRep", mServiceRep)
                ' Part cost is computed from the line items at save time rather than held in a
                ' field.
                .Add("@PartCost", PartCost)
                .Add("@Status", mStatus)
                .Add("@Category", mCategory)
                .Add("@DeptSequence", mDeptSequence)
                .Add("@Progress", mProgress)
                .Add("@ClaimNumber", mClaimNumber)
                .Add("@Arrived", mArrived.DBValue)
                .Add("@ScheduledOut", mScheduledOut.DBValue)
                .Add("@InsuranceDescriptionL1", mInsuranceL1)
                .Add("@InsuranceDescriptionL2", mInsuranceL2)
                .Add("@InsuranceDescriptionL3", mInsuranceL3)
                .Add("@InsuranceDescriptionP1", mInsuranceP1)
                .Add("@InsuranceDescriptionP2", mInsuranceP2)
                .Add("@ProfileDescriptionL1", mCustomerL1)
                .Add("@ProfileDescriptionL2", mCustomerL2)
                .Add("@ProfileDescriptionL3", mCustomerL3)
                .Add("@ProfileDescriptionP1", mCustomerP1)
                .Add("@ProfileDescriptionP2", mCustomerP2)
                ' The notes are sent as text-type parameters sized to their current length, so 250
                ' characters of notes gives a size of 250.
                .Add("@InternalNotes", SqlDbType.Text, Len(mInternalNotes))
                .Item("@InternalNotes").Value = mInternalNotes
                .Add("@ExternalNotes", SqlDbType.Text, Len(mExternalNotes))
                .Item("@ExternalNotes").Value = mExternalNotes
            End With
            If IsNew Then
                cm.CommandText = "dbo.addWorkorder"
                cm.Parameters("@EntryNumber").Direction = ParameterDirection.Output
                db.ExecuteSQL(cm)
                ' The new entry number comes back through the output parameter and becomes the key
                ' for the child saves below.
                mWOID = CInt(cm.Parameters("@EntryNumber").Value)
            Else
                ' IsDirty includes the children, so the header row is rewritten whenever any child
                ' changed, even if the header itself did not.
                If IsDirty Then
                    cm.CommandText = "dbo.updateWorkorder"
                    cm.Parameters("@EntryNumber").Value = mWOID
                    db.ExecuteSQL(cm)
                End If
            End If
            MarkOld()
        End If
        ' The children are updated after the header, deleted orders included, and each one
        ' receives this order as its parent.
        mVehicle.Update(Me)
        mPurchaseOrders.Update(Me)
        mVendorInvoices.Update(Me)
        mReturnLines.Update(Me)
        mOtherCosts.Update(Me)
        mLineitems.Update(Me)
        ' Copies into each return the CostingID of this order's costing row with the same vendor
        ' invoice and vendor. The EXISTS clause limits the update to returns that have such a row,
        ' so unmatched returns keep their CostingID instead of becoming NULL. The subquery must
        ' yield at most one row per return.
        Dim returnsCm As New SqlCommand("UPDATE [Returns]" & _
                    " SET [Returns].CostingID =" & _
                    " (SELECT C.CostingID FROM Costing C WHERE [Returns].VendorInvoice = C.InvoiceNo" & _
                    " AND [Returns].VendorID = C.VendorID AND C.WOEntry = @WOEntry)" & _
                    " WHERE EXISTS (SELECT 1 FROM Costing C WHERE [Returns].VendorInvoice = C.InvoiceNo" & _
                    " AND [Returns].VendorID = C.VendorID AND C.WOEntry = @WOEntry)")
        returnsCm.Parameters.Add("@WOEntry", mWOID)
        db.ExecuteSQL(returnsCm)
    End Sub

    ''' <summary>
    ''' Deletes by the entry number taken straight from the criteria, without loading the order
    ''' first.
    ''' </summary>
    Protected Overrides Sub DataPortal_Delete(ByVal Criteria As Object)
        Dim crit As Criteria = CType(Criteria, Criteria)
        Dim db As New Connection(False)
        Dim cm As New SqlCommand("dbo.deleteWorkorder")
        cm.CommandType = CommandType.StoredProcedure
        cm.Parameters.Add("@EntryNumber", crit.WOID)
        db.ExecuteSQL(cm)
    End Sub

#End Region

End Class
