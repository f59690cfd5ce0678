Imports System.Reflection
Imports EltaLio.Core.Reports

''' <summary>
''' The purchase order jobs (order, add lines, edit, mark sent, print) as a user does them in
''' Parts Management and EditPO, then the rules they rest on.
''' </summary>
Public Class PurchaseOrderTests

  ''' <summary>
  ''' These are non-public instance members; ExpectPreview uses them to read the private mPO field
  ''' of a PurchaseOrderForm.
  ''' </summary>
  Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

#Region " Acting as the user "

  Private Shared Function Line(ByVal n As Integer) As Func(Of Object, Boolean)
    ' The TypeOf check makes the predicate return false, instead of throwing, on rows that are not
    ' line items, such as orders and PO lines in the POs view.
    Return Function(o) TypeOf o Is Lineitem AndAlso CType(o, Lineitem).LineNumber = n
  End Function

  Private Shared Function Wo(ByVal f As PartsManagement) As Workorder
    ' Casts the grid's DataSource to Lineitems, so it works only while the lines view is shown and
    ' at least one line exists. The first line's Parent is the work order being edited.
    Return CType(f.gridLines.DataSource, Lineitems)(0).Parent
  End Function

  ''' <summary>The preview shows this order's form, renders and is closed.</summary>
  Private Shared Sub ExpectPreview(ByVal number As String)
    ' Must be called before the click that opens the preview. The order number is read from the
    ' document's private mPO field, Refresh makes the preview render so a rendering fault fails
    ' the test, and Close ends the window.
    Ui.When(Of frmPreview)(Sub(p)
                             Assert.Equal(number, CType(GetType(PurchaseOrderForm).GetField("mPO", Hidden).GetValue(p.Document), PurchaseOrder).Number)
                             p.preview.Refresh()
                             p.Close()
                           End Sub)
  End Sub

  Private Shared Function PdfCount() As Integer
    ' Printed orders are detected by this count growing.
    Return ReportTests.Pdfs().Length
  End Function

#End Region

#Region " Jobs "

  <Fact>
  Public Sub OrderingFromAPreferredVendorNumbersTheNewPOFromTheCounterAndApplySavesIt()
    Dim h As IEltaLio = Db.Host()
    InPartsManagement(h, 1, Sub(f)
                              Assert.Equal(2, Pick(f.gridLines, Function(o) TypeOf o Is Lineitem AndAlso CType(o, Lineitem).LineNumber <= 2))
                              ' This is registered before Choose, whose menu path opens EditPO.
                              ' The new number 1001 comes from the POStart counter, and the due
                              ' date is three days out.
                              Ui.When(Of EditPO)(Sub(e)
                                                   Assert.Equal("1001", e.txtPONumber.Text)
                                                   Assert.Equal("Parts Counter", e.txtAttention.Text)
                                                   Assert.Equal(Today.AddDays(3), CDate(e.dtpDue.Text))
                                                   Assert.StartsWith("Questions about this order", e.txtPOManager.Text)
                                                   e.btnOkay.PerformClick()
                                                 End Sub)
                              Choose(f.ebarMain, "Order", f.cmenuLIOrder, "From a Preferred Vendor", "Metro Ford Parts")
                              Assert.Equal("1001", Wo(f).Lineitems(0).PONumber)
                              f.btnApply.PerformClick()
                              f.btnCancel.PerformClick()
                            End Sub)
    ' Apply stored the order before Cancel: two PO lines under order 1001, for vendor 3 and work
    ' order 1, with attention to Parts Counter.
    Assert.Equal(2, CInt(Db.Scalar("SELECT COUNT(*) FROM POLines L JOIN PurchaseOrders P ON P.POIndex = L.POIndexNo WHERE P.PONum = '1001' AND P.VendorID = 3 AND P.WOEntry = 1 AND P.AttnTo = 'Parts Counter'")))
    ' The POStart counter is moved on to the number just used.
    Assert.Equal("1001", Db.Scalar("SELECT Description FROM AutoLook WHERE Type = 'POStart'"))
  End Sub

  <Fact>
  Public Sub OrderingFromAnyVendorNumbersTheNewPOFromTheWorkorderAndCancelUndoesIt()
    Dim h As IEltaLio = Db.Host()
    Db.Scalar("UPDATE AutoLook SET Description = '3' WHERE Type = 'POPrefix'")
    ' WOPO numbers the new order from work order 2 instead of the counter. Work order 2 already
    ' has an order, so the new one takes the "-1" suffix.
    Db.Scalar("UPDATE AutoLook SET Description = 'WOPO' WHERE Type = 'POStart'")
    InPartsManagement(h, 2, Sub(f)
                              Pick(f.gridLines, Line(4))
                              Ui.When(Of EditPO)(Sub(e)
                                                   Assert.Equal("Gar1002-1", e.txtPONumber.Text)
                                                   Assert.Equal("Sales Desk", e.txtAttention.Text)
                                                   e.btnCancel.PerformClick()
                                                 End Sub)
                              Choose(f.ebarMain, "Order", f.cmenuLIOrder, "From Any Vendor", "Ace Aftermarket Supply")
                              Dim w As Workorder = Wo(f)
                              Assert.Equal(1, w.PurchaseOrders.Count)
                              Assert.Equal("", w.Lineitems(3).PONumber)
                              Assert.False(f.btnApply.Enabled)
                              f.btnCancel.PerformClick()
                            End Sub)
    ' Work-order numbering leaves the POStart setting untouched.
    Assert.Equal("WOPO", Db.Scalar("SELECT Description FROM AutoLook WHERE Type = 'POStart'"))
  End Sub

  <Fact>
  Public Sub LinesAreAddedToAnExistingPOFromTheOrderMenuAndFromEditPOsAddLine()
    Dim h As IEltaLio = Db.Host()
    For Each d As String In {"Trunk Lid Seal", "Bumper Bracket"}
      ' Two unordered lines, both numbered 5, give AddLineToVIPO something to offer. Their part
      ' numbers are the first four letters of each description.
      Db.Scalar("INSERT INTO LineItems (WOID, LineNumber, Description, GLCode1, EstQty1, EstEach1, EstAmount1, PartNumber, Type, Revision, Status, Returned) VALUES (2, 5, @p0, 'PA', 1, 20, 20, @p1, 'OEM', 0, '', 0)", d, d.Substring(0, 4))
    Next
    InPartsManagement(h, 2, Sub(f)
                              Pick(f.gridLines, Line(4))
                              Choose(f.ebarMain, "Order", f.cmenuLIOrder, "On an Existing Purchase Order", "1000 - Valley Toyota Parts")
                              Dim w As Workorder = Wo(f)
                              Assert.Equal("1000", w.Lineitems(3).PONumber)
                              Assert.Equal(4, w.PurchaseOrders(0).Lines.Count)
                              f.optViewPOs.Checked = True
                              Pick(f.gridLines, Function(o) TypeOf o Is PurchaseOrder)
                              ' The registrations are nested: AddLineToVIPO is set up before
                              ' EditPO's Add button opens it, and EditPO is set up before the
                              ' double-click on the order row.
                              Ui.When(Of EditPO)(Sub(e)
                                                   Ui.When(Of AddLineToVIPO)(Sub(a)
                                                                               Assert.Equal(2, Pick(a.gridLines, Function(o) True))
                                                                               a.btnAdd.PerformClick()
                                                                             End Sub)
                                                   e.btnAdd.PerformClick()
                                                   ' The two inserted lines take the order from four
                                                   ' lines to six.
                                                   Assert.Equal(6, w.PurchaseOrders(0).Lines.Count)
                                                   e.btnOkay.PerformClick()
                                                 End Sub)
                              Raise(f.gridLines, "OnDoubleClick", EventArgs.Empty)
                              f.btnOkay.PerformClick()
                            End Sub)
    ' POIndex 5 is order 1000 of work order 2, and Okay saved all six of its lines.
    Assert.Equal(6, CInt(Db.Scalar("SELECT COUNT(*) FROM POLines WHERE POIndexNo = 5")))
  End Sub

  <Fact>
  Public Sub ShowPurchaseOrderEditsThePOAndItsLinesAndOkaySavesTheWorkorder()
    Dim h As IEltaLio = Db.Host()
    Ui.When(Of EditPO)(Sub(e)
                         Assert.Equal("1000", e.txtPONumber.Text)
                         e.txtAttention.Text = "Sam Counter"
                         e.txtPOManager.Text = "Call Pat"
                         e.txtDeliveryNotes.Text = "Front door"
                         e.txtPONotes.Text = "Rush"
                         ' Pushes the typed header values through validation before the grid edits
                         ' and Okay.
                         e.ValidateChildren()
                         Dim emblem As Func(Of Object, Boolean) = Function(o) CType(o, POLine).Description = "Trunk Emblem"
                         TypeIn(e.gridLines, emblem, "PartNumber", "75441-XX")
                         TypeIn(e.gridLines, emblem, "Type", "A/M")
                         TypeIn(e.gridLines, emblem, "Notes", "Call first")
                         Pick(e.gridLines, Function(o) CType(o, POLine).Description = "Tail Lamp RH")
                         Press(View(e.gridLines), Keys.Delete)
                         e.btnOkay.PerformClick()
                       End Sub)
    Ui.Run(Sub() h.ShowPurchaseOrder(2, 5))
    ' The text columns are cast to varchar(50) before being joined with '|'.
    Assert.Equal("Sam Counter|Front door|Rush", Db.Scalar("SELECT AttnTo + '|' + CAST(DeliveryNote AS varchar(50)) + '|' + CAST(PONotes AS varchar(50)) FROM PurchaseOrders WHERE POIndex = 5"))
    ' The manager text is stored as a Notes row with Process POContact, not on the order itself.
    Assert.Equal("Call Pat", Db.Scalar("SELECT CAST(Notes AS varchar(50)) FROM Notes WHERE Process = 'POContact'"))
    ' Three lines minus the deleted Tail Lamp RH leaves two.
    Assert.Equal(2, CInt(Db.Scalar("SELECT COUNT(*) FROM POLines WHERE POIndexNo = 5")))
    Assert.Equal("75441-XX|A/M|Call first", Db.Scalar("SELECT PartNumber + '|' + Type + '|' + CAST(LineNotes AS varchar(50)) FROM POLines WHERE Description = 'Trunk Emblem'"))
    Assert.Equal("75441-XX", Db.Scalar("SELECT PartNumber FROM LineItems WHERE WOID = 2 AND LineNumber = 3"))
    ' An order that is not on the work order opens nothing (an opened window would time out here).
    Ui.Run(Sub() h.ShowPurchaseOrder(2, 99), 20)
  End Sub

  <Fact>
  Public Sub MarkingAPOSentByFaxRecordsTheMethodAndTodayWithTheWorkorder()
    Dim h As IEltaLio = Db.Host()
    InPartsManagement(h, 2, Sub(f)
                              f.optViewPOs.Checked = True
                              Pick(f.gridLines, Function(o) TypeOf o Is PurchaseOrder)
                              Choose(f.ebarMain, "MarkPOSent", f.cmenuPOSent, "By Fax")
                              f.btnOkay.PerformClick()
                            End Sub)
    ' Confirmation holds the chosen method followed by today's short date.
    Assert.Equal("By Fax " & Today.ToShortDateString, Db.Scalar("SELECT Confirmation FROM PurchaseOrders WHERE POIndex = 5"))
  End Sub

  <Fact>
  Public Sub POsArePreviewedFromTheLinesThePOViewAndEditPOAndSeveralArePrinted()
    Dim h As IEltaLio = Db.Host()
    Dim pdfs As Integer = PdfCount()
    InPartsManagement(h, 2, Sub(f)
                              Pick(f.gridLines, Line(1))
                              ExpectPreview("1000")
                              ClickItem(f.ebarMain, "PrintPOs")
                              Pick(f.gridLines, Line(4))
                              Ui.When(Of EditPO)(Sub(e)
                                                   ExpectPreview("1001")
                                                   e.btnPrintPO.PerformClick()
                                                   e.btnOkay.PerformClick()
                                                 End Sub)
                              Choose(f.ebarMain, "Order", f.cmenuLIOrder, "From Any Vendor", "Ace Aftermarket Supply")
                              f.optViewPOs.Checked = True
                              Pick(f.gridLines, Function(o) TypeOf o Is PurchaseOrder AndAlso CType(o, PurchaseOrder).Number = "1000")
                              ExpectPreview("1000")
                              ClickItem(f.ebarMain, "PrintPOs")
                              ' With both orders picked, PrintPOs opens no preview and prints the
                              ' two orders to PDF files instead.
                              Assert.Equal(2, Pick(f.gridLines, Function(o) TypeOf o Is PurchaseOrder))
                              ClickItem(f.ebarMain, "PrintPOs")
                              ' Cancel asks whether to save, and No discards the new order.
                              Ui.Answer("Save Changes", DialogResult.No)
                              f.btnCancel.PerformClick()
                            End Sub)
    ' The files may appear after the form closes, so the count is checked every half second for up
    ' to 30 seconds. It must then be exactly two more than before.
    Dim until As Date = Now.AddSeconds(30)
    While PdfCount() < pdfs + 2 AndAlso Now < until
      Threading.Thread.Sleep(500)
    End While
    Assert.Equal(pdfs + 2, PdfCount())
  End Sub

  <Fact>
  Public Sub ABlankedPONumberIsRefusedAtSaveAndF4ListsTheRule()
    Dim h As IEltaLio = Db.Host()
    InPartsManagement(h, 1, Sub(f)
                              Pick(f.gridLines, Line(1))
                              Ui.When(Of EditPO)(Sub(e)
                                                   e.txtPONumber.Text = ""
                                                   e.ValidateChildren()
                                                   ' The blanked number fails validation and heads the
                                                   ' F4 list of rule messages.
                                                   Assert.Equal("You must enter a value for PO Number", F4(e)(0))
                                                   e.btnOkay.PerformClick()
                                                 End Sub)
                              Choose(f.ebarMain, "Order", f.cmenuLIOrder, "From a Preferred Vendor", "Metro Ford Parts")
                              ' Each answer is registered before the click that raises its
                              ' message: OK when Apply is refused, then No to saving on Cancel.
                              Ui.Answer("", DialogResult.OK)
                              f.btnApply.PerformClick()
                              Ui.Answer("Save Changes", DialogResult.No)
                              f.btnCancel.PerformClick()
                            End Sub)
    ' Neither Apply nor Cancel stored an order for work order 1.
    Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM PurchaseOrders WHERE WOEntry = 1")))
  End Sub

#End Region

#Region " Rules "

  <Fact>
  Public Sub PONumbersFollowThePrefixAndStartSetup()
    Db.Host()
    Ui.Run(Sub()
             Dim metro As IProfileVendor = Profile.GetProfile(3)
             Dim w As Workorder = Workorder.GetWorkorder(2)
             ' A text prefix goes before the counter, and the counter counts on from its own number.
             Db.Scalar("UPDATE AutoLook SET Description = 'EL-' WHERE Type = 'POPrefix'")
             ' Work order 2 already holds order 1000, so the second order added here is item 2.
             w.PurchaseOrders.Add(w, metro)
             w.PurchaseOrders.Add(w, metro)
             Assert.Equal("EL-1002", w.PurchaseOrders(2).Number)
             ' Work-order numbers: the plain number on a work order without POs, else "-n" past the numbers in use.
             Db.Scalar("UPDATE AutoLook SET Description = 'None' WHERE Type = 'POPrefix'")
             Db.Scalar("UPDATE AutoLook SET Description = 'WOPO' WHERE Type = 'POStart'")
             ' Renaming item 1 to 1002-3 makes 3 the highest suffix in use, so the next order gets
             ' 1002-4.
             w.PurchaseOrders(1).Number = "1002-3"
             w.PurchaseOrders.Add(w, metro)
             Assert.Equal("1002-4", w.PurchaseOrders(3).Number)
             Dim w1 As Workorder = Workorder.GetWorkorder(1)
             w1.PurchaseOrders.Add(w1, metro)
             Assert.Equal("1001", w1.PurchaseOrders(0).Number)
           End Sub)
  End Sub

  <Fact>
  Public Sub ThePOActionsFollowTheSelection()
    Dim h As IEltaLio = Db.Host()
    InPartsManagement(h, 2, Sub(f)
                              Dim items As Janus.Windows.ExplorerBar.ExplorerBarItemCollection = f.ebarMain.Groups("LineItems").Items
                              Pick(f.gridLines, Line(1))
                              Assert.True(items("PrintPOs").Enabled AndAlso Not items("Order").Enabled)
                              Pick(f.gridLines, Line(4))
                              Assert.True(items("Order").Enabled AndAlso Not items("PrintPOs").Enabled)
                              ' Picking every line that has a PO number turns PrintPOs off.
                              Pick(f.gridLines, Function(o) TypeOf o Is Lineitem AndAlso CType(o, Lineitem).PONumber <> "")
                              Assert.False(items("PrintPOs").Enabled)
                              f.optViewPOs.Checked = True
                              items = f.ebarMain.Groups("PurchaseOrders").Items
                              Pick(f.gridLines, Function(o) TypeOf o Is PurchaseOrder)
                              ' In the POs view, an order row allows marking sent and printing,
                              ' while a back-ordered PO line allows only receiving.
                              Assert.True(items("MarkPOSent").Enabled AndAlso items("PrintPOs").Enabled AndAlso Not items("ReceiveParts").Enabled)
                              Pick(f.gridLines, Function(o) TypeOf o Is POLine AndAlso CType(o, POLine).IsBackOrdered)
                              Assert.True(items("ReceiveParts").Enabled AndAlso Not items("MarkPOSent").Enabled AndAlso Not items("PrintPOs").Enabled)
                              f.btnCancel.PerformClick()
                            End Sub)
  End Sub

#End Region

End Class
