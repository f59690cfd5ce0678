' Models a purchase order as a CSLA child of a Workorder, holding header fields, a POLines
' collection and the vendor's profile. Creation through DataPortal.Create takes the vendor and
' draws the next PO number from setup rows. It also loads the shared PO manager note, sets a due
' date from the vendor's late days and records the vendor as preferred for the work order's
' vehicle make. Stored orders are filled from a reader that the parent supplies, then load their
' lines and the manager note. The parent calls Update with the work order, which writes the
' header, the manager note, the vendor profile and the lines in that order; validity and dirtiness
' combine the order, its lines and the vendor.
Imports System.Data.SqlClient
Imports CSLA
Imports CSLA.Data
Imports EltaLio.Core.DataAccess
Imports CSLA.DataPortal

<Serializable()> Public Class PurchaseOrder
    Inherits BusinessBase

#Region " Structures "

    ''' <summary>
    ''' Carries the creation arguments to DataPortal_Create; NewPurchaseOrder always passes 0 for
    ''' the index, which is assigned only when the insert runs.
    ''' </summary>
    <Serializable()> Private Class Criteria
        Public Parent As Workorder
        Public Vendor As IProfileVendor
        Public POIndex As Integer

        Sub New(ByVal POIndex As Integer, ByRef Parent As Workorder, ByVal Vendor As IProfileVendor)
            Me.Parent = Parent
            Me.Vendor = Vendor
            Me.POIndex = POIndex
        End Sub
    End Class

#End Region

