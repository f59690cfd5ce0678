' Two CSLA child business objects live here: POLine, a purchase-order line, and OtherCost, an
' extra charge on a work order. A new instance comes from DataPortal.Create with a private
' Criteria, which runs DataPortal_Create locally. A stored one comes from the parent calling
' GetPOLine or GetOtherCost with a SafeDataReader, which fills it through Fetch. Each one is saved
' when its parent calls Update, which runs the delete, add or update stored procedure depending on
' IsDeleted, IsNew and IsDirty. POLine keeps no amounts of its own: it finds its status, price and
' invoice by matching part number and description against the Lineitems and VendorInvoices
' collections of the purchase order's own parent.
Imports System.Data.SqlClient
Imports CSLA
Imports CSLA.Data
Imports EltaLio.Core.DataAccess

<Serializable()> Public Class POLine
    Inherits CSLA.BusinessBase

#Region " Business Methods "

    ' Variables to store data.
    Private mLineID As Integer
    Private mPOIndexNo As Integer
    Private mWOID As Integer
    Private mLineNumber As Integer
    Private mDescription As String
    Private mPartNumber As String
    Private mGLCode As String
    Private mQtyOrdered As Double
    Private mLineNotes As String
    Private mIsBackordered As Boolean
    Private mType As String

    ''' <summary>
    ''' Shared by every POLine and loaded once, when the class is first used. The list must hold at
    ''' least one code, because DefaultGLCode reads entry 0 and the constructor calls it.
    ''' </summary>
    Private Shared mGLCodes As GLCodeList = GLCodeList.GetList(GLCodeList.ListTypes.AllCodes)
    ''' <summary>
    ''' The parent link is left out of serialization and out of CSLA undo snapshots. So it has to be
    ''' set again by DataPortal_Create, GetPOLine or Update before any member that walks
    ''' mParent.Parent is used.
    ''' </summary>
    <NonSerialized(), NotUndoable()> Private mParent As PurchaseOrder

    ' Expose fields as properties.

    Public Shared ReadOnly Property GLCodes() As GLCodeList
        Get
            Return mGLCodes
        End Get
    End Property

    Public Shared ReadOnly Property DefaultGLCode() As String
        Get
            Return GLCodes(0)
        End Get
    End Property

    Public ReadOnly Property Parent() As PurchaseOrder
        Get
            Return mParent
        End Get
    End Property

    ' Read-only properties only have a Get.
    Public ReadOnly Property ID() As Integer
        Get
            Return mLineID
        End Get
    End Property

    Public ReadOnly Property POID() As Integer
        Get
            Return mPOIndexNo
        End Get
    End Property

    Public ReadOnly Property WOID() As Integer
        Get
            Return mWOID
        End Get
    End Property

    Public Property LineNumber() As Integer
        Get
            Return mLineNumber
        End Get
        Set(ByVal Value As Integer)
            ' Setters only mark the object dirty when the value actually changes, so assigning the
            ' same value does not trigger a save.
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
                ' The string passed to CheckRules must match the rule name used in
                ' AddBusinessRules exactly, or no rule runs.
                BrokenRules.CheckRules("Description")
                MarkDirty()
            End If
        End Set
    End Property

    Public Property PartNumber() As String
        Get
            Return mPartNumber
        End Get
        Set(ByVal Value As String)
            ' Before the field changes, the old part number and description are used to find the
            ' related vendor invoice lines and work-order line items and rename them too.
            ' mPartNumber must therefore be assigned only after the loops, and mParent must
            ' already be set. For example, renaming "A1" to "A2" renames every invoice line that
            ' has "A1" and the same description.
            If mPartNumber <> Value Then
                For i As Integer = 0 To mParent.Parent.VendorInvoices.Count - 1
                    Dim VI As VendorInvoice = mParent.Parent.VendorInvoices(i)

                    If VI.Lines.ContainsPartNumber(mPartNumber, mDescription) Then
                        ' Only the line found by IndexOfPartNumber in each invoice is renamed. The
                        ' Simple setters are used so the rename does not cascade any further.
                        Dim Line As VILine = VI.Lines(VI.Lines.IndexOfPartNumber(mPartNumber, mDescription))
                        Line.PartNumberSimple = Value
                        Line.DescriptionSimple = mDescription
                    End If
                Next

                If mParent.Parent.Lineitems.ContainsPartNumber(mPartNumber, mDescription) Then
                    Dim LineI As Lineitem = mParent.Parent.Lineitems(mParent.Parent.Lineitems.IndexOfPartNumber(mPartNumber, mDescription))
                    ' When the line item has no stored DBPartNumber yet, its current part number
                    ' is copied there before being overwritten. Later renames therefore leave that
                    ' first value in place.
                    If Len(Trim(LineI.DBPartNumber)) = 0 Then
                        LineI.DBPartNumber = LineI.PartNumberSimple
                    End If

                    LineI.PartNumberSimple = Value
                    LineI.DescriptionSimple = mDescription
                End If

                mPartNumber = Value
                BrokenRules.CheckRules("Part Number")
                MarkDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same field as PartNumber but with no propagation to invoices or line items. It is meant for
    ''' callers that keep those related lines in step themselves.
    ''' </summary>
    Public Property PartNumberSimple() As String
        Get
            Return mPartNumber
        End Get
        Set(ByVal Value As String)
            If mPartNumber <> Value Then
                mPartNumber = Value
                BrokenRules.CheckRules("Part Number")
                MarkDirty()
            End If
        End Set
    End Property

    Public Property DescriptionSimple() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            If mDescription <> Value Then
                mDescription = Value
                BrokenRules.CheckRules("Description")
                MarkDirty()
            End If
        End Set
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

    Public Property QtyOrdered() As Double
        Get
            Return mQtyOrdered
        End Get
        Set(ByVal Value As Double)
            If mQtyOrdered <> Value Then
                mQtyOrdered = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return mLineNotes
        End Get
        Set(ByVal Value As String)
            If mLineNotes <> Value Then
                mLineNotes = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property Type() As String
        Get
            Return mType
        End Get
        Set(ByVal Value As String)
            If mType <> Value Then
                mType = Value
                BrokenRules.CheckRules("Type")
                MarkDirty()
            End If
        End Set
    End Property

    Public ReadOnly Property IsBackOrdered() As Boolean
        Get
            Return mIsBackordered
        End Get
    End Property

    ''' <summary>
    ''' A line counts as Received as soon as any vendor invoice has a line with the same part number
    ''' and description. That check comes first, so a received line never reports Back Ordered even
    ''' when the flag is set.
    ''' </summary>
    Public ReadOnly Property GetStatus() As String
        Get
            For i As Integer = 0 To mParent.Parent.VendorInvoices.Count - 1
                If mParent.Parent.VendorInvoices(i).Lines.ContainsPartNumber(PartNumber, Description) Then
                    Return "Received"
                End If
            Next

            If IsBackOrdered Then
                Return "Back Ordered"
            End If

            Return "Ordered"
        End Get
    End Property

    ''' <summary>
    ''' Returns the matched line item's LineAmount1, or zero when no line item has this part number
    ''' and description.
    ''' </summary>
    Public ReadOnly Property GetAmount() As Decimal
        Get
            If mParent.Parent.Lineitems.ContainsPartNumber(PartNumber, Description) Then
                Return mParent.Parent.Lineitems(mParent.Parent.Lineitems.IndexOfPartNumber(PartNumber, Description)).LineAmount1
            End If

            Return 0.0
        End Get
    End Property

    Public ReadOnly Property GetAdjustedEach() As Decimal
        Get
            If mParent.Parent.Lineitems.ContainsPartNumber(PartNumber, Description) Then
                Dim mLineI As Lineitem = mParent.Parent.Lineitems(mParent.Parent.Lineitems.IndexOfPartNumber(PartNumber, Description))
                ' This is the unit price times the adjustment multiplier. For example, LineEach1
                ' 10 and AdjPct1Mult 1.2 give 12.
                Return mLineI.LineEach1 * mLineI.AdjPct1Mult
            End If

            Return 0.0
        End Get
    End Property

    Public ReadOnly Property GetEach() As Decimal
        Get
            If mParent.Parent.Lineitems.ContainsPartNumber(PartNumber, Description) Then
                Dim mLineI As Lineitem = mParent.Parent.Lineitems(mParent.Parent.Lineitems.IndexOfPartNumber(PartNumber, Description))
                Return mLineI.LineEach1
            End If

            Return 0.0
        End Get
    End Property

    ''' <summary>
    ''' Returns the number of the first invoice that has a matching line. It returns an empty string
    ''' when the line is not yet received.
    ''' </summary>
    Public ReadOnly Property GetInvoiceNumber() As String
        Get
            For i As Integer = 0 To mParent.Parent.VendorInvoices.Count - 1
                If mParent.Parent.VendorInvoices(i).Lines.ContainsPartNumber(PartNumber, Description) Then
                    Return mParent.Parent.VendorInvoices(i).Number
                End If
            Next

            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Marks the object dirty even when the flag keeps its old value, so the next parent save
    ''' writes it.
    ''' </summary>
    Public Sub MarkBackOrdered(ByVal MarkBackOrdered As Boolean)
        mIsBackordered = MarkBackOrdered

        MarkDirty()
    End Sub

    Public Function GetLineItem() As Lineitem
        If mParent.Parent.Lineitems.ContainsPartNumber(PartNumber, Description) Then
            Return mParent.Parent.Lineitems(mParent.Parent.Lineitems.IndexOfPartNumber(PartNumber, Description))
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Adds this line to the given invoice's lines. It marks the PO line dirty so the parent's save
    ''' includes it.
    ''' </summary>
    Public Sub ReceiveLine(ByVal VI As VendorInvoice)
        VI.Lines.Add(VI, Me)
        MarkDirty()
    End Sub

    ''' <summary>
    ''' Only the first invoice with a matching line gets the return, because the loop stops there.
    ''' When nothing matches, nothing is returned and the line stays clean.
    ''' </summary>
    Public Sub ReturnLine(ByVal Reason As String)
        For i As Integer = 0 To mParent.Parent.VendorInvoices.Count - 1
            If mParent.Parent.VendorInvoices(i).Lines.ContainsPartNumber(PartNumber, Description) Then
                Dim idx As Integer = mParent.Parent.VendorInvoices(i).Lines.IndexOfPartNumber(PartNumber, Description)

                mParent.Parent.VendorInvoices(i).Lines(idx).ReturnLine(Reason)
                MarkDirty()

                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Passes every dirty-state change up to the owning purchase order, so the parent can track its
    ''' children. This relies on mParent being set.
    ''' </summary>
    Private Sub Child_IsDirtyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.IsDirtyChanged
        Me.Parent.OnChildDirtyChanged(sender, e)
    End Sub
