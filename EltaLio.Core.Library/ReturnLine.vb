' Represents one return line belonging to a Workorder, as a CSLA child object that is saved
' through its parent rather than on its own. A new line is built by DataPortal_Create from one of
' three sources: a VILine, a LineItem with a vendor, or an OtherCost. Each source has its own
' amounts, invoice and vendor fields that get copied. A stored line is loaded from a
' SafeDataReader row by GetReturnLine and Fetch. Setters flag the object dirty and re-run the
' validation rules keyed by the names in AddBusinessRules, and dirty changes are passed on to the
' parent Workorder. Update, given that Workorder, deletes, inserts or updates the row through
' stored procedures and then marks the line old.
Imports CSLA
Imports CSLA.Data
Imports EltaLio.Core.DataAccess

<Serializable()> _
Public Class ReturnLine
    Inherits BusinessBase


#Region " Business Properties and Methods "

#Region " Properties and Methods "

    ' Declare member variables


    Private mID As Int32 = 0
    ''' <summary>
    ''' Exposed as WOID; both DataPortal_Create and Update overwrite it from the parent's WOID, so
    ''' it always follows the owning work order.
    ''' </summary>
    Private mWOEntryNumber As Int32 = 0
    Private mLineNumber As Int32 = 0
    Private mDescription As String = ""
    Private mPartNo As String = ""
    Private mQty As Double = 0
    Private mCost As Decimal = 0
    Private mList As Decimal = 0
    Private mLIAmt As Decimal = 0
    ''' <summary>
    ''' Both dates are kept as SmartDate, exposed as text through Date and Credited, and written to
    ''' the database through DBValue.
    ''' </summary>
    Private mReturnDate As SmartDate = New SmartDate("")
    Private mVendorInvoice As String = ""
    Private mCreditMemo As String = ""
    Private mCreditDate As SmartDate = New SmartDate("")
    Private mPOIndexNo As Int32 = 0
    Private mVendorID As Int32 = 0
    Private mVendorName As String = ""
    Private mType As String = ""
    Private mGLCode As String = ""

#End Region

    ''' <summary>
    ''' mParent is NonSerialized, so it is Nothing after deserialization until GetReturnLine,
    ''' DataPortal_Create or Update sets it again.
    ''' </summary>
    Public ReadOnly Property Parent() As Workorder
        Get
            Return mParent
        End Get
    End Property

    Public ReadOnly Property ID() As Int32
        Get
            Return mID
        End Get
    End Property

    Public ReadOnly Property WOID() As Int32
        Get
            Return mWOEntryNumber
        End Get
    End Property

    Public Property LineNumber() As Int32
        Get
            Return mLineNumber
        End Get
        Set(ByVal Value As Int32)
            If mLineNumber <> Value Then
                mLineNumber = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            If mDescription <> Value Then
                mDescription = Value
                ' The string passed to CheckRules must exactly match the rule name given to
                ' AddRule, or no rule runs for this property.
                BrokenRules.CheckRules("Description")
                MarkDirty()
            End If
        End Set
    End Property

    Public Property PartNumber() As String
        Get
            Return mPartNo
        End Get
        Set(ByVal Value As String)
            If mPartNo <> Value Then
                mPartNo = Value
                ' The key is "Part Number" with a space, matching the AddRule name rather than the
                ' property name.
                BrokenRules.CheckRules("Part Number")
                MarkDirty()
            End If
        End Set
    End Property

    Public Property Qty() As Double
        Get
            Return mQty
        End Get
        Set(ByVal Value As Double)
            If mQty <> Value Then
                mQty = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property Cost() As Decimal
        Get
            Return mCost
        End Get
        Set(ByVal Value As Decimal)
            If mCost <> Value Then
                mCost = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property List() As Decimal
        Get
            Return mList
        End Get
        Set(ByVal Value As Decimal)
            If mList <> Value Then
                mList = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property LIAmt() As Decimal
        Get
            Return mLIAmt
        End Get
        Set(ByVal Value As Decimal)
            If mLIAmt <> Value Then
                mLIAmt = Value
                MarkDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Brackets are needed because Date is a Visual Basic keyword; the change test compares
    ''' SmartDate text, so a value is checked by the date-or-empty rule only when its text differs.
    ''' </summary>
    Public Property [Date]() As String
        Get
            Return mReturnDate.Text
        End Get
        Set(ByVal Value As String)
            If mReturnDate.Text <> Value Then
                mReturnDate.Text = Value
                BrokenRules.CheckRules("Date")
                MarkDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read-only; it is set only from the source invoice on create or from the row on fetch.
    ''' </summary>
    Public ReadOnly Property InvoiceNumber() As String
        Get
            Return mVendorInvoice
        End Get
    End Property

    Public Property CreditMemo() As String
        Get
            Return mCreditMemo
        End Get
        Set(ByVal Value As String)
            If mCreditMemo <> Value Then
                mCreditMemo = Value
                BrokenRules.CheckRules("Credit Memo")
                MarkDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the credit date as text; it is validated by the same date-or-empty rule as Date.
    ''' </summary>
    Public Property Credited() As String
        Get
            Return mCreditDate.Text
        End Get
        Set(ByVal Value As String)
            If mCreditDate.Text <> Value Then
                mCreditDate.Text = Value
                BrokenRules.CheckRules("Credited")
                MarkDirty()
            End If
        End Set
    End Property

    Public ReadOnly Property POID() As Int32
        Get
            Return mPOIndexNo
        End Get
        
    End Property

    Public ReadOnly Property VendorID() As Int32
        Get
            Return mVendorID
        End Get
    End Property

    Public ReadOnly Property VendorName() As String
        Get
            Return mVendorName
        End Get
    End Property

    Public ReadOnly Property Type() As String
        Get
            Return mType
        End Get
    End Property

    Public Property GLCode() As String
        Get
            Return mGLCode
        End Get
        Set(ByVal Value As String)
            If mGLCode <> Value Then
                mGLCode = Value
                BrokenRules.CheckRules("GL Code")
                MarkDirty()
            End If
        End Set
    End Property

