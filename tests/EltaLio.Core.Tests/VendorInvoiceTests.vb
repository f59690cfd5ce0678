Imports Janus.Windows.GridEX

''' <summary>
''' The vendor invoice jobs: receive parts, blank invoices, work an invoice in EditVI,
''' through Parts Management and ShowVendorInvoice on the sample data (work order 2: PO 5 and
''' invoice 3 "VT-5521" of Valley Toyota Parts, profit 20%).
''' </summary>
Public Class VendorInvoiceTests

  ''' <summary>Selects the grid rows whose object passes pick, as a click (and Ctrl+click) would.</summary>
  Private Shared Sub SelectRows(ByVal grid As GridEX, ByVal pick As Func(Of Object, Boolean))
    ' Fails right here when the predicate matches no row, so a typo in a description shows up as a
    ' selection failure instead of a confusing assertion further on.
    Drive.Pick(grid, pick)
    Assert.NotEqual(0, grid.SelectedItems.Count)
  End Sub

  ''' <summary>Types into a text box and leaves it: its binding writes the value, then LostFocus.</summary>
  Private Shared Sub Type(ByVal box As TextBox, ByVal text As String)
    ' WriteValue pushes the text into the bound object before LostFocus is raised, so any handler
    ' that reads the object on leaving the box already sees the new value.
    box.Text = text
    box.DataBindings("Text").WriteValue()
    Raise(box, "OnLostFocus", EventArgs.Empty)
  End Sub

  ''' <summary>
  ''' Returns the first line whose description matches, or Nothing. The tests use the Nothing result
  ''' to prove that a line was removed from the invoice.
  ''' </summary>
  Private Shared Function Line(ByVal vi As VendorInvoice, ByVal description As String) As VILine
    For Each l As VILine In vi.Lines
      If l.Description = description Then Return l
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' CDec parses the label with the current culture, so the amounts compared below are read back
  ''' from the displayed total, not from the model.
  ''' </summary>
  Private Shared Function Amount(ByVal f As EditVI) As Decimal
    Return CDec(f.lblInvoiceAmt.Text)
  End Function

  Private Shared Function Enabled(ByVal f As EditVI, ByVal key As String) As Boolean
    ' Looks the item up by its key within the "VendorInvoice" group of the explorer bar, which is
    ' where EditVI enables and disables its commands.
    Return f.ebarMain.Groups("VendorInvoice").Items(key).Enabled
  End Function

  ''' <summary>
  ''' Also used to run UPDATE statements that prepare the sample data; their result is ignored.
  ''' </summary>
  Private Shared Function Sql(ByVal query As String) As Object
    Return Db.Scalar(query)
  End Function

  <Fact>
  Public Sub ReceiveLineItemsOnAPOAndOffAPO()
    ' The EditVI handlers are queued before the menu choice or click that opens the form, because
    ' the action that shows the form comes after them.
    Dim h As IEltaLio = Db.Host()
    InPartsManagement(h, 2,
      Sub(pm)
        ' Not on a PO: the vendor menu, preferred vendors for the Toyota.
        SelectRows(pm.gridLines, Function(o) CType(o, Lineitem).Description = "Bumper Reinforcement")
        Ui.When(Of EditVI)(Sub(f)
                             Dim l As VILine = CType(f.gridLines.DataSource, VILines)(0)
                             Assert.Equal("New Vendor Invoice for Valley Toyota Parts", f.Text)
                             ' A line received off a PO starts at quantity 1 with the expected
                             ' cost 132, which is list 165 less the sample's 20% profit: 165 × 0.8
                             ' = 132.
                             Assert.Equal(1.0, l.QtyReceived)
                             Assert.Equal(165D, l.List)
                             Assert.Equal(132D, l.Cost)
                             ' A new invoice is dated today. The comparison is made on the short
                             ' date string.
                             Assert.Equal(Date.Today.ToShortDateString, l.Parent.Date)
                             Type(f.txtInvoiceNumber, "VT-9000")
                             f.btnOkay.PerformClick()
                           End Sub)
        ' Off a PO, Receive goes through its context menu, then the preferred-vendor submenu, then
        ' the vendor.
        Choose(pm.ebarMain, "Receive", pm.cmenuLIReceive, "From a Preferred Vendor", "Valley Toyota Parts")
        ' On a PO: an invoice for the PO's vendor at once; Cancel undoes it.
        SelectRows(pm.gridLines, Function(o) CType(o, Lineitem).Description = "Trunk Emblem")
        Ui.When(Of EditVI)(Sub(f)
                             Dim l As VILine = CType(f.gridLines.DataSource, VILines)(0)
                             Assert.Equal(5, l.Parent.POID)
                             ' The Trunk Emblem's cost is again list less 20%: 45 × 0.8 = 36.
                             Assert.Equal(36D, l.Cost)
                             f.btnCancel.PerformClick()
                           End Sub)
        ' On a PO line, a plain click on Receive opens the invoice for the PO's vendor with no
        ' menu.
        ClickItem(pm.ebarMain, "Receive")
        pm.optViewVIs.Checked = True
        ' Two invoices remain: the sample one and VT-9000. The cancelled PO invoice is not kept.
        Assert.Equal(2, pm.gridLines.RowCount)
        pm.btnOkay.PerformClick()
      End Sub)
    Assert.Equal(2, CInt(Sql("SELECT COUNT(*) FROM Costing WHERE WOEntry = 2")))
    ' The saved line keeps the 132 cost that EditVI showed.
    Assert.Equal(132D, CDec(Db.Scalar("SELECT L.Cost FROM CostingLines L JOIN Costing C ON C.CostingID = L.CostingID WHERE C.InvoiceNo = 'VT-9000'")))
  End Sub

  <Fact>
  Public Sub ReceivePOLinesIntoAnInvoiceForThePOsVendor()
    Dim h As IEltaLio = Db.Host()
    InPartsManagement(h, 2,
      Sub(pm)
        ' In the PO view, the grid rows are POLines, so the predicate checks the type before
        ' casting.
        pm.optViewPOs.Checked = True
        SelectRows(pm.gridLines, Function(o) TypeOf o Is POLine AndAlso CType(o, POLine).Description = "Trunk Emblem")
        Ui.When(Of EditVI)(Sub(f)
                             Dim l As VILine = CType(f.gridLines.DataSource, VILines)(0)
                             Assert.Equal(5, l.Parent.POID)
                             Assert.Equal("Valley Toyota Parts", f.lblVendorValue.Text)
                             Assert.Equal("Trunk Emblem", l.Description)
                             Assert.Equal(1.0, l.QtyReceived)
                             Assert.Equal(45D, l.List)
                             Assert.Equal(36D, l.Cost)
                             Type(f.txtInvoiceNumber, "VT-9001")
                             f.btnOkay.PerformClick()
                           End Sub)
        ClickItem(pm.ebarMain, "ReceiveParts")
        pm.btnOkay.PerformClick()
      End Sub)
    ' The invoice saved from a PO line records that PO's number in POIndexNo.
    Assert.Equal(5, CInt(Sql("SELECT POIndexNo FROM Costing WHERE InvoiceNo = 'VT-9001'")))
    Assert.Equal(36D, CDec(Sql("SELECT L.Cost FROM CostingLines L JOIN Costing C ON C.CostingID = L.CostingID WHERE C.InvoiceNo = 'VT-9001'")))
  End Sub

  <Fact>
  Public Sub ABlankInvoiceForAChosenVendorIsKeptOnOkayAndDroppedOnCancel()
    Dim h As IEltaLio = Db.Host()
    InPartsManagement(h, 2,
      Sub(pm)
        ' A blank invoice is added from the vendor invoice view. Its profit percent defaults to 25
        ' for this vendor, against 20 on the sample invoice.
        pm.optViewVIs.Checked = True
        Ui.When(Of EditVI)(Sub(f)
                             Assert.Equal("New Vendor Invoice for Metro Ford Parts", f.Text)
                             Assert.Equal(0, f.gridLines.RowCount)
                             Assert.Equal("25", f.txtProfitPct.Text)
                             Type(f.txtInvoiceNumber, "MF-1")
                             f.btnOkay.PerformClick()
                           End Sub)
        Choose(pm.ebarMain, "AddVendorInvoice", pm.mitemAddVendor, "Metro Ford Parts")
        ' The kept blank invoice joins the sample one, making two rows.
        Assert.Equal(2, pm.gridLines.RowCount)
        pm.optViewMiscs.Checked = True
        Ui.When(Of EditVI)(Sub(f) f.btnCancel.PerformClick())
        ' This time the add is started from the misc view with the "AddInvoice" key. Cancel drops
        ' the invoice, so the count in the VI view stays at 2.
        Choose(pm.ebarMain, "AddInvoice", pm.mitemAddVendor, "Ace Aftermarket Supply")
        pm.optViewVIs.Checked = True
        Assert.Equal(2, pm.gridLines.RowCount)
        pm.btnOkay.PerformClick()
      End Sub)
    ' The chosen vendor is saved as VendorID 3 along with its default profit of 25.
    Assert.Equal(3, CInt(Sql("SELECT VendorID FROM Costing WHERE InvoiceNo = 'MF-1'")))
    Assert.Equal(25, CInt(Sql("SELECT ProfitPct FROM Costing WHERE InvoiceNo = 'MF-1'")))
    Assert.Equal(2, CInt(Sql("SELECT COUNT(*) FROM Costing WHERE WOEntry = 2")))
  End Sub

  <Fact>
  Public Sub ShowVendorInvoiceEditsTheHeaderAndGridAndSavesTheWorkorderOnOkay()
    Dim h As IEltaLio = Db.Host()
    Ui.When(Of EditVI)(
      Sub(f)
        Assert.Equal("Edit Vendor Invoice for Valley Toyota Parts", f.Text)
        Type(f.txtInvoiceNumber, "VT-5522")
        ' Changing the profit percent alone does not recompute existing costs: Rear Bumper Cover
        ' stays at 217 until its list changes.
        Type(f.txtProfitPct, "30")
        ' The grid's first row supplies the VendorInvoice, and the line is then found by its
        ' description.
        Dim l As VILine = Line(CType(f.gridLines.DataSource, VILines)(0).Parent, "Rear Bumper Cover")
        Assert.Equal(217D, l.Cost)
        ' The total is the sum of line costs; 182 belongs to the invoice's other line.
        Assert.Equal(217D + 182D, Amount(f))
        ' A returned line is locked.
        SelectRows(f.gridLines, Function(o) CType(o, VILine).IsReturned)
        ' BeginEdit returns False on a returned row, and its Return command is disabled, so it
        ' cannot be returned twice.
        Assert.False(View(f.gridLines).BeginEdit(True))
        Assert.False(Enabled(f, "Return"))
        SelectRows(f.gridLines, Function(o) o Is l)
        TypeIn(f.gridLines, "List", "300")
        TypeIn(f.gridLines, "QtyReceived", "2")
        TypeIn(f.gridLines, "PartNumber", "52159-XX")
        ' Typing a new list recomputes cost with the current 30% profit: 300 × 0.7 = 210. With
        ' quantity 2 the total becomes 2 × 210 + 182 = 602.
        Assert.Equal(210D, l.Cost)
        Assert.Equal(420D + 182D, Amount(f))
        f.btnOkay.PerformClick()
      End Sub)
    Ui.Run(Sub() h.ShowVendorInvoice(2, 3))
    Assert.Equal(30, CInt(Sql("SELECT ProfitPct FROM Costing WHERE InvoiceNo = 'VT-5522'")))
    Assert.Equal(210D, CDec(Sql("SELECT Cost FROM CostingLines WHERE CostingID = 3 AND QtyReceived = 2 AND List = 300 AND PartNumber = '52159-XX'")))
    ' On Okay the new part number is also written to the work order line item and the PO line
    ' behind this invoice line.
    Assert.Equal("52159-XX", Sql("SELECT PartNumber FROM LineItems WHERE WOID = 2 AND LineNumber = 1"))
    Assert.Equal("52159-XX", Sql("SELECT PartNumber FROM POLines WHERE POIndexNo = 5 AND LineNumber = 1"))
    ' An unknown invoice opens nothing.
    Ui.Run(Sub() h.ShowVendorInvoice(2, 99), 20)
  End Sub

  <Fact>
  Public Sub EditVIAddsLinesBackOrdersReturnsAndDeletesThem()
    Dim h As IEltaLio = Db.Host()
    Sql("UPDATE POLines SET IsBackOrdered = 0 WHERE POIndexNo = 5")
    Ui.When(Of EditVI)(
      Sub(f)
        Dim vi As VendorInvoice = CType(f.gridLines.DataSource, VILines)(0).Parent
        Ui.When(Of AddLineToVIPO)(Sub(a)
                                    ' The returned tail lamp may be received again.
                                    Assert.Equal(3, a.gridLines.RowCount)
                                    SelectRows(a.gridLines, Function(o) CType(o, Lineitem).LineNumber > 2)
                                    a.btnAdd.PerformClick()
                                  End Sub)
        ClickItem(f.ebarMain, "AddLine")
        ' Lines added from the work order take list less 20% as their cost, as when receiving.
        Assert.Equal(36D, Line(vi, "Trunk Emblem").Cost)
        Assert.Equal(132D, Line(vi, "Bumper Reinforcement").Cost)
        ' "Backorder" in the code and "BackOrder" in the designer are one item.
        SelectRows(f.gridLines, Function(o) o Is Line(vi, "Bumper Reinforcement"))
        ' BackOrder is enabled only for a line that came from a PO: Bumper Reinforcement has none,
        ' while Trunk Emblem is on PO 5.
        Assert.False(Enabled(f, "BackOrder"))
        SelectRows(f.gridLines, Function(o) o Is Line(vi, "Trunk Emblem"))
        Assert.True(Enabled(f, "BackOrder"))
        ClickItem(f.ebarMain, "BackOrder")
        ' Back-ordering takes the line off the invoice.
        Assert.Null(Line(vi, "Trunk Emblem"))
        Ui.When(Of AddNewLineToVIPO)(Sub(a)
                                       Type(a.txtDescription, "Shop Rags")
                                       Type(a.txtQty, "2")
                                       Type(a.txtList, "10")
                                       Type(a.txtCost, "7.5")
                                       a.btnOkay.PerformClick()
                                     End Sub)
        ClickItem(f.ebarMain, "AddNewLine")
        Dim rags As VILine = Line(vi, "Shop Rags")
        Assert.Equal(4 + 3 + 1, rags.LineNumber)
        ' A typed cost is kept as entered. It is not derived from the list of 10, which would give
        ' 8 at 20%.
        Assert.Equal(7.5D, rags.Cost)
        SelectRows(f.gridLines, Function(o) o Is rags)
        Choose(f.ebarMain, "Return", f.cmenuLIReturn, "Wrong Color")
        Assert.True(rags.IsReturned)
        SelectRows(f.gridLines, Function(o) o Is Line(vi, "Bumper Reinforcement"))
        ' The Delete key on the grid view removes the selected line from the invoice.
        Press(View(f.gridLines), Keys.Delete)
        Assert.Null(Line(vi, "Bumper Reinforcement"))
        f.btnOkay.PerformClick()
      End Sub)
    Ui.Run(Sub() h.ShowVendorInvoice(2, 3))
    Assert.Equal(3, CInt(Sql("SELECT COUNT(*) FROM CostingLines WHERE CostingID = 3")))
    Assert.True(CBool(Sql("SELECT IsReturned FROM CostingLines WHERE Description = 'Shop Rags'")))
    Assert.Equal("Wrong Color", Sql("SELECT Type FROM Returns WHERE Description = 'Shop Rags'"))
    Assert.True(CBool(Sql("SELECT IsBackOrdered FROM POLines WHERE Description = 'Trunk Emblem'")))
  End Sub

  <Fact>
  Public Sub EditVIAddsReturnsAndConvertsOtherCosts()
    Dim h As IEltaLio = Db.Host()
    ' Ties every other cost to the sample invoice number so that they show up in this invoice's
    ' misc grid and total.
    Sql("UPDATE OtherCosts SET InvoiceNo = 'VT-5521'")
    Ui.When(Of EditVI)(
      Sub(f)
        Dim wo As Workorder = CType(f.gridLines.DataSource, VILines)(0).Parent.Parent
        ' The 12.5 is the one other cost, Bumper Clips: quantity 10 × cost 1.25.
        Assert.Equal(455D + 12.5D, Amount(f))
        Ui.When(Of EditMiscCost)(Sub(m)
                                   Assert.Equal("VT-5521", m.txtInvoice.Text)
                                   Type(m.txtDescription, "Freight")
                                   Type(m.txtQty, "1")
                                   Type(m.txtCost, "20")
                                   Type(m.txtList, "25")
                                   m.btnOkay.PerformClick()
                                 End Sub)
        ClickItem(f.ebarMain, "AddOtherCost")
        Assert.Equal(2, f.gridMiscCosts.RowCount)
        ' The total grows by the new cost of 20, not by its list of 25.
        Assert.Equal(455D + 12.5D + 20D, Amount(f))
        SelectRows(f.gridMiscCosts, Function(o) CType(o, OtherCost).Description = "Bumper Clips")
        ClickItem(f.ebarMain, "ConvertOther")
        Assert.Equal(1, f.gridMiscCosts.RowCount)
        SelectRows(f.gridMiscCosts, Function(o) CType(o, OtherCost).Description = "Freight")
        Choose(f.ebarMain, "ReturnOther", f.mitemLIReturnDamaged)
        ' After the conversion, Freight is the only other cost left, so index 0 is it.
        Assert.True(wo.OtherCosts(0).IsReturned)
        f.btnOkay.PerformClick()
      End Sub)
    Ui.Run(Sub() h.ShowVendorInvoice(2, 3))
    Assert.Equal("Freight", Sql("SELECT Description FROM OtherCosts WHERE WOEntryNumber = 2 AND IsReturned = 1"))
    Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM OtherCosts")))
    Assert.Equal("Damaged", Sql("SELECT Type FROM Returns WHERE Description = 'Freight'"))
    Assert.Equal(7, CInt(Sql("SELECT LineNumber FROM CostingLines WHERE CostingID = 3 AND Description = 'Bumper Clips' AND List = 2 AND Cost = 1.25 AND QtyReceived = 10")))
  End Sub

  <Fact>
  Public Sub OkayOffersASupplementForChangedListPricesWhenTheCompanyAsks()
    Dim h As IEltaLio = Db.Host()
    ' With GenerateSupplement set, Okay asks whether to generate a supplement when a list price
    ' has changed.
    Sql("UPDATE CompanyInfo SET GenerateSupplement = 1")
    Ui.When(Of EditVI)(
      Sub(f)
        Dim vi As VendorInvoice = CType(f.gridLines.DataSource, VILines)(0).Parent
        SelectRows(f.gridLines, Function(o) o Is Line(vi, "Rear Bumper Cover"))
        TypeIn(f.gridLines, "List", "330")
        ' The answer is queued before Okay, which raises the prompt.
        Ui.Answer("Generate Supplement", DialogResult.Yes)
        f.btnOkay.PerformClick()
      End Sub)
    Ui.Run(Sub() h.ShowVendorInvoice(2, 3))
    ' Answering Yes writes supplement 1 with the new each price of 330 to the work order's line
    ' item 1.
    Assert.Equal(1, CInt(Sql("SELECT SupNumber1 FROM LineItems WHERE WOID = 2 AND LineNumber = 1")))
    Assert.Equal(330D, CDec(Sql("SELECT ActEach1 FROM LineItems WHERE WOID = 2 AND LineNumber = 1")))
  End Sub

  <Fact>
  Public Sub AnEmptyOrDuplicateInvoiceNumberIsRefusedAndF4ListsTheRule()
    Dim h As IEltaLio = Db.Host()
    InPartsManagement(h, 2,
      Sub(pm)
        pm.optViewVIs.Checked = True
        Ui.When(Of EditVI)(Sub(f)
                             ' Adding lines or other costs stays disabled until the invoice has a
                             ' number.
                             Assert.False(Enabled(f, "AddLine"))
                             Assert.False(Enabled(f, "AddOtherCost"))
                             ExpectMessage("This Vendor Invoice is invalid.")
                             f.btnOkay.PerformClick()
                             ' F4 lists the validation messages. They are joined here so that a
                             ' substring of any one of them can be found.
                             Assert.Contains("You must enter a value for Invoice Number", String.Join("|", F4(f)))
                             Type(f.txtInvoiceNumber, "VT-5521")
                             Assert.True(Enabled(f, "AddLine"))
                             ExpectMessage("This Vendor Invoice is invalid.")
                             f.btnOkay.PerformClick()
                             ' VT-5521 is the sample invoice's number, so it is refused as
                             ' non-unique.
                             Assert.Contains("non-unique invoice number", String.Join("|", F4(f)))
                             f.btnCancel.PerformClick()
                           End Sub)
        Choose(pm.ebarMain, "AddVendorInvoice", pm.mitemAddVendor, "Valley Toyota Parts")
        ' Neither refused invoice was kept; only the sample one remains.
        Assert.Equal(1, pm.gridLines.RowCount)
        pm.btnCancel.PerformClick()
      End Sub)
  End Sub

End Class
