' Holds CSLA validation rules that read the target's named property late-bound through CallByName
' and return True when the rule passes and False when it is broken. Each rule carries a
' BrokenRules.Description message. ValueMaxLength must be registered with MaxLengthArgs, which
' holds the limit together with the property name.
Imports CSLA

Friend Module RuleMethods

#Region " Common rules shared by Business and Validation Classes "

  ''' <summary>
  ''' Simple check for a zero length value.
  ''' </summary>
  ''' <param name="Target">The source object - the object being validated</param>
  ''' <param name="e">A RuleArgs object containing the name of the property being validated</param>
  <BrokenRules.Description("You must enter a value for {0}")> _
  Public Function ValueRequired(ByVal Target As Object, ByVal e As BrokenRules.RuleArgs) As Boolean

    ' Len of a Nothing value is 0, so both Nothing and an empty string break this rule.
    If Len(CallByName(Target, e.PropertyName, CallType.Get)) > 0 Then
      Return True
    Else
      Return False
    End If

  End Function

  <BrokenRules.Description("The value for {0} is too long")> _
  Public Function ValueMaxLength(ByVal Target As Object, ByVal e As BrokenRules.RuleArgs) As Boolean

    ' Registering this rule with plain RuleArgs instead of MaxLengthArgs throws an
    ' InvalidCastException here.
    Dim args As MaxLengthArgs = DirectCast(e, MaxLengthArgs)

    ' The limit is inclusive: with MaxLength 10, a 10-character value passes and an 11-character
    ' one fails.
    If Len(CallByName(Target, e.PropertyName, CallType.Get)) <= args.MaxLength Then
      Return True
    Else
      Return False
    End If

  End Function

  Public Class MaxLengthArgs
    Inherits BrokenRules.RuleArgs

    Public MaxLength As Integer = 0

    Public Sub New(ByVal MaxLength As Integer, ByVal PropertyName As String)
      MyBase.New(PropertyName)
      Me.MaxLength = MaxLength
    End Sub

  End Class


  <BrokenRules.Description("{0} does not have a valid value.")> _
  Public Function ValueIsDateOrEmpty(ByVal Target As Object, ByVal e As BrokenRules.RuleArgs) As Boolean

    ' Convert.ToString turns Nothing into an empty string, so an unset value passes the same way a
    ' blank one does.
    Dim content As String = Convert.ToString(CallByName(Target, e.PropertyName, CallType.Get))

    If content <> "" Then
      If Not IsDate(content) Then
        Return False
      End If
    End If

    Return True

  End Function

  <BrokenRules.Description("{0} does not have a valid date value.")> _
  Public Function ValueIsDate(ByVal Target As Object, ByVal e As BrokenRules.RuleArgs) As Boolean

    ' Unlike ValueIsDateOrEmpty, a blank or Nothing value fails this rule.
    If IsDate(CallByName(Target, e.PropertyName, CallType.Get)) Then
      Return True
    Else
      Return False
    End If

  End Function

#End Region

End Module