#Region " Child Events "

    ''' <summary>
    ''' Passes this line's dirty change up to the owning Workorder, so it relies on mParent being
    ''' set when the dirty state changes.
    ''' </summary>
    Private Sub Child_IsDirtyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.IsDirtyChanged

        Try
            Parent.OnChildDirtyChanged(sender, e)
        Catch ex As Exception
            Throw ex

        End Try

    End Sub

#End Region
#End Region

#Region " Validation Rules "

    ''' <summary>
    ''' The second argument of each AddRule is the rule name that the setters pass to CheckRules.
    ''' Description and GL Code are required, text is limited to 75, 50, 75 and 10 characters, and
    ''' both dates must parse or be empty.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()

        With BrokenRules
            .SetTargetObject(Me)

            .AddRule(AddressOf RuleMethods.ValueRequired, "Description", "Description")

            .AddRule(AddressOf RuleMethods.ValueMaxLength, "Description", _
            New RuleMethods.MaxLengthArgs(75, "Description"))

            .AddRule(AddressOf RuleMethods.ValueMaxLength, "Part Number", _
            New RuleMethods.MaxLengthArgs(50, "PartNumber"))

            .AddRule(AddressOf RuleMethods.ValueIsDateOrEmpty, "Date", "Date")

            .AddRule(AddressOf RuleMethods.ValueMaxLength, "Credit Memo", _
            New RuleMethods.MaxLengthArgs(75, "CreditMemo"))

            .AddRule(AddressOf RuleMethods.ValueIsDateOrEmpty, "Credited", "Credited")

            .AddRule(AddressOf RuleMethods.ValueRequired, "GL Code", "GLCode")

            .AddRule(AddressOf RuleMethods.ValueMaxLength, "GL Code", _
            New RuleMethods.MaxLengthArgs(10, "GLCode"))
        End With

    End Sub

#End Region

#Region " Special Methods "
    Public Overrides Function ToString() As String
        Return "Line# " & LineNumber & " " & Description & " Part# " & PartNumber
    End Function

    ''' <summary>
    ''' Declared with Overloads, not Overrides, so this comparison is used only when the argument's
    ''' static type is ReturnLine.
    ''' </summary>
    Public Overloads Function Equals(ByVal obj As ReturnLine) As Boolean

        ' Two lines are equal when ID, description and part number each match; unsaved lines all have
        ' ID 0.
        Return (Not (obj Is Nothing) AndAlso mID = obj.mID _
            AndAlso String.Equals(Me.Description, obj.Description) _
            AndAlso String.Equals(Me.PartNumber, obj.PartNumber))

    End Function

    ''' <summary>
    ''' Hashes the same three fields that Equals compares, so equal lines hash alike; ID 12,
    ''' "Filter" and "F-1" hash the string "12FilterF-1".
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer

        Return (CStr(mID) & Me.Description & Me.PartNumber).GetHashCode

    End Function

#End Region

#Region " Criteria "

#Region "Class Criteria"
    ''' <summary>
    ''' Carries the source for DataPortal_Create; each constructor fills exactly one of VILine,
    ''' LineItem or OtherCost, plus the parent and the Type tag.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public Parent As Workorder
        Public VILine As VILine
        Public LineItem As LineItem
        Public OtherCost As OtherCost
        Public Type As String
        Public Vendor As IProfileVendor

        Public Sub New(ByRef Parent As Workorder, ByVal VILine As VILine, ByVal Type As String)
            Me.Parent = Parent
            Me.VILine = VILine
            Me.Type = Type
        End Sub

        Public Sub New(ByRef Parent As Workorder, ByVal LineItem As LineItem, ByVal Vendor As IProfileVendor, ByVal Type As String)
            Me.Parent = Parent
            Me.LineItem = LineItem
            Me.Vendor = Vendor
            Me.Type = Type
        End Sub

        Public Sub New(ByRef Parent As Workorder, ByVal OtherCost As OtherCost, ByVal Type As String)
            Me.Parent = Parent
            Me.OtherCost = OtherCost
            Me.Type = Type
        End Sub
    End Class
