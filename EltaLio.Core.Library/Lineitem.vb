' Represents one work-order line as a CSLA child object: it loads from a data reader, or is
' created with the next free line number, then validates its line number and text fields and saves
' itself through stored procedures when its parent work order calls Update. Much of its read-only
' state (status, due date, costs, invoice and PO numbers, vendor) is not kept in its own fields
' but looked up on each read by scanning the parent's purchase orders, vendor invoices and return
' lines for a line with the same part number and description. The parent reference must be set, by
' a factory method or by Update, before those properties or the PartNumber setter are used. Each
' of the three numbered cost slots shows estimated figures while its SupNumber is zero and actual
' figures otherwise.
Imports EltaLio.Core.DataAccess
Imports CSLA
Imports System.Data.SqlClient

<Serializable()> _
Public Class Lineitem
    Inherits BusinessBase

#Region " Subs and Functions "

    ''' <summary>
    ''' Runs whenever the base raises IsDirtyChanged and hands the same sender and arguments to the
    ''' parent work order, so the parent can react when this line changes.
    ''' </summary>
    Private Shadows Sub Child_IsDirtyChanged _
 (ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.IsDirtyChanged

        ' Pass the event up the chain to the parent.
        Parent.OnChildDirtyChanged(sender, e)

    End Sub

    <CSLA.BrokenRules.Description("{0} must be unique.")> _
    Private Function LineNumberIsUnique _
      (ByVal target As Object, ByVal e As CSLA.BrokenRules.RuleArgs) As Boolean

        ' With no parent, or no Lineitems list yet, there is nothing to compare against, so the
        ' rule passes; this is the case while the constructor first checks rules.
        If Parent IsNot Nothing AndAlso Parent.Lineitems IsNot Nothing Then

            For i As Integer = 0 To Parent.Lineitems.Count - 1
                ' The IsNot Me test compares references so the line never clashes with itself; the
                ' Double values are compared exactly, so 2 and 2.5 do not clash.
                If Parent.Lineitems(i) IsNot Me AndAlso Parent.Lineitems(i).LineNumber = LineNumber Then
                    Return False
                End If
            Next
        End If

        Return True

    End Function
    
    ''' <summary>
    ''' Registers every validation rule once per instance and evaluates them right away, so a fresh
    ''' object already carries its broken-rule state. Each rule is filed under a rule name ("Line
    ''' Number", "Description", "Operation") that the property setters pass to CheckRules to re-run
    ''' only that group.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()

        With BrokenRules

            ' Rule delegates receive this object as their target, which is how LineNumberIsUnique
            ' reads its own LineNumber and Parent.
            .SetTargetObject(Me)

            .AddRule(AddressOf RuleMethods.ValueRequired, "Line Number", "LineNumber")
            .AddRule(AddressOf LineNumberIsUnique, "Line Number", "LineNumber")
            ' The length limit of 75 goes in through MaxLengthArgs together with the property name
            ' it applies to; Operation gets the same limit below but is not listed as required.
            .AddRule(AddressOf RuleMethods.ValueMaxLength, "Description", New RuleMethods.MaxLengthArgs(75, "Description"))
            .AddRule(AddressOf RuleMethods.ValueRequired, "Description", "Description")
            .AddRule(AddressOf RuleMethods.ValueMaxLength, "Operation", New RuleMethods.MaxLengthArgs(75, "Operation"))

            ' Evaluates all registered rules against the current field values, which in the
            ' constructor are still the declared defaults.
            .CheckRules()

        End With

    End Sub

    Public Overrides Function ToString() As String

        Return "Line " & Format(LineNumber, "0") & " " & Description

    End Function

    ''' <summary>
    ''' Declared with Overloads and not Overrides, so only calls whose argument is typed as Lineitem
    ''' reach this comparison; calls through Object.Equals use the inherited behaviour.
    ''' </summary>
    Overloads Function Equals(ByVal obj As Lineitem) As Boolean
        Return ID = obj.ID AndAlso Me.PartNumber = obj.PartNumber AndAlso Me.Description = obj.Description
    End Function

    ''' <summary>
    ''' Hashes ID, PartNumber and Description joined as text, e.g. ID 5, "A1", "Bolt" hashes
    ''' "5A1Bolt". The hash changes whenever any of them changes, so a line must not sit in a
    ''' hashed collection across such edits. Equals compares these fields.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Return (ID & Me.PartNumber & Me.Description).GetHashCode
    End Function

#End Region

#Region "Factory Methods"

    ''' <summary>
    ''' Asks the data portal for a new instance, which ends in DataPortal_Create below; the criteria
    ''' carry the parent, and the 0 passed as LineID is not read on that path.
    ''' </summary>
    Friend Shared Function NewLineitem(ByRef Parent As Workorder) As Lineitem
        Return CType(DataPortal.Create(New Criteria(0, Parent)), Lineitem)
    End Function

    ''' <summary>
    ''' Builds an existing line from the current row of a reader the caller has already positioned.
    ''' The parent is assigned before Fetch because Fetch copies the parent's WOID.
    ''' </summary>
    Friend Shared Function GetLineitem(ByRef Parent As Workorder, ByVal dr As CSLA.Data.SafeDataReader) As Lineitem
        Dim Lineitem As New Lineitem()
        Lineitem.mParent = Parent
        Lineitem.Fetch(dr)
        Return Lineitem
    End Function

    ''' <summary>
    ''' Protected so instances come only from the factory methods or the data portal. MarkAsChild
    ''' tells CSLA the object is saved through its parent rather than on its own.
    ''' </summary>
    Protected Sub New()
        ' Prevent direct creation outside factory method
        MarkAsChild()
        ' Runs before any parent is assigned, so the uniqueness rule passes on this first check.
        AddBusinessRules()

    End Sub

    ''' <summary>
    ''' Fills a new line for the criteria's parent: it copies the parent's WOID, resets Revision to
    ''' 0 and numbers the line one above the value the stored procedure returns for that work order.
    ''' </summary>
    Protected Overrides Sub DataPortal_Create(ByVal Criteria As Object)
        Dim c As Criteria = CType(Criteria, Criteria)
        Dim cn As New Connection(False)

        Dim cmd As New SqlCommand("dbo.getNextLinenumber")
        cmd.CommandType = CommandType.StoredProcedure

        ' The stored procedure is keyed by the parent's WOID, so numbering is per work order.
        cmd.Parameters.Add("@WOID", c.Parent.WOID)
        mWOEntryNumber = c.Parent.WOID
        mRevision = 0
        mParent = c.Parent

        ' For example, if the procedure returns 4, this line becomes number 5. Rules are not
        ' re-run here, so validation state still reflects the constructor's check.
        mLineNumber = CDbl(cn.GetScalar(cmd)) + 1

    End Sub

    ''' <summary>
    ''' Copies one reader row into the fields, then marks the object as existing and clean and
    ''' re-checks its rules against the loaded values and the parent's current Lineitems.
    ''' </summary>
    Private Sub Fetch(ByVal dr As CSLA.Data.SafeDataReader)

        With dr
            mLineID = .GetInt32("LineID")
            mLineNumber = .GetDouble("LineNumber")
            ' The work order number comes from the parent, not the row, which is why mParent must
            ' already be set.
            mWOEntryNumber = mParent.WOID
            mDescription = .GetString("Description")
            mOperation2 = .GetString("Operation2")
            mGLCode1 = .GetString("GLCode1")
            mGLCode2 = .GetString("GLCode2")
            mGLCode3 = .GetString("GLCode3")
            ' The quantity columns are read as Single, widened to Double and rounded to two
            ' decimals; a stored 1.2 widens to about 1.2000000477 and rounds back to 1.2. The
            ' adjustment percentages below are widened without rounding.
            mEstQty1 = Math.Round(CDbl(.GetFloat("EstQty1")), 2)
            mEstQty2 = Math.Round(CDbl(.GetFloat("EstQty2")), 2)
            mEstQty3 = Math.Round(CDbl(.GetFloat("EstQty3")), 2)
            mActQty1 = Math.Round(CDbl(.GetFloat("ActQty1")), 2)
            mActQty2 = Math.Round(CDbl(.GetFloat("ActQty2")), 2)
            mActQty3 = Math.Round(CDbl(.GetFloat("ActQty3")), 2)
            mEstEach1 = .GetDecimal("EstEach1")
            mEstEach2 = .GetDecimal("EstEach2")
            mEstEach3 = .GetDecimal("EstEach3")
            mActEach1 = .GetDecimal("ActEach1")
            mActEach2 = .GetDecimal("ActEach2")
            mActEach3 = .GetDecimal("ActEach3")
            mAdjPct1 = .GetFloat("AdjPct1")
            mAdjPct2 = .GetFloat("AdjPct2")
            mAdjPct3 = .GetFloat("AdjPct3")
            mSupNumber1 = .GetInt32("SupNumber1")
            mSupNumber2 = .GetInt32("SupNumber2")
            mSupNumber3 = .GetInt32("SupNumber3")
            mPartNumber = .GetString("PartNumber")
            mDBPartNumber = .GetString("DBPartNumber")
            mType = .GetString("Type")
            mRevision = .GetInt32("Revision")
        End With

        ' MarkOld clears the new and dirty flags, so a freshly loaded line saves as an update and
        ' only after an edit.
        MarkOld()
        BrokenRules.CheckRules()

    End Sub

#End Region

#Region "Properties"

    Private mLineID As Integer = 0
    Private mLineNumber As Double = 0
    ''' <summary>
    ''' Holds the parent work order's WOID and is exposed as the WOID property; it is refreshed from
    ''' the parent on create, fetch and update.
    ''' </summary>
    Private mWOEntryNumber As Integer = 0
    Private mDescription As String = ""
    ''' <summary>
    ''' Backing field for the Operation property.
    ''' </summary>
    Private mOperation2 As String = ""
    Private mGLCode1 As String = ""
    Private mGLCode2 As String = ""
    Private mGLCode3 As String = ""
    Private mEstQty1 As Double = 0
    Private mEstQty2 As Double = 0
    Private mEstQty3 As Double = 0
    Private mActQty1 As Double = 0
    Private mActQty2 As Double = 0
    Private mActQty3 As Double = 0
    Private mEstEach1 As Decimal = 0
    Private mEstEach2 As Decimal = 0
    Private mEstEach3 As Decimal = 0
    Private mActEach1 As Decimal = 0
    Private mActEach2 As Decimal = 0
    Private mActEach3 As Decimal = 0
    Private mAdjPct1 As Double = 0
    Private mAdjPct2 As Double = 0
    Private mAdjPct3 As Double = 0
    Private mSupNumber1 As Integer = 0
    Private mSupNumber2 As Integer = 0
    Private mSupNumber3 As Integer = 0
    Private mPartNumber As String = ""
    Private mDBPartNumber As String = ""
    Private mType As String = ""
    Private mRevision As Integer = 0

    ''' <summary>
    ''' Not serialized and not part of CSLA undo snapshots, so after the object crosses a
    ''' serialization boundary this is Nothing until Update assigns it again.
    ''' </summary>
    <NonSerialized()> <NotUndoable()> Private mParent As Workorder

#Region " Read-Only Properties "


    Public ReadOnly Property Parent As Workorder
        Get
            Return mParent
        End Get
    End Property

    ''' <summary>
    ''' Due date of the item: when Status is "Received", the date of the first vendor invoice
    ''' holding a matching line; in every other status, the due date of the first purchase order
    ''' holding one. Returns Nothing when no match is found.
    ''' </summary>
    Public ReadOnly Property Due As SmartDate
        Get

            ' Status is recomputed here by its own scan, so this getter walks the parent's
            ' invoices at least once and then invoices or orders again.
            If Status = "Received" Then
                For i As Integer = 0 To mParent.VendorInvoices.Count - 1
                    If mParent.VendorInvoices(i).Lines.ContainsPartNumber(PartNumber, Description) Then
                        Return mParent.VendorInvoices(i).DateSmart
                    End If
                Next
            Else
                For i As Integer = 0 To mParent.PurchaseOrders.Count - 1
                    If mParent.PurchaseOrders(i).Lines.ContainsPartNumber(PartNumber, Description) Then
                        Return mParent.PurchaseOrders(i).DueSmart
                    End If
                Next
            End If

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Derives status by precedence, first match wins: any vendor invoice with a matching line
    ''' gives "Received"; otherwise a matching purchase order gives "Ordered" or "Back Ordered" from
    ''' that order line's flag; otherwise a match in the parent's return lines gives "Returned";
    ''' otherwise the empty string.
    ''' </summary>
    Public ReadOnly Property Status As String
        Get

            For i As Integer = 0 To mParent.VendorInvoices.Count - 1
                If mParent.VendorInvoices(i).Lines.ContainsPartNumber(PartNumber, Description) Then
                    Return "Received"
                End If
            Next

            For i As Integer = 0 To mParent.PurchaseOrders.Count - 1
                If mParent.PurchaseOrders(i).Lines.ContainsPartNumber(PartNumber, Description) Then
                    ' Looks up the matching PO line by index so its back-order flag can be read;
                    ' ContainsPartNumber has just confirmed a match exists on this order.
                    Dim BOVar As POLine = mParent.PurchaseOrders(i).Lines(mParent.PurchaseOrders(i).Lines.IndexOfPartNumber(PartNumber, Description))
                    If Not BOVar.IsBackOrdered Then
                        Return "Ordered"
                    Else
                        Return "Back Ordered"
                    End If
                End If
            Next

            ' Reached only when no invoice or order holds the part, so a line that is both
            ' invoiced and on the return list reports "Received".
            If mParent.ReturnLines.ContainsPartNumber(PartNumber, Description) Then
                Return "Returned"
            Else
                Return ""
            End If


        End Get
    End Property

    ''' <summary>
    ''' Extended cost from the first vendor invoice line matching this part number and description,
    ''' or 0 when none is found. EachCost, List and EachList below follow the same scan and differ
    ''' only in the invoice-line value they return.
    ''' </summary>
    Public ReadOnly Property Cost As Decimal
        Get
            Dim thiscost As Decimal

            For i As Integer = 0 To mParent.VendorInvoices.Count - 1
                If mParent.VendorInvoices(i).Lines.ContainsPartNumber(PartNumber, Description) Then

                    Dim index As Integer = mParent.VendorInvoices(i).Lines.IndexOfPartNumber(PartNumber, Description)

                    thiscost = mParent.VendorInvoices(i).Lines(index).ExtendedCost

                    Return thiscost
                End If
            Next

            Return 0

        End Get
    End Property

    Public ReadOnly Property EachCost As Decimal
        Get
            Dim thiscost As Decimal = 0

            For i As Integer = 0 To mParent.VendorInvoices.Count - 1
                If mParent.VendorInvoices(i).Lines.ContainsPartNumber(PartNumber, Description) Then

                    Dim index As Integer = mParent.VendorInvoices(i).Lines.IndexOfPartNumber(PartNumber, Description)
                    thiscost = mParent.VendorInvoices(i).Lines(index).Cost

                    Return thiscost
                End If
            Next

            Return 0

        End Get
    End Property

    Public ReadOnly Property List As Decimal
        Get
            Dim thislist As Decimal = 0

            For i As Integer = 0 To mParent.VendorInvoices.Count - 1
                If mParent.VendorInvoices(i).Lines.ContainsPartNumber(PartNumber, Description) Then

                    Dim index As Integer = mParent.VendorInvoices(i).Lines.IndexOfPartNumber(PartNumber, Description)
                    thislist = mParent.VendorInvoices(i).Lines(index).ExtendedList

                    Return thislist
                End If
            Next

            Return 0

        End Get
    End Property

    Public ReadOnly Property EachList As Decimal
        Get
            Dim thislist As Decimal = 0

            For i As Integer = 0 To mParent.VendorInvoices.Count - 1
                If mParent.VendorInvoices(i).Lines.ContainsPartNumber(PartNumber, Description) Then

                    Dim index As Integer = mParent.VendorInvoices(i).Lines.IndexOfPartNumber(PartNumber, Description)
                    thislist = mParent.VendorInvoices(i).Lines(index).List

                    Return thislist
                End If
            Next

            Return 0

        End Get
    End Property

    ''' <summary>
    ''' Number of the first vendor invoice holding a matching line, or the empty string; Update
    ''' stores this value with the line.
    ''' </summary>
    Public ReadOnly Property InvoiceNumber As String
        Get

            For i As Integer = 0 To mParent.VendorInvoices.Count - 1
                If mParent.VendorInvoices(i).Lines.ContainsPartNumber(PartNumber, Description) Then
                    Return mParent.VendorInvoices(i).Number
                End If
            Next

            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The order number is trimmed of surrounding spaces, and ReceiveLine treats an empty result as
    ''' "not ordered".
    ''' </summary>
    Public ReadOnly Property PONumber As String
        Get
            For i As Integer = 0 To mParent.PurchaseOrders.Count - 1
                If mParent.PurchaseOrders(i).Lines.ContainsPartNumber(PartNumber, Description) Then
                    Return Trim(mParent.PurchaseOrders(i).Number)
                End If
            Next

            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Company name of the vendor behind the line, checking purchase orders before vendor invoices.
    ''' Any exception during the lookup, for example from an unset parent or vendor, yields the
    ''' empty string rather than propagating.
    ''' </summary>
    Public ReadOnly Property VendorName As String
        Get
            Try
                For i As Integer = 0 To mParent.PurchaseOrders.Count - 1
                    If mParent.PurchaseOrders(i).Lines.ContainsPartNumber(PartNumber, Description) Then
                        Return mParent.PurchaseOrders(i).Vendor.CompanyName
                    End If

                Next

                For i As Integer = 0 To mParent.VendorInvoices.Count - 1
                    If mParent.VendorInvoices(i).Lines.ContainsPartNumber(PartNumber, Description) Then
                        Return mParent.VendorInvoices(i).Vendor.CompanyName
                    End If
                Next

                Return ""

            Catch ex As Exception
                Return ""
            End Try

        End Get
    End Property

#End Region




    Public ReadOnly Property ID As Integer
        Get
            Return mLineID
        End Get
    End Property

    ''' <summary>
    ''' Changing the number re-runs the "Line Number" group, both the required and the uniqueness
    ''' rules; only this line's state is rechecked, so a sibling that previously clashed keeps its
    ''' old result until its own rules run.
    ''' </summary>
    Public Property LineNumber As Double
        Get
            Return mLineNumber
        End Get
        Set(ByVal Value As Double)
            ' Every setter in this class marks the object dirty only on a real change, so
            ' assigning the current value leaves a clean line clean and avoids a needless update.
            If mLineNumber <> Value Then
                mLineNumber = Value
                BrokenRules.CheckRules("Line Number")
                MarkDirty()
            End If
        End Set
    End Property

    Public ReadOnly Property WOID As Integer
        Get
            Return mWOEntryNumber
        End Get
    End Property

    ''' <summary>
    ''' Unlike PartNumber, changing Description here does not touch linked order or invoice lines,
    ''' and those lines are matched on part number and description together.
    ''' </summary>
    Public Property Description As String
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

    Public Property Operation() As String
        Get
            Return mOperation2
        End Get
        Set(ByVal Value As String)
            If mOperation2 <> Value Then
                mOperation2 = Value
                BrokenRules.CheckRules("Operation")
                MarkDirty()
            End If
        End Set
    End Property

    Public Property GLCode1() As String
        Get
            Return mGLCode1
        End Get
        Set(ByVal Value As String)
            If mGLCode1 <> Value Then
                mGLCode1 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property GLCode2() As String
        Get
            Return mGLCode2
        End Get
        Set(ByVal Value As String)
            If mGLCode2 <> Value Then
                mGLCode2 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property GLCode3() As String
        Get
            Return mGLCode3
        End Get
        Set(ByVal Value As String)
            If mGLCode3 <> Value Then
                mGLCode3 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property EstQty1() As Double
        Get
            Return mEstQty1
        End Get
        Set(ByVal Value As Double)
            If mEstQty1 <> Value Then
                mEstQty1 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property EstQty2() As Double
        Get
            Return mEstQty2
        End Get
        Set(ByVal Value As Double)
            If mEstQty2 <> Value Then
                mEstQty2 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property EstQty3() As Double
        Get
            Return mEstQty3
        End Get
        Set(ByVal Value As Double)
            If mEstQty3 <> Value Then
                mEstQty3 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property ActQty1() As Double
        Get
            Return mActQty1
        End Get
        Set(ByVal Value As Double)
            If mActQty1 <> Value Then
                mActQty1 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property ActQty2() As Double
        Get
            Return mActQty2
        End Get
        Set(ByVal Value As Double)
            If mActQty2 <> Value Then
                mActQty2 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property ActQty3() As Double
        Get
            Return mActQty3
        End Get
        Set(ByVal Value As Double)
            If mActQty3 <> Value Then
                mActQty3 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property EstEach1() As Decimal
        Get
            Return mEstEach1
        End Get
        Set(ByVal Value As Decimal)
            If mEstEach1 <> Value Then
                mEstEach1 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property EstEach2() As Decimal
        Get
            Return mEstEach2
        End Get
        Set(ByVal Value As Decimal)
            If mEstEach2 <> Value Then
                mEstEach2 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property EstEach3() As Decimal
        Get
            Return mEstEach3
        End Get
        Set(ByVal Value As Decimal)
            If mEstEach3 <> Value Then
                mEstEach3 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property ActEach1() As Decimal
        Get
            Return mActEach1
        End Get
        Set(ByVal Value As Decimal)
            If mActEach1 <> Value Then
                mActEach1 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property ActEach2() As Decimal
        Get
            Return mActEach2
        End Get
        Set(ByVal Value As Decimal)
            If mActEach2 <> Value Then
                mActEach2 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property ActEach3() As Decimal
        Get
            Return mActEach3
        End Get
        Set(ByVal Value As Decimal)
            If mActEach3 <> Value Then
                mActEach3 = Value
                MarkDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Slot 1 amount is each times quantity with no adjustment, while slots 2 and 3 also apply
    ''' their adjustment multiplier.
    ''' </summary>
    Public ReadOnly Property EstAmount1() As Decimal
        Get
            Return (mEstEach1 * mEstQty1)
        End Get
    End Property

    Public ReadOnly Property EstAmount2() As Decimal
        Get
            ' For example, EstEach2 10, EstQty2 3 and AdjPct2 15 give 10 × 3 × 1.15, about 34.5.
            ' The Double factors make the product a Double, which is converted back to Decimal on
            ' return.
            Return (mEstEach2 * mEstQty2 * AdjPct2Mult)
        End Get
    End Property

    Public ReadOnly Property EstAmount3() As Decimal
        Get
            Return (mEstEach3 * mEstQty3 * AdjPct3Mult)
        End Get
    End Property

    Public ReadOnly Property ActAmount1() As Decimal
        Get
            Return (mActEach1 * mActQty1)
        End Get
    End Property

    Public ReadOnly Property ActAmount2() As Decimal
        Get
            Return (mActEach2 * mActQty2 * AdjPct2Mult)
        End Get
    End Property

    Public ReadOnly Property ActAmount3() As Decimal
        Get
            Return (mActEach3 * mActQty3 * AdjPct3Mult)
        End Get
    End Property

    Public Property AdjPct1() As Double
        Get
            Return mAdjPct1
        End Get
        Set(ByVal Value As Double)
            If mAdjPct1 <> Value Then
                mAdjPct1 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property AdjPct2() As Double
        Get
            Return mAdjPct2
        End Get
        Set(ByVal Value As Double)
            If mAdjPct2 <> Value Then
                mAdjPct2 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property AdjPct3() As Double
        Get
            Return mAdjPct3
        End Get
        Set(ByVal Value As Double)
            If mAdjPct3 <> Value Then
                mAdjPct3 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property SupNumber1() As Integer
        Get
            Return mSupNumber1
        End Get
        Set(ByVal Value As Integer)
            If mSupNumber1 <> Value Then
                mSupNumber1 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property SupNumber2() As Integer
        Get
            Return mSupNumber2
        End Get
        Set(ByVal Value As Integer)
            If mSupNumber2 <> Value Then
                mSupNumber2 = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property SupNumber3() As Integer
        Get
            Return mSupNumber3
        End Get
        Set(ByVal Value As Integer)
            If mSupNumber3 <> Value Then
                mSupNumber3 = Value
                MarkDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Before storing the new value, the setter pushes it into the linked lines: every vendor
    ''' invoice line and the first purchase order line that match the old part number and
    ''' description. The lookups use the old mPartNumber, so the assignment to mPartNumber must stay
    ''' after both loops or the links would no longer be found.
    ''' </summary>
    Public Property PartNumber() As String
        Get
            Return mPartNumber
        End Get
        Set(ByVal Value As String)
            If mPartNumber <> Value Then

                'Propagate changes to other children!

                For i As Integer = 0 To mParent.VendorInvoices.Count - 1
                    Dim thisVendorInvoice As VendorInvoice = mParent.VendorInvoices(i)
                    If thisVendorInvoice.Lines.ContainsPartNumber(mPartNumber, mDescription) Then
                        Dim thisVILine As VILine = thisVendorInvoice.Lines(thisVendorInvoice.Lines.IndexOfPartNumber(mPartNumber, mDescription))
                        ' The linked lines are changed through their Simple setters, and the
                        ' description is re-applied so that line still matches this one after the
                        ' part number moves.
                        thisVILine.PartNumberSimple = Value
                        thisVILine.DescriptionSimple = mDescription
                    End If
                Next

                For i As Integer = 0 To mParent.PurchaseOrders.Count - 1
                    Dim thisPurchaseOrder As PurchaseOrder = mParent.PurchaseOrders(i)
                    If thisPurchaseOrder.Lines.ContainsPartNumber(mPartNumber, mDescription) Then
                        Dim thisPOLine As POLine = thisPurchaseOrder.Lines(thisPurchaseOrder.Lines.IndexOfPartNumber(mPartNumber, mDescription))
                        thisPOLine.PartNumberSimple = Value
                        thisPOLine.DescriptionSimple = mDescription
                        ' Stops after the first matching purchase order, while the invoice loop
                        ' above updates every matching invoice.
                        Exit For
                    End If
                Next


                ' Changing the part number here does not re-run any rule group.
                mPartNumber = Value

                MarkDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets the part number without touching order or invoice lines; it is the entry point for code
    ''' that has already updated the linked records itself.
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

    ''' <summary>
    ''' Same effect as the Description setter; named to pair with PartNumberSimple for callers that
    ''' sync linked lines.
    ''' </summary>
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

    Public Property DBPartNumber() As String
        Get
            Return mDBPartNumber
        End Get
        Set(ByVal Value As String)
            If mDBPartNumber <> Value Then
                mDBPartNumber = Value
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
                MarkDirty()
            End If
        End Set
    End Property

    Public Property Revision() As Integer
        Get
            Return mRevision
        End Get
        Set(ByVal Value As Integer)
            If mRevision <> Value Then
                mRevision = Value
                MarkDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A SupNumber of 0 means slot 1 still shows its estimate; any other value, negative included,
    ''' switches it to the actual amount. LineQty and LineEach below make the same choice for
    ''' quantity and unit price.
    ''' </summary>
    Public ReadOnly Property LineAmount1() As Decimal
        Get
            If SupNumber1 = 0 Then
                Return EstAmount1
            Else
                Return ActAmount1
            End If
        End Get
    End Property

    Public ReadOnly Property LineAmount2() As Decimal
        Get
            If SupNumber2 = 0 Then
                Return EstAmount2
            Else
                Return ActAmount2
            End If
        End Get
    End Property

    Public ReadOnly Property LineAmount3() As Decimal
        Get
            If SupNumber3 = 0 Then
                Return EstAmount3
            Else
                Return ActAmount3
            End If
        End Get
    End Property

    Public ReadOnly Property LineQty1() As Double
        Get
            If SupNumber1 = 0 Then
                Return mEstQty1
            Else
                Return mActQty1
            End If
        End Get
    End Property
    Public ReadOnly Property LineQty2() As Double
        Get
            If SupNumber2 = 0 Then
                Return mEstQty2
            Else
                Return mActQty2
            End If
        End Get
    End Property
    Public ReadOnly Property LineQty3() As Double
        Get
            If SupNumber3 = 0 Then
                Return mEstQty3
            Else
                Return mActQty3
            End If
        End Get
    End Property

    Public ReadOnly Property LineEach1() As Decimal
        Get
            If SupNumber1 = 0 Then
                Return mEstEach1
            Else
                Return mActEach1
            End If
        End Get
    End Property
    Public ReadOnly Property LineEach2() As Decimal
        Get
            If SupNumber2 = 0 Then
                Return mEstEach2
            Else
                Return mActEach2
            End If
        End Get
    End Property
    Public ReadOnly Property LineEach3() As Decimal
        Get
            If SupNumber3 = 0 Then
                Return mEstEach3
            Else
                Return mActEach3
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns a percentage into a multiplier: 0 gives 1.0, 15 gives 1.15, and -10 gives 0.9. Slot 1
    ''' amounts do not use this multiplier.
    ''' </summary>
    Public ReadOnly Property AdjPct1Mult() As Double
        Get
            If mAdjPct1 = 0 Then
                Return 1.0
            Else
                Return CDbl(mAdjPct1 / 100 + 1)
            End If
        End Get
    End Property
    Public ReadOnly Property AdjPct2Mult() As Double
        Get
            If mAdjPct2 = 0 Then
                Return 1.0
            Else
                Return CDbl(mAdjPct2 / 100 + 1)
            End If
        End Get
    End Property
    Public ReadOnly Property AdjPct3Mult() As Double
        Get
            If mAdjPct3 = 0 Then
                Return 1.0
            Else
                Return CDbl(mAdjPct3 / 100 + 1)
            End If
        End Get
    End Property

#End Region

#Region "Methods"


    ''' <summary>
    ''' First purchase order in the parent that holds a line with this part number and description,
    ''' or Nothing; Update, ReceiveLine and BackOrderLine rely on it.
    ''' </summary>
    Function GetPurchaseOrder() As PurchaseOrder

        For i As Integer = 0 To mParent.PurchaseOrders.Count - 1
            If mParent.PurchaseOrders(i).Lines.ContainsPartNumber(PartNumber, Description) Then
                Return mParent.PurchaseOrders(i)
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' First vendor invoice in the parent holding a matching line, or Nothing; ReturnLine throws
    ''' and Update writes zeros when nothing is found.
    ''' </summary>
    Function GetVendorInvoice() As VendorInvoice

        For i As Integer = 0 To mParent.VendorInvoices.Count - 1
            If mParent.VendorInvoices(i).Lines.ContainsPartNumber(PartNumber, Description) Then
                Return mParent.VendorInvoices(i)
            End If
        Next

        Return Nothing

    End Function


    ''' <summary>
    ''' Adds this line to the given order through its Lines.Add, passing the order and this line,
    ''' and marks the line dirty so the next parent save writes it.
    ''' </summary>
    Sub OrderLine(ByVal PO As PurchaseOrder)

        PO.Lines.Add(PO, Me)

        MarkDirty()
    End Sub

    ''' <summary>
    ''' When some order already holds the part, receiving goes through that order's line so the
    ''' order-side record handles the invoice; otherwise the line is added straight to the invoice.
    ''' Only the direct path marks this line dirty.
    ''' </summary>
    Sub ReceiveLine(ByVal VI As VendorInvoice)

        ' PONumber is non-empty only when a matching purchase order exists, so GetPurchaseOrder
        ' below finds that same first order.
        If PONumber <> "" Then
            Dim PO As PurchaseOrder = GetPurchaseOrder()
            Dim POLine As POLine = PO.Lines(PO.Lines.IndexOfPartNumber(PartNumber, Description))
            POLine.ReceiveLine(VI)
        Else
            VI.Lines.Add(VI, Me)
            MarkDirty()
        End If


    End Sub

    ''' <summary>
    ''' Flags the matching line of the first matching purchase order as back-ordered; Status then
    ''' reports "Back Ordered". Throws when no order holds the part.
    ''' </summary>
    Sub BackOrderLine()

        Dim PO As PurchaseOrder = GetPurchaseOrder()
        If Not PO Is Nothing Then
            Dim POLine As POLine = PO.Lines(PO.Lines.IndexOfPartNumber(PartNumber, Description))
            POLine.MarkBackOrdered(True)
            MarkDirty()
        Else
            Throw New Exception("Line cannot be backordered. You must first order the line.")
        End If
    End Sub

    ''' <summary>
    ''' Passes the reason to the matching line of the first vendor invoice holding the part and
    ''' marks this line dirty; throws when the part has not been received on any invoice.
    ''' </summary>
    Sub ReturnLine(ByVal Reason As String)

        Dim VI As VendorInvoice = GetVendorInvoice()
        If Not VI Is Nothing Then

            Dim VILineIndex As Integer = VI.Lines.IndexOfPartNumber(PartNumber, Description)
            Dim VILine As VILine = VI.Lines(VILineIndex)
            VILine.ReturnLine(Reason)

            MarkDirty()
        Else
            Throw New Exception("Line cannot be returned. You must first receive the part.")
        End If
    End Sub

#End Region

#Region " Update "

    ''' <summary>
    ''' Serializable so it can travel through the data portal to DataPortal_Create, where only
    ''' Parent is read.
    ''' </summary>
    <Serializable()> _
        Private Class Criteria
        Public LineID As Integer
        Public Parent As Workorder
        Public Sub New(ByVal LineID As Integer, ByRef Parent As Workorder)
            Me.LineID = LineID
            Me.Parent = Parent
        End Sub
    End Class


    ''' <summary>
    ''' Saves this line as part of the parent's save: a delete when marked deleted, an insert when
    ''' new, a full update when dirty, and otherwise a short update of the values derived from the
    ''' parent's orders, invoices and returns.
    ''' </summary>
    Friend Sub Update(ByRef Parent As Workorder)

        Dim cn As New Connection(False)
        Dim cm As New SqlCommand
        cm.CommandType = CommandType.StoredProcedure
        ' Re-links the parent first, since mParent is not serialized and the derived properties
        ' read below all need it.
        mParent = Parent
        mWOEntryNumber = Parent.WOID

        If Me.IsDeleted Then
            ' A line that was never inserted has no row to delete, so only the state change runs.
            If Not Me.IsNew Then
                ' update the database
                cm.CommandText = "dbo.deleteLineItem"
                cm.Parameters.Add("@LineID", Me.mLineID)
                cn.ExecuteSQL(cm)
            End If
            ' After deletion the object counts as new again, so saving it later would insert a
            ' fresh row.
            MarkNew()
        Else
            With cm.Parameters
                ' Added by type with no value; below it becomes an output parameter for an insert
                ' or takes mLineID for an update.
                .Add("@LineID", SqlDbType.Int)
                .Add("@LineNumber", Me.LineNumber)
                .Add("@WOID", Me.WOID)
                .Add("@Description", Me.Description)
                .Add("@Operation", Me.Operation)
                .Add("@GLCode1", Me.GLCode1)
                .Add("@GLCode2", Me.GLCode2)
                .Add("@GLCode3", Me.GLCode3)
                .Add("@EstQty1", Me.EstQty1)
                .Add("@EstQty2", Me.EstQty2)
                .Add("@EstQty3", Me.EstQty3)
                .Add("@ActQty1", Me.ActQty1)
                .Add("@ActQty2", Me.ActQty2)
                .Add("@ActQty3", Me.ActQty3)
                .Add("@EstEach1", Me.EstEach1)
                .Add("@EstEach2", Me.EstEach2)
                .Add("@EstEach3", Me.EstEach3)
                .Add("@ActEach1", Me.ActEach1)
                .Add("@ActEach2", Me.ActEach2)
                .Add("@ActEach3", Me.ActEach3)
                .Add("@EstAmount1", Me.EstAmount1)
                .Add("@EstAmount2", Me.EstAmount2)
                .Add("@EstAmount3", Me.EstAmount3)
                .Add("@ActAmount1", Me.ActAmount1)
                .Add("@ActAmount2", Me.ActAmount2)
                .Add("@ActAmount3", Me.ActAmount3)
                .Add("@AdjPct1", Me.AdjPct1)
                .Add("@AdjPct2", Me.AdjPct2)
                .Add("@AdjPct3", Me.AdjPct3)
                .Add("@SupNumber1", Me.SupNumber1)
                .Add("@SupNumber2", Me.SupNumber2)
                .Add("@SupNumber3", Me.SupNumber3)
                .Add("@PartNumber", Me.PartNumber)
                .Add("@DBPartNumber", Me.DBPartNumber)
                .Add("@Type", Me.Type)
                .Add("@Revision", Me.Revision)

                ' These four values are recomputed from the parent's invoices and orders at save
                ' time and stored with the line, so the row holds whatever they are at this save.
                .Add("@Status", Me.Status)
                .Add("@InvoiceNumber", Me.InvoiceNumber)
                .Add("@EachCost", Me.EachCost)
                .Add("@EachList", Me.EachList)

                Dim VI As VendorInvoice = GetVendorInvoice()
                If Not VI Is Nothing Then
                    .Add("@VendorID", VI.Vendor.VendorID)
                    .Add("@QtyRcv", VI.Lines(VI.Lines.IndexOfPartNumber(PartNumber, Description)).QtyReceived)
                    .Add("@InvoiceID", VI.ID)
                Else
                    ' With no matching invoice, vendor, received quantity and invoice id are all
                    ' sent as 0 instead of being left out.
                    .Add("@VendorID", SqlDbType.Int)
                    .Item("@VendorID").Value = 0
                    .Add("@QtyRcv", SqlDbType.Real)
                    .Item("@QtyRcv").Value = 0
                    .Add("@InvoiceID", SqlDbType.Int)
                    .Item("@InvoiceID").Value = 0
                End If

                If mParent.ReturnLines.ContainsPartNumber(PartNumber, Description) Then
                    .Add("@Returned", True)
                Else
                    .Add("@Returned", False)
                End If

                Dim PO As PurchaseOrder = GetPurchaseOrder()
                If Not PO Is Nothing Then
                    .Add("@POIndexNo", PO.ID)
                Else
                    .Add("@POIndexNo", SqlDbType.Int)
                    .Item("@POIndexNo").Value = 0
                End If
                

            End With

            ' An insert returns the new row's key through the output @LineID, which then becomes
            ' this line's ID.
            If Me.IsNew Then
                ' update (insert) the database
                cm.CommandText = "dbo.addLineItem"
                cm.Parameters("@LineID").Direction = ParameterDirection.Output
                cn.ExecuteSQL(cm)
                mLineID = CInt(cm.Parameters("@LineID").Value)

            ElseIf IsDirty Then
                ' update (update) the database
                cm.CommandText = "dbo.updateLineItem"
                cm.Parameters("@LineID").Value = mLineID
                cn.ExecuteSQL(cm)
            Else
                ' A clean line is still saved because its status, invoice and PO data come from
                ' the parent's other records and can change without this line being edited. The
                ' full parameter list is cleared and rebuilt with only those derived values and
                ' the key.
                With cm.Parameters

                    .Clear()
                    .Add("@Status", Me.Status)
                    .Add("@InvoiceNumber", Me.InvoiceNumber)
                    .Add("@EachCost", Me.EachCost)
                    .Add("@EachList", Me.EachList)

                    Dim VI As VendorInvoice = GetVendorInvoice()
                    If Not VI Is Nothing Then
                        .Add("@VendorID", VI.Vendor.VendorID)
                        .Add("@QtyRcv", VI.Lines(VI.Lines.IndexOfPartNumber(PartNumber, Description)).QtyReceived)
                        .Add("@InvoiceID", VI.ID)
                    Else
                        .Add("@VendorID", SqlDbType.Int)
                        .Item("@VendorID").Value = 0
                        .Add("@QtyRcv", SqlDbType.Real)
                        .Item("@QtyRcv").Value = 0
                        .Add("@InvoiceID", SqlDbType.Int)
                        .Item("@InvoiceID").Value = 0
                    End If

                    If mParent.ReturnLines.ContainsPartNumber(PartNumber, Description) Then
                        .Add("@Returned", True)
                    Else
                        .Add("@Returned", False)
                    End If

                    Dim PO As PurchaseOrder = GetPurchaseOrder()
                    If Not PO Is Nothing Then
                        .Add("@POIndexNo", PO.ID)
                    Else
                        .Add("@POIndexNo", SqlDbType.Int)
                        .Item("@POIndexNo").Value = 0
                    End If

                    .Add("@LineID", mLineID)

                    ' Do minimal update!
                    cm.CommandText = "dbo.updateLineItemBasic"
                    cn.ExecuteSQL(cm)

                End With

            End If
            ' mark the object as not dirty
            MarkOld()
        End If
    End Sub

#End Region

End Class
