Imports System.Linq
Imports Janus.Windows.ExplorerBar
Imports Janus.Windows.GridEX

''' <summary>
''' Parts Management jobs through VBExtender.ShowPartsManagement on the sample
''' data: work order 1002 (entry 2) has PO 1000 (lines 1-2 received on invoice VT-5521, line 2 returned,
''' line 3 back ordered), one misc cost and one return.
''' </summary>
Public Class PartsManagementTests

#Region " Helpers "
  ''' <summary>
  ''' The row is found by comparing its data object by reference with o. The cell text is what the
  ''' grid shows under key, and Nothing comes back when o is not among the rows.
  ''' </summary>
  Private Shared Function Cell(ByVal f As PartsManagement, ByVal o As Object, ByVal key As String) As String
    For Each r As DataGridViewRow In View(f.gridLines).Rows
      If CType(r.Tag, GridEXRow).DataRow Is o Then Return CType(r.Tag, GridEXRow).Cells(key).Text
    Next
    Return Nothing
  End Function

  Private Shared Function Wo(ByVal col As String) As String
    ' col is pasted into the SQL, and the result is read as text from work order entry 2.
    Return CStr(Db.Scalar("SELECT " & col & " FROM WorkOrder WHERE EntryNumber = 2"))
  End Function
#End Region

#Region " Open, save and close "
  <Fact>
  Public Sub OpenAndBrowseShowsEveryViewFilterAndEditor()
    Dim h As IEltaLio = Db.Host()
    Db.Scalar("UPDATE LineItems SET PartNumber = '' WHERE WOID = 2 AND LineNumber = 4")
    InPartsManagement(h, 2, Sub(f)
                              Assert.EndsWith("1002 - Garcia, Maria", f.Text)
                              Assert.Contains("Garcia, Maria", f.lblCustInfo.Text)
                              Assert.Contains("Camry", f.lblCustInfo.Text)
                              ' The grid starts with four line items. The filters below narrow
                              ' them: one received, two ordered, one not ordered.
                              Assert.Equal(4, Shown(f.gridLines).Count)
                              Assert.IsType(Of Lineitem)(Shown(f.gridLines)(0))
                              f.optShowReceived.Checked = True
                              Assert.Equal("Rear Bumper Cover", CType(Shown(f.gridLines).Single, Lineitem).Description)
                              f.optShowOrdered.Checked = True
                              Assert.Equal(2, Shown(f.gridLines).Count)
                              f.optShowNotOrdered.Checked = True
                              Assert.Equal("Bumper Reinforcement", CType(Shown(f.gridLines).Single, Lineitem).Description)
                              f.chkShowParts.Checked = True
                              Assert.Equal(0, Shown(f.gridLines).Count)
                              f.optShowAll.Checked = True
                              Assert.Equal(3, Shown(f.gridLines).Count)
                              f.chkShowParts.Checked = False
                              ' Each view button binds a different row type, and the first shown
                              ' row's type proves that the view changed.
                              Dim views As New Dictionary(Of RadioButton, Type) From {{f.optViewPOs, GetType(PurchaseOrder)}, {f.optViewVIs, GetType(VendorInvoice)},
                                {f.optViewMiscs, GetType(OtherCost)}, {f.optViewReturns, GetType(ReturnLine)}}
                              For Each v As KeyValuePair(Of RadioButton, Type) In views
                                v.Key.Checked = True
                                Assert.IsType(v.Value, Shown(f.gridLines)(0))
                              Next
                              ' The loop ends on the returns view, which holds the one sample
                              ' return.
                              Assert.Equal("Damaged", CType(Shown(f.gridLines).Single, ReturnLine).Type)
                              ' Double-click opens the row's editor.
                              Dim editors As New Dictionary(Of RadioButton, Type) From {{f.optViewPOs, GetType(EditPO)}, {f.optViewVIs, GetType(EditVI)}, {f.optViewMiscs, GetType(EditMiscCost)}}
                              For Each v As KeyValuePair(Of RadioButton, Type) In editors
                                v.Key.Checked = True
                                ' Pick compares each row with a freshly taken Shown list and
                                ' selects the row at position 0.
                                Pick(f.gridLines, Function(o) Shown(f.gridLines).IndexOf(o) = 0)
                                Dim seen As Type = Nothing
                                ' The predicate matches the expected editor's exact type. Setting
                                ' DialogResult closes that editor, and seen records which editor
                                ' opened.
                                Ui.When(Function(x) x.GetType Is v.Value, Sub(x)
                                                                             seen = x.GetType
                                                                             x.DialogResult = DialogResult.Cancel
                                                                           End Sub)
                                ' Here the double-click is raised on the GridEX itself, while the
                                ' misc cost test raises it on the inner DataGridView.
                                Raise(f.gridLines, "OnDoubleClick", EventArgs.Empty)
                                Assert.Equal(v.Value, seen)
                              Next
                              f.btnCancel.PerformClick()
                            End Sub)
  End Sub

  <Fact>
  Public Sub ClosingAChangedWorkOrderAsksToSave()
    Dim h As IEltaLio = Db.Host()
    InPartsManagement(h, 2, Sub(f)
                              ' Changing the status is enough to make closing ask Save Changes.
                              f.cboStatus.SelectedValue = "Closed"
                              ' Cancel on the question keeps the window open. No then closes it,
                              ' and the stored status stays the sample's.
                              Ui.Answer("Save Changes", DialogResult.Cancel)
                              f.btnCancel.PerformClick()
                              Assert.True(f.Visible)
                              Ui.Answer("Save Changes", DialogResult.No)
                              f.btnCancel.PerformClick()
                            End Sub)
    Assert.Equal("Waiting for Parts", Wo("Status"))
    InPartsManagement(h, 2, Sub(f)
                              f.cboStatus.SelectedValue = "Closed"
                              ' Yes saves while the window closes.
                              Ui.Answer("Save Changes", DialogResult.Yes)
                              f.btnCancel.PerformClick()
                            End Sub)
    Assert.Equal("Closed", Wo("Status"))
  End Sub

  <Fact>
  Public Sub ApplyAndOkaySaveStatusCategoryDepartmentProgressAndLineNumber()
    Dim h As IEltaLio = Db.Host()
    InPartsManagement(h, 2, Sub(f)
                              ' Apply stays disabled until something changes.
                              Assert.False(f.btnApply.Enabled)
                              f.cboStatus.SelectedValue = "Open"
                              f.cboCategory.SelectedValue = "Warranty"
                              f.cboDepartment.SelectedValue = "Detail"
                              ' A line keeps a unique number when it is set again (slip: it was compared with itself).
                              Dim li As Lineitem = CType(Shown(f.gridLines)(3), Lineitem)
                              ' Number 9 is used by no other line, so the change passes the
                              ' uniqueness check and still enables Apply.
                              li.LineNumber = 9
                              Assert.True(f.btnApply.Enabled)
                              f.btnApply.PerformClick()
                              ' After saving, Apply turns itself off again.
                              Assert.False(f.btnApply.Enabled)
                              f.cboProgress.SelectedValue = "Complete"
                              f.btnOkay.PerformClick()
                            End Sub)
    ' The Detail department is stored as sequence number 3 in DeptSequence.
    Assert.Equal("Open|Warranty|3|Complete", Wo("Status") & "|" & Wo("Category") & "|" & Wo("DeptSequence") & "|" & Wo("Progress"))
    Assert.Equal(9, CInt(Db.Scalar("SELECT LineNumber FROM LineItems WHERE WOID = 2 AND Description = 'Bumper Reinforcement'")))
  End Sub

  <Fact>
  Public Sub SaveIsRefusedWithoutPrivilegeAndForAnInvalidWorkOrder()
    ' The clerk account cannot save. Okay brings up a box captioned Save, and the status is not
    ' stored.
    Dim h As IEltaLio = Db.Host("clerk", "clerk")
    InPartsManagement(h, 2, Sub(f)
                              f.cboStatus.SelectedValue = "Closed"
                              Ui.Answer("Save", DialogResult.OK)
                              f.btnOkay.PerformClick()
                            End Sub)
    Assert.Equal("Waiting for Parts", Wo("Status"))
    h = Db.Host()
    InPartsManagement(h, 2, Sub(f)
                              CType(Shown(f.gridLines)(3), Lineitem).LineNumber = 1
                              f.cboStatus.SelectedValue = "Closed"
                              ' Apply is refused with a captionless box and stays enabled, and F4
                              ' shows no entries for this refusal.
                              Ui.Answer("", DialogResult.OK)
                              f.btnApply.PerformClick()
                              Assert.True(f.btnApply.Enabled)
                              Assert.Equal(0, F4(f).Count)
                              ' Closing asks Save Changes, and Yes runs into the same refusal box,
                              ' so the window stays open. Closing again with No finally drops the
                              ' changes.
                              Ui.Answer("Save Changes", DialogResult.Yes)
                              Ui.Answer("", DialogResult.OK)
                              f.btnCancel.PerformClick()
                              Assert.True(f.Visible)
                              Ui.Answer("Save Changes", DialogResult.No)
                              f.btnCancel.PerformClick()
                            End Sub)
    Assert.Equal("Waiting for Parts", Wo("Status"))
  End Sub

  <Fact>
  Public Sub InUseOpensReadOnlyAndALockedPeriodDisablesTheMenus()
    Dim h As IEltaLio = Db.Host()
    InPartsManagement(h, 2, Sub(f)
                              ' The inUse argument opens the window read-only and shows the in-use
                              ' label, whose tooltip carries that text.
                              Assert.True(f.lblInUse.Visible)
                              Assert.Equal("another user", f.ttipInUse.GetToolTip(f.lblInUse))
                              ' Every editing control and both save buttons are disabled; Cancel
                              ' is the only way out.
                              For Each c As Control In New Control() {f.ebarMain, f.gridLines, f.cboStatus, f.cboCategory, f.cboDepartment, f.cboProgress, f.btnOkay, f.btnApply}
                                Assert.False(c.Enabled, c.Name)
                              Next
                              f.btnCancel.PerformClick()
                            End Sub, "another user")
    ' A work order closed before the company's locked date falls in a locked period. The bar stays
    ' enabled, but each of its groups is disabled.
    Db.Scalar("UPDATE WorkOrder SET Closed = '2024-05-20' WHERE EntryNumber = 2")
    Db.Scalar("UPDATE CompanyInfo SET Locked = '2024-06-30'")
    InPartsManagement(h, 2, Sub(f)
                              Assert.True(f.ebarMain.Enabled)
                              For Each g As ExplorerBarGroup In f.ebarMain.Groups
                                Assert.False(g.Enabled, g.Key)
                              Next
                              f.btnCancel.PerformClick()
                            End Sub)
  End Sub

  <Fact>
  Public Sub ShowDocumentsMakesTheWorkOrderFolderWithItsSubFolders()
    Dim h As IEltaLio = Db.Host()
    ' The catalog name makes the working folder unique to this test.
    Dim work As String = IO.Path.Combine(IO.Path.GetTempPath, "pmdocs" & Db.Database)
    ' A stub explorer folder, found relative to the test assembly, is put first on PATH.
    ' ShowDocuments then finds the stub when it opens the folder.
    Environment.SetEnvironmentVariable("PATH", IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(PartsManagementTests).Assembly.Location), "../../../../../stubs/explorer")) & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    Db.Scalar("UPDATE CompanyInfo SET WorkingFolder = @p0", work)
    Dim folder As String = IO.Path.Combine(work, "Documents", "1002")
    Try
      InPartsManagement(h, 2, Sub(f)
                                ' While the working folder does not exist, the click creates
                                ' nothing.
                                ClickItem(f.ebarMain, "ShowDocuments")
                                Assert.False(IO.Directory.Exists(work))
                                IO.Directory.CreateDirectory(work)
                                ' Once the folder exists, the click creates Documents\1002 under
                                ' it, named by the work order number.
                                ClickItem(f.ebarMain, "ShowDocuments")
                                Assert.True(IO.Directory.Exists(folder))
                                ' documentfolders.txt lists subfolder names one per line, and the
                                ' next click creates each of them under the work order folder.
                                IO.File.WriteAllText(IO.Path.Combine(folder, "documentfolders.txt"), "Estimates" & vbCrLf & "Photos")
                                ClickItem(f.ebarMain, "ShowDocuments")
                                Assert.True(IO.Directory.Exists(IO.Path.Combine(folder, "Estimates")))
                                Assert.True(IO.Directory.Exists(IO.Path.Combine(folder, "Photos")))
                                f.btnCancel.PerformClick()
                              End Sub)
    Finally
      ' The whole working folder tree is removed even when the test fails.
      If IO.Directory.Exists(work) Then IO.Directory.Delete(work, True)
    End Try
  End Sub
#End Region

#Region " Backorders, returns and removals "
  <Fact>
  Public Sub BackorderMarksThePOLineAndRefusesALineNotOrdered()
    Dim h As IEltaLio = Db.Host()
    Db.Scalar("UPDATE POLines SET IsBackOrdered = 0 WHERE POIndexNo = 5 AND LineNumber = 3")
    InPartsManagement(h, 2, Sub(f)
                              Dim lines As List(Of Object) = Shown(f.gridLines)
                              ' lines(2) is the third line item, ordered on the sample PO.
                              Pick(f.gridLines, Function(o) o Is lines(2))
                              Assert.Equal("Ordered", Cell(f, lines(2), "Status"))
                              ClickItem(f.ebarMain, "Backorder")
                              Assert.Equal("Back Ordered", Cell(f, lines(2), "Status"))
                              Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() CType(lines(3), Lineitem).BackOrderLine())
                              Assert.Equal("Line cannot be backordered. You must first order the line.", ex.Message)
                              f.optViewPOs.Checked = True
                              Pick(f.gridLines, Function(o) TypeOf o Is POLine AndAlso CType(o, POLine).LineNumber = 2)
                              ClickItem(f.ebarMain, "BackorderParts")
                              Pick(f.gridLines, Function(o) TypeOf o Is POLine AndAlso CType(o, POLine).LineNumber >= 2)
                              Assert.Equal("Back Ordered", Cell(f, View(f.gridLines).SelectedRows(0).Tag.DataRow, "GetStatus"))
                              Assert.False(Live(f.ebarMain, "BackorderParts"))
                              Assert.False(Live(f.ebarMain, "ReturnParts"))
                              f.btnOkay.PerformClick()
                            End Sub)
    Assert.Equal(2, CInt(Db.Scalar("SELECT COUNT(*) FROM POLines WHERE POIndexNo = 5 AND IsBackOrdered = 1")))
  End Sub

  <Fact>
  Public Sub ReturnMakesAReturnLineWithTheReasonAndFlagsTheSource()
    Dim h As IEltaLio = Db.Host()
    InPartsManagement(h, 2, Sub(f)
                              Dim lines As List(Of Object) = Shown(f.gridLines)
                              Pick(f.gridLines, Function(o) o Is lines(0))
                              ' The reason's caption becomes the new return's Type.
                              Choose(f.ebarMain, "Return", f.cmenuLIReturn, "Damaged")
                              ' A back-ordered line leaves Return on, but the line has not been received.
                              Pick(f.gridLines, Function(o) o Is lines(2))
                              ' The exception escapes the menu entry's PerformClick inside Choose,
                              ' so ThrowsAny catches it here.
                              Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() Choose(f.ebarMain, "Return", f.cmenuLIReturn, "Not Used"))
                              Assert.Equal("Line cannot be returned. You must first receive the part.", ex.Message)
                              f.optViewMiscs.Checked = True
                              ' The misc costs view holds one cost, so the always-true match picks
                              ' it.
                              Pick(f.gridLines, Function(o) True)
                              Choose(f.ebarMain, "ReturnMiscCost", f.cmenuLIReturn, "Wrong Color")
                              f.optViewReturns.Checked = True
                              ' Three returns: the sample one plus the two made here.
                              Assert.Equal(3, Shown(f.gridLines).Count)
                              f.btnOkay.PerformClick()
                            End Sub)
    ' The casts to int keep decimals out of the joined string. The return copies the invoice,
    ' vendor name, quantity 1, cost 248 and list 310 from the received line.
    Assert.Equal("VT-5521|Valley Toyota Parts|1|248|310", CStr(Db.Scalar("SELECT VendorInvoice + '|' + VendorName + '|' + CAST(CAST(Qty AS int) AS varchar) + '|' + CAST(CAST(Cost AS int) AS varchar) + '|' + CAST(CAST(List AS int) AS varchar) FROM Returns WHERE WOEntryNumber = 2 AND Type = 'Damaged' AND LineNumber = 1")))
    ' The source costing line of invoice costing 3 is flagged as returned.
    Assert.True(CBool(Db.Scalar("SELECT IsReturned FROM CostingLines WHERE CostingID = 3 AND LineNumber = 1")))
    Assert.Equal("ACE-100", CStr(Db.Scalar("SELECT VendorInvoice FROM Returns WHERE WOEntryNumber = 2 AND Type = 'Wrong Color'")))
    Assert.True(CBool(Db.Scalar("SELECT IsReturned FROM OtherCosts WHERE WOEntryNumber = 2")))
  End Sub

  <Fact>
  Public Sub ReturnsViewMarksReturnedAndCreditedAndDeleteClearsTheSourceFlag()
    Dim h As IEltaLio = Db.Host()
    InPartsManagement(h, 2, Sub(f)
                              Dim lines As List(Of Object) = Shown(f.gridLines)
                              Pick(f.gridLines, Function(o) o Is lines(0))
                              Choose(f.ebarMain, "Return", f.cmenuLIReturn, "Poor Fit")
                              f.optViewReturns.Checked = True
                              ' Every row in the returns view is a ReturnLine, so the cast in the
                              ' match holds.
                              Pick(f.gridLines, Function(o) CType(o, ReturnLine).Type = "Poor Fit")
                              ClickItem(f.ebarMain, "MarkReturned")
                              ClickItem(f.ebarMain, "MarkCredited")
                              Pick(f.gridLines, Function(o) CType(o, ReturnLine).Type = "Damaged")
                              ' MarkReturned is disabled for the sample Damaged return.
                              Assert.False(Live(f.ebarMain, "MarkReturned"))
                              ' Deleting the sample return leaves only the new one.
                              ClickItem(f.ebarMain, "Delete")
                              Assert.Equal(1, Shown(f.gridLines).Count)
                              f.btnOkay.PerformClick()
                            End Sub)
    Assert.Equal(Date.Today, CDate(Db.Scalar("SELECT ReturnDate FROM Returns WHERE WOEntryNumber = 2 AND Type = 'Poor Fit'")))
    Assert.Equal(Date.Today, CDate(Db.Scalar("SELECT CreditDate FROM Returns WHERE WOEntryNumber = 2 AND Type = 'Poor Fit'")))
    Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM Returns WHERE WOEntryNumber = 2 AND Type = 'Damaged'")))
    Assert.False(CBool(Db.Scalar("SELECT IsReturned FROM CostingLines WHERE CostingID = 3 AND LineNumber = 2")))
  End Sub

  <Fact>
  Public Sub RemovePartsDeletePOsAndDeleteAnInvoiceAreSaved()
    Dim h As IEltaLio = Db.Host()
    ' A second PO with no lines is added to the work order, so DeletePOs has two POs to remove.
    Db.Scalar("INSERT INTO PurchaseOrders (PONum, VendorID, POStatus, PODate, WOEntry) VALUES ('1001', 3, 'Open', '2024-05-03', 2)")
    InPartsManagement(h, 2, Sub(f)
                              f.optViewPOs.Checked = True
                              Assert.Equal(2, Pick(f.gridLines, Function(o) TypeOf o Is POLine AndAlso CType(o, POLine).LineNumber >= 2))
                              ClickItem(f.ebarMain, "RemoveParts")
                              Assert.Equal(1, Shown(f.gridLines).OfType(Of POLine).Count)
                              f.btnApply.PerformClick()
                              ' Apply saves at once, leaving one line on PO index 5.
                              Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM POLines WHERE POIndexNo = 5")))
                              f.optViewPOs.Checked = True
                              ' Both POs match, so Pick selects two.
                              Assert.Equal(2, Pick(f.gridLines, Function(o) TypeOf o Is PurchaseOrder))
                              ClickItem(f.ebarMain, "DeletePOs")
                              Assert.Equal(0, Shown(f.gridLines).Count)
                              f.optViewVIs.Checked = True
                              Pick(f.gridLines, Function(o) TypeOf o Is VendorInvoice)
                              ' Deleting the vendor invoice also removes the work order's Costing
                              ' row, as the last query checks.
                              ClickItem(f.ebarMain, "DeleteVendorInvoice")
                              f.btnOkay.PerformClick()
                            End Sub)
    Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM PurchaseOrders WHERE WOEntry = 2")))
    Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM Costing WHERE WOEntry = 2")))
  End Sub
#End Region

#Region " Layout and reports "
  ''' <summary>Closing saves the window and grid settings to PartsManagement.xml; the next opening restores them.</summary>
  <Fact>
  Public Sub ClosingSavesTheWindowAndGridSettingsAndTheNextOpeningRestoresThem()
    Dim h As IEltaLio = Db.Host()
    ' The settings file is deleted first, so the first opening starts with no saved layout.
    Dim file As String = IO.Path.Combine(Application.StartupPath, "PartsManagement.xml")
    IO.File.Delete(file)
    Dim width, column As Integer
    InPartsManagement(h, 2, Sub(f)
                              ' The window width, a column width and the Show Parts box are
                              ' changed; closing with Cancel still writes them out.
                              f.Width += 40
                              width = f.Width
                              View(f.gridLines).Columns(2).Width += 30
                              column = View(f.gridLines).Columns(2).Width
                              f.chkShowParts.Checked = True
                              f.btnCancel.PerformClick()
                            End Sub)
    Try
      Assert.True(IO.File.Exists(file))
      InPartsManagement(h, 2, Sub(f)
                                ' The second opening must restore all three values.
                                Assert.Equal(width, f.Width)
                                Assert.Equal(column, View(f.gridLines).Columns(2).Width)
                                Assert.True(f.chkShowParts.Checked)
                                f.btnCancel.PerformClick()
                              End Sub)
    Finally
      ' The file is removed so that later tests open with the default layout.
      IO.File.Delete(file)
    End Try
  End Sub

  ''' <summary>The line items' report items preview the work order's reports.</summary>
  <Fact>
  Public Sub PartStatusAndPartsPriceVariancePreviewTheirReports()
    Dim h As IEltaLio = Db.Host()
    ' The preview documents' type names are collected in click order.
    Dim shown As New List(Of String)
    InPartsManagement(h, 2, Sub(f)
                              For Each key As String In {"PartStatus", "PartsPriceVariance"}
                                ' A handler is queued before each click and closes the preview it
                                ' receives.
                                Ui.When(Of EltaLio.Core.Reports.frmPreview)(Sub(p)
                                                         shown.Add(p.Document.GetType.Name)
                                                         p.Close()
                                                       End Sub)
                                ClickItem(f.ebarMain, key)
                              Next
                              f.btnCancel.PerformClick()
                            End Sub)
    ' The expected names follow the order of the two keys.
    Assert.Equal({"WOPartsStatusReport", "WOPartsPriceVariance"}, shown)
  End Sub
#End Region

End Class