#Region " Attributes "

    ''' <summary>
    ''' Declared WithEvents so that its ListChanged events reach ChildCollection_ListChanged.
    ''' </summary>
    Private WithEvents mPOLines As POLines
    Private mPOIndex As Integer = 0
    Private mPONum As String = ""
    Private mVendorID As Integer = 0
    Private mAttnTo As String = ""
    Private mDeliveryNote As String = ""
    ''' <summary>
    ''' The order date starts as today's date text and the due date starts empty; the Date rule
    ''' requires a date, while the Due rule accepts an empty value.
    ''' </summary>
    Private mPODate As New SmartDate(Today.ToShortDateString)
    Private mWOEntry As Integer = 0
    Private mDue As New SmartDate("")
    Private mPONotes As String = ""
    Private mPOManager As String = ""
    Private mConfirmation As String = ""
    Private mVendor As IProfileVendor
    ''' <summary>
    ''' Not serialized or undone, so GetPurchaseOrder, DataPortal_Create and Update set the work
    ''' order link again.
    ''' </summary>
    <NonSerialized(), NotUndoableAttribute()> Private mParent As Workorder

#End Region

#Region " Properties "

    ''' <summary>
    ''' Each setter changes state only when the value differs, so assigning the same value neither
    ''' rechecks rules nor marks the order dirty.
    ''' </summary>
    Public Property POManager() As String
        Get
            Return mPOManager
        End Get
        Set(ByVal Value As String)
            If mPOManager <> Value Then
                mPOManager = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public ReadOnly Property VendorName() As String
        Get
            If Vendor Is Nothing Then Return ""
            Return Vendor.CompanyName
        End Get
    End Property

    Public ReadOnly Property ID() As Integer
        Get
            Return mPOIndex
        End Get
    End Property

    ''' <summary>
    ''' The rule name passed to CheckRules must match the name used in AddBusinessRules; here it
    ''' runs the required check and the 25-character check.
    ''' </summary>
    Public Property Number() As String
        Get
            Return mPONum
        End Get
        Set(ByVal Value As String)
            If mPONum <> Value Then
                mPONum = Value
                BrokenRules.CheckRules("PO Number")
                MarkDirty()
            End If
        End Set
    End Property

    Public ReadOnly Property Vendor() As IProfileVendor
        Get
            Return mVendor
        End Get
    End Property

    'Closed when no line is still ordered or back ordered
    Public ReadOnly Property Status() As String
        Get
            ' Because the order starts as closed, an order with no lines reports Closed; the loop
            ' stops at the first line still Ordered or Back Ordered. Update stores this value as
            ' the PO status.
            Dim blnClosed As Boolean = True
            Dim i As Integer
            For i = 0 To Lines.Count - 1
                If Lines(i).GetStatus = "Ordered" OrElse Lines(i).GetStatus = "Back Ordered" Then
                    blnClosed = False
                    Exit For
                End If
            Next
            If blnClosed Then Return "Closed"
            Return "Open"
        End Get
    End Property

    Public Property AttnTo() As String
        Get
            Return mAttnTo
        End Get
        Set(ByVal Value As String)
            If mAttnTo <> Value Then
                mAttnTo = Value
                BrokenRules.CheckRules("Attention Line")
                MarkDirty()
            End If
        End Set
    End Property

    Public Property DeliveryNote() As String
        Get
            Return mDeliveryNote
        End Get
        Set(ByVal Value As String)
            If mDeliveryNote <> Value Then
                mDeliveryNote = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public Property [Date]() As String
        Get
            Return mPODate.Text
        End Get
        Set(ByVal Value As String)
            If mPODate.Text <> Value Then
                mPODate.Text = Value
                BrokenRules.CheckRules("Date")
                MarkDirty()
            End If
        End Set
    End Property

    Public ReadOnly Property WOID() As Integer
        Get
            Return mWOEntry
        End Get
    End Property

    Public Property Due() As String
        Get
            Return mDue.Text
        End Get
        Set(ByVal Value As String)
            If mDue.Text <> Value Then
                mDue.Text = Value
                BrokenRules.CheckRules("Due")
                MarkDirty()
            End If
        End Set
    End Property

    Public ReadOnly Property DueSmart() As SmartDate
        Get
            Return mDue
        End Get
    End Property

    Public Property Notes() As String
        Get
            Return mPONotes
        End Get
        Set(ByVal Value As String)
            If mPONotes <> Value Then
                mPONotes = Value
                MarkDirty()
            End If
        End Set
    End Property

    Public ReadOnly Property Lines() As POLines
        Get
            Return mPOLines
        End Get
    End Property

    Public ReadOnly Property Parent() As Workorder
        Get
            Return mParent
        End Get
    End Property

    Public Property Confirmation() As String
        Get
            Return mConfirmation
        End Get
        Set(ByVal Value As String)
            If mConfirmation <> Value Then
                mConfirmation = Value
                MarkDirty()
            End If
        End Set
    End Property

#End Region

#Region " Business Rules "

    ''' <summary>
    ''' Rule names group the checks so that a setter can rerun only its own. SetTargetObject comes
    ''' first so the rules apply to this object. The constructor calls this before any field is
    ''' loaded.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        With BrokenRules
            .SetTargetObject(Me)
            .AddRule(AddressOf RuleMethods.ValueRequired, "PO Number", "Number")
            .AddRule(AddressOf RuleMethods.ValueMaxLength, "PO Number", New RuleMethods.MaxLengthArgs(25, "Number"))
            .AddRule(AddressOf RuleMethods.ValueMaxLength, "Attention Line", New RuleMethods.MaxLengthArgs(50, "AttnTo"))
            .AddRule(AddressOf RuleMethods.ValueIsDate, "Date", "Date")
            .AddRule(AddressOf RuleMethods.ValueIsDateOrEmpty, "Due", "Due")
        End With
    End Sub

#End Region

#Region " Events "

    'Notify parent of IsValidChanged and IsDirtyChanged events.
    Private Sub ChildCollection_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles mPOLines.ListChanged
        ' Parent is assigned before the lines are created on both creation paths, so these
        ' handlers can reach the work order.
        Parent.OnChildDirtyChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Relays a dirty change from a child of this order up to the work order.
    ''' </summary>
    Friend Sub OnChildDirtyChanged(ByVal sender As Object, ByVal e As EventArgs)
        Parent.OnChildDirtyChanged(sender, e)
    End Sub

    Private Sub Child_IsDirtyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.IsDirtyChanged
        Parent.OnChildDirtyChanged(sender, e)
    End Sub


#End Region