#End Region

#Region " Validation Rules "
    ' Add rules for checking when object's properties change.
    Protected Overrides Sub AddBusinessRules()
        ' Rule names are the strings that the setters pass to CheckRules. The last argument names
        ' the property that is checked. The limits are: Description required and at most 75
        ' characters, Part Number at most 50, GL Code required and at most 10, Type at most 15.
        ' LineNumber, QtyOrdered and Notes have no rules.
        With BrokenRules
            .SetTargetObject(Me)

            .AddRule(AddressOf RuleMethods.ValueRequired, "Description", "Description")
            .AddRule(AddressOf RuleMethods.ValueMaxLength, "Description", New RuleMethods.MaxLengthArgs(75, "Description"))
            .AddRule(AddressOf RuleMethods.ValueMaxLength, "Part Number", New RuleMethods.MaxLengthArgs(50, "PartNumber"))
            .AddRule(AddressOf RuleMethods.ValueRequired, "GL Code", "GLCode")
            .AddRule(AddressOf RuleMethods.ValueMaxLength, "GL Code", New RuleMethods.MaxLengthArgs(10, "GLCode"))
            .AddRule(AddressOf RuleMethods.ValueMaxLength, "Type", New RuleMethods.MaxLengthArgs(15, "Type"))
        End With
    End Sub
