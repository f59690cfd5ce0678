' Stand-in for Microsoft SQL Server (EltaLio Core): a TDS 7.4 listener on 127.0.0.1 for Mono's System.Data.SqlClient.
' The data work goes to SQLite (Mono.Data.Sqlite), one file <catalog>.db per Initial Catalog.
' Usage: mono SqlServer.exe [--port 1433] [--data data] [--scripts database] [--logins logins.txt]
'   --port     TCP port on 127.0.0.1 (default 1433)
'   --data     folder of the <catalog>.db files (default ./data)
'   --scripts  folder of *.sql run in name order (batches split at GO lines) when a catalog file is missing (default ./database)
'   --logins   SQL logins, one "user<TAB>password" a line (default logins.txt beside SqlServer.exe)
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
  Private LoginsFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "logins.txt")

  Sub Main(ByVal args As String())
    Dim port As Integer = 1433
    For i As Integer = 0 To args.Length - 2
      Select Case args(i)
        Case "--port" : port = CInt(args(i + 1))
        Case "--data" : Engine.DataDir = args(i + 1)
        Case "--scripts" : Engine.ScriptsDir = args(i + 1)
        Case "--logins" : LoginsFile = args(i + 1)
      End Select
    Next
    Dim l As New TcpListener(IPAddress.Loopback, port)
    l.Start()
    Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port)
    Do
      Dim c As TcpClient = l.AcceptTcpClient()
      Dim th As New Thread(Sub() Serve(c)) With {.IsBackground = True}
      th.Start()
    Loop
  End Sub

  ''' <summary>Reads one message (packets up to end-of-message); False when the client has gone.</summary>
  Private Function ReadMessage(ByVal s As Stream, ByRef type As Integer, ByRef status As Integer, ByRef payload As Byte()) As Boolean
    Dim ms As New MemoryStream, h(7) As Byte, first As Boolean = True
    Do
      If Not Fill(s, h, 8) Then Return False
      If first Then type = h(0) : status = h(1) : first = False
      Dim body((h(2) * 256 + h(3)) - 9) As Byte
      If Not Fill(s, body, body.Length) Then Return False
      ms.Write(body, 0, body.Length)
      If (h(1) And 1) <> 0 Then Exit Do
    Loop
    payload = ms.ToArray
    Return True
  End Function

  Private Function Fill(ByVal s As Stream, ByVal buf As Byte(), ByVal n As Integer) As Boolean
    Dim got As Integer = 0
    While got < n
      Dim k As Integer = s.Read(buf, got, n - got)
      If k <= 0 Then Return False
      got += k
    End While
    Return True
  End Function

  Private Sub Serve(ByVal c As TcpClient)
    Dim s As NetworkStream = c.GetStream, size As Integer = 4096, eng As Engine = Nothing
    Try
      Dim type, status As Integer, payload As Byte() = Nothing
      While ReadMessage(s, type, status, payload)
        Dim o As New TdsOut
        Select Case type
          Case 18 ' PRELOGIN: version 15.0.2000, encryption not supported, no instance, no MARS
            o.Bytes(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2, 0, 0})
            o.Send(s, size)
          Case 16 ' LOGIN7
            eng = Login(payload, o, size)
            o.Send(s, size)
            If eng Is Nothing Then Exit While
          Case 1, 3 ' SQL batch, RPC
            If eng Is Nothing Then Exit While
            If (status And &H18) <> 0 Then eng.NoCount = False ' connection reset (pooling)
            eng.Out = o
            Dim p As New TdsIn(payload)
            SyncLock Engine.Gate
              Try
                If type = 1 Then
                  p.SkipHeaders()
                  eng.Batch(p.Str((payload.Length - p.Pos) \ 2), New Ctx)
                Else
                  eng.Rpc(p)
                End If
              Catch ex As Exception
                o.Error(Engine.Map(ex))
              End Try
            End SyncLock
            o.Finish(type = 3)
            o.Send(s, size)
          Case 6 ' attention: requests run to the end before the next read, so only acknowledge
            o.Done(&HFD, &H20, 0, 0)
            o.Send(s, size)
          Case Else
            Exit While
        End Select
      End While
    Catch ex As IOException
    Finally
      c.Close()
      If eng IsNot Nothing Then eng.Db.Close()
    End Try
  End Sub

  Private Function Login(ByVal d As Byte(), ByVal o As TdsOut, ByRef size As Integer) As Engine
    Dim Field As Func(Of Integer, String) = Function(off) Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, off), BitConverter.ToUInt16(d, off + 2) * 2)
    size = BitConverter.ToInt32(d, 8)
    If size < 512 OrElse size > 32767 Then size = 4096
    Dim user As String = Field(40), db As String = Field(68)
    Dim pw(BitConverter.ToUInt16(d, 46) * 2 - 1) As Byte
    For k As Integer = 0 To pw.Length - 1
      Dim x As Integer = d(BitConverter.ToUInt16(d, 44) + k) Xor &HA5
      pw(k) = CByte(((x << 4) And &HF0) Or ((x >> 4) And &HF))
    Next
    If db = "" Then db = "master"
    Dim ok As Boolean = False
    For Each line As String In If(IO.File.Exists(LoginsFile), IO.File.ReadAllLines(LoginsFile), New String() {})
      Dim f As String() = line.Split(ControlChars.Tab)
      If f.Length >= 2 AndAlso f(0).Equals(user, StringComparison.OrdinalIgnoreCase) AndAlso f(1) = Encoding.Unicode.GetString(pw) Then ok = True
    Next
    If Not ok Then
      o.Error(New SqlErr(18456, "Login failed for user '" & user & "'.", 14, 1))
    ElseIf db.IndexOfAny(Path.GetInvalidFileNameChars) >= 0 OrElse db.StartsWith(".") Then
      o.Error(New SqlErr(4060, "Cannot open database """ & db & """ requested by the login. The login failed.", 11, 1))
    Else
      Dim eng As New Engine
      SyncLock Engine.Gate
        eng.Db = Engine.Open(db)
      End SyncLock
      o.EnvChange(1, db, "master") : o.EnvCollation() : o.LoginAck() : o.EnvChange(4, CStr(size), "4096")
      o.Done(&HFD, 0, 0, 0)
      Return eng
    End If
    o.Done(&HFD, 2, 0, 0)
    Return Nothing
  End Function
End Module
