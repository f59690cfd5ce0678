' Stand-in for Microsoft SQL Server: TDS 7.4 packets and tokens, as Mono's System.Data.SqlClient reads and writes them.

''' <summary>A result column or parameter type: int, bigint, smallint, tinyint, bit, real, float, money, decimal, datetime, nvarchar, ntext.</summary>
Public Class Col
  Public Name As String = "", T As String = "nvarchar", P As Byte = 18, S As Byte = 0

  ''' <summary>Type from a declared T-SQL/SQLite type name, e.g. "decimal(10,2)"; Nothing when unknown.</summary>
  Public Shared Function FromDecl(ByVal decl As String) As Col
    If String.IsNullOrEmpty(decl) Then Return Nothing
    Dim d As String = decl.Trim.ToLowerInvariant, args As String = ""
    Dim k As Integer = d.IndexOf("("c)
    If k >= 0 Then args = d.Substring(k + 1).TrimEnd(")"c, " "c) : d = d.Substring(0, k).Trim
    Dim c As New Col
    Select Case d
      Case "int", "integer" : c.T = "int"
      Case "bigint", "smallint", "tinyint", "bit", "real", "money", "datetime" : c.T = d
      Case "float", "double" : c.T = "float"
      Case "smallmoney" : c.T = "money"
      ' date, datetime2 and smalldatetime all become datetime here, while SQL Server sends each of
      ' them as its own type with its own range and precision.
      Case "smalldatetime", "date", "datetime2" : c.T = "datetime"
      Case "decimal", "numeric"
        c.T = "decimal"
        If args <> "" Then
          Dim a As String() = args.Split(","c)
          c.P = CByte(a(0)) : If a.Length > 1 Then c.S = CByte(a(1))
        End If
      Case "text", "ntext" : c.T = "ntext"
      ' Every character type, char and varchar included, is reported as nvarchar or ntext in this
      ' stub, where SQL Server keeps non-Unicode columns as varchar or char.
      Case "char", "nchar", "varchar", "nvarchar", "sysname" : c.T = If(args = "max" OrElse args = "-1", "ntext", "nvarchar")
      Case Else : Return Nothing
    End Select
    Return c
  End Function

  ''' <summary>Type of an expression column, from its values (SQLite gives no declared type).</summary>
  Public Shared Function FromValues(ByVal rows As List(Of Object()), ByVal i As Integer) As Col
    ' Expression columns take their type from the returned values, starting at int, so an empty
    ' result is typed int; SQL Server types an expression from its operands, even when no rows
    ' come back.
    Dim c As New Col With {.T = "int"}
    For Each r As Object() In rows
      Dim v As Object = r(i)
      If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
      If TypeOf v Is Long OrElse TypeOf v Is Integer Then
        If CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue Then c.T = "bigint"
      ElseIf TypeOf v Is Double OrElse TypeOf v Is Single Then
        Return New Col With {.T = "float"}
      Else
        c.T = If(CStr(v).Length > 4000 OrElse c.T = "ntext", "ntext", "nvarchar")
      End If
    Next
    Return c
  End Function
End Class

''' <summary>Builds one TDS response (token stream) and sends it in packets.</summary>
Public Class TdsOut
  Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' SQL_Latin1_General_CP1_CI_AS
  Private ms As New MemoryStream
  Private lastDone As Long = -1
  Public Failed As Boolean

  Public Sub B(ByVal v As Integer)
    ms.WriteByte(CByte(v And &HFF))
  End Sub
  Public Sub U16(ByVal v As Integer)
    B(v) : B(v >> 8)
  End Sub
  Public Sub I32(ByVal v As Integer)
    ms.Write(BitConverter.GetBytes(v), 0, 4)
  End Sub
  Public Sub I64(ByVal v As Long)
    ms.Write(BitConverter.GetBytes(v), 0, 8)
  End Sub
  Public Sub Bytes(ByVal a As Byte())
    ms.Write(a, 0, a.Length)
  End Sub
  Public Sub BVar(ByVal s As String)
    B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
  End Sub
  Public Sub USVar(ByVal s As String)
    U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
  End Sub

  ''' <summary>Writes a token whose body starts with a 2-byte length.</summary>
  Private Sub Sized(ByVal token As Integer, ByVal body As Action)
    B(token)
    Dim at As Long = ms.Position
    U16(0) : body()
    Dim [end] As Long = ms.Position
    ms.Position = at : U16(CInt([end] - at - 2)) : ms.Position = [end]
  End Sub

  Public Sub EnvChange(ByVal type As Integer, ByVal newValue As String, ByVal oldValue As String)
    Sized(&HE3, Sub()
                  B(type) : BVar(newValue) : BVar(oldValue)
                End Sub)
  End Sub
  Public Sub EnvCollation()
    Sized(&HE3, Sub()
                  B(7) : B(5) : Bytes(Collation) : B(0)
                End Sub)
  End Sub
  Public Sub LoginAck()
    Sized(&HAD, Sub()
                  ' The login acknowledgement always reports TDS 7.4 and version 15.0.2000, while
                  ' SQL Server reports its own build and the TDS version agreed with the client.
                  B(1) : Bytes(New Byte() {&H74, 0, 0, 4}) : BVar("Microsoft SQL Server") : Bytes(New Byte() {15, 0, 7, &HD0})
                End Sub)
  End Sub
  Public Sub [Error](ByVal e As SqlErr)
    Failed = True
    Sized(&HAA, Sub()
                  I32(e.Number) : B(e.State) : B(e.Cls) : USVar(e.Message) : BVar("EltaLioSqlStandIn") : BVar(e.Proc) : I32(1)
                End Sub)
  End Sub

  ''' <summary>DONE (&HFD), DONEPROC (&HFE) or DONEINPROC (&HFF); status 1 = more, 2 = error, &H10 = count, &H20 = attention.</summary>
  Public Sub Done(ByVal token As Integer, ByVal status As Integer, ByVal curCmd As Integer, ByVal count As Long)
    lastDone = ms.Position
    B(token) : U16(status) : U16(curCmd) : I64(count)
  End Sub

  ''' <summary>Ends the response: a batch clears MORE on its last DONE, a call ends with DONEPROC.</summary>
  Public Sub Finish(ByVal rpc As Boolean)
    If rpc Then
      Done(&HFE, If(Failed, 2, 0), 0, 0)
    ElseIf lastDone < 0 OrElse Failed Then
      Done(&HFD, If(Failed, 2, 0), 0, 0)
    Else
      ms.Position = lastDone + 1 : U16(ms.GetBuffer()(CInt(lastDone + 1)) And &HFE) : ms.Position = ms.Length
    End If
  End Sub

  Public Sub TypeInfo(ByVal c As Col)
    Select Case c.T
      Case "int" : B(&H26) : B(4)
      Case "bigint" : B(&H26) : B(8)
      Case "smallint" : B(&H26) : B(2)
      Case "tinyint" : B(&H26) : B(1)
      Case "bit" : B(&H68) : B(1)
      Case "real" : B(&H6D) : B(4)
      Case "float" : B(&H6D) : B(8)
      Case "money" : B(&H6E) : B(8)
      Case "decimal" : B(&H6A) : B(DecLen(c.P)) : B(c.P) : B(c.S)
      Case "datetime" : B(&H6F) : B(8)
      Case "ntext" : B(&HE7) : U16(&HFFFF) : Bytes(Collation)
      ' String columns are all declared with a maximum of 8000 bytes, not the column's own length
      ' as SQL Server reports it.
      Case Else : B(&HE7) : U16(8000) : Bytes(Collation)
    End Select
  End Sub

  Private Shared Function DecLen(ByVal p As Integer) As Integer
    Return If(p <= 9, 5, If(p <= 19, 9, If(p <= 28, 13, 17)))
  End Function

  Public Sub Value(ByVal c As Col, ByVal v As Object)
    Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
    If v Is Nothing OrElse TypeOf v Is DBNull Then
      If c.T = "ntext" Then
        I64(-1)
      ElseIf c.T = "nvarchar" Then
        U16(&HFFFF)
      Else
        B(0)
      End If
      Return
    End If
    Try
      Select Case c.T
        Case "int" : B(4) : I32(CInt(Convert.ToInt64(v, inv)))
        Case "bigint" : B(8) : I64(Convert.ToInt64(v, inv))
        Case "smallint" : B(2) : U16(CShort(Convert.ToInt64(v, inv)))
        Case "tinyint" : B(1) : B(CByte(Convert.ToInt64(v, inv)))
        Case "bit" : B(1) : B(If(TypeOf v Is Boolean, If(CBool(v), 1, 0), If(Convert.ToDouble(v, inv) <> 0, 1, 0)))
        Case "real" : B(4) : Bytes(BitConverter.GetBytes(Convert.ToSingle(v, inv)))
        Case "float" : B(8) : Bytes(BitConverter.GetBytes(Convert.ToDouble(v, inv)))
        Case "money"
          Dim m As Long = CLng(Decimal.Round(Convert.ToDecimal(v, inv), 4) * 10000D)
          Dim mb As Byte() = BitConverter.GetBytes(m)
          B(8) : ms.Write(mb, 4, 4) : ms.Write(mb, 0, 4)
        Case "decimal"
          Dim d As Decimal = Decimal.Round(Convert.ToDecimal(v, inv), c.S, MidpointRounding.AwayFromZero)
          Dim mant As Decimal = Decimal.Parse((Math.Abs(d) * CDec(Math.Pow(10, c.S))).ToString("0", inv), inv)
          Dim bits As Integer() = Decimal.GetBits(mant)
          Dim raw As New List(Of Byte)
          For k As Integer = 0 To 2 : raw.AddRange(BitConverter.GetBytes(bits(k))) : Next
          raw.AddRange(New Byte() {0, 0, 0, 0})
          Dim n As Integer = DecLen(c.P)
          B(n) : B(If(d < 0, 0, 1)) : Bytes(raw.GetRange(0, n - 1).ToArray)
        Case "datetime"
          Dim dt As DateTime = If(TypeOf v Is DateTime, CDate(v), DateTime.Parse(CStr(v), inv))
          Dim days As Integer = CInt((dt.Date - New DateTime(1900, 1, 1)).TotalDays)
          Dim ticks As Long = CLng(Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3))
          If ticks >= 25920000 Then ticks = 0 : days += 1
          B(8) : I32(days) : I32(CInt(ticks))
        Case Else
          Dim s As String
          If TypeOf v Is DateTime Then
            s = CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", inv)
          ElseIf TypeOf v Is Boolean Then
            s = If(CBool(v), "1", "0")
          Else
            s = Convert.ToString(v, inv)
          End If
          Dim a As Byte() = Encoding.Unicode.GetBytes(s)
          If c.T = "ntext" Then
            I64(a.Length)
            If a.Length > 0 Then I32(a.Length) : Bytes(a)
            I32(0)
          Else
            U16(a.Length) : Bytes(a)
          End If
      End Select
    Catch ex As Exception When Not TypeOf ex Is SqlErr
      Throw New SqlErr(245, "Conversion failed when converting the value '" & Convert.ToString(v) & "' to data type " & c.T & ".")
    End Try
  End Sub

  Public Sub ResultSet(ByVal cols As List(Of Col), ByVal rows As List(Of Object()))
    B(&H81) : U16(cols.Count)
    For Each c As Col In cols
      ' Each column is sent with user type 0 and only the nullable flag set, whereas SQL Server
      ' reports the column's real nullability, identity and updatability flags.
      I32(0) : U16(1) : TypeInfo(c) : BVar(c.Name)
    Next
    For Each r As Object() In rows
      B(&HD1)
      For k As Integer = 0 To cols.Count - 1 : Value(cols(k), r(k)) : Next
    Next
  End Sub

  Public Sub ReturnStatus(ByVal n As Integer)
    B(&H79) : I32(n)
  End Sub

  Public Sub ReturnValue(ByVal ordinal As Integer, ByVal name As String, ByVal c As Col, ByVal v As Object)
    B(&HAC) : U16(ordinal) : BVar(name) : B(1) : I32(0) : U16(1) : TypeInfo(c) : Value(c, v)
  End Sub

  ''' <summary>Sends the response as packets of type 4 (tabular result).</summary>
  Public Sub Send(ByVal s As Stream, ByVal packetSize As Integer)
    Dim data As Byte() = ms.ToArray, pos As Integer = 0, id As Integer = 1
    Do
      Dim n As Integer = Math.Min(packetSize - 8, data.Length - pos)
      ' Every packet carries session id 51 in its header, while SQL Server puts the connection's
      ' own session id there.
      Dim h As Byte() = {4, CByte(If(pos + n >= data.Length, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 51, CByte(id And &HFF), 0}
      s.Write(h, 0, 8) : s.Write(data, pos, n)
      pos += n : id += 1
    Loop While pos < data.Length
    s.Flush()
  End Sub
End Class

''' <summary>A parameter of an RPC request.</summary>
Public Class RpcArg
  Public Name As String = "", IsOut As Boolean, Ordinal As Integer, Value As Object = DBNull.Value, Type As New Col
End Class

''' <summary>Reads a request payload (little-endian).</summary>
Public Class TdsIn
  Public Data As Byte(), Pos As Integer
  Sub New(ByVal d As Byte())
    Data = d
  End Sub
  Public Function B() As Integer
    Pos += 1 : Return Data(Pos - 1)
  End Function
  Public Function U16() As Integer
    Pos += 2 : Return BitConverter.ToUInt16(Data, Pos - 2)
  End Function
  Public Function I32() As Integer
    Pos += 4 : Return BitConverter.ToInt32(Data, Pos - 4)
  End Function
  Public Function Take(ByVal n As Integer) As Byte()
    Dim a(n - 1) As Byte
    Array.Copy(Data, Pos, a, 0, n) : Pos += n : Return a
  End Function
  Public Function Str(ByVal chars As Integer) As String
    Pos += chars * 2 : Return Encoding.Unicode.GetString(Data, Pos - chars * 2, chars * 2)
  End Function
  Public Sub SkipHeaders()
    If Data.Length >= 4 Then Pos = BitConverter.ToInt32(Data, 0)
  End Sub

  ''' <summary>Reads one RPC parameter: name, status, TYPE_INFO and value.</summary>
  Public Function Param() As RpcArg
    Dim a As New RpcArg
    a.Name = Str(B()) : a.IsOut = (B() And 1) <> 0
    Dim t As Integer = B(), len As Integer, ansi As Boolean = False
    Select Case t
      Case &H1F : Return a
      Case &H30, &H32 : len = 1
      Case &H34 : len = 2
      Case &H38, &H3A, &H3B, &H7A : len = 4
      Case &H3C, &H3D, &H3E, &H7F : len = 8
      Case &H24, &H26, &H68, &H6D, &H6E, &H6F : B() : len = -1
      Case &H37, &H3F, &H6A, &H6C : B() : a.Type.P = CByte(B()) : a.Type.S = CByte(B()) : len = -1
      Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF
        Dim max As Integer = U16()
        If t = &HA7 OrElse t = &HAF OrElse t = &HE7 OrElse t = &HEF Then Take(5)
        ansi = (t = &HA7 OrElse t = &HAF)
        a.Type.T = If(max = &HFFFF, "ntext", "nvarchar")
        Dim bytes As Byte()
        If max = &HFFFF Then
          Dim total As Long = BitConverter.ToInt64(Data, Pos) : Pos += 8
          If total = -1 Then Return a
          Dim acc As New MemoryStream
          Do
            Dim n As Integer = I32()
            If n = 0 Then Exit Do
            acc.Write(Take(n), 0, n)
          Loop
          bytes = acc.ToArray
        Else
          Dim n As Integer = U16()
          If n = &HFFFF Then Return a
          bytes = Take(n)
        End If
        a.Value = Decode(bytes, ansi, t = &HA5 OrElse t = &HAD)
        Return a
      Case &H22, &H23, &H63
        I32() : If t <> &H22 Then Take(5)
        a.Type.T = "ntext"
        Dim n As Integer = I32()
        If n = -1 Then Return a
        a.Value = Decode(Take(n), t = &H23, t = &H22)
        Return a
      Case Else
        Throw New SqlErr(8016, "The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Parameter " & a.Name & ": data type 0x" & Hex(t) & " is unknown.")
    End Select
    If len < 0 Then len = B()
    If len = 0 Then
      a.Type.T = TypeOfCode(t, 0)
      Return a
    End If
    a.Type.T = TypeOfCode(t, len)
    Dim p As Integer = Pos
    Pos += len
    Select Case a.Type.T
      Case "tinyint" : a.Value = CLng(Data(p))
      Case "smallint" : a.Value = CLng(BitConverter.ToInt16(Data, p))
      Case "int" : a.Value = CLng(BitConverter.ToInt32(Data, p))
      Case "bigint" : a.Value = BitConverter.ToInt64(Data, p)
      Case "bit" : a.Value = Data(p) <> 0
      Case "real" : a.Value = CDbl(BitConverter.ToSingle(Data, p))
      Case "float" : a.Value = BitConverter.ToDouble(Data, p)
      Case "money"
        If len = 4 Then
          a.Value = BitConverter.ToInt32(Data, p) / 10000D
        Else
          a.Value = ((CLng(BitConverter.ToInt32(Data, p)) << 32) Or BitConverter.ToUInt32(Data, p + 4)) / 10000D
        End If
      Case "datetime"
        If len = 4 Then
          a.Value = New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(Data, p)).AddMinutes(BitConverter.ToUInt16(Data, p + 2))
        Else
          a.Value = New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(Data, p)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(Data, p + 4) / 0.3))
        End If
      Case "decimal"
        Dim w(3) As Integer
        For k As Integer = 0 To Math.Min(3, (len - 1) \ 4) - 1 : w(k) = BitConverter.ToInt32(Data, p + 1 + k * 4) : Next
        a.Value = New Decimal(w(0), w(1), w(2), Data(p) = 0, a.Type.S)
    End Select
    Return a
  End Function

  Private Shared Function TypeOfCode(ByVal t As Integer, ByVal len As Integer) As String
    Select Case t
      Case &H30 : Return "tinyint"
      Case &H32, &H68 : Return "bit"
      Case &H34 : Return "smallint"
      Case &H38 : Return "int"
      Case &H7F : Return "bigint"
      Case &H26 : Return If(len = 1, "tinyint", If(len = 2, "smallint", If(len = 8, "bigint", "int")))
      Case &H3B : Return "real"
      Case &H3E : Return "float"
      Case &H6D : Return If(len = 4, "real", "float")
      Case &H3C, &H7A, &H6E : Return "money"
      Case &H3A, &H3D, &H6F : Return "datetime"
      Case &H37, &H3F, &H6A, &H6C : Return "decimal"
    End Select
    Return "nvarchar"
  End Function

  Private Shared Function Decode(ByVal a As Byte(), ByVal ansi As Boolean, ByVal binary As Boolean) As Object
    If binary Then Return a
    If Not ansi Then Return Encoding.Unicode.GetString(a)
    Try
      ' Non-Unicode parameters are decoded with code page 1252 whatever collation the client sent,
      ' since the five collation bytes are skipped when the parameter is read; SQL Server decodes
      ' them with that collation.
      Return Encoding.GetEncoding(1252).GetString(a)
    Catch ex As Exception
      Return Encoding.GetEncoding(28591).GetString(a)
    End Try
  End Function
End Class
