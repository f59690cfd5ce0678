' Holds the lines of one vendor invoice as a child collection. Lines are added through three
' VILine factories: from a workorder line item, from a purchase-order line, or from explicit
' values. GetVILines fills the collection from reader rows to the end, and Update saves removed
' lines before current ones. The part-number searches ignore case and come in pairs. The plain
' pair skips lines flagged as returned. The Returned pair matches regardless of the flag, which
' ReturnLines relies on when it clears that flag again.
Option Strict On
Imports EltaLio.Core.DataAccess
Imports System.Data.SqlClient
Imports CSLA
<Serializable()> _
Public Class VILines
  Inherits BusinessCollectionBase
  Implements System.ComponentModel.ITypedList

#Region " Factory Methods "

  ''' <summary>
  ''' The parent is not serialized or kept in undo snapshots, so only the instance where a factory
  ''' method set it holds it.
  ''' </summary>
  <NonSerialized(), NotUndoable()> _
  Private mParent As VendorInvoice

  Default Public ReadOnly Property Item(ByVal Index As Integer) As VILine
    Get
      Return CType(List(Index), VILine)
    End Get

  End Property 

  ''' <summary>
  ''' Each Add overload hands its source to a different VILine factory, together with the parent
  ''' invoice, and appends the result.
  ''' </summary>
  Public Overloads Sub Add(ByRef Parent As VendorInvoice, ByVal LineItem As LineItem)
    List.Add(VILine.NewVILine(Parent, LineItem))
  End Sub
   Public Overloads Sub Add(ByRef Parent As VendorInvoice,ByVal POLine As POLine)
    List.Add(VILine.NewVILine(Parent, POLine))
  End Sub
  ''' <summary>
  ''' Values go straight to the factory. The quantity is a Double, while the three money amounts are
  ''' Decimal.
  ''' </summary>
  Public Overloads Sub Add(ByRef Parent As VendorInvoice, ByVal LineNumber As Integer, ByVal Description As String, _
      ByVal PartNumber As String, ByVal GLCode As String, ByVal QtyReceived As Double, ByVal Cost As Decimal, ByVal ListPrice As Decimal, ByVal LIAmount As Decimal)
    List.Add(VILine.NewVILine(Parent, LineNumber, Description, PartNumber, GLCode, QtyReceived, Cost, ListPrice, LIAmount))
  End Sub
  Public Sub Remove(ByVal Child As VILine)
    List.Remove(Child)
  End Sub

