' Holds a Workorder's purchase orders as a CSLA child collection. It can produce display lists
' keyed by "Number - vendor name", and it exposes binding metadata that also covers each order's
' Lines as POLine columns. NewPurchaseOrders gives an empty collection, and GetPurchaseOrders
' fills one from a reader. Both store the Workorder in mParent. Update saves every order in
' deletedList first, clears it, then saves each remaining order.
Imports EltaLio.Core.DataAccess
Imports EltaLio.Core.DataAccess.PurchasingData
Imports CSLA
Imports CSLA.Data
#Region " PurchaseOrders Collection "
<Serializable()> Public Class PurchaseOrders
    Inherits BusinessCollectionBase
    Implements System.ComponentModel.ITypedList

#Region " Business Methods "

    Default Public ReadOnly Property Item(ByVal Index As Integer) As PurchaseOrder
        Get
            Return CType(List(Index), PurchaseOrder)
        End Get
    End Property

    Public Sub Add(ByRef Parent As Workorder, ByVal Vendor As IProfileVendor)
        ' The new order is created by PurchaseOrder.NewPurchaseOrder with the given vendor and
        ' appended.
        List.Add(PurchaseOrder.NewPurchaseOrder(Parent, Vendor))
    End Sub

    Public Sub Remove(ByVal Child As PurchaseOrder)
        List.Remove(Child)
    End Sub

    ''' <summary>
    ''' Walks the orders by index through the default Item property. Only orders whose Status equals
    ''' "Open" are listed.
    ''' </summary>
    Public Function GetOpenPOList() As System.Collections.Specialized.NameValueCollection
        Dim theList As New System.Collections.Specialized.NameValueCollection
        For i As Integer = 0 To List.Count - 1
            With Me(i)
                If .Status = "Open" Then
                    ' The key is the display text and the value is the number, e.g. number 1001
                    ' with vendor "Vendor X" gives key "1001 - Vendor X" and value "1001". A
                    ' Nothing Vendor throws here. NameValueCollection.Add keeps a repeated key and
                    ' collects both values under it.
                    theList.Add(.Number & " - " & .Vendor.CompanyName, .Number)
                End If
            End With
        Next
        Return theList
    End Function
    ''' <summary>
    ''' Same entries as GetOpenPOList, but every order is listed whatever its Status.
    ''' </summary>
    Public Function GetPOList() As System.Collections.Specialized.NameValueCollection
        Dim theList As New System.Collections.Specialized.NameValueCollection
        For i As Integer = 0 To List.Count - 1
            With Me(i)
                theList.Add(.Number & " - " & .Vendor.CompanyName, .Number)
            End With
        Next
        Return theList
    End Function

#End Region

#Region " Extended Sorting "


    ''' <summary>
    ''' Binding calls this with no accessors to get PurchaseOrder's own columns. With accessors, it
    ''' scans them for one named "Lines" to describe the nested POLine list. With no match, it
    ''' returns Nothing.
    ''' </summary>
    Public Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties
        If listAccessors Is Nothing Then
            ' construct and return collection of properties for the CSLA business object
            Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(PurchaseOrder))
        Else
            ' check to see if property name matches
            For Each listAccessor As System.ComponentModel.PropertyDescriptor In listAccessors
                Dim propertyName As String = listAccessor.Name
                If propertyName = "Lines" Then
                    ' return the child list's properties
                    Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(POLine))
                End If
            Next
            ' return nothing if the property name wasn't matched
            Return Nothing
        End If
    End Function

    Public Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName
        Return ""
    End Function


#End Region

#Region "Methods"
    Public Function Contains(ByVal Item As PurchaseOrder) As Boolean
        For Each POD As PurchaseOrder In List
            If POD.Equals(Item) Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Looks an order up by Number instead of by object, stopping at the first match.
    ''' </summary>
    Public Function Contains(ByVal PONumber As String) As Boolean
        For Each POD As PurchaseOrder In List
            If POD.Number = PONumber Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Searches the removed orders held in deletedList, which only Update empties.
    ''' </summary>
    Public Function ContainsDeleted(ByVal Item As PurchaseOrder) As Boolean
        For Each POD As PurchaseOrder In deletedList
            If POD.Equals(Item) Then
                Return True
            End If
        Next
        Return False
    End Function

#End Region

#Region " Data Access "

    ''' <summary>
    ''' Excluded from CSLA undo and from serialization, so it is Nothing in a deserialized copy.
    ''' </summary>
    <NotUndoable(), NonSerialized()> Private mParent As Workorder

    Friend Shared Function NewPurchaseOrders(ByRef Parent As Workorder) As PurchaseOrders
        Dim list As New PurchaseOrders
        list.mParent = Parent
        Return list
    End Function

    Friend Shared Function GetPurchaseOrders(ByRef Parent As Workorder, ByVal dr As SafeDataReader) As PurchaseOrders
        Dim list As New PurchaseOrders
        ' Fetch receives Parent directly, and mParent is set after all rows are read.
        list.Fetch(Parent, dr)
        list.mParent = Parent
        Return list
    End Function

    Protected Sub New()
        MarkAsChild()
    End Sub

    Private Sub Fetch(ByRef Parent As Workorder, ByVal dr As SafeDataReader)
        Do While dr.Read
            List.Add(PurchaseOrder.GetPurchaseOrder(Parent, dr))
        Loop
    End Sub

    ''' <summary>
    ''' Deleted orders are saved before the live ones, and deletedList is emptied between the two
    ''' passes.
    ''' </summary>
    Friend Sub Update(ByVal Workorder As Workorder)
        For Each PO As PurchaseOrder In deletedList
            PO.Update(Workorder)
        Next
        deletedList.Clear()

        For Each PO As PurchaseOrder In List
            PO.Update(Workorder)
        Next
    End Sub

#End Region

End Class
#End Region
