' Holds a Workorder's other-cost entries as a CSLA child collection, with typed access, lookups by
' invoice, part number and description, and data-binding column metadata. NewOtherCosts gives an
' empty list, and GetOtherCosts fills one from a SafeDataReader. Both keep the owning Workorder in
' mParent. Update saves the entries in deletedList first, clears that list, then saves every live
' entry with the Workorder passed in.
Imports EltaLio.Core.DataAccess
Imports EltaLio.Core.DataAccess.PurchasingData
Imports CSLA
Imports CSLA.Data
#Region " OtherCosts Collection "
<Serializable()> Public Class OtherCosts
    Inherits BusinessCollectionBase
    Implements System.ComponentModel.ITypedList

#Region " Business Methods "

    Default Public ReadOnly Property Item(ByVal Index As Integer) As OtherCost
        Get
            Return CType(List(Index), OtherCost)
        End Get
    End Property

    ''' <summary>
    ''' Two Add overloads: this one passes a vendor to OtherCost.NewOtherCost, and the next one
    ''' builds the entry from the Workorder alone.
    ''' </summary>
    Public Sub Add(ByVal Parent As Workorder, ByVal Vendor As IProfileVendor)
        List.Add(OtherCost.NewOtherCost(Parent, Vendor))
    End Sub
    Public Sub Add(ByVal Parent As Workorder)
        List.Add(OtherCost.NewOtherCost(Parent))
    End Sub
    Public Sub Remove(ByVal Child As OtherCost)
        List.Remove(Child)
    End Sub

#End Region
    ''' <summary>
    ''' All three fields must match, compared through ToUpper. For example, invoice "inv7", part
    ''' "p1", description "fee" matches "INV7"/"P1"/"FEE" but not "INV8"/"P1"/"FEE". Any Nothing
    ''' argument throws.
    ''' </summary>
    Public ReadOnly Property ContainsPartNumber(ByVal Invoice As String, ByVal PartNumber As String, ByVal Description As String) As Boolean
        Get
            For i As Integer = 0 To List.Count - 1
                Dim tmp As OtherCost = CType(List(i), OtherCost)
                If tmp.InvoiceNumber.ToUpper = Invoice.ToUpper AndAlso tmp.PartNumber.ToUpper = PartNumber.ToUpper AndAlso _
                    tmp.Description.ToUpper = Description.ToUpper Then
                    Return True

                End If
            Next
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same three-field match, but returns the first index. A miss returns 0, which cannot be told
    ''' apart from a match at index 0 without ContainsPartNumber.
    ''' </summary>
    Public ReadOnly Property IndexOfPartNumber(ByVal Invoice As String, ByVal PartNumber As String, ByVal Description As String) As Integer
        Get
            For i As Integer = 0 To List.Count - 1
                Dim tmp As OtherCost = CType(List(i), OtherCost)
                If tmp.InvoiceNumber.ToUpper = Invoice.ToUpper AndAlso tmp.PartNumber.ToUpper = PartNumber.ToUpper AndAlso _
                    tmp.Description.ToUpper = Description.ToUpper Then
                    Return i
                End If
            Next
            Return 0
        End Get
    End Property

#Region " Extended Sorting "


    ''' <summary>
    ''' Only a null accessor array, or one holding a single null, gets OtherCost's properties. Any
    ''' other array falls through to Nothing.
    ''' </summary>
    Public Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties
        If listAccessors Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(OtherCost))
        If listAccessors.Length = 1 AndAlso listAccessors(0) Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(OtherCost))
    End Function

    Public Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName
        Return ""
    End Function

#End Region

#Region "Methods"
    ''' <summary>
    ''' Whether two entries count as equal depends on OtherCost.Equals.
    ''' </summary>
    Public Function Contains(ByVal Item As OtherCost) As Boolean
        For Each OCD As OtherCost In List
            If OCD.Equals(Item) Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function ContainsDeleted(ByVal Item As OtherCost) As Boolean
        For Each OCD As OtherCost In deletedList
            If OCD.Equals(Item) Then
                Return True
            End If
        Next
        Return False
    End Function
#End Region

#Region " Data Access "

    ''' <summary>
    ''' NotUndoable keeps this reference out of CSLA's undo snapshots. NonSerialized means it is
    ''' Nothing after the collection is serialized and restored.
    ''' </summary>
    <NotUndoable(), NonSerialized()> Private mParent As Workorder

    Friend Shared Function NewOtherCosts(ByRef Parent As Workorder) As OtherCosts
        Dim list As New OtherCosts
        list.mParent = Parent
        Return list
    End Function

    Friend Shared Function GetOtherCosts(ByRef Parent As Workorder, ByVal dr As SafeDataReader) As OtherCosts
        Dim list As New OtherCosts
        ' Fetch receives Parent as an argument, so mParent is only set once all rows are loaded.
        list.Fetch(Parent, dr)
        list.mParent = Parent
        Return list
    End Function

    Protected Sub New()
        MarkAsChild()
    End Sub

    Private Sub Fetch(ByRef Parent As Workorder, ByVal dr As SafeDataReader)
        Do While dr.Read
            List.Add(OtherCost.GetOtherCost(Parent, dr))
        Loop
    End Sub

    ''' <summary>
    ''' Removed entries are saved and dropped from deletedList before live entries, so each removal
    ''' is sent once per Update.
    ''' </summary>
    Friend Sub Update(ByRef Workorder As Workorder)
        For Each AD As OtherCost In deletedList
            AD.Update(Workorder)
        Next
        deletedList.Clear()

        For Each OC As OtherCost In List
            OC.Update(Workorder)
        Next
    End Sub

#End Region

End Class
#End Region
