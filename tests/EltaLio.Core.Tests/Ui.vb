Imports System.Collections.Concurrent
Imports System.Threading

''' <summary>
''' Test helper: runs the program's calls on one UI thread, as the host does, and answers the
''' modal windows they open. When(...) queues an answer for the next window that matches; a timer on
''' the UI thread hands each open window to the first waiting answer that takes it.
''' </summary>
Public Module Ui

  Private Work As BlockingCollection(Of Action)
  Private ReadOnly Waiting As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
  Private ReadOnly Answered As New HashSet(Of Form)
  Private UiThread As Thread
  Private Pump As System.Windows.Forms.Timer
  Private Failure As Exception

  ''' <summary>Runs act on the UI thread and waits; answers left unused at the end fail the test.</summary>
  Public Sub Run(ByVal act As Action, Optional ByVal seconds As Integer = 60)
    If UiThread Is Nothing Then
      Work = New BlockingCollection(Of Action)
      UiThread = New Thread(AddressOf RunLoop) With {.IsBackground = True}
      UiThread.SetApartmentState(ApartmentState.STA)
      UiThread.Start()
    End If
    Failure = Nothing
    Dim done As New ManualResetEventSlim
    Work.Add(Sub()
               Try
                 act()
               Catch ex As Exception
                 If Failure Is Nothing Then Failure = ex
               Finally
                 done.Set()
               End Try
             End Sub)
    If Not done.Wait(seconds * 1000) Then
      ' Closes what is left open so that the next test finds the UI thread free.
      Dim titles As String = OpenTitles()
      For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
        f.BeginInvoke(New Action(Sub()
                                   f.DialogResult = DialogResult.Cancel
                                   f.Close()
                                 End Sub))
      Next
      SyncLock Waiting
        Waiting.Clear()
      End SyncLock
      ' A thread still caught in a window's loop is left behind; the next call starts a new one.
      If Not done.Wait(10000) Then UiThread = Nothing
      Throw New TimeoutException("the UI call did not finish; open windows: " & titles, Failure)
    End If
    Dim left As Integer
    SyncLock Waiting
      left = Waiting.Count
      Waiting.Clear()
    End SyncLock
    If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
    Assert.True(left = 0, left & " expected window(s) never opened")
  End Sub

  ''' <summary>Queues an answer for the next open window of type T.</summary>
  Public Sub [When](Of T As Form)(ByVal act As Action(Of T))
    [When](Function(f) TypeOf f Is T, Sub(f) act(CType(f, T)))
  End Sub

  ''' <summary>Queues an answer for the next message box or other window with this caption; answer closes it.</summary>
  Public Sub Answer(ByVal caption As String, ByVal answer As DialogResult, Optional ByVal seen As Action(Of Form) = Nothing)
    [When](Function(f) f.Text = caption, Sub(f)
                                           If seen IsNot Nothing Then seen(f)
                                           f.DialogResult = answer
                                         End Sub)
  End Sub

  Public Sub [When](ByVal match As Func(Of Form, Boolean), ByVal act As Action(Of Form))
    SyncLock Waiting
      Waiting.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(match, act))
    End SyncLock
  End Sub

  Private Function OpenTitles() As String
    Dim s As String = ""
    For Each f As Form In Application.OpenForms
      s &= "[" & f.GetType.Name & ": " & f.Text & "] "
    Next
    Return s
  End Function

  Private Sub RunLoop()
    Pump = New System.Windows.Forms.Timer With {.Interval = 100}
    AddHandler Pump.Tick, AddressOf Tick
    Pump.Start()
    Dim queue As BlockingCollection(Of Action) = Work
    For Each act As Action In queue.GetConsumingEnumerable
      act()
      Application.DoEvents()
    Next
  End Sub

  Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
    Dim forms As New List(Of Form)
    For Each f As Form In Application.OpenForms
      If f.Visible AndAlso Not Answered.Contains(f) Then forms.Add(f)
    Next
    For Each f As Form In forms
      Dim act As Action(Of Form) = Nothing
      SyncLock Waiting
        For i As Integer = 0 To Waiting.Count - 1
          If Waiting(i).Key(f) Then
            act = Waiting(i).Value
            Waiting.RemoveAt(i)
            Exit For
          End If
        Next
      End SyncLock
      If act IsNot Nothing Then
        Answered.Add(f)
        ' Posted rather than run inside this tick, so the timer can still answer the windows
        ' that the answer itself opens (Mono does not re-enter a busy timer).
        f.BeginInvoke(New MethodInvoker(Sub()
                                          Try
                                            act(f)
                                          Catch ex As Exception
                                            ' A failed answer closes every window so that the call under test returns.
                                            If Failure Is Nothing Then Failure = ex
                                            For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                                              Application.OpenForms(i).DialogResult = DialogResult.Cancel
                                            Next
                                          End Try
                                        End Sub))
        Return
      End If
    Next
  End Sub

End Module