#End Region

    ' Override common methods.
    Public Overrides Function ToString() As String
        Return LineNumber & " " & Description & " Part# " & PartNumber
    End Function

    ''' <summary>
    ''' Lines compare equal when ID, Description and PartNumber each match.
    ''' Unsaved lines all have ID 0, so two new lines with the same text are equal.
    ''' </summary>
    Public Overloads Function Equals(ByVal obj As POLine) As Boolean
        Return ID = obj.ID AndAlso Description = obj.Description AndAlso PartNumber = obj.PartNumber
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' The hash is built from the same three fields as Equals, so equal lines hash alike. For
        ' example, ID 12, "Pad" and "P1" hash the string "12PadP1".
        Return String.Concat(ID, Description, PartNumber).GetHashCode
    End Function

    ' This class is used to pass criteria to data portal.
    <Serializable()> Private Class Criteria
        ''' <summary>
        ''' Carries the parent order and the source line item into DataPortal_Create. It is
        ''' Serializable so the data portal can pass it along.
        ''' </summary>
        Public Parent As PurchaseOrder
        Public LineItem As Lineitem

        Public Sub New(ByRef Parent As PurchaseOrder, ByVal LineItem As Lineitem)
            Me.Parent = Parent
            Me.LineItem = LineItem
        End Sub
    End Class

