' Holds a workorder's return lines as a child collection, adding each line through a ReturnLine
' factory and saving them all through Update. GetReturnLines fills the collection from reader
' rows, and NewReturnLines starts an empty one. Both store the parent workorder, which OnRemove
' needs. Removing a line that carries an invoice number goes back to the matching vendor invoice.
' There it clears the returned flag on the matching invoice line, or, failing that, on the
' matching other cost.
Option Strict On
Imports EltaLio.Core.DataAccess
Imports CSLA
<Serializable()> _
Public Class ReturnLines
  Inherits BusinessCollectionBase
  Implements System.ComponentModel.ITypedList

#Region " Factory Methods "

  ''' <summary>
  ''' The parent is neither serialized nor kept in undo snapshots. It is present only on an instance
  ''' where a factory method set it.
  ''' </summary>
  <NonSerialized(), NotUndoable()> _
  Private mParent As Workorder

  Default Public ReadOnly Property Item(ByVal Index As Integer) As ReturnLine
    Get
      Return CType(List(Index), ReturnLine)
    End Get

  End Property

  Public Overloads Sub Add(ByRef Parent As Workorder, ByVal VILine As VILine, ByVal Type As String)
    ' Each overload builds the child from a different source (an invoice line, a line item with
    ' its vendor, or an other cost) and appends it.
    List.Add(ReturnLine.NewReturnLine(Parent, VILine, Type))
  End Sub
  Public OverLoads Sub Add(ByRef Parent As Workorder,ByVal LineItem As LineItem,ByVal Vendor As IProfileVendor, ByVal Type As String)
    List.Add(ReturnLine.NewReturnLine(Parent, LineItem, Vendor, Type))
  End Sub
  Public Overloads Sub Add(ByRef Parent As Workorder,ByVal OtherCost As OtherCost,ByVal Type As String)
    List.Add(ReturnLine.NewReturnLine(Parent, OtherCost, Type))
  End Sub
  Public Sub Remove(ByVal Child As ReturnLine)
    List.Remove(Child)
  End Sub
  Protected Overrides Sub OnRemove(ByVal Index As Integer, ByVal Value As Object)
    Dim ReturnLine As ReturnLine = CType(Value,ReturnLine)
    ' A line with an empty invoice number skips the lookup. Any other line needs mParent to be
    ' set.
    If ReturnLine.InvoiceNumber <> "" Then
      Dim I As Integer
      ' Only the first invoice whose number matches is examined. Exit For ends the search after
      ' it, whether or not a line was found there.
      For i = 0 To Me.mParent.VendorInvoices.Count - 1
        If mParent.VendorInvoices.Item(I).Number = ReturnLine.InvoiceNumber Then
          Dim VendorInvoice As VendorInvoice = mParent.VendorInvoices.Item(I)
          ' The invoice-line search ignores case and includes lines already returned. A return of
          ' part "ab-1", "Pump" matches an invoice line "AB-1", "PUMP", and that line's IsReturned
          ' is cleared.
          If VendorInvoice.Lines.ContainsPartNumberReturned(ReturnLine.PartNumber,ReturnLine.Description) Then
            VendorInvoice.Lines(VendorInvoice.Lines.IndexOfPartNumberReturned(ReturnLine.PartNumber,ReturnLine.Description)).IsReturned = False
          ElseIf VendorInvoice.Parent.OtherCosts.ContainsPartNumber(ReturnLine.InvoiceNumber,ReturnLine.PartNumber,ReturnLine.Description) Then
            VendorInvoice.Parent.OtherCosts(VendorInvoice.Parent.OtherCosts.IndexOfPartNumber(ReturnLine.InvoiceNumber,ReturnLine.PartNumber,ReturnLine.Description)).IsReturned = False
          End If
          Exit For
        End If
      Next
    End If
    Try
    ' The base handling runs only after the flags are cleared, so the collection's own removal
    ' behaviour still takes place.
    MyBase.OnRemove(index, Value)
    Catch ex As Exception
      Throw ex
    End Try
  End Sub
