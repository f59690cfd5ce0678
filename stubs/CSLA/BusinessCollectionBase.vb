' Replacement for CSLA (BusinessCollectionBase, ReadOnlyCollectionBase, NameValueList) written from this project's callers.

''' <summary>
''' Editable collection of child objects. Removed children go to deletedList so Update can delete
''' them; undo snapshots the list and cascades into the children.
''' </summary>
<Serializable()> _
Public MustInherit Class BusinessCollectionBase
  Inherits CollectionBase
  Implements IBindingList

  Protected deletedList As New ArrayList
  Private mIsChild As Boolean
  Private mUndo As New Stack

  Public Event ListChanged As ListChangedEventHandler Implements IBindingList.ListChanged

  Protected Sub New()
  End Sub

  Protected Sub MarkAsChild()
    mIsChild = True
  End Sub

  ''' <summary>True when a child was removed or any child has changes.</summary>
  Public ReadOnly Property IsDirty() As Boolean
    Get
      If deletedList.Count > 0 Then Return True
      For Each child As BusinessBase In InnerList
        If child.IsDirty Then Return True
      Next
      Return False
    End Get
  End Property

  Public ReadOnly Property IsValid() As Boolean
    Get
      For Each child As BusinessBase In InnerList
        If Not child.IsValid Then Return False
      Next
      Return True
    End Get
  End Property

  ''' <summary>Saves this root collection in place through the DataPortal and returns it.</summary>
  Public Function Save() As BusinessCollectionBase
    If mIsChild Then Throw New NotSupportedException("Child collections are saved through their parent")
    If Not IsValid Then Throw New InvalidOperationException("Collection is not valid and can not be saved")
    ' This stub always calls DataPortal.Update, even when nothing has changed, and then returns
    ' this same instance. Real CSLA calls Update only when IsDirty is True, and returns the object
    ' that Update hands back, which can be a new instance.
    DataPortal.Update(Me)
    Return Me
  End Function

#Region " List events "

  ''' <summary>Every removal (Remove, RemoveAt, a grid delete) marks the child deleted and keeps it.</summary>
  Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
    CType(value, BusinessBase).DeleteChild()
    deletedList.Add(value)
  End Sub

  Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
    RaiseEvent ListChanged(Me, New ListChangedEventArgs(ListChangedType.ItemAdded, index))
  End Sub

  Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
    RaiseEvent ListChanged(Me, New ListChangedEventArgs(ListChangedType.ItemDeleted, index))
  End Sub

  Protected Overrides Sub OnSetComplete(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
    RaiseEvent ListChanged(Me, New ListChangedEventArgs(ListChangedType.ItemChanged, index))
  End Sub

  Protected Overrides Sub OnClearComplete()
    RaiseEvent ListChanged(Me, New ListChangedEventArgs(ListChangedType.Reset, -1))
  End Sub

#End Region

#Region " N-level undo "

  Friend Sub BeginEdit()
    Dim state As Object() = {InnerList.ToArray(), deletedList.ToArray()}
    mUndo.Push(state)
    For Each child As Object In InnerList
      BusinessBase.Cascade(child, 0)
    Next
    For Each child As Object In deletedList
      BusinessBase.Cascade(child, 0)
    Next
  End Sub

  ''' <summary>Children added since BeginEdit are dropped, removed ones come back, without OnRemove.</summary>
  Friend Sub CancelEdit()
    If mUndo.Count = 0 Then Exit Sub
    Dim state() As Object = CType(mUndo.Pop(), Object())
    InnerList.Clear()
    InnerList.AddRange(CType(state(0), ICollection))
    deletedList.Clear()
    deletedList.AddRange(CType(state(1), ICollection))
    For Each child As Object In InnerList
      BusinessBase.Cascade(child, 1)
    Next
    For Each child As Object In deletedList
      BusinessBase.Cascade(child, 1)
    Next
    RaiseEvent ListChanged(Me, New ListChangedEventArgs(ListChangedType.Reset, -1))
  End Sub

  Friend Sub ApplyEdit()
    If mUndo.Count = 0 Then Exit Sub
    Dim state() As Object = CType(mUndo.Pop(), Object())
    For Each part As Object() In state
      For Each child As Object In part
        BusinessBase.Cascade(child, 2)
      Next
    Next
  End Sub

#End Region

