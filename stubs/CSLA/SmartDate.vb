' Replacement for CSLA (SmartDate) written from this project's callers.

''' <summary>
''' A date that may be empty. The default value is empty; Text is "" when empty, otherwise the
''' short date; DBValue is DBNull when empty.
''' </summary>
<Serializable()> _
Public Structure SmartDate

  Private mDate As Date
  Private mHasDate As Boolean

  Public Sub New(ByVal text As String)
    Me.Text = text
  End Sub

  ''' <summary>Set: "" empties the date, any other text must parse as a date.</summary>
  Public Property Text() As String
    Get
      If mHasDate Then Return mDate.ToShortDateString()
      Return ""
    End Get
    Set(ByVal value As String)
      If value Is Nothing OrElse value.Trim() = "" Then
        mHasDate = False
        mDate = Date.MinValue
      Else
        mDate = Date.Parse(value)
        mHasDate = True
      End If
    End Set
  End Property

  Public Property [Date]() As Date
    Get
      Return mDate
    End Get
    Set(ByVal value As Date)
      mDate = value
      mHasDate = True
    End Set
  End Property

  Public ReadOnly Property DBValue() As Object
    Get
      If mHasDate Then Return mDate
      Return DBNull.Value
    End Get
  End Property

  Public Overrides Function ToString() As String
    Return Text
  End Function

End Structure