#Region " Factory Methods "

    ''' <summary>
    ''' Friend, so only code in this assembly can create lines. DataPortal.Create runs
    ''' DataPortal_Create, and the RunLocal attribute keeps that run in the calling process.
    ''' </summary>
    Friend Shared Function NewPOLine(ByRef Parent As PurchaseOrder, ByVal LineItem As Lineitem) As POLine
        Dim _POLine As POLine = DataPortal.Create(New Criteria(Parent, LineItem))

        Return _POLine
    End Function

    ''' <summary>
    ''' The parent is set before Fetch, so the fetched line can reach the parent's collections right
    ''' away.
    ''' </summary>
    Friend Shared Function GetPOLine(ByRef Parent As PurchaseOrder, ByVal dr As SafeDataReader) As POLine
        Dim _POLine As New POLine()
        _POLine.mParent = Parent
        _POLine.Fetch(dr)

        Return _POLine
    End Function

    ' Do not allow creation of a new object except by the factory methods.
    Protected Sub New()
        ' Prevent direct creation of stuff.
        mLineID = 0
        mPOIndexNo = 0
        mWOID = 0
        mLineNumber = 0
        mDescription = ""
        mPartNumber = ""
        ' The default GL code comes from the shared list. DataPortal_Create or Fetch then replaces
        ' it.
        mGLCode = DefaultGLCode
        mQtyOrdered = 0
        mLineNotes = ""
        mIsBackordered = False
        mType = ""

        ' As a CSLA child, the line is saved through its parent's Update, not saved on its own.
        MarkAsChild()

        ' Add business rules.
        AddBusinessRules()
    End Sub

