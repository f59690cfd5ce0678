' Keeps a Workorder's line items as a CSLA child collection, with typed indexing, lookups by part
' number and description or by line number, and data-binding column metadata. The parent gets an
' empty collection from NewLineitems, or a filled one from GetLineitems, which turns each reader
' row into a Lineitem. On save, the parent calls Update. Update saves the removed items in
' deletedList first, then each live item, all against the same Workorder.
Imports EltaLio.Core.DataAccess
Imports EltaLio.Core.DataAccess.PurchasingData
Imports CSLA
Imports CSLA.Data
#Region " Lineitems Collection "
<Serializable()> Public Class Lineitems
    Inherits BusinessCollectionBase
    Implements System.ComponentModel.ITypedList

#Region " Business Methods "

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Lineitem
        Get
            ' The element is cast to Lineitem, so an index outside 0 to Count - 1 fails in the
            ' underlying list.
            Return CType(List(Index), Lineitem)
        End Get
    End Property

    Public Sub Add(ByRef Parent As Workorder)
        ' Lineitem.NewLineitem builds the child for this Workorder, and it is appended at the end.
        List.Add(Lineitem.NewLineitem(Parent))
    End Sub

    Public Sub Remove(ByVal Child As Lineitem)
        List.Remove(Child)
    End Sub

#End Region

#Region " Extended Sorting "


    ''' <summary>
    ''' A null accessor array, or one holding a single null entry, yields Lineitem's properties as
    ''' binding columns. Any other array reaches End Function and returns Nothing.
    ''' </summary>
    Public Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties
        If listAccessors Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(Lineitem))
        If listAccessors.Length = 1 AndAlso listAccessors(0) Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(Lineitem))
    End Function

    Public Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName
        Return ""
    End Function

#End Region

#Region "Methods"
    Public Function Contains(ByVal Item As Lineitem) As Boolean
        For Each LID As Lineitem In List
            If LID.Equals(Item) Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Function ContainsDeleted(ByVal Item As Lineitem) As Boolean
        For Each LID As Lineitem In deletedList
            If LID.Equals(Item) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Both fields are compared through ToUpper, so "ab-12"/"Bolt" matches an item holding
    ''' "AB-12"/"BOLT". A Nothing argument throws on ToUpper.
    ''' </summary>
    Public ReadOnly Property ContainsPartNumber(ByVal PartNumber As String, ByVal Description As String) As Boolean
        Get
            For i As Integer = 0 To List.Count - 1
                Dim tmp As Lineitem = CType(List(i), Lineitem)
                If tmp.PartNumber.ToUpper = PartNumber.ToUpper AndAlso _
                    tmp.Description.ToUpper = Description.ToUpper Then
                    Return True

                End If
            Next
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Returns the first matching position. A miss also returns 0, the same as a match at index 0,
    ''' so ContainsPartNumber is what tells the two apart.
    ''' </summary>
    Public ReadOnly Property IndexOfPartNumber(ByVal PartNumber As String, ByVal Description As String) As Integer
        Get
            For i As Integer = 0 To List.Count - 1
                Dim tmp As Lineitem = CType(List(i), Lineitem)
                If tmp.PartNumber.ToUpper = PartNumber.ToUpper AndAlso _
                    tmp.Description.ToUpper = Description.ToUpper Then
                    Return i
                End If
            Next
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' Returns the first position whose LineNumber is equal. It also returns 0 when nothing
    ''' matches.
    ''' </summary>
    Public ReadOnly Property IndexOfLineNumber(ByVal LineNumber As Integer) As Integer
        Get
            For i As Integer = 0 To List.Count - 1
                Dim tmp As Lineitem = CType(List(i), Lineitem)
                If tmp.LineNumber = LineNumber Then
                    Return i
                End If
            Next
            Return 0
        End Get
    End Property
#End Region

#Region " Data Access "

    ''' <summary>
    ''' Parent is not stored, and the collection starts empty.
    ''' </summary>
    Friend Shared Function NewLineitems(ByRef Parent As Workorder) As Lineitems
        Dim list As New Lineitems
        Return list
    End Function

    Friend Shared Function GetLineitems(ByRef Parent As Workorder, ByVal dr As SafeDataReader) As Lineitems
        Dim list As New Lineitems
        list.Fetch(Parent, dr)
        Return list
    End Function

    Protected Sub New()
        MarkAsChild()
    End Sub

    Private Sub Fetch(ByRef Parent As Workorder, ByVal dr As SafeDataReader)
        ' Reads until the reader is exhausted, so dr must be positioned on the line-item rows.
        ' Each row becomes one Lineitem tied to Parent.
        Do While dr.Read
            List.Add(Lineitem.GetLineitem(Parent, dr))
        Loop
    End Sub

    Friend Sub Update(ByVal Workorder As Workorder)
        For Each LI As Lineitem In deletedList
            LI.Update(Workorder)
        Next
        ' Emptied after the removed children are saved, so a later Update does not save them
        ' again.
        deletedList.Clear()

        For Each LI As Lineitem In List
            LI.Update(Workorder)
        Next
    End Sub

#End Region

End Class
#End Region
