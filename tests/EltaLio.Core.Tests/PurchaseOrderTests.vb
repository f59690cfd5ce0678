Public Class PurchaseOrderTests
  Shared Sub L(s As String)
    IO.File.AppendAllText("/tmp/po11/probe/log.txt", s & vbLf)
  End Sub
  <Fact>
  Public Sub Probe()
    Dim h As IEltaLio = Db.Host()
    Ui.When(Of PartsManagement)(Sub(f)
      L("pm open")
      Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
      AddHandler t.Tick, Sub()
        t.Stop()
        L("timer tick; menu items " & f.cmenuLIOrder.MenuItems.Count)
        GetType(ContextMenu).GetMethod("Hide", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.cmenuLIOrder, Nothing)
      End Sub
      t.Start()
      f.cmenuLIOrder.Show(f.ebarMain, New Drawing.Point(5, 5))
      L("show returned")
      Ui.Answer("nested", DialogResult.OK, Sub(g) L("nested answered"))
      Dim n As New Form With {.Text = "nested"}
      L("nested: " & n.ShowDialog().ToString)
      f.DialogResult = DialogResult.Cancel
    End Sub)
    Ui.Run(Sub() h.ShowPartsManagement(1, ""), 30)
  End Sub
End Class
