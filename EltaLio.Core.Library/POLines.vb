' Holds a PurchaseOrder's lines as a CSLA child collection. Each new line is built from a
' Workorder Lineitem, and the collection offers typed access, lookups by part number and
' description, and binding metadata. NewPOLines gives an empty collection, and GetPOLines loads
' one from a reader. Both store the owning PurchaseOrder in mParent. Update saves the removed
' lines from deletedList first, clears it, then saves each current line.
Imports EltaLio.Core.DataAccess
Imports EltaLio.Core.DataAccess.PurchasingData
Imports CSLA
Imports CSLA.Data
#Region " POLines Collection "
<Serializable()> Public Class POLines
    Inherits BusinessCollectionBase
    Implements System.ComponentModel.ITypedList

#Region " Business Methods "

    Default Public ReadOnly Property Item(ByVal Index As Integer) As POLine
        Get
            ' The element is cast to POLine, so an index outside 0 to Count - 1 fails in the
            ' underlying list.
            Return CType(List(Index), POLine)
        End Get
    End Property

    Public Sub Add(ByRef Parent As PurchaseOrder, ByVal LineItem As Lineitem)
        ' The new POLine is created from the given Lineitem for this PurchaseOrder and appended.
        List.Add(POLine.NewPOLine(Parent, LineItem))
    End Sub

    Public Sub Remove(ByVal Child As POLine)
        List.Remove(Child)
    End Sub

#End Region

#Region " Extended Sorting "


    ''' <summary>
    ''' A null accessor array, or one containing a single null entry, yields POLine's properties.
    ''' Any other array returns Nothing.
    ''' </summary>
    Public Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties
        If listAccessors Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(POLine))
        If listAccessors.Length = 1 AndAlso listAccessors(0) Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(POLine))
    End Function

    Public Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName
        Return ""
    End Function

#End Region

#Region "Methods"
    Public Function Contains(ByVal Item As POLine) As Boolean
        For Each POL As POLine In List
            If POL.Equals(Item) Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Function ContainsDeleted(ByVal Item As POLine) As Boolean
        For Each POL As POLine In deletedList
            If POL.Equals(Item) Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Compares PartNumber and Description after ToUpper, so "x-9"/"Pipe" finds a line with
    ''' "X-9"/"PIPE". A Nothing argument throws.
    ''' </summary>
    Public ReadOnly Property ContainsPartNumber(ByVal PartNumber As String, ByVal Description As String) As Boolean
        Get
            For i As Integer = 0 To List.Count - 1
                Dim tmp As POLine = CType(List(i), POLine)
                If tmp.PartNumber.ToUpper = PartNumber.ToUpper AndAlso _
                    tmp.Description.ToUpper = Description.ToUpper Then
                    Return True

                End If
            Next
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Returns the first matching index. When nothing matches it also returns 0, the same value as
    ''' a hit on the first line.
    ''' </summary>
    Public ReadOnly Property IndexOfPartNumber(ByVal PartNumber As String, ByVal Description As String) As Integer
        Get
            For i As Integer = 0 To List.Count - 1
                Dim tmp As POLine = CType(List(i), POLine)
                If tmp.PartNumber.ToUpper = PartNumber.ToUpper AndAlso _
                    tmp.Description.ToUpper = Description.ToUpper Then
                    Return i
                End If
            Next
            Return 0
        End Get
    End Property
#End Region

#Region " Data Access "

    ''' <summary>
    ''' Not copied by CSLA undo and not serialized, so it is Nothing after the collection is
    ''' restored from a stream.
    ''' </summary>
    <NotUndoable(), NonSerialized()> Private mParent As PurchaseOrder

    Friend Shared Function NewPOLines(ByRef Parent As PurchaseOrder) As POLines
        Dim list As New POLines
        list.mParent = Parent
        Return list
    End Function

    Friend Shared Function GetPOLines(ByRef Parent As PurchaseOrder, ByVal dr As SafeDataReader) As POLines
        Dim list As New POLines
        ' Rows are loaded first, and mParent is assigned afterward. Fetch gets the PurchaseOrder
        ' through its own argument.
        list.Fetch(Parent, dr)
        list.mParent = Parent
        Return list
    End Function

    Protected Sub New()
        MarkAsChild()
    End Sub

    Private Sub Fetch(ByRef Parent As PurchaseOrder, ByVal dr As SafeDataReader)
        ' Consumes every remaining row of dr, building one POLine per row.
        Do While dr.Read
            List.Add(POLine.GetPOLine(Parent, dr))
        Loop
    End Sub

    Friend Sub Update(ByVal PurchaseOrder As PurchaseOrder)
        For Each POLine As POLine In deletedList
            POLine.Update(PurchaseOrder)
        Next
        ' Cleared only after each removed line's Update has run.
        deletedList.Clear()

        For Each POLine As POLine In List
            POLine.Update(PurchaseOrder)
        Next
    End Sub

#End Region

End Class
#End Region
