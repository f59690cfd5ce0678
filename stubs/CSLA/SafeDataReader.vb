' Replacement for CSLA (SafeDataReader) written from this project's callers.

Namespace Data

  ''' <summary>
  ''' Wraps a data reader. The typed getters read a database NULL as "", 0, False or an empty
  ''' SmartDate; the default Item returns the raw value, DBNull included.
  ''' </summary>
  Public Class SafeDataReader

    ''' <summary>
    ''' Unlike the CSLA SafeDataReader, which implements IDataReader and therefore IDisposable, this
    ''' stub implements neither: it cannot stand in for an IDataReader or go in a Using block, and
    ''' Close is the only way to release the wrapped reader.
    ''' </summary>
    Private mDr As System.Data.IDataReader

    Public Sub New(ByVal dr As System.Data.IDataReader)
      mDr = dr
    End Sub

    Public Function Read() As Boolean
      Return mDr.Read()
    End Function

    Public Function NextResult() As Boolean
      Return mDr.NextResult()
    End Function

    Public Sub Close()
      mDr.Close()
    End Sub

    Default Public ReadOnly Property Item(ByVal name As String) As Object
      Get
        Return mDr(name)
      End Get
    End Property

    ''' <summary>The value, or Nothing for NULL.</summary>
    Public Function GetValue(ByVal name As String) As Object
      Dim v As Object = mDr(name)
      If v Is DBNull.Value Then Return Nothing
      Return v
    End Function

    Public Function GetString(ByVal name As String) As String
      Return GetString(mDr.GetOrdinal(name))
    End Function

    Public Function GetString(ByVal i As Integer) As String
      If mDr.IsDBNull(i) Then Return ""
      Return Convert.ToString(mDr.GetValue(i))
    End Function

    Public Function GetInt32(ByVal name As String) As Integer
      Dim v As Object = mDr(name)
      If v Is DBNull.Value Then Return 0
      Return Convert.ToInt32(v)
    End Function

    Public Function GetInt16(ByVal name As String) As Short
      Dim v As Object = mDr(name)
      If v Is DBNull.Value Then Return 0
      Return Convert.ToInt16(v)
    End Function

    Public Function GetDouble(ByVal name As String) As Double
      Dim v As Object = mDr(name)
      If v Is DBNull.Value Then Return 0
      Return Convert.ToDouble(v)
    End Function

    Public Function GetFloat(ByVal name As String) As Single
      Dim v As Object = mDr(name)
      If v Is DBNull.Value Then Return 0
      Return Convert.ToSingle(v)
    End Function

    Public Function GetDecimal(ByVal name As String) As Decimal
      Dim v As Object = mDr(name)
      If v Is DBNull.Value Then Return 0
      Return Convert.ToDecimal(v)
    End Function

    Public Function GetBoolean(ByVal name As String) As Boolean
      Dim v As Object = mDr(name)
      If v Is DBNull.Value Then Return False
      Return Convert.ToBoolean(v)
    End Function

    Public Function GetSmartDate(ByVal name As String) As SmartDate
      Dim d As New SmartDate
      Dim v As Object = mDr(name)
      If Not v Is DBNull.Value Then d.Date = Convert.ToDateTime(v)
      Return d
    End Function

  End Class

End Namespace