#Region " Data access "

  Protected Overridable Sub DataPortal_Create(ByVal Criteria As Object)
    Throw New NotSupportedException("Create not implemented")
  End Sub

  Protected Overridable Sub DataPortal_Fetch(ByVal Criteria As Object)
    Throw New NotSupportedException("Fetch not implemented")
  End Sub

  Protected Overridable Sub DataPortal_Update()
    Throw New NotSupportedException("Update not implemented")
  End Sub

  Protected Overridable Sub DataPortal_Delete(ByVal Criteria As Object)
    Throw New NotSupportedException("Delete not implemented")
  End Sub

#End Region

#Region " IBindingList (for data binding: edit and remove, no add or sort) "

  Private ReadOnly Property AllowEdit() As Boolean Implements IBindingList.AllowEdit
    Get
      Return True
    End Get
  End Property
  Private ReadOnly Property AllowNew() As Boolean Implements IBindingList.AllowNew
    Get
      Return False
    End Get
  End Property
  Private ReadOnly Property AllowRemove() As Boolean Implements IBindingList.AllowRemove
    Get
      Return True
    End Get
  End Property
  Private ReadOnly Property SupportsChangeNotification() As Boolean Implements IBindingList.SupportsChangeNotification
    Get
      Return True
    End Get
  End Property
  Private ReadOnly Property NoSearchOrSort() As Boolean Implements IBindingList.SupportsSearching, IBindingList.SupportsSorting, IBindingList.IsSorted
    Get
      Return False
    End Get
  End Property
  Private ReadOnly Property SortDirection() As ListSortDirection Implements IBindingList.SortDirection
    Get
      Return ListSortDirection.Ascending
    End Get
  End Property
  Private ReadOnly Property SortProperty() As PropertyDescriptor Implements IBindingList.SortProperty
    Get
      Return Nothing
    End Get
  End Property
  Private Function AddNew() As Object Implements IBindingList.AddNew
    Throw New NotSupportedException()
  End Function
  Private Sub ApplySort(ByVal p As PropertyDescriptor, ByVal d As ListSortDirection) Implements IBindingList.ApplySort
    Throw New NotSupportedException()
  End Sub
  Private Function Find(ByVal p As PropertyDescriptor, ByVal key As Object) As Integer Implements IBindingList.Find
    Throw New NotSupportedException()
  End Function
  Private Sub IndexOrSortChange() Implements IBindingList.RemoveSort
  End Sub
  Private Sub IndexChange(ByVal p As PropertyDescriptor) Implements IBindingList.AddIndex, IBindingList.RemoveIndex
  End Sub

#End Region

End Class

''' <summary>Read-only collection: while Locked (the default) any change to List throws.</summary>
<Serializable()> _
Public MustInherit Class ReadOnlyCollectionBase
  Inherits CollectionBase

  Protected Locked As Boolean = True

  Protected Sub New()
  End Sub

  Private Sub CheckLocked()
    If Locked Then Throw New NotSupportedException("Collection is read-only")
  End Sub

  Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
    CheckLocked()
  End Sub
  Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
    CheckLocked()
  End Sub
  Protected Overrides Sub OnSet(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
    CheckLocked()
  End Sub
  Protected Overrides Sub OnClear()
    CheckLocked()
  End Sub

  Protected Overridable Sub DataPortal_Fetch(ByVal Criteria As Object)
    Throw New NotSupportedException("Fetch not implemented")
  End Sub

End Class

''' <summary>
''' Read-only list of name/value pairs in insertion order. Names may repeat; lookup by name
''' returns the first. Item(Integer) returns the value at that position.
''' </summary>
<Serializable()> _
Public MustInherit Class NameValueList
  Inherits System.Collections.Specialized.NameObjectCollectionBase

  Protected Sub New()
  End Sub

  Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  Default Public ReadOnly Property Item(ByVal index As Integer) As String
    Get
      Return CStr(BaseGet(index))
    End Get
  End Property

  Default Public ReadOnly Property Item(ByVal name As String) As String
    Get
      Return CStr(BaseGet(name))
    End Get
  End Property

  ''' <summary>The name of the first entry whose value reads the same as text; Nothing if none.</summary>
  Public Function Key(ByVal value As Object) As String
    Dim text As String = CStr(value)
    For i As Integer = 0 To Count - 1
      If CStr(BaseGet(i)) = text Then Return BaseGetKey(i)
    Next
    Return Nothing
  End Function

  Protected Sub Add(ByVal name As String, ByVal value As String)
    BaseAdd(name, value)
  End Sub

  Protected Overridable Sub DataPortal_Fetch(ByVal Criteria As Object)
    Throw New NotSupportedException("Fetch not implemented")
  End Sub

End Class