#Region " System Overrides "

    Public Overrides ReadOnly Property IsValid() As Boolean
        Get
            ' The vendor must be a Profile, since it is cast to one; any invalid part makes the
            ' whole order invalid.
            If Not MyBase.IsValid OrElse Not mPOLines.IsValid OrElse Not CType(mVendor, Profile).IsValid Then Return False
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property IsDirty() As Boolean
        Get
            ' Any dirty part makes the order dirty, so an edit only to the lines or the vendor
            ' still makes Update run dbo.updatePO and write the manager note.
            If Not MyBase.IsDirty AndAlso Not mPOLines.IsDirty AndAlso Not CType(mVendor, Profile).IsDirty Then Return False
            Return True
        End Get
    End Property

    Public Overrides Function ToString() As String
        If Vendor IsNot Nothing Then
            Return mPONum & " " & Vendor.CompanyName
        Else
            Return mPONum
        End If
    End Function

    Public Overloads Function Equals(ByVal obj As PurchaseOrder) As Boolean
        ' Equality compares the index, number and vendor name.
        Return mPOIndex = obj.mPOIndex AndAlso mPONum = obj.mPONum AndAlso mVendor.CompanyName = obj.mVendor.CompanyName
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Concatenates the index, number and vendor name without separators; for index 7, number
        ' 1001 and vendor Acme, the text hashed is 71001Acme.
        Return (mPOIndex & mPONum & mVendor.CompanyName).GetHashCode
    End Function

#End Region

#Region " Factory Functions "

    'Create PO with vendor and PO # assigned.
    Friend Shared Function NewPurchaseOrder(ByRef Parent As Workorder, ByVal Vendor As IProfileVendor) As PurchaseOrder
        ' The new order has index 0 and is inserted only when the parent's Update runs, although
        ' its PO number is already drawn.
        Return CType(DataPortal.Create(New Criteria(0, Parent, Vendor)), PurchaseOrder)
    End Function

    'Get existing PO on work order
    Friend Shared Function GetPurchaseOrder(ByRef Parent As Workorder, ByVal dr As SafeDataReader) As PurchaseOrder
        Dim PurchaseOrder As New PurchaseOrder
        PurchaseOrder.mParent = Parent
        PurchaseOrder.Fetch(dr)
        Return PurchaseOrder
    End Function

#End Region

#Region " Constructors "

    Protected Sub New()
        'Prevent direct creation
        MarkAsChild()
        ' Rules are registered here so that they exist before DataPortal_Create or Fetch runs
        ' CheckRules.
        AddBusinessRules()
    End Sub

#End Region