#Region " ITypedList "

  Public Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties
    If listAccessors Is Nothing Then
      ' Describing columns from the ReturnLine type lets bound grids show headings even when the
      ' list is empty.
      Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(ReturnLine))
    Else
      If listAccessors.Length = 1 AndAlso listAccessors(0) Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(ReturnLine))
      End If
    End If
  End Function

  Public Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName
    Return ""
  End Function

#End Region

#End Region

#Region " Data Access "

#Region " Common "
  Public Function Contains(ByVal Item As ReturnLine) As Boolean
    Dim NewItem As ReturnLine
    Dim enumerator As IEnumerator = Me.List.GetEnumerator
    While enumerator.MoveNext()

      NewItem = CType(enumerator.Current, ReturnLine)
      ' Membership is decided by ReturnLine.Equals rather than by reference.
      If NewItem.Equals(Item) Then
        Return True
      End If
    End While
    Return False
  End Function
  Public Function ContainsDeleted(ByVal Item As ReturnLine) As Boolean
    Dim NewItem As ReturnLine
    ' Searches removed children that wait in deletedList for the next Update.
    Dim enumerator As IEnumerator = deletedList.GetEnumerator
    While enumerator.MoveNext()

      NewItem = CType(enumerator.Current, ReturnLine)
      If NewItem.Equals(Item) Then
        Return True
      End If
    End While
    Return False
  End Function
  Public ReadOnly Property ContainsPartNumber(ByVal PartNumber As String, ByVal Description As String) As Boolean
    Get
      Dim Temp As ReturnLine
      Dim I As Integer
      For I = 0 To List.Count - 1
        Temp = CType(List(I), ReturnLine)
        ' Unlike the VILines searches, this match is exact and case-sensitive.
        If Temp.PartNumber = PartNumber AndAlso Temp.Description = Description Then
          Return True
        End If
      Next
      Return False
    End Get
  End Property
  Public ReadOnly Property IndexOfPartNumber(ByVal PartNumber As String, ByVal Description As String) As Integer
    Get
      Dim Temp As ReturnLine
      Dim I As Integer
      For I = 0 To List.Count - 1
        Temp = CType(List(I), ReturnLine)
        If Temp.PartNumber = PartNumber AndAlso Temp.Description = Description Then
          Return I
        End If
      Next
      ' Nothing becomes 0 for an Integer, so a miss reads the same as a match at index 0.
      ' ContainsPartNumber tells the two cases apart.
      Return Nothing
    End Get
  End Property
#End Region
#Region " Get "

  Friend Shared Function NewReturnLines(ByRef Parent As Workorder) As ReturnLines
    Dim ReturnLines As New ReturnLines
    ReturnLines.mParent = Parent
    Return ReturnLines
  End Function

  Friend Shared Function GetReturnLines(ByRef Parent As Workorder, ByVal dr As Data.SafeDataReader) As ReturnLines
    Dim ReturnLines As New ReturnLines()
    ' Fetch consumes the reader to the end of its current result set, producing one ReturnLine per
    ' row.
    ReturnLines.Fetch(Parent, dr)
    ReturnLines.mParent = Parent
    Return ReturnLines
  End Function
  Protected Sub New()
    MarkAsChild()
  End Sub
  Private Overloads Sub Fetch(ByRef Parent As Workorder, ByVal dr As Data.SafeDataReader)
    While dr.Read
      List.Add(ReturnLine.GetReturnLine(Parent, dr))
    End While
  End Sub
#End Region
#Region " Update "

  Friend Overloads Sub Update(ByVal Workorder As Workorder)
    Dim Child As ReturnLine
    ' Removed children are updated first, and deletedList is then cleared so a later Update does
    ' not repeat their deletes. After that, each child still in the list is updated.
    Dim enumerator As IEnumerator = deletedList.GetEnumerator

    While enumerator.MoveNext()
      Child = CType(enumerator.Current, ReturnLine)
      Child.Update(Workorder)
    End While
    deletedList.Clear()
    enumerator = Me.List.GetEnumerator
    While enumerator.MoveNext()
      Child = CType(enumerator.Current, ReturnLine)
      Child.Update(Workorder)
    End While
  End Sub
#End Region

#End Region

End Class
