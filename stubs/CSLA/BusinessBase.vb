' Replacement for CSLA (BusinessBase and n-level undo) written from this project's callers.

''' <summary>
''' Editable business object: new/dirty/deleted/valid state, broken rules, Save through the
''' DataPortal, and n-level undo over its fields (cascading into child objects and collections).
''' </summary>
<Serializable()> _
Public MustInherit Class BusinessBase

  Private mIsNew As Boolean = True
  Private mIsDirty As Boolean = True
  Private mIsDeleted As Boolean
  Private mIsChild As Boolean
  Private mBrokenRules As New BrokenRules
  Private mUndo As New Stack

  Public Event IsDirtyChanged(ByVal sender As Object, ByVal e As EventArgs)

  Protected Sub New()
  End Sub

#Region " State "

  Public ReadOnly Property IsNew() As Boolean
    Get
      Return mIsNew
    End Get
  End Property

  Public ReadOnly Property IsDeleted() As Boolean
    Get
      Return mIsDeleted
    End Get
  End Property

  ''' <summary>This object's own changes only; parents override to add their children.</summary>
  Public Overridable ReadOnly Property IsDirty() As Boolean
    Get
      Return mIsDirty
    End Get
  End Property

  Public Overridable ReadOnly Property IsValid() As Boolean
    Get
      Return mBrokenRules.IsValid
    End Get
  End Property

  Protected Sub MarkAsChild()
    mIsChild = True
  End Sub

  Protected Sub MarkNew()
    mIsNew = True
    mIsDeleted = False
    MarkDirty()
  End Sub

  Protected Sub MarkOld()
    mIsNew = False
    mIsDirty = False
    OnIsDirtyChanged()
  End Sub

  Protected Sub MarkDirty()
    mIsDirty = True
    OnIsDirtyChanged()
  End Sub

  Protected Sub MarkDeleted()
    mIsDeleted = True
    MarkDirty()
  End Sub

  Protected Overridable Sub OnIsDirtyChanged()
    RaiseEvent IsDirtyChanged(Me, EventArgs.Empty)
  End Sub

  ''' <summary>Marks a root object for deletion on the next Save.</summary>
  Public Sub Delete()
    If mIsChild Then Throw New NotSupportedException("Child objects are deleted through their collection")
    MarkDeleted()
  End Sub

  ''' <summary>Called by a collection when this child is removed from it.</summary>
  Friend Sub DeleteChild()
    MarkDeleted()
  End Sub

#End Region

#Region " Rules "

  Protected ReadOnly Property BrokenRules() As BrokenRules
    Get
      Return mBrokenRules
    End Get
  End Property

  Protected Overridable Sub AddBusinessRules()
  End Sub

  Public Function GetBrokenRulesCollection() As BrokenRules.RulesCollection
    Return mBrokenRules.GetBroken()
  End Function

#End Region

#Region " Save and data access "

  ''' <summary>Saves this root object in place through the DataPortal and returns it.</summary>
  Public Overridable Function Save() As BusinessBase
    If mIsChild Then Throw New NotSupportedException("Child objects are saved through their parent")
    If Not IsValid Then Throw New InvalidOperationException("Object is not valid and can not be saved")
    If IsDirty Then DataPortal.Update(Me)
    Return Me
  End Function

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

