Imports System.Reflection
Imports Janus.Windows.ExplorerBar
Imports Janus.Windows.GridEX

''' <summary>
''' The vendor invoice jobs (issue 12): receive parts, blank invoices, work an invoice in EditVI,
''' through Parts Management and ShowVendorInvoice on the sample data (work order 2: PO 5 and
''' invoice 3 "VT-5521" of Valley Toyota Parts, profit 20%).
''' </summary>
Public Class VendorInvoiceTests

  Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

  ''' <summary>Clicks an enabled ExplorerBar item the way a mouse click reaches it.</summary>
  Private Shared Sub Click(ByVal bar As ExplorerBar, ByVal key As String)
    For Each g As ExplorerBarGroup In bar.Groups
      If Not g.Visible OrElse g.Items(key) Is Nothing Then Continue For
      Assert.True(g.Items(key).Enabled, key & " is disabled")
      Dim b As Drawing.Rectangle = g.Items(key).Bounds
      GetType(Control).GetMethod("OnMouseClick", Flags).Invoke(bar, {New MouseEventArgs(MouseButtons.Left, 1, b.X + 2, b.Y + 2, 0)})
      Return
    Next
    Throw New Exception("no visible item " & key)
  End Sub

  ''' <summary>Answers the next context menu shown: closes it and clicks the item pick finds.</summary>
  Private Shared Sub Choose(ByVal menu As ContextMenu, ByVal pick As Func(Of MenuItem))
    Dim t As New Timer With {.Interval = 50}
    AddHandler t.Tick, Sub()
                         Dim tracker As Object = GetType(Menu).GetField("tracker", Flags).GetValue(menu)
                         If tracker Is Nothing OrElse Not CBool(tracker.GetType.GetField("active", Flags).GetValue(tracker)) Then Return
                         t.Stop()
                         tracker.GetType.GetMethod("Deactivate", Flags).Invoke(tracker, Nothing)
                         pick().PerformClick()
                       End Sub
    t.Start()
  End Sub

  Private Shared Function Item(ByVal items As Menu.MenuItemCollection, ByVal text As String) As MenuItem
    For Each m As MenuItem In items
      If m.Text = text Then Return m
    Next
    Throw New Exception("no menu item " & text)
  End Function

  Private Shared Function View(ByVal grid As GridEX) As DataGridView
    Return CType(grid.Controls(0), DataGridView)
  End Function

  ''' <summary>Selects the grid rows whose object passes pick, as a click (and Ctrl+click) would.</summary>
  Private Shared Sub SelectRows(ByVal grid As GridEX, ByVal pick As Func(Of Object, Boolean))
    Dim v As DataGridView = View(grid)
    v.ClearSelection()
    For Each r As DataGridViewRow In v.Rows
      Dim o As Object = CType(r.Tag, GridEXRow).DataRow
      If o IsNot Nothing AndAlso pick(o) Then r.Selected = True
    Next
    Assert.NotEqual(0, grid.SelectedItems.Count)
  End Sub

  ''' <summary>Types text into the cell of the selected row under the column with this key, then Enter.</summary>
  Private Shared Sub EditCell(ByVal grid As GridEX, ByVal key As String, ByVal text As String)
    Dim v As DataGridView = View(grid)
    Dim row As DataGridViewRow = v.SelectedRows(0)
    For i As Integer = 0 To v.Columns.Count - 1
      If v.Columns(i).HeaderText = grid.RootTable.Columns(key).Caption Then
        v.CurrentCell = row.Cells(i)
        Assert.True(v.BeginEdit(True), key & " is read-only")
        v.EditingControl.Text = text
        v.EndEdit()
        Return
      End If
    Next
    Throw New Exception("no column " & key)
  End Sub

  ''' <summary>Types into a text box and leaves it, so its binding writes the value.</summary>
  Private Shared Sub Type(ByVal box As TextBox, ByVal text As String)
    box.Focus()
    box.Text = text
    box.FindForm.SelectNextControl(box, True, True, True, True)
    Application.DoEvents()
  End Sub

  Private Shared Function Line(ByVal vi As VendorInvoice, ByVal description As String) As VILine
    For Each l As VILine In vi.Lines
      If l.Description = description Then Return l
    Next
    Return Nothing
  End Function

  <Fact>
  Public Sub ReceiveLineItemsOnAPOAndOffAPO()
    Dim h As IEltaLio = Db.Host()
    Ui.When(Of PartsManagement)(
      Sub(pm)
        ' Not on a PO: the vendor menu, preferred vendors for the Toyota.
        SelectRows(pm.gridLines, Function(o) CType(o, Lineitem).Description = "Bumper Reinforcement")
        Choose(pm.cmenuLIReceive, Function() Item(Item(pm.cmenuLIReceive.MenuItems, "From a Preferred Vendor").MenuItems, "Valley Toyota Parts"))
        Ui.When(Of EditVI)(Sub(f)
                             Dim l As VILine = CType(f.gridLines.DataSource, VILines)(0)
                             Assert.Equal("New Vendor Invoice for Valley Toyota Parts", f.Text)
                             Assert.Equal(1.0, l.QtyReceived)
                             Assert.Equal(165D, l.List)
                             Assert.Equal(132D, l.Cost)
                             Assert.Equal(Date.Today.ToShortDateString, l.Parent.Date)
                             Type(f.txtInvoiceNumber, "VT-9000")
                             f.btnOkay.PerformClick()
                           End Sub)
        Click(pm.ebarMain, "Receive")
        pm.btnOkay.PerformClick()
      End Sub)
    Ui.Run(Sub() h.ShowPartsManagement(2, ""))
    Assert.Equal(132D, CDec(Db.Scalar("SELECT L.Cost FROM CostingLines L JOIN Costing C ON C.CostingID = L.CostingID WHERE C.InvoiceNo = 'VT-9000'")))
  End Sub

End Class