#Region " ITypedList "

  Public Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties
    If listAccessors Is Nothing Then
      ' Describing columns from the VILine type lets bound grids show headings even when the
      ' invoice has no lines.
      Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(VILine))
    Else
      If listAccessors.Length = 1 AndAlso listAccessors(0) Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(VILine))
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
  Public Function Contains(ByVal Item As VILine) As Boolean
    Dim NewItem As VILine
    Dim enumerator As IEnumerator = Me.List.GetEnumerator
    While enumerator.MoveNext()

      NewItem = CType(enumerator.Current, VILine)
      ' Membership is decided by VILine.Equals rather than by reference.
      If NewItem.Equals(Item) Then
        Return True
      End If
    End While
    Return False
  End Function
  Public Function ContainsDeleted(ByVal Item As VILine) As Boolean
    Dim NewItem As VILine
    ' Searches removed lines that wait in deletedList for the next Update.
    Dim enumerator As IEnumerator = deletedList.GetEnumerator
    While enumerator.MoveNext()

      NewItem = CType(enumerator.Current, VILine)
      If NewItem.Equals(Item) Then
        Return True
      End If
    End While
    Return False
  End Function
  Public ReadOnly Property ContainsPartNumber(ByVal PartNumber As String, ByVal Description As String) As Boolean
    Get
      Dim Temp As VILine
      Dim I As Integer
      For I = 0 To List.Count - 1
        Temp = CType(List(I), VILine)
        ' Returned lines are skipped and both sides are upper-cased. With lines
        ' {"X1","Belt",returned} and {"x1","belt",not returned}, searching "X1","BELT" finds only
        ' the second.
        If Not Temp.IsReturned AndAlso Temp.PartNumber.ToUpper = PartNumber.ToUpper AndAlso Temp.Description.ToUpper = Description.ToUpper Then
          Return True
        End If
      Next
      Return False
    End Get
  End Property
  Public ReadOnly Property ContainsPartNumberReturned(ByVal PartNumber As String, ByVal Description As String) As Boolean
    Get
      Dim Temp As VILine
      Dim I As Integer
      For I = 0 To List.Count - 1
        Temp = CType(List(I), VILine)
        ' The same comparison without the IsReturned test, so the first of the two example lines
        ' also matches.
        If Temp.PartNumber.ToUpper = PartNumber.ToUpper AndAlso Temp.Description.ToUpper = Description.ToUpper Then
          Return True
        End If
      Next
      Return False
    End Get
  End Property

  Public ReadOnly Property IndexOfPartNumber(ByVal PartNumber As String, ByVal Description As String) As Integer
    Get
      Dim Temp As VILine
      Dim I As Integer
      For I = 0 To List.Count - 1
        Temp = CType(List(I), VILine)
        If Not Temp.IsReturned AndAlso Temp.PartNumber.ToUpper = PartNumber.ToUpper AndAlso Temp.Description.ToUpper = Description.ToUpper Then
          Return I
        End If
      Next
      ' A miss returns Nothing, which is 0 for an Integer and the same as the first index.
      ' ContainsPartNumber answers whether there is a match.
      Return Nothing
    End Get
  End Property
  Public ReadOnly Property IndexOfPartNumberReturned(ByVal PartNumber As String, ByVal Description As String) As Integer
    Get
      Dim Temp As VILine
      Dim I As Integer
      For I = 0 To List.Count - 1
        Temp = CType(List(I), VILine)
        ' For the example lines above this returns 0, while IndexOfPartNumber returns 1.
        If Temp.PartNumber.ToUpper = PartNumber.ToUpper AndAlso Temp.Description.ToUpper = Description.ToUpper Then
          Return I
        End If
      Next
      Return Nothing
    End Get
  End Property

#End Region
#Region " Get "

  Friend Shared Function NewVILines(ByRef Parent As VendorInvoice) As VILines
    Dim VILines As New VILines
    VILines.mParent = Parent
    Return VILines
  End Function

  Friend Shared Function GetVILines(ByRef Parent As VendorInvoice, ByVal dr As Data.SafeDataReader) As VILines
    Dim VILines As New VILines()
    ' Fetch reads every remaining row into a VILine, and the parent reference is stored after
    ' loading.
    VILines.Fetch(Parent, dr)
    VILines.mParent = Parent
    Return VILines
  End Function
  Protected Sub New()
    MarkAsChild()
  End Sub
  Private Overloads Sub Fetch(ByRef Parent As VendorInvoice, ByVal dr As Data.SafeDataReader)
    While dr.Read
      List.Add(VILine.GetVILine(Parent, dr))
    End While
  End Sub
#End Region
#Region " Update "

  Friend Overloads Sub Update(ByVal VendorInvoice As VendorInvoice)
    Dim Child As VILine
    ' Removed lines are updated first and the deleted list is then cleared, so their deletes are
    ' not repeated. After that, each current line is updated.
    Dim enumerator As IEnumerator = deletedList.GetEnumerator

    While enumerator.MoveNext()
      Child = CType(enumerator.Current, VILine)
      Child.Update(VendorInvoice)
    End While
    deletedList.Clear()
    enumerator = Me.List.GetEnumerator
    While enumerator.MoveNext()
      Child = CType(enumerator.Current, VILine)
      Child.Update(VendorInvoice)
    End While
  End Sub
#End Region

#End Region

End Class
