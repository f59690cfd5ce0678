' Stand-in for Microsoft SQL Server: runs T-SQL batches, stored procedures and sp_executesql on SQLite.
' Statements are split and run one by one; variables and parameters are bound as SQLite @name parameters.
Imports System.Text.RegularExpressions

''' <summary>
''' Runs T-SQL text on SQLite: Batch tokenizes it and builds a tree of blocks, IF/ELSE and single
''' statements, and Run walks that tree. Variables and procedure parameters live in the Var
''' dictionary of a Ctx and are bound as SQLite parameters by Cmd. CREATE PROCEDURE stores its text
''' in the __procs table. CallProc reads that text back, reparses it (cached by text in Procs),
''' binds the arguments and runs the body in a fresh Ctx. Row sets and done tokens go to the shared
''' TdsOut, and every value stored into a typed variable passes through Coerce.
''' </summary>
Public Class Var
  Public T As Col, V As Object = DBNull.Value
End Class

''' <summary>Variables and state of one batch or procedure call.</summary>
Public Class Ctx
  Public Vars As New Dictionary(Of String, Var)(StringComparer.OrdinalIgnoreCase)
  Public InProc As Boolean, Returned As Boolean, RetVal As Integer
End Class

Public Class Stmt
  Public T As List(Of Tok), Cond As List(Of Tok), A As Stmt, B As Stmt, Body As List(Of Stmt)
End Class

Public Class ProcParam
  Public Name As String, T As Col, Def As List(Of Tok), IsOut As Boolean
End Class

Public Class ProcDef
  Public Name As String, Params As New List(Of ProcParam), Body As List(Of Stmt)
End Class

Public Class Engine
  Public Shared DataDir As String = "data", ScriptsDir As String = "database"
  Public Shared ReadOnly Gate As New Object
  Private Shared ReadOnly Procs As New Dictionary(Of String, ProcDef)
  Private Shared ReadOnly Starts As String() = {"SELECT", "INSERT", "UPDATE", "DELETE", "SET", "DECLARE", "IF", "ELSE", "BEGIN", "END", "RETURN",
    "EXEC", "EXECUTE", "CREATE", "DROP", "ALTER", "PRINT", "TRUNCATE", "GRANT", "USE", "COMMIT", "ROLLBACK"}
  Private Shared ReadOnly Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
  Public Db As SqliteConnection, Out As New TdsOut, NoCount As Boolean

#Region " Catalogs "

  ''' <summary>Opens data/catalog.db; a missing file is created by running the scripts (batches split at GO lines).</summary>
  Public Shared Function Open(ByVal catalog As String) As SqliteConnection
    Directory.CreateDirectory(DataDir)
    Dim file As String = Path.Combine(DataDir, catalog & ".db")
    Dim fresh As Boolean = Not IO.File.Exists(file)
    Dim cn As New SqliteConnection("Data Source=" & file)
    cn.Open()
    If fresh Then
      Dim e As New Engine With {.Db = cn}
      e.Exec("CREATE TABLE __procs (name TEXT PRIMARY KEY COLLATE NOCASE, definition TEXT)")
      Dim files As String() = If(Directory.Exists(ScriptsDir), Directory.GetFiles(ScriptsDir, "*.sql"), New String() {})
      Array.Sort(files, StringComparer.Ordinal)
      For Each f As String In files
        Dim batch As New StringBuilder
        For Each line As String In IO.File.ReadAllLines(f).Concat({"GO"})
          If line.Trim.ToUpperInvariant <> "GO" Then batch.AppendLine(line) : Continue For
          Try
            e.Out = New TdsOut : e.Batch(batch.ToString, New Ctx)
          Catch ex As Exception
            Dim er As SqlErr = Map(ex)
            Console.Error.WriteLine(Path.GetFileName(f) & ": Msg " & er.Number & " " & er.Proc & ": " & er.Message & " -- in: " & Left(batch.ToString.Trim, 160))
          End Try
          batch.Length = 0
        Next
      Next
      Console.WriteLine("Created " & file & " from " & files.Length & " script(s)")
    End If
    Return cn
  End Function

  Public Sub Exec(ByVal sql As String)
    Using cm As New SqliteCommand(sql, Db)
      cm.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>SQLite's errors in SQL Server's words.</summary>
  Public Shared Function Map(ByVal ex As Exception) As SqlErr
    If TypeOf ex Is SqlErr Then Return CType(ex, SqlErr)
    Dim m As String = ex.Message, g As Match
    g = Regex.Match(m, "no such table: (?:main\.)?(\S+)")
    If g.Success Then Return New SqlErr(208, "Invalid object name '" & g.Groups(1).Value & "'.", 16, 1)
    g = Regex.Match(m, "no such column: (?:\S+\.)?([^.\s]+)")
    If g.Success Then Return New SqlErr(207, "Invalid column name '" & g.Groups(1).Value & "'.", 16, 1)
    g = Regex.Match(m, "near ""(.*?)"": syntax error")
    If g.Success Then Return SqlErr.Syntax(g.Groups(1).Value)
    g = Regex.Match(m, "NOT NULL constraint failed: (\w+)\.(\w+)")
    If g.Success Then Return New SqlErr(515, "Cannot insert the value NULL into column '" & g.Groups(2).Value & "', table '" & g.Groups(1).Value & "'; column does not allow nulls. INSERT fails.", 16, 2)
    g = Regex.Match(m, "UNIQUE constraint failed: (\w+)")
    If g.Success Then Return New SqlErr(2627, "Violation of PRIMARY KEY constraint. Cannot insert duplicate key in object 'dbo." & g.Groups(1).Value & "'.", 14, 1)
    g = Regex.Match(m, "no such function: (\w+)")
    If g.Success Then Return New SqlErr(195, "'" & g.Groups(1).Value & "' is not a recognized built-in function name.", 15, 10)
    Return New SqlErr(50000, m.Replace("SQLite error" & vbLf, "").Replace(vbCr, "").Replace(vbLf, " "))
  End Function