#End Region

#End Region

#Region " Factory Methods "

    <NonSerialized()> _
    <NotUndoable()> _
    Private mParent As Workorder

    ''' <summary>
    ''' All three overloads go through DataPortal.Create with a Criteria built for their source, and
    ''' the data portal then calls DataPortal_Create.
    ''' </summary>
    Friend Shared Function NewReturnLine(ByRef Parent As Workorder, ByVal VILine As VILine, ByVal Type As String) As ReturnLine

        Return CType(DataPortal.Create(New Criteria(Parent, VILine, Type)), ReturnLine)

    End Function

    Friend Shared Function NewReturnLine(ByRef Parent As Workorder, ByVal LineItem As LineItem, ByVal Vendor As IProfileVendor, ByVal Type As String) As ReturnLine

        Return CType(DataPortal.Create(New Criteria(Parent, LineItem, Vendor, Type)), ReturnLine)

    End Function

    Friend Shared Function NewReturnLine(ByRef Parent As Workorder, ByVal OtherCost As OtherCost, ByVal Type As String) As ReturnLine

        Return CType(DataPortal.Create(New Criteria(Parent, OtherCost, Type)), ReturnLine)

    End Function

    ''' <summary>
    ''' Bypasses the data portal; the reader must already sit on the row to load, and the parent is
    ''' set before Fetch.
    ''' </summary>
    Friend Shared Function GetReturnLine(ByRef Parent As Workorder, ByVal dr As SafeDataReader) As ReturnLine
        Dim newLine As New ReturnLine
        newLine.mParent = Parent
        newLine.Fetch(dr)
        Return newLine
    End Function

    ''' <summary>
    ''' MarkAsChild makes the line save only through its parent; the rules are registered here so
    ''' that every creation path has them.
    ''' </summary>
    Protected Sub New()

        ' Prevent direct creation - must use Create or a Factory method

        MarkAsChild()

        AddBusinessRules()

    End Sub

    ''' <summary>
    ''' RunLocal keeps creation in the calling process, so the Workorder passed in Criteria stays
    ''' usable for setting mParent.
    ''' </summary>
    <RunLocal()> _
    Protected Overrides Sub DataPortal_Create(ByVal Criteria As Object)

        With CType(Criteria, Criteria)

            mWOEntryNumber = .Parent.WOID
            mType = .Type
            mParent = .Parent

            ' Select Case True runs the first branch whose test is True, so LineItem is checked
            ' before VILine and OtherCost; if none is set, only the work order number, Type and
            ' parent are filled.
            Select Case True

                Case Not (.LineItem Is Nothing)
                    mLineNumber = CInt(.LineItem.LineNumber)
                    mDescription = .LineItem.Description
                    mPartNo = .LineItem.PartNumber
                    ' Quantities are rounded to two places, for example 1.236 becomes 1.24; this
                    ' branch leaves Cost, List, LIAmt and the invoice number at their defaults.
                    mQty = Math.Round(.LineItem.LineQty1, 2)
                    ' Unlike the OtherCost branch, this one reads Vendor without a null check, so
                    ' the LineItem overload needs a vendor.
                    mVendorID = .Vendor.VendorID
                    mVendorName = .Vendor.CompanyName
                    mGLCode = .LineItem.GLCode1

                Case Not (.VILine Is Nothing)
                    mLineNumber = .VILine.LineNumber
                    mDescription = .VILine.Description
                    mPartNo = .VILine.PartNumber
                    mQty = Math.Round(.VILine.QtyReceived, 2)
                    mCost = .VILine.Cost
                    mList = .VILine.List
                    mLIAmt = .VILine.LIAmount
                    ' Invoice number and vendor come from the VILine's parent invoice.
                    mVendorInvoice = .VILine.Parent.Number
                    mVendorID = .VILine.Parent.Vendor.VendorID
                    mVendorName = .VILine.Parent.Vendor.CompanyName
                    mGLCode = .VILine.GLCode

                Case Not (.OtherCost Is Nothing)
                    ' Other-cost lines have no source line number, so they get 0.
                    mLineNumber = 0
                    mDescription = .OtherCost.Description
                    mPartNo = .OtherCost.PartNumber
                    mQty = Math.Round(.OtherCost.Qty, 2)
                    mCost = .OtherCost.Cost
                    mList = .OtherCost.List
                    mVendorInvoice = .OtherCost.InvoiceNumber
                    ' The vendor is optional here; without one, VendorID stays 0 and VendorName
                    ' stays empty.
                    If Not (.OtherCost.Vendor Is Nothing) Then
                        mVendorID = .OtherCost.Vendor.VendorID
                        mVendorName = .OtherCost.Vendor.CompanyName
                    End If
                    mGLCode = .OtherCost.GLCode

            End Select
        End With

        ' Runs every rule so that a new line reports broken rules at once, for example an empty GL
        ' code copied from the source.
        BrokenRules.CheckRules()

    End Sub

    ''' <summary>
    ''' Column names must match the result set; Qty is read as a float and rounded like the create
    ''' paths.
    ''' </summary>
    Private Sub Fetch(ByVal dr As SafeDataReader)

        ' Value properties
        With dr
            mID = .GetInt32("ID")
            mWOEntryNumber = .GetInt32("WOEntryNumber")
            mLineNumber = .GetInt32("LineNumber")
            mDescription = .GetString("Description")
            mPartNo = .GetString("PartNo")
            mQty = Math.Round(.GetFloat("Qty"), 2)
            mCost = .GetDecimal("Cost")
            mList = .GetDecimal("List")
            mLIAmt = .GetDecimal("LIAmt")
            mReturnDate = .GetSmartDate("ReturnDate")
            mVendorInvoice = .GetString("VendorInvoice")
            mCreditMemo = .GetString("CreditMemo")
            mCreditDate = .GetSmartDate("CreditDate")
            mPOIndexNo = .GetInt32("POIndexNo")
            mVendorID = .GetInt32("VendorID")
            mVendorName = .GetString("VendorName")
            mType = .GetString("Type")
            mGLCode = .GetString("GLCode")
        End With

        ' MarkOld clears the new flag, so a later Update runs updateReturn, and only when the line
        ' is dirty.
        MarkOld()

        BrokenRules.CheckRules()

    End Sub

    ''' <summary>
    ''' Called by the parent when saving; it picks delete, insert or update from the IsDeleted,
    ''' IsNew and IsDirty flags, in that order.
    ''' </summary>
    Friend Sub Update(ByRef Parent As Workorder)

        Dim cn As Connection = New Connection(False)
        Dim cm As SqlClient.SqlCommand = New SqlClient.SqlCommand

        cm.CommandType = CommandType.StoredProcedure

        'Parent relation must be set when updating
        mParent = Parent
        ' The parent's WOID is copied before the parameters are built, so the row gets the
        ' parent's current work order ID.
        mWOEntryNumber = Parent.WOID

        If Me.IsDeleted Then
            ' A line that was never stored needs no delete call.
            If Not Me.IsNew Then
                cm.CommandText = "dbo.deleteReturn"
                cm.Parameters.Add("@ID", mID)
                cn.ExecuteSQL(cm)
            End If

            'If deleted, leave
            MarkNew()
        Else
            ' @ID is added with only a type; the branch below makes it an output for insert or
            ' gives it mID for update.
            With cm.Parameters
                'Both insert and update
                .Add("@ID", SqlDbType.Int)
                .Add("@WOID", WOID)
                .Add("@LineNumber", LineNumber)
                .Add("@Description", Description)
                .Add("@PartNumber", PartNumber)
                .Add("@Qty", Qty)
                .Add("@Cost", Cost)
                .Add("@List", List)
                .Add("@LIAmt", LIAmt)
                .Add("@ReturnDate", mReturnDate.DBValue)
                .Add("@InvoiceNumber", InvoiceNumber)
                .Add("@CreditMemo", CreditMemo)
                .Add("@CreditDate", mCreditDate.DBValue)
                .Add("@POID", POID)
                .Add("@VendorID", VendorID)
                .Add("@VendorName", VendorName)
                .Add("@Type", Type)
                .Add("@GLCode", GLCode)
            End With
            
            ' On insert, the procedure returns the new key through @ID, which becomes mID for
            ' later updates and deletes.
            If IsNew Then
                cm.CommandText = "dbo.addReturn"
                cm.Parameters("@ID").Direction = ParameterDirection.Output
                cn.ExecuteSQL(cm)
                mID = CInt(cm.Parameters("@ID").Value)
            ElseIf IsDirty Then
                cm.CommandText = "dbo.updateReturn"
                cm.Parameters("@ID").Value = mID
                cn.ExecuteSQL(cm)
            End If

            ' Runs even when the line was neither new nor dirty and no command ran, leaving the
            ' line clean.
            MarkOld()
        End If
    End Sub

#End Region

End Class
