Public Class PurchaseOrderTests
  <Fact>
  Public Sub Probe()
    Dim h As IEltaLio = Db.Host()
    Dim log As New List(Of String)
    Ui.When(Of PartsManagement)(Sub(f)
      log.Add("pm open")
      Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
      AddHandler t.Tick, Sub()
        t.Stop()
        log.Add("timer tick; menu items " & f.cmenuLIOrder.MenuItems.Count)
        Dim w As Object = GetType(Menu).GetProperty("Wnd", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        log.Add("wnd prop: " & (w IsNot Nothing))
        If w IsNot Nothing Then CType(CType(w, Reflection.PropertyInfo).GetValue(f.cmenuLIOrder, Nothing), Control).Hide()
      End Sub
      t.Start()
      f.cmenuLIOrder.Show(f.ebarMain, New Drawing.Point(5, 5))
      log.Add("show returned")
      f.DialogResult = DialogResult.Cancel
    End Sub)
    Ui.Run(Sub() h.ShowPartsManagement(1, ""))
    IO.File.WriteAllLines("/tmp/po11/probe/log.txt", log.ToArray)
  End Sub
End Class