#End Region

    ' This method is called on a newly created object if it is created as a child.
    <RunLocal()> Protected Overrides Sub DataPortal_Create(ByVal Criteria As Object)
        ' Values are copied through the public setters, so each one marks the object dirty and
        ' checks its rules. The PartNumber setter also searches the parent's invoices and line
        ' items, which is why mParent is assigned first.
        Dim _Criteria As Criteria = Criteria
        mParent = _Criteria.Parent
        mPOIndexNo = _Criteria.Parent.ID
        mWOID = _Criteria.Parent.WOID
        LineNumber = _Criteria.LineItem.LineNumber
        Description = _Criteria.LineItem.Description
        PartNumber = _Criteria.LineItem.PartNumber
        GLCode = _Criteria.LineItem.GLCode1
        ' Quantity is kept to two decimals. For example, 2.456 becomes 2.46.
        QtyOrdered = Math.Round(_Criteria.LineItem.LineQty1, 2)

        Type = _Criteria.LineItem.Type

        ' Run any business rules.
        BrokenRules.CheckRules()
    End Sub

    ' This method is called by the Retrieve method of a parent object.
    ' Note: No Retrieve() method is provided for a child or collection object.
    Private Sub Fetch(ByVal dr As SafeDataReader)
        ' Fill member variables with data from database.
        With dr
            ' Fields are assigned directly rather than through the setters. This avoids dirty
            ' marking and the PartNumber propagation while loading.
            mLineID = .GetInt32("LineID")
            mPOIndexNo = .GetInt32("POIndexNo")
            mWOID = .GetInt32("WOID")
            mLineNumber = .GetInt32("LineNumber")
            mDescription = .GetString("Description")
            mPartNumber = .GetString("PartNumber")
            mGLCode = .GetString("GLCode")
            mQtyOrdered = Math.Round(.GetDouble("QtyOrdered"), 2)
            mLineNotes = .GetString("LineNotes")
            mIsBackordered = .GetBoolean("IsBackOrdered")
            mType = .GetString("Type")
        End With

        ' MarkOld clears the new and dirty flags, so a later Update runs an update rather than an
        ' insert. The rules are then checked against the loaded values.
        MarkOld()
        BrokenRules.CheckRules()
    End Sub

    ' This method is called by a parent object when it is being saved.
    Friend Sub Update(ByRef Parent As PurchaseOrder)
        Dim mConnection As New Connection(False)
        Dim Command As New SqlCommand

        Command.CommandType = CommandType.StoredProcedure
        mParent = Parent

        ' The order and work-order IDs are refreshed from the parent on every save. This way an ID
        ' the database gave to a newly inserted parent reaches its lines.
        mPOIndexNo = Parent.ID
        mWOID = Parent.WOID

        ' A deleted line that was never inserted needs no SQL. Either way it is marked new
        ' afterwards, meaning it no longer exists in the database.
        If IsDeleted Then
            If Not IsNew Then
                Command.CommandText = "dbo.deletePOLine"
                Command.Parameters.Add("@LineId", mLineID)
                mConnection.ExecuteSQL(Command)
            End If

            MarkNew()
        Else
            With Command.Parameters
                ' @LineID is added with only a type. It becomes an output parameter on insert and
                ' gets the existing ID on update.
                .Add("@LineID", SqlDbType.Int)
                .Add("@POID", POID)
                .Add("@WOID", WOID)
                .Add("@LineNumber", LineNumber)
                .Add("@Description", Description)
                .Add("@PartNumber", PartNumber)
                .Add("@Type", Type)
                .Add("@GLCode", GLCode)
                .Add("@QtyOrdered", QtyOrdered)
                ' Notes are sent as a Text parameter whose size is the note length. An empty note
                ' therefore gives size zero.
                .Add("@Notes", SqlDbType.Text, Len(Notes))
                .Item("@Notes").Value = Notes
                .Add("@IsBackOrdered", IsBackOrdered)
            End With

            If IsNew Then
                ' SQL to insert a new row.
                Command.CommandText = "dbo.addPOLine"
                Command.Parameters("@LineID").Direction = ParameterDirection.Output
                mConnection.ExecuteSQL(Command)
                ' The database generates the line ID, which is read back from the output
                ' parameter.
                mLineID = Command.Parameters("@LineID").Value

                ' If primary key value is generated by the database, get the 
                ' value from the database
            ElseIf IsDirty Then
                Command.CommandText = "dbo.updatePOLine"
                Command.Parameters("@LineID").Value = mLineID
                mConnection.ExecuteSQL(Command)
            End If

            MarkOld()
        End If
    End Sub

End Class

