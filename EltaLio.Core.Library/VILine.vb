Imports CSLA
Imports CSLA.Data
Imports System.Data.SqlClient
Imports EltaLio.Core.DataAccess


<Serializable()> _
Public Class VILine
	Inherits BusinessBase

#Region "Business Methods"

#Region "Variables and Properties (private)"

	''' <summary>
	''' Loaded once, on first use of the class, and shared by every line; it is the unfiltered
	''' AllCodes list.
	''' </summary>
	Private Shared mGLCodes As GLCodeList = GLCodeList.GetList(GLCodeList.ListTypes.AllCodes)

	Private mLineID As Integer = 0
	Private mCostingID As Integer = 0
	Private mWOID As Integer = 0
	Private mLineNumber As Integer = 0
	Private mDescription As String = ""
	Private mPartNumber As String = ""
	Private mGLCode As String = ""
	Private mQtyReceived As Double = 0
	Private mCost As Decimal = 0
	Private mList As Decimal = 0
	Private mLIAmount As Decimal = 0
	Private mLineNotes As String = ""
	Private mIsReturned As Boolean = False
	Private _AdjustmentPercentage As Decimal
	''' <summary>
	''' Not serialized and not undone, so DataPortal_Create, GetVILine and Update set it again; the
	''' cascading setters, List, LIAmount and AdjustmentPercent all read through it.
	''' </summary>
	<NonSerialized()> <NotUndoable()> Private mParent As VendorInvoice

	<Serializable()> _
	Private Class Criteria
		Public Parent As VendorInvoice
		Public LineItem As Lineitem
		Public POLine As POLine
		Public LineNumber As Integer
		Public Description As String
		Public PartNumber As String
		Public GLCode As String
		Public QtyReceived As Double
		Public Cost As Decimal
		Public List As Decimal
		Public LIAmount As Decimal
		Public Sub New(ByRef Parent As VendorInvoice, ByVal LineItem As Lineitem)
			Me.Parent = Parent
			Me.LineItem = LineItem
		End Sub
		Public Sub New(ByRef Parent As VendorInvoice, ByVal POLine As POLine)
			Me.Parent = Parent
			Me.POLine = POLine
		End Sub
		Public Sub New(ByRef Parent As VendorInvoice, ByVal LineNumber As Integer, ByVal Description As String, ByVal PartNumber As String, ByVal GLCode As String, ByVal QtyReceived As Double, ByVal Cost As Decimal, ByVal List As Decimal, ByVal LIAmount As Decimal)
			Me.Parent = Parent
			Me.LineNumber = LineNumber
			Me.Description = Description
			Me.PartNumber = PartNumber
			Me.GLCode = GLCode
			Me.QtyReceived = QtyReceived
			Me.Cost = Cost
			Me.List = List
			Me.LIAmount = LIAmount
		End Sub
	End Class

#End Region

