' Stand-in for Microsoft SQL Server: tokenizer and the small T-SQL -> SQLite rewrite layer.
' It rewrites only what database/*.sql and the project's inline SQL use; it is not a full parser.

Public Class Tok
  Public Kind As Char ' W word, S string, N number, V @variable, B [bracketed], P punctuation, R raw SQLite text
  Public Text As String
  Sub New(ByVal k As Char, ByVal t As String)
    Kind = k : Text = t
  End Sub
  Public ReadOnly Property U() As String
    Get
      Return Text.ToUpperInvariant
    End Get
  End Property
  ''' <summary>Identifier without brackets.</summary>
  Public ReadOnly Property Name() As String
    Get
      If Kind = "B"c Then Return Text.Substring(1, Text.Length - 2)
      Return Text
    End Get
  End Property
  Public Function IsW(ByVal ParamArray words() As String) As Boolean
    If Kind <> "W"c Then Return False
    For Each w As String In words
      If String.Equals(w, Text, StringComparison.OrdinalIgnoreCase) Then Return True
    Next
    Return False
  End Function
  Public Function IsIdent() As Boolean
    Return Kind = "W"c OrElse Kind = "B"c
  End Function
End Class

Public Class SqlErr
  Inherits Exception
  Public Number As Integer, Cls As Byte, State As Byte
  Public Proc As String = ""
  Sub New(ByVal num As Integer, ByVal msg As String, Optional ByVal cls As Byte = 16, Optional ByVal state As Byte = 1)
    MyBase.New(msg)
    Number = num : Me.Cls = cls : Me.State = state
  End Sub
  Public Shared Function Syntax(ByVal near As String) As SqlErr
    Return New SqlErr(102, "Incorrect syntax near '" & near & "'.", 15)
  End Function
End Class

Public Class Translate

  Public Shared Function Tokenize(ByVal sql As String) As List(Of Tok)
    Dim r As New List(Of Tok)
    Dim i As Integer = 0, n As Integer = sql.Length
    While i < n
      Dim c As Char = sql(i), d As Char = If(i + 1 < n, sql(i + 1), ChrW(0))
      Dim j As Integer
      If Char.IsWhiteSpace(c) Then
        i += 1
      ElseIf c = "-"c AndAlso d = "-"c Then
        j = sql.IndexOf(ChrW(10), i) : i = If(j < 0, n, j + 1)
      ElseIf c = "/"c AndAlso d = "*"c Then
        j = sql.IndexOf("*/", i + 2) : i = If(j < 0, n, j + 2)
      ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso d = "'"c) Then
        j = If(c = "'"c, i, i + 1) + 1
        Dim start As Integer = j
        Do
          If j >= n Then Throw New SqlErr(105, "Unclosed quotation mark after the character string '" & sql.Substring(start) & "'.", 15)
          If sql(j) = "'"c Then
            If j + 1 < n AndAlso sql(j + 1) = "'"c Then j += 2 : Continue Do
            Exit Do
          End If
          j += 1
        Loop
        r.Add(New Tok("S"c, "'" & sql.Substring(start, j - start) & "'")) : i = j + 1
      ElseIf c = "["c Then
        ' The name ends at the first "]", so a doubled "]]" inside a bracketed name is not read as
        ' an escaped bracket here, unlike SQL Server.
        j = sql.IndexOf("]"c, i) : If j < 0 Then j = n - 1
        r.Add(New Tok("B"c, sql.Substring(i, j - i + 1))) : i = j + 1
      ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
        j = i + 1
        While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse "_@#$".IndexOf(sql(j)) >= 0) : j += 1 : End While
        r.Add(New Tok(If(c = "@"c, "V"c, "W"c), sql.Substring(i, j - i))) : i = j
      ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(d)) Then
        j = i + 1
        While j < n AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c OrElse
              ((sql(j) = "e"c OrElse sql(j) = "E"c) AndAlso j + 1 < n AndAlso (Char.IsDigit(sql(j + 1)) OrElse sql(j + 1) = "-"c)))
          j += If(sql(j) = "e"c OrElse sql(j) = "E"c, 2, 1)
        End While
        r.Add(New Tok("N"c, sql.Substring(i, j - i))) : i = j
      Else
        Dim two As String = c & d
        If two = "<>" OrElse two = "!=" OrElse two = "<=" OrElse two = ">=" OrElse two = "||" OrElse two = "+=" Then
          r.Add(New Tok("P"c, two)) : i += 2
        Else
          r.Add(New Tok("P"c, c.ToString)) : i += 1
        End If
      End If
    End While
    Return r
  End Function

  Public Shared Function Join(ByVal t As List(Of Tok), Optional ByVal a As Integer = 0, Optional ByVal b As Integer = -1) As String
    If b < 0 Then b = t.Count
    Dim sb As New StringBuilder
    For k As Integer = a To b - 1
      Dim s As String = t(k).Text
      If k > a Then
        Dim p As String = t(k - 1).Text
        If Not (s = "." OrElse s = "," OrElse s = ")" OrElse p = "." OrElse p = "(" OrElse (s = "(" AndAlso t(k - 1).Kind = "W"c)) Then sb.Append(" ")
      End If
      sb.Append(s)
    Next
    Return sb.ToString
  End Function

  ''' <summary>Index of the ")" matching the "(" at open.</summary>
  Public Shared Function CloseOf(ByVal t As List(Of Tok), ByVal open As Integer) As Integer
    Dim depth As Integer = 0
    For k As Integer = open To t.Count - 1
      If t(k).Text = "(" AndAlso t(k).Kind = "P"c Then depth += 1
      If t(k).Text = ")" AndAlso t(k).Kind = "P"c Then
        depth -= 1
        If depth = 0 Then Return k
      End If
    Next
    Throw SqlErr.Syntax(t(open).Text)
  End Function

  ''' <summary>Splits t(a..b-1) at commas outside parentheses.</summary>
  Public Shared Function SplitTop(ByVal t As List(Of Tok), ByVal a As Integer, ByVal b As Integer) As List(Of List(Of Tok))
    Dim r As New List(Of List(Of Tok)), cur As New List(Of Tok), depth As Integer = 0
    For k As Integer = a To b - 1
      Dim x As Tok = t(k)
      If x.Kind = "P"c AndAlso x.Text = "(" Then depth += 1
      If x.Kind = "P"c AndAlso x.Text = ")" Then depth -= 1
      If depth = 0 AndAlso x.Kind = "P"c AndAlso x.Text = "," Then
        r.Add(cur) : cur = New List(Of Tok)
      Else
        cur.Add(x)
      End If
    Next
    If cur.Count > 0 OrElse r.Count > 0 Then r.Add(cur)
    Return r
  End Function

  Private Shared Function Raw(ByVal s As String) As Tok
    Return New Tok("R"c, s)
  End Function

  Private Shared ReadOnly ListEnd As String() = {"FROM", "WHERE", "GROUP", "ORDER", "UNION", "INTO", "HAVING", "EXCEPT", "INTERSECT"}
  Private Shared ReadOnly Breakers As String() = {"AS", "FROM", "WHERE", "THEN", "ELSE", "END", "WHEN", "AND", "OR", "SELECT", "SET", "ON", "CASE", "IS", "LIKE", "IN", "BY", "VALUES", "NOT"}

  ''' <summary>
  ''' Rewrites one T-SQL statement (or expression) for SQLite. isText tells whether a @variable holds text,
  ''' so that "+" between strings becomes "||".
  ''' </summary>
  Public Shared Function Rewrite(ByVal src As List(Of Tok), ByVal isText As Func(Of String, Boolean)) As String
    Dim t As New List(Of Tok)(src)
    Dim i As Integer = 0
    ' Token-level rewrites: dbo., functions, (max) types, "?".
    While i < t.Count
      Dim x As Tok = t(i)
      Dim nx As String = If(i + 1 < t.Count, t(i + 1).Text, "")
      If x.Kind = "P"c AndAlso x.Text = "?" Then Throw SqlErr.Syntax("?")
      If (x.IsW("dbo") OrElse x.Text.ToLowerInvariant = "[dbo]") AndAlso nx = "." Then
        t.RemoveRange(i, 2) : Continue While
      End If
      If x.Kind = "V"c Then
        Select Case x.U
          Case "@@IDENTITY" : t(i) = Raw("last_insert_rowid()")
          Case "@@ROWCOUNT" : t(i) = Raw("changes()")
          ' @@ERROR always reads 0 in this stub, whereas SQL Server gives the error number of the
          ' statement just run, or 0 only when that statement succeeded.
          Case "@@ERROR" : t(i) = Raw("0")
        End Select
      ElseIf x.Kind = "W"c AndAlso nx = "(" Then
        Select Case x.U
          Case "ISNULL" : t(i) = New Tok("W"c, "IFNULL")
          ' SQLite's LENGTH counts trailing spaces, which SQL Server's LEN leaves out, so LEN('ab
          ' ') gives 4 here rather than 2.
          Case "LEN" : t(i) = New Tok("W"c, "LENGTH")
          Case "GETDATE", "SCOPE_IDENTITY"
            t.RemoveRange(i, CloseOf(t, i + 1) - i + 1)
            ' GETDATE becomes a text value of local time with fractional seconds, where SQL Server
            ' returns a datetime value.
            t.Insert(i, Raw(If(x.U = "GETDATE", "strftime('%Y-%m-%d %H:%M:%f','now','localtime')", "last_insert_rowid()")))
          Case "LEFT"
            ' LEFT(x, n) -> substr(x, 1, n)
            Dim parts As List(Of List(Of Tok)) = SplitTop(t, i + 2, CloseOf(t, i + 1))
            If parts.Count = 2 Then
              t(i) = New Tok("W"c, "substr")
              t.InsertRange(i + 2 + parts(0).Count + 1, {New Tok("N"c, "1"), New Tok("P"c, ",")})
            End If
          Case "CONVERT"
            ' CONVERT(type, expr [, style]) -> CAST(expr AS type)
            Dim c As Integer = CloseOf(t, i + 1)
            Dim parts As List(Of List(Of Tok)) = SplitTop(t, i + 2, c)
            If parts.Count >= 2 Then
              Dim nt As New List(Of Tok) From {New Tok("W"c, "CAST"), New Tok("P"c, "(")}
              ' Only the type and the expression are kept, so a third style argument is dropped
              ' and the value is not formatted by that style as SQL Server would format it.
              nt.AddRange(parts(1)) : nt.Add(New Tok("W"c, "AS")) : nt.AddRange(parts(0)) : nt.Add(New Tok("P"c, ")"))
              t.RemoveRange(i, c - i + 1) : t.InsertRange(i, nt)
              Continue While
            End If
          Case "VARCHAR", "NVARCHAR", "VARBINARY"
            If i + 3 < t.Count AndAlso t(i + 2).IsW("MAX") AndAlso t(i + 3).Text = ")" Then
              t.RemoveRange(i + 1, 3)
              t(i) = New Tok("W"c, If(x.U = "VARBINARY", "blob", If(x.U = "VARCHAR", "text", "ntext")))
            End If
        End Select
      End If
      i += 1
    End While
    ' TOP n -> LIMIT n at the end of that SELECT.
    For i = t.Count - 1 To 1 Step -1
      If t(i).IsW("TOP") AndAlso t(i - 1).IsW("SELECT", "DISTINCT") Then
        Dim cnt As Integer = If(t(i + 1).Text = "(", 3, 1)
        Dim n As String = t(i + cnt \ 2 + 1).Text
        t.RemoveRange(i, cnt + 1)
        Dim k As Integer = i, depth As Integer = 0
        While k < t.Count
          If t(k).Text = "(" Then depth += 1
          If t(k).Text = ")" Then
            If depth = 0 Then Exit While
            depth -= 1
          End If
          k += 1
        End While
        t.Insert(k, Raw("LIMIT " & n))
      End If
    Next
    ' alias = expr in a select list -> expr AS alias
    For i = t.Count - 1 To 0 Step -1
      If Not t(i).IsW("SELECT") Then Continue For
      Dim a As Integer = i + 1
      If a < t.Count AndAlso t(a).IsW("DISTINCT", "ALL") Then a += 1
      Dim e As Integer = a, depth As Integer = 0
      While e < t.Count
        If t(e).Text = "(" Then depth += 1
        If t(e).Text = ")" Then
          If depth = 0 Then Exit While
          depth -= 1
        End If
        If depth = 0 AndAlso (t(e).IsW(ListEnd) OrElse t(e).Kind = "R"c AndAlso t(e).Text.StartsWith("LIMIT")) Then Exit While
        e += 1
      End While
      Dim items As List(Of List(Of Tok)) = SplitTop(t, a, e)
      Dim changed As Boolean = False
      For Each it As List(Of Tok) In items
        If it.Count >= 3 AndAlso (it(0).IsIdent OrElse it(0).Kind = "S"c) AndAlso it(1).Text = "=" Then
          Dim nm As Tok = it(0)
          it.RemoveRange(0, 2) : it.Add(New Tok("W"c, "AS")) : it.Add(nm) : changed = True
        End If
      Next
      If changed Then
        Dim nt As New List(Of Tok)
        For Each it As List(Of Tok) In items
          If nt.Count > 0 Then nt.Add(New Tok("P"c, ","))
          nt.AddRange(it)
        Next
        t.RemoveRange(a, e - a) : t.InsertRange(a, nt)
      End If
    Next
    ' "+" between strings -> "||" (a segment with a string literal or text variable).
    Dim stack As New Stack(Of List(Of Integer)), textSeg As New Stack(Of Boolean)
    stack.Push(New List(Of Integer)) : textSeg.Push(False)
    For i = 0 To t.Count
      Dim x As Tok = If(i < t.Count, t(i), New Tok("P"c, ";"))
      Dim closeSeg As Boolean = x.Text = ")" OrElse x.Text = "," OrElse x.Text = ";" OrElse x.IsW(Breakers) OrElse
          (x.Kind = "P"c AndAlso "= <> != < > <= >=".Split(" "c).Contains(x.Text))
      If closeSeg Then
        If textSeg.Peek Then
          For Each k As Integer In stack.Peek : t(k) = New Tok("P"c, "||") : Next
        End If
        stack.Peek.Clear() : textSeg.Pop() : textSeg.Push(False)
      End If
      If x.Text = "(" Then
        stack.Push(New List(Of Integer)) : textSeg.Push(False)
      ElseIf x.Text = ")" AndAlso stack.Count > 1 Then
        stack.Pop() : textSeg.Pop()
      ElseIf x.Text = "+" Then
        stack.Peek.Add(i)
      ElseIf x.Kind = "S"c OrElse (x.Kind = "V"c AndAlso isText IsNot Nothing AndAlso isText(x.Text)) Then
        textSeg.Pop() : textSeg.Push(True)
      End If
    Next
    ' UPDATE t SET t.col = ... -> SET col = ...
    If t.Count > 0 AndAlso t(0).IsW("UPDATE") Then
      Dim depth As Integer = 0, inSet As Boolean = False
      For i = 1 To t.Count - 4
        If t(i).Text = "(" Then depth += 1
        If t(i).Text = ")" Then depth -= 1
        If depth <> 0 Then Continue For
        If t(i).IsW("SET") Then inSet = True : Continue For
        If t(i).IsW("WHERE", "FROM") Then Exit For
        If inSet AndAlso (t(i - 1).IsW("SET") OrElse t(i - 1).Text = ",") AndAlso t(i).IsIdent AndAlso t(i + 1).Text = "." AndAlso t(i + 3).Text = "=" Then
          t(i) = Raw("") : t(i + 1) = Raw("")
        End If
      Next
      t.RemoveAll(Function(z) z.Kind = "R"c AndAlso z.Text = "")
    End If
    Return Join(t)
  End Function

  ''' <summary>CREATE TABLE: IDENTITY -> INTEGER PRIMARY KEY AUTOINCREMENT, text columns compare case-insensitively.</summary>
  Public Shared Function CreateTable(ByVal src As List(Of Tok)) As String
    Dim t As New List(Of Tok)(src)
    t.RemoveAll(Function(z) z.IsW("CLUSTERED", "NONCLUSTERED"))
    Dim open As Integer = t.FindIndex(Function(z) z.Text = "(")
    Dim close As Integer = CloseOf(t, open)
    Dim defs As List(Of List(Of Tok)) = SplitTop(t, open + 1, close)
    Dim identCol As String = Nothing
    Dim outDefs As New List(Of String)
    For Each d As List(Of Tok) In defs
      Dim k As Integer = d.FindIndex(Function(z) z.IsW("IDENTITY"))
      If k > 0 Then
        identCol = d(0).Name
        outDefs.Add(d(0).Text & " INTEGER PRIMARY KEY AUTOINCREMENT")
        Continue For
      End If
      If identCol IsNot Nothing AndAlso d(0).IsW("CONSTRAINT", "PRIMARY") AndAlso d.Exists(Function(z) z.IsW("PRIMARY")) Then
        Dim p As Integer = d.FindIndex(Function(z) z.Text = "(")
        Dim keys As List(Of Tok) = d.GetRange(p + 1, CloseOf(d, p) - p - 1).FindAll(Function(z) Not z.IsW("ASC", "DESC"))
        If keys.Count = 1 AndAlso keys(0).Name.Equals(identCol, StringComparison.OrdinalIgnoreCase) Then Continue For
      End If
      If d.Count > 1 AndAlso d(1).IsW("CHAR", "VARCHAR", "NCHAR", "NVARCHAR", "TEXT", "NTEXT") Then
        Dim at As Integer = If(d.Count > 2 AndAlso d(2).Text = "(", CloseOf(d, 2) + 1, 2)
        d.Insert(at, Raw("COLLATE NOCASE"))
      End If
      Dim g As Integer = d.FindIndex(Function(z) z.IsW("GETDATE"))
      If g > 0 AndAlso d(g - 1).IsW("DEFAULT") Then d.Insert(g, New Tok("P"c, "(")) : d.Insert(CloseOf(d, g + 2) + 1, New Tok("P"c, ")"))
      outDefs.Add(Rewrite(d, Nothing))
    Next
    Return Rewrite(t.GetRange(0, open), Nothing) & " (" & String.Join(", ", outDefs) & ")"
  End Function

End Class
