' Replacement for CSLA (BrokenRules) written from this project's callers.

''' <summary>
''' Rules of one business object. AddRule registers a rule under a friendly name; CheckRules runs
''' all rules or those of one name and keeps the broken ones.
''' </summary>
<Serializable()> _
Public Class BrokenRules

  ''' <summary>Returns True when the rule passes.</summary>
  Public Delegate Function RuleHandler(ByVal target As Object, ByVal e As RuleArgs) As Boolean

  <Serializable()> _
  Public Class RuleArgs
    Private mPropertyName As String
    Public Sub New(ByVal propertyName As String)
      mPropertyName = propertyName
    End Sub
    Public ReadOnly Property PropertyName() As String
      Get
        Return mPropertyName
      End Get
    End Property
  End Class

  ''' <summary>Text of a broken rule: {0} rule name, {1} property, {2} rule method, {3} target.</summary>
  <AttributeUsage(AttributeTargets.Method)> _
  Public Class DescriptionAttribute
    Inherits Attribute
    Friend Text As String
    Public Sub New(ByVal text As String)
      Me.Text = text
    End Sub
  End Class

  ''' <summary>One broken rule, shown through its Description.</summary>
  <Serializable()> _
  Public Class Rule
    Private mName As String
    Private mDescription As String
    Friend Sub New(ByVal name As String, ByVal description As String)
      mName = name
      mDescription = description
    End Sub
    Public ReadOnly Property Name() As String
      Get
        Return mName
      End Get
    End Property
    Public ReadOnly Property Description() As String
      Get
        Return mDescription
      End Get
    End Property
    Public Overrides Function ToString() As String
      Return mDescription
    End Function
  End Class

  <Serializable()> _
  Public Class RulesCollection
    Inherits CollectionBase
    Default Public ReadOnly Property Item(ByVal index As Integer) As Rule
      Get
        Return CType(List(index), Rule)
      End Get
    End Property
    Friend Sub Add(ByVal r As Rule)
      List.Add(r)
    End Sub
  End Class

  Private Class Registration
    Public Handler As RuleHandler
    Public Name As String
    Public Args As RuleArgs
  End Class

  <NonSerialized()> Private mTarget As Object
  <NonSerialized()> Private mRules As New ArrayList
  ''' <summary>Registrations currently broken, each mapped to its message.</summary>
  <NonSerialized()> Private mBroken As New ArrayList

  Public Sub SetTargetObject(ByVal target As Object)
    mTarget = target
  End Sub

  Public Sub AddRule(ByVal handler As RuleHandler, ByVal ruleName As String)
    AddRule(handler, ruleName, New RuleArgs(ruleName))
  End Sub

  Public Sub AddRule(ByVal handler As RuleHandler, ByVal ruleName As String, ByVal propertyName As String)
    AddRule(handler, ruleName, New RuleArgs(propertyName))
  End Sub

  Public Sub AddRule(ByVal handler As RuleHandler, ByVal ruleName As String, ByVal args As RuleArgs)
    Dim r As New Registration
    r.Handler = handler
    r.Name = ruleName
    r.Args = args
    mRules.Add(r)
  End Sub

  Public Sub CheckRules()
    For Each r As Registration In mRules
      Check(r)
    Next
  End Sub

  ''' <summary>Re-runs the rules registered under this friendly name; an unknown name does nothing.</summary>
  Public Sub CheckRules(ByVal ruleName As String)
    For Each r As Registration In mRules
      If r.Name = ruleName Then Check(r)
    Next
  End Sub

  Private Sub Check(ByVal r As Registration)
    Dim ok As Boolean = r.Handler(mTarget, r.Args)
    If ok Then
      mBroken.Remove(r)
    ElseIf Not mBroken.Contains(r) Then
      mBroken.Add(r)
    End If
  End Sub

  Friend ReadOnly Property IsValid() As Boolean
    Get
      Return mBroken.Count = 0
    End Get
  End Property

  Friend Function GetBroken() As RulesCollection
    Dim col As New RulesCollection
    For Each r As Registration In mBroken
      Dim text As String = r.Name
      Dim a() As Object = r.Handler.Method.GetCustomAttributes(GetType(DescriptionAttribute), False)
      If a.Length > 0 Then
        text = String.Format(CType(a(0), DescriptionAttribute).Text, r.Name, r.Args.PropertyName, r.Handler.Method.Name, Convert.ToString(mTarget))
      End If
      col.Add(New Rule(r.Name, text))
    Next
    Return col
  End Function

  ''' <summary>Undo support: a copy of the broken set, and putting one back.</summary>
  Friend Function SaveState() As ArrayList
    Return CType(mBroken.Clone(), ArrayList)
  End Function

  Friend Sub RestoreState(ByVal state As ArrayList)
    mBroken = state
  End Sub

End Class