#Region "Properties and Methods (public)"

	Public Shared ReadOnly Property GLCodes() As GLCodeList
		Get
			Return mGLCodes
		End Get
	End Property
	Public Shared ReadOnly Property DefaultGLCode() As String
		Get
			' Takes the first entry of the shared list, which comes from the first row
			' dbo.getGLCodeList returned; the list must hold at least one entry.
			Return GLCodes.Item(0)
		End Get
	End Property
	Public ReadOnly Property Parent() As VendorInvoice
		Get
			Return mParent
		End Get
	End Property
	Public ReadOnly Property ID() As Integer
		Get
			Return mLineID
		End Get
	End Property
	Public ReadOnly Property VIID() As Integer
		Get
			Return mCostingID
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
				Dim i As Integer

				'update POlines
				For i = 0 To mParent.Parent.PurchaseOrders.Count - 1
					' Purchase orders are searched in order, and only the first one with a line
					' matching the old part number and description is updated; the Simple setters
					' change that line without cascading back.
					If mParent.Parent.PurchaseOrders(i).Lines.ContainsPartNumber(mPartNumber, mDescription) Then
						With mParent.Parent.PurchaseOrders(i).Lines(mParent.Parent.PurchaseOrders(i).Lines.IndexOfPartNumber(mPartNumber, mDescription))
							.PartNumberSimple = mPartNumber
							.DescriptionSimple = Value
						End With
						Exit For
					End If
				Next

				'update LIs
				If mParent.Parent.Lineitems.ContainsPartNumber(mPartNumber, mDescription) Then
					With mParent.Parent.Lineitems(mParent.Parent.Lineitems.IndexOfPartNumber(mPartNumber, mDescription))
						' A line item with no stored database part number first saves its current
						' part number there, before the pair is overwritten.
						If Len(Trim(.DBPartNumber)) = 0 Then
							.DBPartNumber = .PartNumber
						End If
						.PartNumberSimple = mPartNumber
						.DescriptionSimple = Value
					End With
				End If

				' Assigned only after the cascades, because their lookups match on the old part
				' number and description; assigning earlier would make them find nothing.
				mDescription = Value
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
			If mPartNumber <> Value Then
				Dim i As Integer

				'update POlines
				For i = 0 To mParent.Parent.PurchaseOrders.Count - 1
					' Same cascade as Description, except that the new part number is sent and the
					' old description is kept.
					If mParent.Parent.PurchaseOrders(i).Lines.ContainsPartNumber(mPartNumber, mDescription) Then
						With mParent.Parent.PurchaseOrders(i).Lines(mParent.Parent.PurchaseOrders(i).Lines.IndexOfPartNumber(mPartNumber, mDescription))
							.PartNumberSimple = Value
							.DescriptionSimple = mDescription
						End With
						Exit For
					End If
				Next

				'update LIs
				If mParent.Parent.Lineitems.ContainsPartNumber(mPartNumber, mDescription) Then
					With mParent.Parent.Lineitems(mParent.Parent.Lineitems.IndexOfPartNumber(mPartNumber, mDescription))
						If Len(Trim(.DBPartNumber)) = 0 Then
							.DBPartNumber = .PartNumber
						End If
						.PartNumberSimple = Value
						.DescriptionSimple = mDescription
					End With
				End If

				' Set last for the same reason as in Description: the lookups above need the old
				' value.
				mPartNumber = Value
				BrokenRules.CheckRules("Part Number")
				MarkDirty()
			End If
		End Set
	End Property
  ''' <summary>
  ''' Changes only this line, with no cascade to PO lines or line items.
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
	Public Property QtyReceived() As Double
		Get
			Return mQtyReceived
		End Get
		Set(ByVal Value As Double)
			If mQtyReceived <> Value Then
				mQtyReceived = Value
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
				' The guard compares the unrounded value, so setting 12.004 when cost is 12.00
				' still marks the line dirty although the stored cost stays 12.00.
				mCost = Math.Round(Value, 2)
				MarkDirty()
			End If
		End Set
	End Property
	Public ReadOnly Property ExtendedCost() As Decimal
		Get
			' The Decimal cost times the Double quantity is converted back to Decimal, then
			' rounded: cost 2.50 with quantity 3 gives 7.50.
			Return Math.Round(CType(mCost * mQtyReceived, Decimal), 2)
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
				' With a nonzero invoice profit percentage, cost is recomputed from list: list 100
				' at 25 percent gives 75.00. The field is written directly, bypassing the Cost
				' setter.
				If mParent.ProfitPct <> 0 Then
					mCost = Math.Round(CType(mList * (1 - mParent.ProfitPct / 100), Decimal), 2)
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property ExtendedList() As Decimal
		Get
			Return Math.Round(CType(mQtyReceived * mList, Decimal), 2)
		End Get
	End Property
	Public ReadOnly Property LIAmount() As Decimal
		Get
			' Prefers the live amount of the matching line item on the invoice's parent and uses
			' the stored amount only when no line item matches.
			If mParent.Parent.Lineitems.ContainsPartNumber(PartNumber, Description) Then
				Return mParent.Parent.Lineitems(mParent.Parent.Lineitems.IndexOfPartNumber(PartNumber, Description)).LineAmount1
			End If
			Return mLIAmount
		End Get
	End Property
	Public ReadOnly Property AdjustmentPercent() As Decimal
		Get
			If mParent.Parent.Lineitems.ContainsPartNumber(PartNumber, Description) Then
				' Turns the line item's percentage into a fraction, so 10 becomes 0.10; with no
				' match the getter ends without Return and yields the Decimal default, 0.
				Return mParent.Parent.Lineitems(mParent.Parent.Lineitems.IndexOfPartNumber(PartNumber, Description)).AdjPct1 / 100
			End If
		End Get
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
	Public ReadOnly Property Profit() As Decimal
		Get
			' Adjusted amount less extended cost: amount 100, adjustment 0.10 and extended cost 75
			' give 110 - 75 = 35.
			Return LIAmount * (1 + AdjustmentPercent) - ExtendedCost
		End Get
	End Property
	Public ReadOnly Property ProfitPercent() As Double
		Get
			Dim rtnVal As Double = 0
			' A zero amount returns 0 rather than dividing; otherwise the result is a fraction of
			' the adjusted amount, so the example above gives 35 / 110, about 0.318.
			If LIAmount <> 0 Then
				rtnVal = Profit / (LIAmount + (LIAmount * AdjustmentPercent))
			End If
			Return rtnVal
		End Get
	End Property

	Public Sub ReturnLine(ByVal Reason As String)
		' Records the return with its reason on the invoice's parent, then flags the field
		' directly rather than through the IsReturned setter.
		mParent.Parent.ReturnLines.Add(mParent.Parent, Me, Reason)
		mIsReturned = True
		MarkDirty()
	End Sub

	Private Sub Child_IsDirtyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.IsDirtyChanged
		Parent.OnChildDirtyChanged(sender, e)
	End Sub

	Protected Overrides Sub AddBusinessRules()
		With BrokenRules
			.SetTargetObject(Me)

			' Each rule is registered under the name the setters pass to CheckRules ("Part Number"
			' and "GL Code" contain spaces); the length limits are 75, 50 and 10.
			.AddRule(AddressOf RuleMethods.ValueRequired, "Description", "Description")
			.AddRule(AddressOf RuleMethods.ValueMaxLength, "Description", New RuleMethods.MaxLengthArgs(75, "Description"))
			.AddRule(AddressOf RuleMethods.ValueMaxLength, "Part Number", New RuleMethods.MaxLengthArgs(50, "PartNumber"))
			.AddRule(AddressOf RuleMethods.ValueRequired, "GL Code", "GLCode")
			.AddRule(AddressOf RuleMethods.ValueMaxLength, "GL Code", New RuleMethods.MaxLengthArgs(10, "GLCode"))

			' Runs from the constructor before any data is set, so the required Description and GL
			' Code rules start broken until create or fetch rechecks them.
			.CheckRules()
		End With
	End Sub
	Public Overrides Function ToString() As String
		Return "Line# " & LineNumber & " " & Description & " Part# " & PartNumber
	End Function
	Public Overloads Function Equals(ByVal obj As VILine) As Boolean
		' Unsaved lines all have ID 0, so two new lines with the same description and part number
		' compare equal.
		Return mLineID = obj.mLineID AndAlso Description = obj.Description AndAlso PartNumber = obj.PartNumber
	End Function
	Public Overrides Function GetHashCode() As Integer
		' Hashes the same three values joined as text, keeping hashes consistent with Equals: ID
		' 0, Bolt, B1 hash "0BoltB1".
		Return (CType(mLineID, String) & Description & PartNumber).GetHashCode
	End Function

