''' <summary>
''' The host's part, and no more: creates VBExtender, signs in, then makes the one IEltaLio call
''' named on the command line.
''' Usage: Host UserID Password Database Server Method [arguments of Method...]
''' e.g.   Host admin admin EltaLio 127.0.0.1 ShowPartsManagement 2 ""
''' </summary>
Module Program

  Function Main(ByVal args() As String) As Integer
    Try
      If args.Length < 5 Then
        Console.Error.WriteLine("usage: Host UserID Password Database Server Method [arguments...]")
        Return 2
      End If
      ' As a WinForms host does: a fault inside a window shows its message, and the user goes on.
      AddHandler Application.ThreadException, Sub(sender, e) MessageBox.Show(e.Exception.Message)
      Dim host As IEltaLio = New VBExtender
      host.Login(args(0), args(1), args(2), args(3))
      Dim method As Reflection.MethodInfo = GetType(IEltaLio).GetMethod(args(4))
      If method Is Nothing Then Throw New ArgumentException("IEltaLio has no method " & args(4))
      Dim params() As Reflection.ParameterInfo = method.GetParameters
      Dim values(params.Length - 1) As Object
      For i As Integer = 0 To params.Length - 1
        Dim t As Type = params(i).ParameterType
        If i + 5 >= args.Length Then
          values(i) = params(i).DefaultValue
        ElseIf t.IsEnum Then
          values(i) = [Enum].Parse(t, args(i + 5), True)
        Else
          values(i) = Convert.ChangeType(args(i + 5), t)
        End If
      Next
      method.Invoke(host, values)
      Return 0
    Catch ex As Exception
      If TypeOf ex Is Reflection.TargetInvocationException Then ex = ex.InnerException
      Console.Error.WriteLine(ex.ToString)
      Return 1
    End Try
  End Function

End Module