#Region " Private Methods "

    'Get next assignable PO number
    Private Function GetNextPONumber() As String
        ' Builds the number from setup rows of type POPrefix and POStart. A prefix is put in front
        ' of whatever is built so far and the start is appended, so the prefix ends up first
        ' whichever row comes first. For prefix 3 with customer name BAKER and start 1000, the
        ' number is BAK1001, and 1001 is written back as the new start.
        Dim cn As New Connection(False), cmd As SqlCommand, dr As SafeDataReader
        cmd = New SqlCommand("dbo.getPONumber")
        cmd.CommandType = CommandType.StoredProcedure

        Dim PONumber As String = ""
        Dim autoIncrement As Boolean = False
        Dim nextStart As String = ""

        dr = cn.GetReader(cmd)

        Try
            While dr.Read
                Select Case dr("Type").ToString
                    Case "POPrefix"

                        'Check if "None" was picked in the setup screen
                        If dr("Description").ToString <> "None" Then
                            'Use first characters of last name
                            If Val(dr("Description").ToString) <> 0 Then
                                ' Val reads leading digits, so a description such as 3 takes that
                                ' many leading characters of the customer name; Left returns the
                                ' whole name when it is shorter.
                                PONumber = Left(mParent.CustomerL1, CInt(Val(dr("Description").ToString))) & PONumber
                                'Use plain old text
                            Else
                                ' Descriptions whose Val is 0, including plain text, are used as
                                ' the prefix exactly as stored.
                                PONumber = dr("Description").ToString & PONumber
                            End If
                        End If

                    Case "POStart"

                        'Check if "None" was picked in the setup screen
                        If dr("Description").ToString <> "None" Then

                            If dr("Description").ToString = "WOPO" Then
                                'Workorder Style PO Number will come from this workorder's number
                                Dim intSeq As Integer = mParent.PurchaseOrders.Count

                                'Add a sequence number onto WO style PO if there are already POs attached to this work order
                                If mParent.PurchaseOrders.Count > 0 Then
                                    ' Starts at the current count and steps up until the candidate
                                    ' is not found. With work order 5000 and two orders already,
                                    ' it tries 5000-2, then 5000-3 if that exists. The candidate
                                    ' includes any prefix already built.
                                    While mParent.PurchaseOrders.Contains(PONumber & mParent.Number & "-" & intSeq.ToString)
                                        intSeq += 1
                                    End While

                                    PONumber &= mParent.Number & "-" & intSeq.ToString

                                Else
                                    ' The first order on a work order takes the bare work order
                                    ' number.
                                    PONumber &= mParent.Number
                                End If

                            Else
                                'Numerical Sequence
                                nextStart = (CInt(Val(dr("Description").ToString)) + 1).ToString
                                ' The stored start is the last number issued: 1000 yields 1001,
                                ' and a description with no leading digits yields 1.
                                PONumber &= nextStart
                                autoIncrement = True
                            End If


                        End If

                End Select
            End While

        Finally
            ' The reader is closed even if reading a row throws.
            cn.CloseReader(dr)
        End Try

        ' Only the numeric scheme writes its new counter back, without the prefix. The work-order
        ' scheme keeps no counter.
        If autoIncrement = True Then
            cmd = New SqlCommand("dbo.updatePOStart")
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.Add("@Description", nextStart)
            cn.ExecuteSQL(cmd)
        End If

        Return PONumber
    End Function

    Protected Overrides Sub DataPortal_Create(ByVal Criteria As Object)
        Dim crit As Criteria = CType(Criteria, Criteria)
        mParent = crit.Parent
        mVendor = crit.Vendor
        ' The vendor is read here, so creation needs a vendor.
        mVendorID = crit.Vendor.VendorID
        mPOLines = POLines.NewPOLines(Me)
        mAttnTo = crit.Vendor.AttnTo
        ' The number is drawn at creation, so a numeric counter advances even if this order is
        ' never saved.
        mPONum = GetNextPONumber()

        Dim cmd As SqlCommand, dr As SafeDataReader, cn As New Connection(False)
        cmd = New SqlCommand("dbo.getPOManager")
        cmd.CommandType = CommandType.StoredProcedure
        dr = cn.GetReader(cmd)
        Try
            While dr.Read
                ' When several rows come back, the Notes of the last row wins.
                mPOManager = dr("Notes").ToString
            End While
        Finally
            cn.CloseReader(dr)
        End Try


        ' A vendor with 10 late days gives a due date 10 days from today; 0 leaves the due date
        ' empty.
        If (Not crit.Vendor Is Nothing) AndAlso (crit.Vendor.DaysTillLate <> 0) Then mDue.Date = Today.AddDays(crit.Vendor.DaysTillLate)

        'Add the vendor as a preferred vendor, if applicable
        Dim col As PreferredVendors = PreferredVendors.GetCollection(Parent.Vehicle.Make.ToUpper)
        ' The make is upper-cased to match how PreferredVendor stores it; the collection is saved
        ' at once, separately from saving this order.
        If Not col.Contains(Vendor.VendorID, Parent.Vehicle.Make.ToUpper) Then
            col.Add(Vendor.VendorID, Parent.Vehicle.Make.ToUpper)
            col.Save()
        End If

        ' Checking every rule marks a new order as broken when, for example, no PO number could be
        ' built.
        BrokenRules.CheckRules()

    End Sub

    ''' <summary>
    ''' The parent positions the reader; only header columns come from it, and the lines and the
    ''' manager note are read with separate commands.
    ''' </summary>
    Private Sub Fetch(ByVal dr As SafeDataReader)
        With dr
            mPOIndex = .GetInt32("POIndex")
            mPONum = .GetString("PONum")
            mVendorID = .GetInt32("VendorID")
            mAttnTo = .GetString("AttnTo")
            mDeliveryNote = .GetString("DeliveryNote")
            mPODate = .GetSmartDate("PODate")
            mWOEntry = .GetInt32("WOEntry")
            mDue = .GetSmartDate("Due")
            mPONotes = .GetString("PONotes")
            mConfirmation = .GetString("Confirmation")
        End With

        ' The vendor profile is loaded by ID so that IsValid, IsDirty and Update can treat it as a
        ' Profile.
        mVendor = Profile.GetProfile(mVendorID)

        Dim cn As New Connection(False), cmd As SqlCommand, dr2 As SafeDataReader
        'Get PO Lines
        cmd = New SqlCommand("dbo.getPOLines")
        With cmd
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@POIndexNo", mPOIndex)
        End With
        dr2 = cn.GetReader(cmd)
        Try
            mPOLines = POLines.GetPOLines(Me, dr2)
        Finally
            cn.CloseReader(dr2)
        End Try

        'Get default notes contact
        cmd = New SqlCommand("dbo.getPOManager")
        cmd.CommandType = CommandType.StoredProcedure
        dr2 = cn.GetReader(cmd)
        Try
            While dr2.Read
                mPOManager = dr2.GetString("Notes")
            End While
        Finally
            cn.CloseReader(dr2)
        End Try


        MarkOld()
        ' The order is marked old before the rules run, so a stored order is not inserted again
        ' whatever the rules report.
        BrokenRules.CheckRules()
    End Sub

    Friend Sub Update(ByRef Parent As Workorder)

        Dim cn As New Connection(False), cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure

        ' The parent link and the work order ID are refreshed from the argument, so the order is
        ' written under the parent's current ID.
        mParent = Parent

        'Get Current WorkOrder ID
        mWOEntry = mParent.WOID

        If Me.IsDeleted Then
            'Delete from the database.
            If Not Me.IsNew Then
                cmd.CommandText = "dbo.deletePO"
                cmd.Parameters.Add("@POIndex", mPOIndex)
                cn.ExecuteSQL(cmd)
            End If

            'Tell CSLA .NET that this object is now "new"
            Me.MarkNew()
        Else
            'Update in the database.

            'Set Parameters.
            With cmd.Parameters
                ' Added with a type only; the insert turns it into an output for the new identity,
                ' and the update sets it to the stored index.
                .Add("@POIndex", SqlDbType.Int)
                .Add("@PONum", mPONum)
                .Add("@VendorID", mVendorID)
                .Add("@POStatus", Status)
                .Add("@AttnTo", mAttnTo)
                ' Text parameters are sized to the string length before the value is set.
                .Add("@DeliveryNote", SqlDbType.Text, Len(mDeliveryNote))
                .Item("@DeliveryNote").Value = mDeliveryNote
                .Add("@PODate", mPODate.DBValue)
                .Add("@WOEntry", mWOEntry)
                .Add("@Due", mDue.DBValue)
                .Add("@PONotes", SqlDbType.Text, Len(mPONotes))
                .Item("@PONotes").Value = mPONotes
                .Add("@Confirmation", mConfirmation)
            End With

            If Me.IsNew Then
                'Add into database.

                cmd.CommandText = "dbo.addPO"
                cmd.Parameters.Item("@POIndex").Direction = ParameterDirection.Output

                cn.ExecuteSQL(cmd)

                mPOIndex = cmd.Parameters.Item("@POIndex").Value
            Else
                If Me.IsDirty Then
                    'Update existing record in database.
                    cmd.CommandText = "dbo.updatePO"

                    cmd.Parameters.Item("@POIndex").Value = mPOIndex
                    cn.ExecuteSQL(cmd)
                End If
            End If

            'Insert/Update notes contact for this PO
            If Me.IsDirty Then
                cmd = New SqlCommand
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.Add("@POManager", SqlDbType.Text, Len(POManager))
                cmd.Parameters.Item("@POManager").Value = POManager
                ' Counts stored rows with process POContact to choose between update and add;
                ' neither command is given the PO index, so all orders share one contact note.
                Dim intID As Integer = Val(cn.GetScalar("SELECT COUNT(ID) FROM Notes WHERE Process = 'POContact'"))

                If intID <> 0 Then
                    'Update
                    cmd.CommandText = "dbo.updatePOManager"
                    cn.ExecuteSQL(cmd)

                Else
                    'New
                    cmd.CommandText = "dbo.addPOManager"
                    cn.ExecuteSQL(cmd)
                End If
            End If

            'Update Vendor
            mVendor = CType(CType(mVendor, Profile).Save, Profile)

            'Update POLines.
            mPOLines.Update(Me)

            ' The order is marked old only after the vendor and lines are saved; the lines are
            ' updated after an insert has set mPOIndex.
            MarkOld()
        End If
    End Sub

#End Region

End Class
