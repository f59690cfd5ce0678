' Replacement for CSLA (DataPortal, CommandBase, ReadOnlyBase, attributes) written from this project's callers.

''' <summary>
''' In-process data portal: the business class is the type that declares the criteria class. It is
''' built through its non-public constructor and its DataPortal_XYZ method is called directly.
''' </summary>
Public NotInheritable Class DataPortal

  Private Sub New()
  End Sub

  Public Shared Function Create(ByVal Criteria As Object) As Object
    Return Run(Criteria, "DataPortal_Create")
  End Function

  Public Shared Function Fetch(ByVal Criteria As Object) As Object
    Return Run(Criteria, "DataPortal_Fetch")
  End Function

  Public Shared Sub Delete(ByVal Criteria As Object)
    Run(Criteria, "DataPortal_Delete")
  End Sub

  ''' <summary>Saves the object in place and returns the same instance.</summary>
  Public Shared Function Update(ByVal obj As Object) As Object
    CallMethod(obj, "DataPortal_Update")
    Return obj
  End Function

  Private Shared Function Run(ByVal Criteria As Object, ByVal method As String) As Object
    Dim t As Type = Criteria.GetType().DeclaringType
    If t Is Nothing Then Throw New ArgumentException("Criteria must be nested in its business class")
    Dim obj As Object
    Try
      obj = Activator.CreateInstance(t, True)
    Catch ex As TargetInvocationException
      Rethrow(ex)
    End Try
    CallMethod(obj, method, Criteria)
    Return obj
  End Function

  Private Shared Sub CallMethod(ByVal obj As Object, ByVal method As String, ByVal ParamArray args() As Object)
    Dim m As MethodInfo = obj.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
    If m Is Nothing Then Throw New NotSupportedException(method & " is not implemented by " & obj.GetType().Name)
    Try
      m.Invoke(obj, args)
    Catch ex As TargetInvocationException
      Rethrow(ex)
    End Try
  End Sub

  Private Shared Sub Rethrow(ByVal ex As TargetInvocationException)
    System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
  End Sub

End Class

''' <summary>Marks a DataPortal method to run locally; the portal always runs in process.</summary>
<AttributeUsage(AttributeTargets.Method)> _
Public Class RunLocalAttribute
  Inherits Attribute
End Class

''' <summary>A field with this attribute is left out of n-level undo.</summary>
<AttributeUsage(AttributeTargets.Field)> _
Public Class NotUndoableAttribute
  Inherits Attribute
End Class

<Serializable()> _
Public MustInherit Class CommandBase
  Protected Sub New()
  End Sub
  Protected Overridable Sub DataPortal_Update()
    Throw New NotSupportedException("Execute not implemented")
  End Sub
End Class

<Serializable()> _
Public MustInherit Class ReadOnlyBase
  Protected Sub New()
  End Sub
  Protected Overridable Sub DataPortal_Fetch(ByVal Criteria As Object)
    Throw New NotSupportedException("Fetch not implemented")
  End Sub
End Class