#End Region

#Region "CSLA Data Access"

#Region "Factory Methods and Constructor"
	Friend Shared Function NewVILine(ByRef Parent As VendorInvoice, ByVal LineItem As Lineitem) As VILine
		Return CType(CSLA.DataPortal.Create(New Criteria(Parent, LineItem)), VILine)
	End Function
	Friend Shared Function NewVILine(ByRef Parent As VendorInvoice, ByVal POLine As POLine) As VILine
		Return CType(CSLA.DataPortal.Create(New Criteria(Parent, POLine)), VILine)
	End Function
	Friend Shared Function NewVILine(ByRef Parent As VendorInvoice, ByVal LineNumber As Integer, ByVal Description As String, ByVal PartNumber As String, ByVal GLCode As String, ByVal QtyReceived As Double, ByVal Cost As Decimal, ByVal List As Decimal, ByVal LIAmount As Decimal) As VILine
		Return CType(CSLA.DataPortal.Create(New Criteria(Parent, LineNumber, Description, PartNumber, GLCode, QtyReceived, Cost, List, LIAmount)), VILine)
	End Function
	''' <summary>
	''' Builds a line from the reader's current row without the data portal; the caller positions
	''' the reader and supplies the owning invoice.
	''' </summary>
	Friend Shared Function GetVILine(ByRef Parent As VendorInvoice, ByVal dr As SafeDataReader) As VILine
		Dim NewVILine As New VILine
		NewVILine.mParent = Parent
		NewVILine.Fetch(dr)
		Return NewVILine
	End Function
	Protected Sub New()
		' Marks the line as a child, so it is saved through its parent, and registers the rules
		' before any data is set.
		MarkAsChild()  ' tell CSLA it's a child object
		AddBusinessRules()
	End Sub