#End Region

#Region " Parsing "

  Private Shared Function ParseList(ByVal t As List(Of Tok), ByRef i As Integer, ByVal untilEnd As Boolean) As List(Of Stmt)
    Dim r As New List(Of Stmt)
    While i < t.Count
      If t(i).Text = ";" Then i += 1 : Continue While
      If untilEnd AndAlso t(i).IsW("END") Then i += 1 : Return r
      r.Add(ParseOne(t, i))
    End While
    If untilEnd Then Throw SqlErr.Syntax("END")
    Return r
  End Function

  Private Shared Function ParseOne(ByVal t As List(Of Tok), ByRef i As Integer) As Stmt
    Dim s As New Stmt
    If t(i).IsW("BEGIN") AndAlso Not (i + 1 < t.Count AndAlso t(i + 1).IsW("TRAN", "TRANSACTION")) Then
      i += 1 : s.Body = ParseList(t, i, True)
    ElseIf t(i).IsW("IF") Then
      i += 1 : s.Cond = Grab(t, i, True)
      If i >= t.Count Then Throw SqlErr.Syntax(Translate.Join(s.Cond))
      s.A = ParseOne(t, i)
      While i < t.Count AndAlso t(i).Text = ";" : i += 1 : End While
      If i < t.Count AndAlso t(i).IsW("ELSE") Then i += 1 : s.B = ParseOne(t, i)
    ElseIf t(i).IsW("ELSE", "END") Then
      Throw SqlErr.Syntax(t(i).Text)
    Else
      s.T = Grab(t, i, False)
    End If
    Return s
  End Function

  ''' <summary>Tokens of one statement (or an IF condition): up to the next statement keyword outside parentheses and CASE.</summary>
  Private Shared Function Grab(ByVal t As List(Of Tok), ByRef i As Integer, ByVal cond As Boolean) As List(Of Tok)
    Dim start As Integer = i, first As String = If(cond, "IF", t(i).U)
    Dim depth As Integer = 0, cases As Integer = 0, sawSelect As Boolean = first = "SELECT", sawValues As Boolean = False, sawSet As Boolean = False
    If Not cond Then i += 1
    While i < t.Count
      Dim x As Tok = t(i)
      If x.Text = "(" AndAlso x.Kind = "P"c Then
        depth += 1
      ElseIf x.Text = ")" AndAlso x.Kind = "P"c Then
        depth -= 1
      ElseIf x.IsW("CASE") Then
        depth += 1 : cases += 1
      ElseIf x.IsW("END") AndAlso cases > 0 Then
        depth -= 1 : cases -= 1
      ElseIf depth = 0 Then
        If x.Text = ";" Then Exit While
        If x.IsW("VALUES") Then sawValues = True
        If x.Kind = "W"c AndAlso Starts.Contains(x.U) Then
          Dim prev As Tok = t(i - 1)
          Dim goesOn As Boolean = (x.U = "SELECT" AndAlso ((first = "INSERT" AndAlso Not sawValues AndAlso Not sawSelect) OrElse prev.IsW("UNION", "ALL", "EXCEPT", "INTERSECT"))) OrElse
                                  (x.U = "SET" AndAlso first = "UPDATE" AndAlso Not sawSet)
          If Not goesOn Then Exit While
          If x.U = "SELECT" Then sawSelect = True
          If x.U = "SET" Then sawSet = True
        End If
      End If
      i += 1
    End While
    Return t.GetRange(start, i - start)
  End Function

  Private Shared Function ProcName(ByVal t As List(Of Tok), ByRef k As Integer) As String
    Dim n As String = t(k).Name
    k += 1
    While k + 1 < t.Count AndAlso t(k).Text = "."
      n = t(k + 1).Name : k += 2
    End While
    Return n
  End Function

  ''' <summary>CREATE PROCEDURE dbo.name @p type [= default] [OUTPUT], ... AS body</summary>
  Private Shared Function ParseProc(ByVal def As String) As ProcDef
    Dim p As ProcDef = Nothing
    If Procs.TryGetValue(def, p) Then Return p
    Dim t As List(Of Tok) = Translate.Tokenize(def)
    Dim k As Integer = t.FindIndex(Function(z) z.IsW("PROC", "PROCEDURE")) + 1
    p = New ProcDef With {.Name = ProcName(t, k)}
    While k < t.Count AndAlso Not t(k).IsW("AS")
      If t(k).Kind = "V"c Then
        Dim pp As New ProcParam With {.Name = t(k).Text}
        Dim a As Integer = k + 1
        k += 2
        If k < t.Count AndAlso t(k).Text = "(" Then k = Translate.CloseOf(t, k) + 1
        pp.T = If(Col.FromDecl(Translate.Join(t, a, k)), New Col)
        If t(k).Text = "=" Then
          a = k + 1 : k += 1
          While Not (t(k).Text = "," OrElse t(k).Text = ")" OrElse t(k).IsW("OUTPUT", "OUT", "AS", "READONLY")) : k += 1 : End While
          pp.Def = t.GetRange(a, k - a)
        End If
        If t(k).IsW("OUTPUT", "OUT") Then pp.IsOut = True : k += 1
        p.Params.Add(pp)
      Else
        k += 1
      End If
    End While
    k += 1
    p.Body = ParseList(t, k, False)
    Procs(def) = p
    Return p
  End Function

