' Holds a workorder's vendor invoices as a child collection. Each invoice is either built by
' VendorInvoice.NewVendorInvoice from a vendor and a purchase order, or loaded from reader rows by
' GetVendorInvoices. Its ITypedList implementation describes VendorInvoice columns for the list
' itself and VILine columns when binding drills into an invoice's Lines. Update saves removed
' invoices before current ones.
Option Strict On
Imports EltaLio.Core.DataAccess
Imports System.Data.SqlClient
Imports CSLA
<Serializable()> _
Public Class VendorInvoices
  Inherits BusinessCollectionBase
  Implements System.ComponentModel.ITypedList

#Region " Factory Methods "

  ''' <summary>
  ''' The parent is not serialized or kept in undo snapshots, so it exists only where
  ''' NewVendorInvoices or GetVendorInvoices set it.
  ''' </summary>
  <NonSerialized(), NotUndoable()> _
  Private mParent As Workorder

  Default Public ReadOnly Property Item(ByVal Index As Integer) As VendorInvoice
    Get
      Return CType(List(Index), VendorInvoice)
    End Get

  End Property 
 
  Public Overloads Sub Add(ByRef Parent As Workorder,ByVal Vendor As IProfileVendor , ByVal PO As PurchaseOrder)
    List.Add(VendorInvoice.NewVendorInvoice(Parent, Vendor, PO))
  End Sub
  Public Sub Remove(ByVal Child As VendorInvoice)
    List.Remove(Child)
  End Sub

#Region " ITypedList "

  Public Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties
    ' No accessors means the top-level list, which is described by the VendorInvoice type.
    If listAccessors Is Nothing Then
      Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(VendorInvoice))
    Else
      Dim pd As System.ComponentModel.PropertyDescriptor
      Dim name As String
      ' Any accessor named Lines switches the description to VILine columns, as for a nested grid
      ' bound through an invoice's Lines. Other names fall through to VendorInvoice columns at the
      ' end.
      For Each pd In listAccessors
        name = pd.Name
        Select Case name
          Case "Lines"
            Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(VILine))
          Case Else
        End Select
      Next
    End If
    Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(VendorInvoice))
  End Function

  Public Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName
    Return ""
  End Function

#End Region

#End Region

#Region " Data Access "

#Region " Common "
  Public Function Contains(ByVal Item As VendorInvoice) As Boolean
    Dim NewItem As VendorInvoice
    Dim enumerator As IEnumerator = Me.List.GetEnumerator
    While enumerator.MoveNext()

      NewItem = CType(enumerator.Current, VendorInvoice)
      ' Membership is decided by VendorInvoice.Equals rather than by reference.
      If NewItem.Equals(Item) Then
        Return True
      End If
    End While
    Return False
  End Function
  Public Function ContainsDeleted(ByVal Item As VendorInvoice) As Boolean
    Dim NewItem As VendorInvoice
    ' Searches removed invoices that wait in deletedList for the next Update.
    Dim enumerator As IEnumerator = deletedList.GetEnumerator
    While enumerator.MoveNext()

      NewItem = CType(enumerator.Current, VendorInvoice)
      If NewItem.Equals(Item) Then
        Return True
      End If
    End While
    Return False
  End Function
#End Region
#Region " Get "

  Friend Shared Function NewVendorInvoices(ByRef Parent As Workorder) As VendorInvoices
    Dim VendorInvoices As New VendorInvoices
    VendorInvoices.mParent = Parent
    Return VendorInvoices
  End Function

  Friend Shared Function GetVendorInvoices(ByRef Parent As Workorder, ByVal dr As Data.SafeDataReader) As VendorInvoices
    Dim VendorInvoices As New VendorInvoices()
    ' Fetch consumes the reader to the end of its current result set, producing one VendorInvoice
    ' per row.
    VendorInvoices.Fetch(Parent, dr)
    VendorInvoices.mParent = Parent
    Return VendorInvoices
  End Function
  Protected Sub New()
    ' As a child collection, it is saved by the workorder that owns it.
    MarkAsChild()
  End Sub
  Private Overloads Sub Fetch(ByRef Parent As Workorder, ByVal dr As Data.SafeDataReader)
    While dr.Read
      List.Add(VendorInvoice.GetVendorInvoice(Parent, dr))
    End While
  End Sub
#End Region
#Region " Update "

  Friend Overloads Sub Update(ByVal Workorder As Workorder)
    Dim Child As VendorInvoice
    ' Removed invoices are updated first, and the list is then cleared so a later Update does not
    ' repeat their deletes. After that, each current invoice is updated.
    Dim enumerator As IEnumerator = deletedList.GetEnumerator

    While enumerator.MoveNext()
      Child = CType(enumerator.Current, VendorInvoice)
      Child.Update(Workorder)
    End While
    deletedList.Clear()
    enumerator = Me.List.GetEnumerator
    While enumerator.MoveNext()
      Child = CType(enumerator.Current, VendorInvoice)
      Child.Update(Workorder)
    End While
  End Sub
#End Region

#End Region

End Class