#End Region

#Region "Data Access Methods (data portal internal only)"

	''' <summary>
	''' RunLocal keeps creation on the client, so the parent in Criteria is used in place and not
	''' sent to a remote portal.
	''' </summary>
	<Runlocal()> _
	Protected Overrides Sub DataPortal_Create(ByVal Criteria As Object)
		With CType(Criteria, criteria)
			mParent = .Parent

			mCostingID = .Parent.ID
			mWOID = .Parent.WOID

			If Not .LineItem Is Nothing Then
				mLineNumber = .LineItem.LineNumber
				mDescription = .LineItem.Description
				mPartNumber = .LineItem.PartNumber
				mGLCode = .LineItem.GLCode1
				mQtyReceived = Math.Round(.LineItem.LineQty1, 2)
				' List is the unit price, amount divided by the rounded quantity: 150 over 3 gives
				' 50; a zero quantity leaves list at 0.
				If QtyReceived <> 0 Then
					mList = CType(.LineItem.LineAmount1, Double) / QtyReceived
				End If
				mLIAmount = .LineItem.LineAmount1
				' Cost follows list at the invoice's profit percentage: list 50 at 20 percent
				' gives 40.00; a zero percentage gives zero cost.
				If .Parent.ProfitPct <> 0 Then
					mCost = Decimal.Round(CDec(CType(List, Decimal) * (1 - .Parent.ProfitPct / 100)), 2)
				Else
					mCost = 0
				End If

			ElseIf Not .POLine Is Nothing Then
				mLineNumber = .POLine.LineNumber
				mDescription = .POLine.Description
				mPartNumber = .POLine.PartNumber
				mGLCode = .POLine.GLCode
				mQtyReceived = Math.Round(.POLine.QtyOrdered, 2)
				mList = .POLine.GetEach
				mLIAmount = .POLine.GetAmount
				If .Parent.ProfitPct <> 0 Then
					mCost = Decimal.Round(CDec(CType(List, Decimal) * (1 - .Parent.ProfitPct / 100)), 2)
				Else
					mCost = 0
				End If
			Else
				' Explicit values are copied as given: cost is not derived from list, and quantity
				' is not rounded.
				mLineNumber = .LineNumber
				mDescription = .Description
				mPartNumber = .PartNumber
				mGLCode = .GLCode
				mQtyReceived = .QtyReceived
				mList = .List
				mLIAmount = .LIAmount
				mCost = .Cost
			End If
			' A blank GL code from any source falls back to DefaultGLCode before the rules are
			' rechecked.
			If mGLCode = "" Then mGLCode = DefaultGLCode
			BrokenRules.CheckRules()
		End With

	End Sub

	Private Sub Fetch(ByVal dr As SafeDataReader)
		With dr
			mLineID = .GetInt32("LineID")
			mCostingID = .GetInt32("CostingID")
			mWOID = .GetInt32("WOID")
			mLineNumber = .GetInt32("LineNumber")
			mDescription = .GetString("Description")
			mPartNumber = .GetString("PartNumber")
			mGLCode = .GetString("GLCode")
			mQtyReceived = Math.Round(.GetDouble("QtyReceived"), 2)
			mCost = .GetDecimal("Cost")
			mList = .GetDecimal("List")
			mLIAmount = .GetDecimal("LIAmount")
			mLineNotes = .GetString("LineNotes")
			mIsReturned = .GetBoolean("IsReturned")
		End With

		' set the object to old to let CSLA know
		' that the object's data exactly matches the
		' database
		MarkOld()
		BrokenRules.CheckRules()
	End Sub
   
	Friend Sub Update(ByRef Parent As VendorInvoice)
		' update the database
		Dim dataConnection As New Connection(False)
		Dim cmdStatement As New SqlCommand
		With cmdStatement
			.CommandType = CommandType.StoredProcedure

			' Parent link, costing ID and work order ID are refreshed from the invoice being
			' saved, so the IDs written are the invoice's IDs at save time, not at creation.
			mParent = Parent

			mCostingID = Parent.ID
			mWOID = Parent.WOID

			If IsDeleted Then
				' A deleted line that was never saved needs no database call; MarkNew afterwards
				' records that no row exists for it.
				If Not IsNew Then
					.CommandText = "dbo.deleteVILine"
					.Parameters.Add("@LineID", mLineID)
					dataConnection.ExecuteSQL(cmdStatement)
				End If
				MarkNew()
			Else
				With .Parameters
					' Declared without a value; the insert path makes it an output parameter, and
					' the update path fills in the existing ID.
					.Add("@LineID", SqlDbType.Int)
					.Add("@VIID", Me.VIID)
					.Add("@WOID", Me.WOID)
					.Add("@LineNumber", Me.LineNumber)
					.Add("@Description", Me.Description)
					.Add("@PartNumber", Me.PartNumber)
					.Add("@GLCode", Me.GLCode)
					.Add("@QtyReceived", Me.QtyReceived)
					.Add("@Cost", Me.Cost)
					.Add("@List", Me.List)
					' Reads through the property, so the saved amount is the matching line item's
					' current amount when one exists.
					.Add("@LIAmount", Me.LIAmount)
					.Add("@Notes", SqlDbType.Text, Len(Me.Notes))
					.Item("@Notes").Value = Me.Notes
					.Add("@IsReturned", Me.IsReturned)
				End With

				' A new line is inserted and takes its generated ID; an existing line is written
				' only if dirty, and a clean one sends nothing, even though the parameters were
				' built.
				If IsNew Then
					.CommandText = "dbo.addVILine"
					.Parameters("@LineID").Direction = ParameterDirection.Output
					dataConnection.ExecuteSQL(cmdStatement)
					mLineID = CType(.Parameters("@LineID").Value, Integer)
				ElseIf IsDirty Then
					.CommandText = "dbo.updateVILine"
					.Parameters("@LineID").Value = mLineID
					dataConnection.ExecuteSQL(cmdStatement)
				End If

				' flag the object as unchanged
				MarkOld()
			End If
		End With
	End Sub

#End Region

#End Region

#End Region
End Class
