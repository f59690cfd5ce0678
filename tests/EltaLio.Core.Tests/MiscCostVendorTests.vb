''' <summary>
''' Misc costs and adding a vendor in Parts Management, entered through IEltaLio.ShowPartsManagement;
''' with the vendor menu dispatch (menu captions from LanguageService, AddNewVendor choosing on the caption).
''' </summary>
Public Class MiscCostVendorTests

  ''' <summary>Opens work order 2 in Parts Management, runs act there, then closes it (unsaved changes dropped).</summary>
  Private Shared Sub OnParts(ByVal act As Action(Of PartsManagement))
    ' Every test here uses work order entry 2 on a fresh catalog. The Finally still closes the
    ' window when act throws, so a failing test does not leave the modal window open.
    InPartsManagement(Db.Host(), 2, Sub(f)
                                      Try
                                        act(f)
                                      Finally
                                        ' An enabled Apply means there are unsaved changes, so
                                        ' closing asks Save Changes, and No drops them. The answer
                                        ' is queued before the next line because that line starts
                                        ' the close.
                                        If f.btnApply.Enabled Then Ui.Answer("Save Changes", DialogResult.No)
                                        ' Setting DialogResult on the modal window closes it. This
                                        ' ends the ShowPartsManagement call that InPartsManagement
                                        ' made.
                                        f.DialogResult = DialogResult.Cancel
                                      End Try
                                    End Sub)
  End Sub

  ''' <summary>Types into each box in turn (control, text, control, text, ...), moving the focus as the Tab key does.</summary>
  Private Shared Sub Type(ParamArray ByVal boxesAndTexts() As Object)
    ' Even indexes hold controls and odd indexes hold their texts, so an odd-length list fails at
    ' i + 1. Each box is focused first, so the box left behind runs its leave and validation
    ' handlers as Tab would.
    For i As Integer = 0 To boxesAndTexts.Length - 1 Step 2
      CType(boxesAndTexts(i), Control).Focus()
      CType(boxesAndTexts(i), Control).Text = CStr(boxesAndTexts(i + 1))
    Next
  End Sub

  Private Shared Sub Click(ByVal b As Button)
    ' Focusing the button first moves the focus off the last edited box. Its validation then runs
    ' before the click, as with a real mouse click.
    b.Focus()
    b.PerformClick()
  End Sub

  Private Shared Function Costs(ByVal f As PartsManagement) As OtherCosts
    ' Callers select optViewMiscs first, because the cast expects the misc costs list to be the
    ' grid's data source.
    Return CType(f.gridLines.DataSource, OtherCosts)
  End Function

  <Fact>
  Public Sub AddMiscCostOpensATodayCostWithTheDefaultGLCodeFromEachMenuAndOkayKeepsItForTheSave()
    OnParts(Sub(f)
              ' The misc costs view puts the OtherCosts list behind the grid, which Costs reads.
              f.optViewMiscs.Checked = True
              Dim before As Integer = Costs(f).Count
              ' Each Ui.When is queued just before the Choose whose dialog it answers. This first
              ' one checks a new cost's defaults: today's date, the parts GL code, no vendor and a
              ' disabled invoice box.
              Ui.When(Of EditMiscCost)(Sub(m)
                                        Assert.Equal("New Miscellaneous Cost", m.Text)
                                        Assert.Equal(Date.Today, CDate(m.dtpOtherDate.Value))
                                        Assert.Equal("PA - Parts", m.cboGLCodes.Text)
                                        Assert.Equal("", m.lblVendorValue.Text)
                                        Assert.False(m.txtInvoice.Enabled)
                                        Type(m.txtDescription, "Shop Rags", m.txtQty, "2", m.txtCost, "3.5", m.txtList, "5")
                                        Click(m.btnOkay)
                                      End Sub)
              ' With no path, Choose clicks mitemAddMiscNoVendor itself after closing the
              ' popped-up menu.
              Choose(f.ebarMain, "AddMiscCost", f.mitemAddMiscNoVendor)
              Ui.When(Of EditMiscCost)(Sub(m)
                                        Assert.Equal("Metro Ford Parts", m.lblVendorValue.Text)
                                        Type(m.txtDescription, "Clip Kit", m.txtQty, "1", m.txtCost, "12")
                                        Click(m.btnOkay)
                                      End Sub)
              ' The vendor submenu entry is found by its caption, and the dialog then shows that
              ' vendor as the cost's vendor.
              Choose(f.ebarMain, "AddMiscCost", f.mitemAddMiscVendor, "Metro Ford Parts")
              Ui.When(Of EditMiscCost)(Sub(m)
                                        Assert.Equal("Valley Toyota Parts", m.lblVendorValue.Text)
                                        ' Cancel drops this third cost, so only two are added.
                                        Click(m.btnCancel)
                                      End Sub)
              Choose(f.ebarMain, "AddMiscCost", f.mitemAddMiscPrefVendor, "Valley Toyota Parts")
              ' This only checks that the preferred vendor submenu offers the other vendor exactly
              ' once; nothing is clicked.
              MenuEntry(f.mitemAddMiscPrefVendor, "Metro Ford Parts")
              ' Both the list and the grid's rows grow by two, so the grid shows the added costs
              ' before any save.
              Assert.Equal(before + 2, Costs(f).Count)
              Assert.Equal(before + 2, f.gridLines.RowCount)
              f.btnApply.PerformClick()
            End Sub)
    ' Three rows: the one sample misc cost plus the two that Apply saved.
    Assert.Equal(3, CInt(Db.Scalar("SELECT COUNT(*) FROM OtherCosts WHERE WOEntryNumber = 2")))
    ' The no-vendor cost is stored with an empty invoice, VendorID 0 and GL code PA, taken from
    ' the default PA - Parts entry.
    Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM OtherCosts WHERE Description = 'Shop Rags' AND Qty = 2 AND Cost = 3.5 AND List = 5 AND GLCode = 'PA' AND InvoiceNo = '' AND VendorID = 0")))
    ' VendorID 3 is the profile number of the vendor chosen by caption on the vendor menu.
    Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM OtherCosts WHERE Description = 'Clip Kit' AND Cost = 12 AND VendorID = 3")))
    Assert.Equal(Date.Today, CDate(Db.Scalar("SELECT OtherDate FROM OtherCosts WHERE Description = 'Clip Kit'")))
  End Sub

  <Fact>
  Public Sub DoubleClickEditsAMiscCostReturnMiscCostReturnsItAndDeleteMiscCostRemovesIt()
    OnParts(Sub(f)
              f.optViewMiscs.Checked = True
              ' Row 0 is the single sample misc cost; after the delete below, the list is empty.
              Dim g As DataGridView = View(f.gridLines)
              g.Rows(0).Selected = True
              Ui.When(Of EditMiscCost)(Sub(m)
                                        Assert.Equal("Edit Miscellaneous Cost", m.Text)
                                        Assert.Equal("Bumper Clips", m.txtDescription.Text)
                                        Assert.Equal("ACE-100", m.txtInvoice.Text)
                                        Assert.Equal("Ace Aftermarket Supply", m.lblVendorValue.Text)
                                        Type(m.txtQty, "12")
                                        Click(m.btnOkay)
                                      End Sub)
              ' The double-click lands 3 pixels inside the first cell of row 0, the way a mouse
              ' would reach it.
              Dim r As Drawing.Rectangle = g.GetCellDisplayRectangle(0, 0, False)
              Raise(g, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, r.X + 3, r.Y + 3, 0))
              f.btnApply.PerformClick()
              ' Apply saves at once, so the new quantity is in the database while the window is
              ' still open.
              Assert.Equal(12, CInt(Db.Scalar("SELECT Qty FROM OtherCosts WHERE Description = 'Bumper Clips'")))
              ' Before each later action the view is selected and row 0 picked again.
              f.optViewMiscs.Checked = True
              View(f.gridLines).Rows(0).Selected = True
              ' A misc cost return uses mitemLIReturnDamaged directly, with no submenu.
              Choose(f.ebarMain, "ReturnMiscCost", f.mitemLIReturnDamaged)
              f.btnApply.PerformClick()
              ' One query checks four fields joined by bars: type, the cost's invoice, vendor
              ' profile number 5 and GL code.
              Assert.Equal("Damaged|ACE-100|5|PA", CStr(Db.Scalar("SELECT Type + '|' + VendorInvoice + '|' + CAST(VendorID AS varchar(5)) + '|' + GLCode FROM Returns WHERE Description = 'Bumper Clips'")))
              Assert.True(CBool(Db.Scalar("SELECT IsReturned FROM OtherCosts WHERE Description = 'Bumper Clips'")))
              f.optViewMiscs.Checked = True
              View(f.gridLines).Rows(0).Selected = True
              ' No answer is queued before this click, so the delete runs without any message box.
              ClickItem(f.ebarMain, "DeleteMiscCost")
              Assert.Equal(0, Costs(f).Count)
              f.btnApply.PerformClick()
            End Sub)
    ' After Apply the work order has no misc costs left.
    Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM OtherCosts WHERE WOEntryNumber = 2")))
  End Sub

  <Fact>
  Public Sub AMiscCostWithoutDescriptionIsRefusedAndF4ListsTheRule()
    OnParts(Sub(f)
              f.optViewMiscs.Checked = True
              Ui.When(Of EditMiscCost)(Sub(m)
                                        ' The message is queued before Okay. ExpectMessage checks
                                        ' only that the text starts this way and answers OK.
                                        ExpectMessage("This Other Cost entry is invalid. Please check your entries and try again. Press F4")
                                        Click(m.btnOkay)
                                        ' After the refusal the dialog stays open, so F4 can still
                                        ' open its errors list.
                                        Assert.True(m.Visible)
                                        ' The errors list names exactly one rule, the missing
                                        ' description.
                                        Assert.Equal(New String() {"You must enter a value for Description"}, F4(m).ToArray)
                                        Click(m.btnCancel)
                                      End Sub)
              Choose(f.ebarMain, "AddMiscCost", f.mitemAddMiscNoVendor)
              ' The cancelled dialog added nothing, and the count stays at the one sample cost.
              Assert.Equal(1, Costs(f).Count)
            End Sub)
  End Sub

  ''' <summary>The new vendor is in the Add Misc Cost menu's vendor list the next time it pops up.</summary>
  Private Shared Sub Offered(ByVal f As PartsManagement, ByVal name As String)
    ' Choose with a context menu and no path only pops it up and closes it, because MenuEntry
    ' returns the menu itself and that is no MenuItem to click. MenuEntry then requires exactly
    ' one vendor entry with this name.
    f.optViewMiscs.Checked = True
    Choose(f.ebarMain, "AddMiscCost", f.cmenuAddMisc)
    MenuEntry(f.mitemAddMiscVendor, name)
  End Sub

  <Fact>
  Public Sub QuickAddVendorRefusesAnExistingNameThenInsertsTheVendorWhichTheMenusOfferAtOnce()
    OnParts(Sub(f)
              f.optViewPOs.Checked = True
              Ui.When(Of QuickAddVendor)(Sub(q)
                                          ' Add stays disabled until a name is typed.
                                          Assert.False(q.cmdAddVendor.Enabled)
                                          ' The existing name brings up Vendor Exists, which gives
                                          ' the existing vendor's profile number.
                                          Ui.Answer("Vendor Exists", DialogResult.OK, Sub(b) Assert.Equal("Vendor 'Ace Aftermarket Supply' exists under profile number 5", Said(b)))
                                          Type(q.txtVendorName, "Ace Aftermarket Supply")
                                          ' Moving the focus to Add runs the name check. After the
                                          ' box is answered the focus stays in the name box, as
                                          ' Assert.Same checks.
                                          q.cmdAddVendor.Focus()
                                          Assert.Same(q.txtVendorName, q.ActiveControl)
                                          ' A new name passes the check, and Add inserts the
                                          ' vendor.
                                          Type(q.txtVendorName, "Route 9 Auto Glass")
                                          Click(q.cmdAddVendor)
                                        End Sub)
              ' The AddVendor item's QuickAddVendor entry opens the short dialog.
              Choose(f.ebarMain, "AddVendor", f.QuickAddVendor)
              ' The vendor is stored as an active profile of type Vendor.
              Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM Profile WHERE LastName = 'Route 9 Auto Glass' AND Type = 'Vendor' AND Inactive = 0")))
              Offered(f, "Route 9 Auto Glass")
            End Sub)
  End Sub

  <Fact>
  Public Sub AddVendorChecksThePhoneAndStoresEveryFieldWithTheStateFromStateList()
    ' AddVendor fills its state list from stateList.txt in the application folder. The three codes
    ' written here become the three combo items, and the free-text state box is hidden.
    Dim states As String = IO.Path.Combine(Application.StartupPath, "stateList.txt")
    IO.File.WriteAllText(states, "IL,IN,WI")
    Try
      OnParts(Sub(f)
                f.optViewVIs.Checked = True
                Ui.When(Of AddVendor)(Sub(v)
                                       Assert.Equal(3, v.cboStates.Items.Count)
                                       Assert.False(v.txtState.Visible)
                                       Type(v.txtVendorName, "Route 9 Auto Glass", v.txtAddress1, "9 Route Nine", v.txtAddress2, "Unit B", v.txtCity, "Joliet")
                                       v.cboStates.Focus()
                                       ' Index 1 picks the second code, the one expected in
                                       ' Add1State below.
                                       v.cboStates.SelectedIndex = 1
                                       v.cboStates.DroppedDown = False
                                       ' Leaving a five-digit phone box for the e-mail box brings
                                       ' up Phone Number Invalid and puts the focus back on the
                                       ' phone box.
                                       Ui.Answer("Phone Number Invalid", DialogResult.OK, Sub(b) Assert.Equal("The phone number must be >6 and <11 numbers in length.", Said(b)))
                                       Type(v.txtZipCode, "60431", v.txtPhone, "12345", v.txtEmailAddress, "")
                                       Assert.Same(v.txtPhone, v.ActiveControl)
                                       ' Ten digits fall within the allowed length of 7 to 10 and
                                       ' pass.
                                       Type(v.txtPhone, "5551234567", v.txtEmailAddress, "glass@route9.example", v.txtProfitPercent, "15",
                                            v.txtTerms, "Net 15", v.txtInvoicesDueIn, "20", v.txtPOsDueIn, "5")
                                       Click(v.cmdAddVendor)
                                       ' Add formats the ten digits as (555) 123-4567, and that
                                       ' form is also what gets stored.
                                       Assert.Equal("(555) 123-4567", v.txtPhone.Text)
                                     End Sub)
                Choose(f.ebarMain, "AddVendor", f.AddVendor)
                ' One query checks every field in order. The profit percent goes to
                ' GLDiscountLevel, invoices due in to DueDays and POs due in to DaysTillLate, and
                ' Inactive is 0.
                Assert.Equal("Route 9 Auto Glass|(555) 123-4567|9 Route Nine|Unit B|Joliet|IN|60431|glass@route9.example|15|Net 15|20|5|0",
                  CStr(Db.Scalar("SELECT SortName + '|' + PhonNum1 + '|' + Add1L1 + '|' + Add1L2 + '|' + Add1City + '|' + Add1State + '|' + Add1Zip + '|' + ProfileEA + '|' + " &
                    "CAST(GLDiscountLevel AS varchar(9)) + '|' + Terms + '|' + CAST(DueDays AS varchar(9)) + '|' + CAST(DaysTillLate AS varchar(9)) + '|' + CAST(Inactive AS varchar(1)) FROM Profile WHERE LastName = 'Route 9 Auto Glass' AND Type = 'Vendor'")))
                ' The vendor added through the full dialog is offered in the Add Misc Cost menu as
                ' well.
                Offered(f, "Route 9 Auto Glass")
              End Sub)
    Finally
      ' The state list is removed even when the test fails, so no other test finds it.
      IO.File.Delete(states)
    End Try
  End Sub

  <Fact>
  Public Sub AfterEitherVendorDialogPartsManagementStaysUsableAndOrdersFromTheNewVendor()
    OnParts(Sub(f)
              f.optViewPOs.Checked = True
              Ui.When(Of QuickAddVendor)(Sub(q)
                                          Type(q.txtVendorName, "Quick Parts Co")
                                          Click(q.cmdAddVendor)
                                        End Sub)
              Choose(f.ebarMain, "AddVendor", f.QuickAddVendor)
              ' The window is enabled again once the quick dialog closes.
              Assert.True(f.Enabled)
              Ui.When(Of AddVendor)(Sub(v)
                                     ' The full dialog accepts a vendor with only a name and an
                                     ' empty address.
                                     Type(v.txtVendorName, "Full Parts Co", v.txtAddress1, "")
                                     Click(v.cmdAddVendor)
                                   End Sub)
              Choose(f.ebarMain, "AddVendor", f.AddVendor)
              Assert.True(f.Enabled)
              f.optViewWOs.Checked = True
              Pick(f.gridLines, Function(o) TypeOf o Is Lineitem AndAlso CType(o, Lineitem).LineNumber = 4)
              ' Okay closes the EditPO that ordering opens and keeps the new PO.
              Ui.When(Of EditPO)(Sub(e) e.btnOkay.PerformClick())
              ' The path goes into the From Any Vendor submenu and then picks the new vendor's
              ' caption, which shows that the quick vendor is offered for ordering.
              Choose(f.ebarMain, "Order", f.cmenuLIOrder, "From Any Vendor", "Quick Parts Co")
              f.btnApply.PerformClick()
            End Sub)
    ' Joining VendorID to ProfileNumber finds exactly one saved PO for the new vendor.
    Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM PurchaseOrders P JOIN Profile V ON V.ProfileNumber = P.VendorID WHERE V.LastName = 'Quick Parts Co'")))
    Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM Profile WHERE LastName = 'Full Parts Co' AND Type = 'Vendor'")))
  End Sub

End Class