#Region " N-level undo "

  Protected ReadOnly Property EditLevel() As Integer
    Get
      Return mUndo.Count
    End Get
  End Property

  ''' <summary>Takes a snapshot of every undoable field, then of each child held in a field.</summary>
  Public Sub BeginEdit()
    Dim fields As ArrayList = UndoableFields(Me.GetType())
    Dim values(fields.Count - 1) As Object
    For i As Integer = 0 To fields.Count - 1
      values(i) = CType(fields(i), FieldInfo).GetValue(Me)
    Next
    mUndo.Push(New Object() {mIsNew, mIsDirty, mIsDeleted, mBrokenRules.SaveState(), values})
    For i As Integer = 0 To fields.Count - 1
      If IsChildField(CType(fields(i), FieldInfo)) Then Cascade(values(i), 0)
    Next
  End Sub

  ''' <summary>Puts back the fields of the last snapshot, then cancels the children it held.</summary>
  Public Sub CancelEdit()
    If mUndo.Count = 0 Then Exit Sub
    Dim state() As Object = CType(mUndo.Pop(), Object())
    mIsNew = CBool(state(0))
    mIsDirty = CBool(state(1))
    mIsDeleted = CBool(state(2))
    mBrokenRules.RestoreState(CType(state(3), ArrayList))
    Dim values() As Object = CType(state(4), Object())
    Dim fields As ArrayList = UndoableFields(Me.GetType())
    For i As Integer = 0 To fields.Count - 1
      RestoreField(CType(fields(i), FieldInfo), values(i))
    Next
    For i As Integer = 0 To fields.Count - 1
      If IsChildField(CType(fields(i), FieldInfo)) Then Cascade(values(i), 1)
    Next
  End Sub

  ''' <summary>Drops the last snapshot here and in the children now held.</summary>
  Public Sub ApplyEdit()
    If mUndo.Count = 0 Then Exit Sub
    mUndo.Pop()
    For Each f As FieldInfo In UndoableFields(Me.GetType())
      If IsChildField(f) Then Cascade(f.GetValue(Me), 2)
    Next
  End Sub

  ''' <summary>Runs BeginEdit (0), CancelEdit (1) or ApplyEdit (2) on a child object or collection.</summary>
  Friend Shared Sub Cascade(ByVal child As Object, ByVal op As Integer)
    If TypeOf child Is BusinessBase Then
      Dim c As BusinessBase = CType(child, BusinessBase)
      If op = 0 Then c.BeginEdit() Else If op = 1 Then c.CancelEdit() Else c.ApplyEdit()
    ElseIf TypeOf child Is BusinessCollectionBase Then
      Dim c As BusinessCollectionBase = CType(child, BusinessCollectionBase)
      If op = 0 Then c.BeginEdit() Else If op = 1 Then c.CancelEdit() Else c.ApplyEdit()
    End If
  End Sub

  ''' <summary>
  ''' Only fields declared as a business type are cascaded into; others (e.g. an interface-typed
  ''' vendor shared by several objects) keep just their reference.
  ''' </summary>
  Private Shared Function IsChildField(ByVal f As FieldInfo) As Boolean
    Return GetType(BusinessBase).IsAssignableFrom(f.FieldType) OrElse GetType(BusinessCollectionBase).IsAssignableFrom(f.FieldType)
  End Function

  ''' <summary>Instance fields of the derived classes, except NotUndoable ones and event delegates.</summary>
  Private Shared Function UndoableFields(ByVal t As Type) As ArrayList
    Dim list As New ArrayList
    While Not t Is GetType(BusinessBase)
      For Each f As FieldInfo In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
        If Not f.IsDefined(GetType(NotUndoableAttribute), False) AndAlso Not GetType([Delegate]).IsAssignableFrom(f.FieldType) Then list.Add(f)
      Next
      t = t.BaseType
    End While
    Return list
  End Function

  Private Sub RestoreField(ByVal f As FieldInfo, ByVal value As Object)
    If Object.ReferenceEquals(f.GetValue(Me), value) Then Exit Sub
    ' A WithEvents field is set through its property so the event handlers move with it.
    Dim p As PropertyInfo = Nothing
    If f.Name.StartsWith("_") Then p = f.DeclaringType.GetProperty(f.Name.Substring(1), BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
    If p IsNot Nothing AndAlso p.CanWrite Then
      p.SetValue(Me, value, Nothing)
    Else
      f.SetValue(Me, value)
    End If
  End Sub

#End Region

End Class