''' <summary>
''' A work-order extra cost with quantity, unit cost and list price, an optional vendor profile, and
''' a returned flag. It follows the same create, fetch and update pattern as POLine, with a
''' Workorder as its parent.
''' </summary>
<Serializable()> Public Class OtherCost
    Inherits CSLA.BusinessBase

#Region " Business Methods "

    ' Variables to store data.
    Private mID As Integer
    Private mWOEntryNumber As Integer
    Private mDescription As String
    Private mQty As Double
    Private mCost As Decimal
    Private mList As Decimal
    Private mOtherDate As CSLA.SmartDate
    Private mVendor As IProfileVendor
    Private mVendorID As Integer
    Private mGLCode As String
    Private mPartNo As String
    Private mInvoiceNo As String
    Private mIsReturned As Boolean

    ''' <summary>
    ''' Shared GL list like POLine's. Here the default code is applied in DataPortal_Create, while
    ''' the constructor leaves the field empty.
    ''' </summary>
    Private Shared mGLCodes As GLCodeList = GLCodeList.GetList(GLCodeList.ListTypes.AllCodes)
    ''' <summary>
    ''' Not serialized and not part of undo. It is set again by DataPortal_Create, GetOtherCost and
    ''' Update.
    ''' </summary>
    <NonSerialized(), NotUndoable()> Private mParent As Workorder

    ' Expose fields as properties.

    Public Shared ReadOnly Property GLCodes() As GLCodeList
        Get
            Return mGLCodes
        End Get
    End Property

    Public Shared ReadOnly Property DefaultGLCode() As String
        Get
            Return GLCodes(0)
        End Get
    End Property

    Public ReadOnly Property Parent() As Workorder
        Get
            Return mParent
        End Get
    End Property

    ' Read-only properties only have a Get.
    Public ReadOnly Property ID() As Integer
        Get
            Return mID
        End Get
    End Property

    Public ReadOnly Property WOID() As Integer
        Get
            Return mWOEntryNumber
        End Get
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            If mDescription <> Value Then
                mDescription = Value
                BrokenRules.CheckRules("Description")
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

    Public ReadOnly Property ExtendedCost() As Decimal
        Get
            ' Quantity times unit cost, rounded to cents. For example, 2.5 times 3.99 gives 9.975,
            ' which rounds to 9.98.
            Return Math.Round(CDec(mQty * mCost), 2)
        End Get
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

    Public ReadOnly Property ExtendedList() As Decimal
        Get
            ' Quantity times list price, rounded to two decimals the same way as ExtendedCost.
            Return Math.Round(CDec(mQty * mList), 2)
        End Get
    End Property

    ''' <summary>
    ''' The date is exposed as text through SmartDate. Setting it reruns the "Date" rule, which
    ''' checks that the text is a date.
    ''' </summary>
    Public Property [Date]() As String
        Get
            Return mOtherDate.Text
        End Get
        Set(ByVal Value As String)
            If mOtherDate.Text <> Value Then
                mOtherDate.Text = Value
                BrokenRules.CheckRules("Date")
                MarkDirty()
            End If
        End Set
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

    Public Property PartNumber() As String
        Get
            Return mPartNo
        End Get
        Set(ByVal Value As String)
            If mPartNo <> Value Then
                mPartNo = Value
                BrokenRules.CheckRules("Part Number")
                MarkDirty()
            End If
        End Set
    End Property

    Public Property InvoiceNumber() As String
        Get
            Return mInvoiceNo
        End Get
        Set(ByVal Value As String)
            If mInvoiceNo <> Value Then
                mInvoiceNo = Value
                BrokenRules.CheckRules("Invoice Number")
                MarkDirty()
            End If
        End Set
    End Property

    Public ReadOnly Property VendorName() As String
        Get
            ' With no vendor profile loaded, the name is an empty string instead of failing.
            If mVendor Is Nothing Then
                Return ""
            End If

            Return mVendor.CompanyName
        End Get
    End Property

    Public ReadOnly Property Vendor() As IProfileVendor
        Get
            Return mVendor
        End Get
    End Property

    Public Property IsReturned() As Boolean
        Get
            Return mIsReturned
        End Get
        Set(ByVal Value As Boolean)
            If mIsReturned <> Value Then
                mIsReturned = Value
                MarkDirty()
            End If
        End Set
    End Property

    ' Return an Extra Cost
    Public Sub ReturnOtherCost(ByVal Reason As String)
        ' Each call adds a new entry to the work order's ReturnLines with the given reason, then
        ' flags this cost as returned.
        mParent.ReturnLines.Add(mParent, Me, Reason)
        mIsReturned = True
        MarkDirty()
    End Sub

#Region " Child "

    Private Sub Child_IsDirtyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.IsDirtyChanged
        ' Passes dirty-state changes up to the owning work order. This relies on mParent being
        ' set.
        Me.Parent.OnChildDirtyChanged(sender, e)
    End Sub

#End Region
#End Region

#Region " Validation Rules "
    ' Add rules for checking when object's properties change.
    Protected Overrides Sub AddBusinessRules()
        ' The limits are: Description required and at most 75 characters, Date must parse as a
        ' date, Invoice Number at most 75, Part Number at most 50.
        With BrokenRules
            .SetTargetObject(Me)

            .AddRule(AddressOf RuleMethods.ValueRequired, "Description", "Description")
            .AddRule(AddressOf RuleMethods.ValueMaxLength, "Description", New RuleMethods.MaxLengthArgs(75, "Description"))
            .AddRule(AddressOf RuleMethods.ValueIsDate, "Date", "Date")
            .AddRule(AddressOf RuleMethods.ValueMaxLength, "Invoice Number", New RuleMethods.MaxLengthArgs(75, "InvoiceNumber"))
            .AddRule(AddressOf RuleMethods.ValueMaxLength, "Part Number", New RuleMethods.MaxLengthArgs(50, "PartNumber"))
        End With
    End Sub
#End Region

    ' Override common methods.
    Public Overrides Function ToString() As String
        ' When a vendor is set, its company name is put in front of the description.
        If mVendor Is Nothing Then
            Return Description & " " & PartNumber
        Else
            Return Vendor.CompanyName & " " & Description & " " & PartNumber
        End If
    End Function

    Public Overloads Function Equals(ByVal obj As OtherCost) As Boolean
        ' Equal when ID, part number and description all match. New costs share ID 0, so two
        ' unsaved costs with the same text compare equal.
        Return ID = obj.ID AndAlso PartNumber = obj.PartNumber AndAlso Description = obj.Description
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return String.Concat(ID, PartNumber, Description).GetHashCode
    End Function

    ' This class is used to pass criteria to data portal.
    <Serializable()> Private Class Criteria
        Public Parent As Workorder
        Public Vendor As IProfileVendor

        Public Sub New(ByRef Parent As Workorder, ByVal Vendor As IProfileVendor)
            Me.Parent = Parent
            Me.Vendor = Vendor
        End Sub
    End Class

#Region " Factory Methods "

    ''' <summary>
    ''' The two overloads differ only in the vendor. The one without a vendor passes Nothing, and no
    ''' profile or preferred-vendor work happens.
    ''' </summary>
    Friend Shared Function NewOtherCost(ByRef Parent As Workorder, ByVal Vendor As IProfileVendor) As OtherCost
        Return DataPortal.Create(New Criteria(Parent, Vendor))
    End Function

    Friend Shared Function NewOtherCost(ByVal Parent As Workorder) As OtherCost
        Return DataPortal.Create(New Criteria(Parent, Nothing))
    End Function

    Friend Shared Function GetOtherCost(ByRef Parent As Workorder, ByVal dr As SafeDataReader) As OtherCost
        Dim OC As New OtherCost()
        OC.mParent = Parent
        OC.Fetch(dr)
        Return OC
    End Function

    ' Do not allow creation of a new object except by the factory methods.
    Protected Sub New()
        ' Prevent direct creation of stuff.
        mID = 0
        mWOEntryNumber = 0
        mDescription = ""
        mQty = 0
        mCost = 0
        mList = 0
        ' Defaults to today's date as a short date string. DataPortal_Create sets the same value
        ' again.
        mOtherDate = New CSLA.SmartDate(Date.Today.ToShortDateString)
        mVendorID = 0
        mGLCode = ""
        mPartNo = ""
        mInvoiceNo = ""
        mIsReturned = False

        MarkAsChild()

        ' Add business rules.
        AddBusinessRules()
    End Sub

#End Region

#Region " Data Access "

    ' This method is called on a newly created object if it is created as a child.
    <RunLocal()> Protected Overrides Sub DataPortal_Create(ByVal Criteria As Object)
        ' The work-order ID and GL code are taken directly into the fields. The vendor profile is
        ' loaded by the vendor's ID, not taken from the passed object.
        Dim _Criteria As Criteria = Criteria
        mParent = _Criteria.Parent
        mWOEntryNumber = mParent.WOID
        mOtherDate.Text = Date.Today.ToShortDateString
        mGLCode = DefaultGLCode

        If Not (_Criteria.Vendor Is Nothing) Then
            mVendorID = _Criteria.Vendor.VendorID
            mVendor = Core.Library.Profile.GetProfile(mVendorID)
        End If

        ' Run any business rules.
        BrokenRules.CheckRules()

        If Not Vendor Is Nothing Then
            ' Creating a cost with a vendor also records that vendor as preferred for the work
            ' order's vehicle make. The preferred-vendor collection is saved at once, before this
            ' cost is saved.
            Dim Preferred As PreferredVendors = PreferredVendors.GetCollection(Parent.Vehicle.Make)

            ' If it doesn't exist then add to collection and save
            If Not Preferred.Contains(Vendor.VendorID, Parent.Vehicle.Make) Then
                Preferred.Add(Vendor.VendorID, Parent.Vehicle.Make)
                Preferred.Save()
            End If
        End If
    End Sub

    ' This method is called by the Retrieve method of a parent object.
    ' Note: No Retrieve() method is provided for a child or collection object.
    Private Sub Fetch(ByVal dr As SafeDataReader)
        ' Fill member variables with data from database.
        With dr
            mID = .GetInt32("ID")
            mWOEntryNumber = .GetInt32("WOEntryNumber")
            mDescription = .GetString("Description")
            ' Qty is read as a float and rounded to two decimals.
            mQty = Math.Round(.GetFloat("Qty"), 2)
            mCost = .GetDecimal("Cost")
            mList = .GetDecimal("List")
            mOtherDate = .GetSmartDate("OtherDate")
            mVendorID = .GetInt32("VendorID")
            mGLCode = .GetString("GLCode")
            mPartNo = .GetString("PartNo")
            mInvoiceNo = .GetString("InvoiceNo")
            mIsReturned = .GetBoolean("IsReturned")
        End With


        ' A vendor ID of 0 means no vendor, so the profile is loaded only for a nonzero ID.
        If Not mVendorID = 0 Then mVendor = Core.Library.Profile.GetProfile(mVendorID)

        MarkOld()
        BrokenRules.CheckRules()
    End Sub

    ' This method is called by a parent object when it is being saved.
    Friend Sub Update(ByRef Parent As Workorder)
        Dim mConnection As Connection = New Connection(False)
        Dim Command As New SqlCommand

        Command.CommandType = CommandType.StoredProcedure
        mParent = Parent

        ' As with POLine, an unsaved deleted cost issues no SQL, and the object is marked new
        ' after deletion.
        If IsDeleted Then
            If Not IsNew Then
                Command.CommandText = "dbo.deleteOtherCost"
                Command.Parameters.Add("@ID", mID)
                mConnection.ExecuteSQL(Command)
            End If

            MarkNew()
        Else
            With Command.Parameters
                .Add("@ID", SqlDbType.Int)
                .Add("@WOID", WOID)
                .Add("@Description", Description)
                .Add("@Qty", Qty)
                .Add("@Cost", Cost)
                .Add("@List", List)
                ' The SmartDate's DBValue is sent rather than its text.
                .Add("@OtherDate", mOtherDate.DBValue)
                .Add("@VendorID", mVendorID)
                .Add("@GLCode", GLCode)
                .Add("@PartNumber", PartNumber)
                .Add("@InvoiceNumber", InvoiceNumber)
                .Add("@IsReturned", IsReturned)
            End With

            If IsNew Then
                ' SQL to insert a new row.
                Command.CommandText = "dbo.addOtherCost"
                Command.Parameters("@ID").Direction = ParameterDirection.Output
                mConnection.ExecuteSQL(Command)
                ' The database generates the cost ID, which is read back from the output
                ' parameter.
                mID = Command.Parameters("@ID").Value

                ' If primary key value is generated by the database, get the 
                ' value from the database
            ElseIf IsDirty Then
                Command.CommandText = "dbo.updateOtherCost"
                Command.Parameters("@ID").Value = mID
                mConnection.ExecuteSQL(Command)
            End If

            ' After the row is written, the loaded vendor profile is saved as well. This happens
            ' on every save that is not a delete.
            Dim mProfile As Profile = Me.mVendor
            If Not mProfile Is Nothing Then mProfile.Save()

            ' MarkOld is tried a second time if the first call throws. If the second call also
            ' fails, its exception propagates to the caller.
            Try
                MarkOld()
            Catch ex As Exception
                Try
                    MarkOld()
                Catch ex2 As Exception
                    Throw ex2
                End Try
            End Try

        End If
    End Sub

#End Region

End Class