#End Region

#Region " Running "

  ''' <summary>Runs a batch: CREATE PROCEDURE, a bare procedure name, or a list of statements.</summary>
  Public Sub Batch(ByVal sql As String, ByVal ctx As Ctx)
    Dim t As List(Of Tok) = Translate.Tokenize(sql)
    If t.Count = 0 Then Return
    Dim k As Integer = If(t.Count > 3 AndAlso t(1).IsW("OR"), 3, 1)
    If t.Count > k AndAlso t(0).IsW("CREATE", "ALTER") AndAlso t(k).IsW("PROC", "PROCEDURE") Then
      Dim p As ProcDef = ParseProc(sql)
      Using cm As New SqliteCommand("INSERT OR REPLACE INTO __procs (name, definition) VALUES (@n, @d)", Db)
        cm.Parameters.Add(New SqliteParameter("@n", p.Name)) : cm.Parameters.Add(New SqliteParameter("@d", sql))
        cm.ExecuteNonQuery()
      End Using
      Return
    End If
    If t(0).IsIdent AndAlso Not Starts.Contains(t(0).U) Then t.Insert(0, New Tok("W"c, "EXEC"))
    Dim i As Integer = 0
    RunList(ParseList(t, i, False), ctx)
  End Sub

  Private Sub RunList(ByVal list As List(Of Stmt), ByVal ctx As Ctx)
    For Each s As Stmt In list
      If ctx.Returned Then Return
      Run(s, ctx)
    Next
  End Sub

  Private Sub Run(ByVal s As Stmt, ByVal ctx As Ctx)
    If s.Body IsNot Nothing Then
      RunList(s.Body, ctx)
    ElseIf s.Cond IsNot Nothing Then
      Dim c As New List(Of Tok) From {New Tok("W"c, "CASE"), New Tok("W"c, "WHEN")}
      c.AddRange(s.Cond) : c.AddRange({New Tok("W"c, "THEN"), New Tok("N"c, "1"), New Tok("W"c, "ELSE"), New Tok("N"c, "0"), New Tok("W"c, "END")})
      If CLng(Scalar(c, ctx)) = 1 Then
        Run(s.A, ctx)
      ElseIf s.B IsNot Nothing Then
        Run(s.B, ctx)
      End If
    Else
      RunSimple(s.T, ctx)
    End If
  End Sub

  Private Sub RunSimple(ByVal t As List(Of Tok), ByVal ctx As Ctx)
    Select Case t(0).U
      Case "SELECT"
        Dim a As Integer = 1
        If t.Count > 2 AndAlso t(1).IsW("TOP") Then a = If(t(2).Text = "(", 5, 3)
        If t.Count > a + 1 AndAlso t(a).Kind = "V"c AndAlso t(a + 1).Text = "=" Then SelectAssign(t, a, ctx) Else Query(t, ctx)
      Case "INSERT", "UPDATE", "DELETE"
        Query(t, ctx)
      Case "TRUNCATE"
        Dim d As New List(Of Tok) From {New Tok("W"c, "DELETE"), New Tok("W"c, "FROM")}
        d.AddRange(t.GetRange(2, t.Count - 2)) : Query(d, ctx)
      Case "SET"
        If t(1).Kind = "V"c Then
          If t.Count < 4 OrElse t(2).Text <> "=" Then Throw SqlErr.Syntax(t(Math.Min(2, t.Count - 1)).Text)
          Dim v As Var = GetVar(t(1).Text, ctx)
          v.V = Coerce(v.T, Scalar(t.GetRange(3, t.Count - 3), ctx))
        ElseIf t(1).IsW("NOCOUNT") Then
          NoCount = t(2).IsW("ON")
        End If ' IDENTITY_INSERT, ANSI_NULLS, QUOTED_IDENTIFIER ...: nothing to do for SQLite
      Case "DECLARE"
        For Each it As List(Of Tok) In Translate.SplitTop(t, 1, t.Count)
          Dim eq As Integer = it.FindIndex(Function(z) z.Text = "=")
          Dim a As Integer = If(it(1).IsW("AS"), 2, 1)
          Dim v As New Var With {.T = If(Col.FromDecl(Translate.Join(it, a, If(eq < 0, it.Count, eq))), New Col)}
          If eq > 0 Then v.V = Coerce(v.T, Scalar(it.GetRange(eq + 1, it.Count - eq - 1), ctx))
          ctx.Vars(it(0).Text) = v
        Next
      Case "RETURN"
        If t.Count > 1 Then ctx.RetVal = CInt(Scalar(t.GetRange(1, t.Count - 1), ctx))
        ctx.Returned = True
      Case "EXEC", "EXECUTE"
        ExecStmt(t, ctx)
      Case "CREATE"
        Exec(If(t(1).IsW("TABLE"), Translate.CreateTable(t), Translate.Rewrite(t, Nothing)))
      Case "DROP", "ALTER"
        Exec(Translate.Rewrite(t, Nothing))
      ' BEGIN TRAN, COMMIT and ROLLBACK do nothing here, so each statement's changes stay as soon
      ' as it runs, unlike SQL Server, where ROLLBACK undoes the open transaction. PRINT sends
      ' nothing to the client, unlike SQL Server, which returns the text as an informational
      ' message.
      Case "PRINT", "GRANT", "USE", "BEGIN", "COMMIT", "ROLLBACK"
        ' no effect on the stand-in
      Case Else
        Throw SqlErr.Syntax(t(0).Text)
    End Select
  End Sub

  Private Function GetVar(ByVal name As String, ByVal ctx As Ctx) As Var
    Dim v As Var = Nothing
    If Not ctx.Vars.TryGetValue(name, v) Then Throw New SqlErr(137, "Must declare the scalar variable """ & name & """.", 15, 2)
    Return v
  End Function

  ''' <summary>A SQLite command for the rewritten text, with every @variable of t bound.</summary>
  Private Function Cmd(ByVal t As List(Of Tok), ByVal ctx As Ctx) As SqliteCommand
    Dim sql As String = Translate.Rewrite(t, Function(n) ctx.Vars.ContainsKey(n) AndAlso (ctx.Vars(n).T.T = "nvarchar" OrElse ctx.Vars(n).T.T = "ntext"))
    Dim cm As New SqliteCommand(sql, Db)
    Dim seen As New HashSet(Of String)(StringComparer.Ordinal)
    For Each x As Tok In t
      If x.Kind = "V"c AndAlso Not x.Text.StartsWith("@@") AndAlso seen.Add(x.Text) Then
        cm.Parameters.Add(New SqliteParameter(x.Text, GetVar(x.Text, ctx).V))
      End If
    Next
    Return cm
  End Function

  Private Function Scalar(ByVal expr As List(Of Tok), ByVal ctx As Ctx) As Object
    Dim t As New List(Of Tok) From {New Tok("W"c, "SELECT")}
    t.AddRange(expr)
    Using cm As SqliteCommand = Cmd(t, ctx)
      Dim v As Object = cm.ExecuteScalar
      Return If(v Is Nothing, DBNull.Value, v)
    End Using
  End Function

  Private Sub DoneStmt(ByVal ctx As Ctx, ByVal count As Long, ByVal curCmd As Integer)
    Out.Done(If(ctx.InProc, &HFF, &HFD), If(NoCount, 1, &H11), curCmd, count)
  End Sub

  Private Shared ReadOnly Ident As New Regex("^[A-Za-z_#][A-Za-z0-9_#$@]*$")

  Private Sub Query(ByVal t As List(Of Tok), ByVal ctx As Ctx)
    Using cm As SqliteCommand = Cmd(t, ctx), r As SqliteDataReader = cm.ExecuteReader
      If r.FieldCount = 0 Then
        DoneStmt(ctx, Math.Max(r.RecordsAffected, 0), If(t(0).IsW("INSERT"), &HC3, If(t(0).IsW("DELETE"), &HC4, &HC5)))
        Return
      End If
      Dim rows As New List(Of Object())
      While r.Read
        Dim a(r.FieldCount - 1) As Object
        For k As Integer = 0 To a.Length - 1
          Try
            a(k) = r.GetValue(k)
          Catch ex As FormatException
            Throw New SqlErr(241, "Conversion failed when converting date and/or time from character string.")
          End Try
        Next
        rows.Add(a)
      End While
      Dim cols As New List(Of Col), items As List(Of List(Of Tok)) = SelectItems(t)
      For k As Integer = 0 To r.FieldCount - 1
        Dim c As Col = If(Col.FromDecl(r.GetDataTypeName(k)), If(ItemType(If(items.Count = r.FieldCount, items(k), Nothing), ctx), Col.FromValues(rows, k)))
        Dim n As String = r.GetName(k)
        ' An expression without alias is an unnamed column, as in SQL Server.
        c.Name = If(Ident.IsMatch(n) OrElse cm.CommandText.Contains("AS [" & n & "]") OrElse cm.CommandText.Contains("AS '" & n & "'"), n, "")
        cols.Add(c)
      Next
      Out.ResultSet(cols, rows)
      DoneStmt(ctx, rows.Count, &HC1)
    End Using
  End Sub

  ''' <summary>The items of the outer select list of t (none for other statements).</summary>
  Private Shared Function SelectItems(ByVal t As List(Of Tok)) As List(Of List(Of Tok))
    If Not t(0).IsW("SELECT") Then Return New List(Of List(Of Tok))
    Dim a As Integer = 1, e As Integer, depth As Integer = 0
    If t.Count > a AndAlso t(a).IsW("DISTINCT", "ALL") Then a += 1
    If t.Count > a + 1 AndAlso t(a).IsW("TOP") Then a += If(t(a + 1).Text = "(", 4, 2)
    For e = a To t.Count - 1
      If t(e).Text = "(" Then depth += 1
      If t(e).Text = ")" Then depth -= 1
      If depth = 0 AndAlso t(e).IsW("FROM", "WHERE", "GROUP", "ORDER", "UNION", "INTO", "HAVING") Then Exit For
    Next
    Return Translate.SplitTop(t, a, e)
  End Function

  ''' <summary>Type of a select item that SQLite cannot type: a bare @variable, or CAST(x AS type).</summary>
  Private Shared Function ItemType(ByVal it As List(Of Tok), ByVal ctx As Ctx) As Col
    If it Is Nothing OrElse it.Count = 0 Then Return Nothing
    If it.Count > 2 AndAlso it(0).IsIdent AndAlso it(1).Text = "=" Then it = it.GetRange(2, it.Count - 2)
    If it.Count > 2 AndAlso it(it.Count - 2).IsW("AS") Then it = it.GetRange(0, it.Count - 2)
    If it.Count = 1 AndAlso it(0).Kind = "V"c AndAlso ctx.Vars.ContainsKey(it(0).Text) Then
      Dim v As Col = ctx.Vars(it(0).Text).T
      Return New Col With {.T = v.T, .P = v.P, .S = v.S}
    End If
    If it.Count > 4 AndAlso it(0).IsW("CAST") AndAlso it(1).Text = "(" AndAlso Translate.CloseOf(it, 1) = it.Count - 1 Then
      Dim k As Integer = it.FindLastIndex(Function(z) z.IsW("AS"))
      If k > 1 Then Return Col.FromDecl(Translate.Join(it, k + 1, it.Count - 1))
    End If
    Return Nothing
  End Function

  ''' <summary>SELECT [TOP n] @a = expr, @b = expr [FROM ...]: the last row sets the variables.</summary>
  Private Sub SelectAssign(ByVal t As List(Of Tok), ByVal a As Integer, ByVal ctx As Ctx)
    Dim e As Integer = a, depth As Integer = 0
    While e < t.Count
      If t(e).Text = "(" Then depth += 1
      If t(e).Text = ")" Then depth -= 1
      If depth = 0 AndAlso t(e).IsW("FROM", "WHERE", "ORDER", "GROUP", "UNION") Then Exit While
      e += 1
    End While
    Dim q As New List(Of Tok)(t.GetRange(0, a)), targets As New List(Of Var)
    For Each it As List(Of Tok) In Translate.SplitTop(t, a, e)
      If it.Count < 3 OrElse it(0).Kind <> "V"c OrElse it(1).Text <> "=" Then Throw New SqlErr(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.", 15)
      targets.Add(GetVar(it(0).Text, ctx))
      If q.Count > a Then q.Add(New Tok("P"c, ","))
      q.AddRange(it.GetRange(2, it.Count - 2))
    Next
    q.AddRange(t.GetRange(e, t.Count - e))
    Using cm As SqliteCommand = Cmd(q, ctx), r As SqliteDataReader = cm.ExecuteReader
      While r.Read
        For k As Integer = 0 To targets.Count - 1 : targets(k).V = Coerce(targets(k).T, r.GetValue(k)) : Next
      End While
    End Using
  End Sub

  ''' <summary>EXEC [@rc =] name [@p =] value [OUTPUT], ...</summary>
  Private Sub ExecStmt(ByVal t As List(Of Tok), ByVal ctx As Ctx)
    Dim k As Integer = 1, rc As Var = Nothing
    If t(k).Kind = "V"c AndAlso t(k + 1).Text = "=" Then rc = GetVar(t(k).Text, ctx) : k += 2
    Dim ks As Integer = k
    Dim name As String = ProcName(t, k)
    Dim shown As String = Translate.Join(t, ks, k)
    Dim args As New List(Of RpcArg), outs As New List(Of Var)
    For Each it As List(Of Tok) In Translate.SplitTop(t, k, t.Count)
      If it.Count = 0 Then Continue For
      Dim a As New RpcArg With {.Ordinal = args.Count}
      If it.Count > 2 AndAlso it(0).Kind = "V"c AndAlso it(1).Text = "=" Then a.Name = it(0).Text : it = it.GetRange(2, it.Count - 2)
      If it(it.Count - 1).IsW("OUTPUT", "OUT") Then a.IsOut = True : it.RemoveAt(it.Count - 1)
      a.Value = Scalar(it, ctx)
      outs.Add(If(a.IsOut, GetVar(it(0).Text, ctx), Nothing))
      args.Add(a)
    Next
    Dim res As Ctx = CallProc(shown, name, args, False)
    For i As Integer = 0 To args.Count - 1
      If outs(i) IsNot Nothing Then outs(i).V = Coerce(outs(i).T, args(i).Value)
    Next
    If rc IsNot Nothing Then rc.V = CLng(res.RetVal)
  End Sub

  ''' <summary>Calls a stored procedure; an RPC call also gets RETURNSTATUS and a RETURNVALUE per OUTPUT argument.</summary>
  Public Function CallProc(ByVal shown As String, ByVal name As String, ByVal args As List(Of RpcArg), ByVal rpc As Boolean) As Ctx
    Dim def As Object
    Using cm As New SqliteCommand("SELECT definition FROM __procs WHERE name = @n", Db)
      cm.Parameters.Add(New SqliteParameter("@n", name))
      def = cm.ExecuteScalar
    End Using
    If def Is Nothing OrElse TypeOf def Is DBNull Then Throw New SqlErr(2812, "Could not find stored procedure '" & shown & "'.", 16, 62)
    Dim p As ProcDef = ParseProc(CStr(def))
    Dim ctx As New Ctx With {.InProc = True}
    Dim bound As New List(Of ProcParam)
    For i As Integer = 0 To args.Count - 1
      Dim a As RpcArg = args(i), pp As ProcParam
      If a.Name = "" Then
        If i >= p.Params.Count Then Throw New SqlErr(8144, "Procedure or function " & p.Name & " has too many arguments specified.")
        pp = p.Params(i)
      Else
        pp = p.Params.Find(Function(z) z.Name.Equals(a.Name, StringComparison.OrdinalIgnoreCase))
        If pp Is Nothing Then Throw New SqlErr(8145, a.Name & " is not a parameter for procedure " & p.Name & ".")
      End If
      ctx.Vars(pp.Name) = New Var With {.T = pp.T, .V = Coerce(pp.T, a.Value)}
      bound.Add(pp)
    Next
    For Each pp As ProcParam In p.Params
      If ctx.Vars.ContainsKey(pp.Name) Then Continue For
      If pp.Def Is Nothing Then Throw New SqlErr(201, "Procedure or function '" & p.Name & "' expects parameter '" & pp.Name & "', which was not supplied.", 16, 4)
      ctx.Vars(pp.Name) = New Var With {.T = pp.T, .V = Coerce(pp.T, Scalar(pp.Def, ctx))}
    Next
    Dim keep As Boolean = NoCount
    Try
      RunList(p.Body, ctx)
    Catch ex As Exception
      Dim er As SqlErr = Map(ex)
      If er.Proc = "" Then er.Proc = p.Name
      Throw er
    Finally
      NoCount = keep
    End Try
    If rpc Then Out.ReturnStatus(ctx.RetVal)
    For i As Integer = 0 To args.Count - 1
      If Not args(i).IsOut Then Continue For
      Dim v As Var = ctx.Vars(bound(i).Name)
      args(i).Value = v.V
      If rpc Then Out.ReturnValue(args(i).Ordinal, If(args(i).Name = "", bound(i).Name, args(i).Name), v.T, v.V)
    Next
    Return ctx
  End Function

  ''' <summary>An RPC request: a stored procedure by name, or sp_executesql.</summary>
  Public Sub Rpc(ByVal p As TdsIn)
    p.SkipHeaders()
    Dim n As Integer = p.U16(), procId As Integer = 0, name As String = ""
    If n = &HFFFF Then procId = p.U16() Else name = p.Str(n)
    p.U16()
    Dim args As New List(Of RpcArg)
    While p.Pos < p.Data.Length AndAlso p.Data(p.Pos) < &H80
      Dim a As RpcArg = p.Param()
      a.Ordinal = args.Count : args.Add(a)
    End While
    If procId <> 10 AndAlso Not name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
      If procId <> 0 Then Throw New SqlErr(2812, "Could not find stored procedure '" & procId & "'.", 16, 62)
      Dim t As List(Of Tok) = Translate.Tokenize(name), k As Integer = 0
      CallProc(name, ProcName(t, k), args, True)
      Return
    End If
    ' sp_executesql @stmt, @params, @p1 = ..., ...
    Dim ctx As New Ctx With {.InProc = True}, names As New List(Of String)
    Dim decl As List(Of Tok) = Translate.Tokenize(If(args.Count > 1, Convert.ToString(args(1).Value), ""))
    For Each it As List(Of Tok) In Translate.SplitTop(decl, 0, decl.Count)
      If it.Count = 0 Then Continue For
      If it(0).Kind <> "V"c OrElse it(0).Text.Length < 2 OrElse it.Count < 2 Then Throw SqlErr.Syntax(it(Math.Min(1, it.Count - 1)).Text)
      Dim e As Integer = If(it(it.Count - 1).IsW("OUTPUT", "OUT"), it.Count - 1, it.Count)
      ctx.Vars(it(0).Text) = New Var With {.T = If(Col.FromDecl(Translate.Join(it, 1, e)), New Col)}
      names.Add(it(0).Text)
    Next
    For i As Integer = 2 To args.Count - 1
      Dim nm As String = If(args(i).Name <> "", args(i).Name, If(i - 2 < names.Count, names(i - 2), "?"))
      Dim v As Var = GetVar(nm, ctx)
      v.V = Coerce(v.T, args(i).Value)
    Next
    Batch(Convert.ToString(args(0).Value), ctx)
    Out.ReturnStatus(0)
    For i As Integer = 2 To args.Count - 1
      If args(i).IsOut Then Dim v As Var = GetVar(args(i).Name, ctx) : Out.ReturnValue(i, args(i).Name, v.T, v.V)
    Next
  End Sub

  ''' <summary>Converts a value to what SQLite stores for type c: integer, double, ISO date text or text.</summary>
  Public Shared Function Coerce(ByVal c As Col, ByVal v As Object) As Object
    If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
    Try
      Select Case c.T
        Case "int", "bigint", "smallint", "tinyint", "bit"
          Dim d As Decimal
          If TypeOf v Is Boolean Then
            d = If(CBool(v), 1D, 0D)
          ElseIf TypeOf v Is String AndAlso c.T = "bit" AndAlso (CStr(v).ToLower = "true" OrElse CStr(v).ToLower = "false") Then
            d = If(CStr(v).ToLower = "true", 1D, 0D)
          ElseIf TypeOf v Is DateTime Then
            Throw New InvalidCastException
          Else
            d = Convert.ToDecimal(v, Inv)
          End If
          If c.T = "bit" Then Return If(d <> 0, 1L, 0L)
          ' The integer types have no range check. 300 stored into a tinyint stays 300 here, while
          ' SQL Server raises an arithmetic overflow error.
          Return CLng(Decimal.Truncate(d))
        Case "real", "float", "money", "decimal"
          If TypeOf v Is DateTime Then Throw New InvalidCastException
          Dim d As Double = Convert.ToDouble(v, Inv)
          ' decimal and money come back as Double, a binary floating-point value, unlike SQL
          ' Server's exact decimal types. Math.Round defaults to rounding halves to even, while
          ' SQL Server rounds halves away from zero.
          Return If(c.T = "money", Math.Round(d, 4), If(c.T = "decimal", Math.Round(d, c.S), d))
        Case "datetime"
          Dim dt As DateTime = If(TypeOf v Is DateTime, CDate(v), DateTime.Parse(Convert.ToString(v, Inv), Inv))
          ' Full milliseconds are kept, unlike SQL Server's datetime, which rounds the fraction of
          ' a second to .000, .003 or .007.
          Return dt.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
        Case Else
          If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
          If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
          If TypeOf v Is Byte() Then Return v
          ' Declared lengths are ignored, so 'abcdef' assigned to a varchar(3) variable stays
          ' whole here, while SQL Server truncates it to 'abc'.
          Return Convert.ToString(v, Inv)
      End Select
    Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
      If c.T = "datetime" Then Throw New SqlErr(241, "Conversion failed when converting date and/or time from character string.")
      Throw New SqlErr(245, "Conversion failed when converting the value '" & Convert.ToString(v, Inv) & "' to data type " & c.T & ".")
    End Try
  End Function

#End Region

End Class
