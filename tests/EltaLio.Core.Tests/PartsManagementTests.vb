Imports System.Reflection
Imports System.Drawing
Imports System.Linq
Imports Janus.Windows.ExplorerBar
Imports Janus.Windows.GridEX

''' <summary>
''' Parts Management jobs (issues 10 and 13) through VBExtender.ShowPartsManagement on the sample
''' data: work order 1002 (entry 2) has PO 1000 (lines 1-2 received on invoice VT-5521, line 2 returned,
''' line 3 back ordered), one misc cost and one return.
''' </summary>
Public Class PartsManagementTests

#Region " Helpers "
  Private Shared Sub Show(ByVal h As IEltaLio, ByVal act As Action(Of PartsManagement), Optional ByVal inUse As String = "", Optional ByVal woid As Integer = 2)
    Ui.When(Of PartsManagement)(act)
    Ui.Run(Sub() h.ShowPartsManagement(woid, inUse))
  End Sub

  Private Shared Function Grid(ByVal f As PartsManagement) As DataGridView
    For Each c As Control In f.gridLines.Controls
      If TypeOf c Is DataGridView Then Return CType(c, DataGridView)
    Next
    Return Nothing
  End Function

  ''' <summary>The business objects shown in the grid (parents and child rows), in display order.</summary>
  Private Shared Function Shown(ByVal f As PartsManagement) As List(Of Object)
    Dim l As New List(Of Object)
    For Each r As DataGridViewRow In Grid(f).Rows
      If CType(r.Tag, GridEXRow).DataRow IsNot Nothing Then l.Add(CType(r.Tag, GridEXRow).DataRow)
    Next
    Return l
  End Function

  ''' <summary>Selects the grid rows whose object matches, as a user's ctrl-clicks do; returns how many.</summary>
  Private Shared Function Sel(ByVal f As PartsManagement, ByVal pick As Func(Of Object, Boolean)) As Integer
    Dim g As DataGridView = Grid(f), n As Integer
    g.ClearSelection()
    For Each r As DataGridViewRow In g.Rows
      Dim o As Object = CType(r.Tag, GridEXRow).DataRow
      If o IsNot Nothing AndAlso pick(o) Then
        r.Selected = True
        n += 1
      End If
    Next
    Return n
  End Function

  Private Shared Function Cell(ByVal f As PartsManagement, ByVal o As Object, ByVal key As String) As String
    For Each r As DataGridViewRow In Grid(f).Rows
      If CType(r.Tag, GridEXRow).DataRow Is o Then Return CType(r.Tag, GridEXRow).Cells(key).Text
    Next
    Return Nothing
  End Function

  Private Shared Function Item(ByVal f As PartsManagement, ByVal key As String) As ExplorerBarItem
    For Each g As ExplorerBarGroup In f.ebarMain.Groups
      If g.Visible AndAlso g.Items(key) IsNot Nothing Then Return g.Items(key)
    Next
    Throw New ArgumentException("no visible item " & key)
  End Function

  Private Shared Function Live(ByVal f As PartsManagement, ByVal key As String) As Boolean
    Return Item(f, key).Enabled AndAlso Item(f, key).Group.Enabled
  End Function

  ''' <summary>Clicks an ExplorerBar item the way the control takes a mouse click.</summary>
  Private Shared Sub Click(ByVal f As PartsManagement, ByVal key As String)
    Assert.True(Live(f, key), key & " is disabled")
    Dim b As Rectangle = Item(f, key).Bounds
    Raise(f.ebarMain, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, b.X + 2, b.Y + 2, 0))
  End Sub

  ''' <summary>Clicks the item, closes the context menu it pops up (the menu loop blocks until then) and chooses caption.</summary>
  Private Shared Sub Choose(ByVal f As PartsManagement, ByVal key As String, ByVal caption As String)
    Dim menu As ContextMenu = f.cmenuLIReturn, shown As Boolean
    Dim t As New Timer With {.Interval = 50}
    AddHandler t.Tick, Sub()
                         t.Dispose()
                         GetType(ContextMenu).GetMethod("Hide", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(menu, Nothing)
                       End Sub
    Dim popped As EventHandler = Sub(s, e)
                                   shown = True
                                   t.Start()
                                 End Sub
    AddHandler menu.Popup, popped
    Try
      Click(f, key)
    Finally
      RemoveHandler menu.Popup, popped
    End Try
    Assert.True(shown, key & " popped up no menu")
    menu.MenuItems.Cast(Of MenuItem).Single(Function(m) m.Text = caption).PerformClick()
  End Sub

  ''' <summary>Calls a control's protected On... method (what the control does for a user's input).</summary>
  Private Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
    Try
      c.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(c, {e})
    Catch ex As TargetInvocationException
      Throw ex.InnerException
    End Try
  End Sub

  Private Shared Function Wo(ByVal col As String) As String
    Return CStr(Db.Scalar("SELECT " & col & " FROM WorkOrder WHERE EntryNumber = 2"))
  End Function
#End Region

#Region " Issue 10 "
  <Fact>
  Public Sub OpenAndBrowseShowsEveryViewFilterAndEditor()
    Dim h As IEltaLio = Db.Host()
    Db.Scalar("UPDATE LineItems SET PartNumber = '' WHERE WOID = 2 AND LineNumber = 4")
    Show(h, Sub(f)
              Assert.EndsWith("1002 - Garcia, Maria", f.Text)
              Assert.Contains("Garcia, Maria", f.lblCustInfo.Text)
              Assert.Contains("Camry", f.lblCustInfo.Text)
              Assert.Equal(4, Shown(f).Count)
              Assert.IsType(Of Lineitem)(Shown(f)(0))
              f.optShowReceived.Checked = True
              Assert.Equal("Rear Bumper Cover", CType(Shown(f).Single, Lineitem).Description)
              f.optShowOrdered.Checked = True
              Assert.Equal(2, Shown(f).Count)
              f.optShowNotOrdered.Checked = True
              Assert.Equal("Bumper Reinforcement", CType(Shown(f).Single, Lineitem).Description)
              f.chkShowParts.Checked = True
              Assert.Equal(0, Shown(f).Count)
              f.optShowAll.Checked = True
              Assert.Equal(3, Shown(f).Count)
              f.chkShowParts.Checked = False
              Dim views As New Dictionary(Of RadioButton, Type) From {{f.optViewPOs, GetType(PurchaseOrder)}, {f.optViewVIs, GetType(VendorInvoice)},
                {f.optViewMiscs, GetType(OtherCost)}, {f.optViewReturns, GetType(ReturnLine)}}
              For Each v As KeyValuePair(Of RadioButton, Type) In views
                v.Key.Checked = True
                Assert.IsType(v.Value, Shown(f)(0))
              Next
              Assert.Equal("Damaged", CType(Shown(f).Single, ReturnLine).Type)
              ' Double-click opens the row's editor.
              Dim editors As New Dictionary(Of RadioButton, Type) From {{f.optViewPOs, GetType(EditPO)}, {f.optViewVIs, GetType(EditVI)}, {f.optViewMiscs, GetType(EditMiscCost)}}
              For Each v As KeyValuePair(Of RadioButton, Type) In editors
                v.Key.Checked = True
                Sel(f, Function(o) Shown(f).IndexOf(o) = 0)
                Dim seen As Type = Nothing
                Ui.When(Function(x) x.GetType Is v.Value, Sub(x)
                                                             seen = x.GetType
                                                             x.DialogResult = DialogResult.Cancel
                                                           End Sub)
                Raise(f.gridLines, "OnDoubleClick", EventArgs.Empty)
                Assert.Equal(v.Value, seen)
              Next
              f.btnCancel.PerformClick()
            End Sub)
  End Sub

  <Fact>
  Public Sub ClosingAChangedWorkOrderAsksToSave()
    Dim h As IEltaLio = Db.Host()
    Show(h, Sub(f)
              f.cboStatus.SelectedValue = "Closed"
              Ui.Answer("Save Changes", DialogResult.Cancel)
              f.btnCancel.PerformClick()
              Assert.True(f.Visible)
              Ui.Answer("Save Changes", DialogResult.No)
              f.btnCancel.PerformClick()
            End Sub)
    Assert.Equal("Waiting for Parts", Wo("Status"))
    Show(h, Sub(f)
              f.cboStatus.SelectedValue = "Closed"
              Ui.Answer("Save Changes", DialogResult.Yes)
              f.btnCancel.PerformClick()
            End Sub)
    Assert.Equal("Closed", Wo("Status"))
  End Sub

  <Fact>
  Public Sub ApplyAndOkaySaveStatusCategoryDepartmentProgressAndLineNumber()
    Dim h As IEltaLio = Db.Host()
    Show(h, Sub(f)
              Assert.False(f.btnApply.Enabled)
              f.cboStatus.SelectedValue = "Open"
              f.cboCategory.SelectedValue = "Warranty"
              f.cboDepartment.SelectedValue = "Detail"
              ' A line keeps a unique number when it is set again (slip: it was compared with itself).
              Dim li As Lineitem = CType(Shown(f)(3), Lineitem)
              li.LineNumber = 9
              Assert.True(f.btnApply.Enabled)
              f.btnApply.PerformClick()
              Assert.False(f.btnApply.Enabled)
              f.cboProgress.SelectedValue = "Complete"
              f.btnOkay.PerformClick()
            End Sub)
    Assert.Equal("Open|Warranty|3|Complete", Wo("Status") & "|" & Wo("Category") & "|" & Wo("DeptSequence") & "|" & Wo("Progress"))
    Assert.Equal(9, CInt(Db.Scalar("SELECT LineNumber FROM LineItems WHERE WOID = 2 AND Description = 'Bumper Reinforcement'")))
  End Sub

  <Fact>
  Public Sub SaveIsRefusedWithoutPrivilegeAndForAnInvalidWorkOrder()
    Dim h As IEltaLio = Db.Host("clerk", "clerk")
    Show(h, Sub(f)
              f.cboStatus.SelectedValue = "Closed"
              Ui.Answer("Save", DialogResult.OK)
              f.btnOkay.PerformClick()
            End Sub)
    Assert.Equal("Waiting for Parts", Wo("Status"))
    h = Db.Host()
    Show(h, Sub(f)
              CType(Shown(f)(3), Lineitem).LineNumber = 1
              f.cboStatus.SelectedValue = "Closed"
              Ui.Answer("", DialogResult.OK)
              f.btnApply.PerformClick()
              Assert.True(f.btnApply.Enabled)
              Dim shownRules As Integer = -1
              Ui.When(Of ErrorsDisplay)(Sub(d)
                                          shownRules = d.lbErrors.Items.Count
                                          d.btnClose.PerformClick()
                                        End Sub)
              Raise(f, "OnKeyDown", New KeyEventArgs(Keys.F4))
              Assert.Equal(0, shownRules)
              Ui.Answer("Save Changes", DialogResult.No)
              f.btnCancel.PerformClick()
            End Sub)
    Assert.Equal("Waiting for Parts", Wo("Status"))
  End Sub

  <Fact>
  Public Sub InUseOpensReadOnlyAndALockedPeriodDisablesTheMenus()
    Dim h As IEltaLio = Db.Host()
    Show(h, Sub(f)
              Assert.True(f.lblInUse.Visible)
              Assert.Equal("another user", f.ttipInUse.GetToolTip(f.lblInUse))
              For Each c As Control In New Control() {f.ebarMain, f.gridLines, f.cboStatus, f.cboCategory, f.cboDepartment, f.cboProgress, f.btnOkay, f.btnApply}
                Assert.False(c.Enabled, c.Name)
              Next
              f.btnCancel.PerformClick()
            End Sub, "another user")
    Db.Scalar("UPDATE WorkOrder SET Closed = '2024-05-20' WHERE EntryNumber = 2")
    Db.Scalar("UPDATE CompanyInfo SET Locked = '2024-06-30'")
    Show(h, Sub(f)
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
    Dim work As String = IO.Path.Combine(IO.Path.GetTempPath, "pmdocs" & Db.Database)
    Environment.SetEnvironmentVariable("PATH", IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(PartsManagementTests).Assembly.Location), "../../../../../stubs/explorer")) & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    Db.Scalar("UPDATE CompanyInfo SET WorkingFolder = @p0", work)
    Dim folder As String = IO.Path.Combine(work, "Documents", "1002")
    Try
      Show(h, Sub(f)
                Click(f, "ShowDocuments")
                Assert.False(IO.Directory.Exists(work))
                IO.Directory.CreateDirectory(work)
                Click(f, "ShowDocuments")
                Assert.True(IO.Directory.Exists(folder))
                IO.File.WriteAllText(IO.Path.Combine(folder, "documentfolders.txt"), "Estimates" & vbCrLf & "Photos")
                Click(f, "ShowDocuments")
                Assert.True(IO.Directory.Exists(IO.Path.Combine(folder, "Estimates")))
                Assert.True(IO.Directory.Exists(IO.Path.Combine(folder, "Photos")))
                f.btnCancel.PerformClick()
              End Sub)
    Finally
      If IO.Directory.Exists(work) Then IO.Directory.Delete(work, True)
    End Try
  End Sub
#End Region

#Region " Issue 13 "
  <Fact>
  Public Sub BackorderMarksThePOLineAndRefusesALineNotOrdered()
    Dim h As IEltaLio = Db.Host()
    Db.Scalar("UPDATE POLines SET IsBackOrdered = 0 WHERE POIndexNo = 5 AND LineNumber = 3")
    Show(h, Sub(f)
              Dim lines As List(Of Object) = Shown(f)
              Sel(f, Function(o) o Is lines(2))
              Assert.Equal("Ordered", Cell(f, lines(2), "Status"))
              Click(f, "Backorder")
              Assert.Equal("Back Ordered", Cell(f, lines(2), "Status"))
              Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() CType(lines(3), Lineitem).BackOrderLine())
              Assert.Equal("Line cannot be backordered. You must first order the line.", ex.Message)
              f.optViewPOs.Checked = True
              Sel(f, Function(o) TypeOf o Is POLine AndAlso CType(o, POLine).LineNumber = 2)
              Click(f, "BackorderParts")
              Sel(f, Function(o) TypeOf o Is POLine AndAlso CType(o, POLine).LineNumber >= 2)
              Assert.Equal("Back Ordered", Cell(f, Grid(f).SelectedRows(0).Tag.DataRow, "GetStatus"))
              Assert.False(Live(f, "BackorderParts"))
              Assert.False(Live(f, "ReturnParts"))
              f.btnOkay.PerformClick()
            End Sub)
    Assert.Equal(2, CInt(Db.Scalar("SELECT COUNT(*) FROM POLines WHERE POIndexNo = 5 AND IsBackOrdered = 1")))
  End Sub

  <Fact>
  Public Sub ReturnMakesAReturnLineWithTheReasonAndFlagsTheSource()
    Dim h As IEltaLio = Db.Host()
    Show(h, Sub(f)
              Dim lines As List(Of Object) = Shown(f)
              Sel(f, Function(o) o Is lines(0))
              Choose(f, "Return", "Damaged")
              ' A back-ordered line leaves Return on, but the line has not been received.
              Sel(f, Function(o) o Is lines(2))
              Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() Choose(f, "Return", "Not Used"))
              Assert.Equal("Line cannot be returned. You must first receive the part.", ex.Message)
              f.optViewMiscs.Checked = True
              Sel(f, Function(o) True)
              Choose(f, "ReturnMiscCost", "Wrong Color")
              f.optViewReturns.Checked = True
              Assert.Equal(3, Shown(f).Count)
              f.btnOkay.PerformClick()
            End Sub)
    Assert.Equal("VT-5521|Valley Toyota Parts|1|248|310", CStr(Db.Scalar("SELECT VendorInvoice + '|' + VendorName + '|' + CAST(CAST(Qty AS int) AS varchar) + '|' + CAST(CAST(Cost AS int) AS varchar) + '|' + CAST(CAST(List AS int) AS varchar) FROM Returns WHERE WOEntryNumber = 2 AND Type = 'Damaged' AND LineNumber = 1")))
    Assert.True(CBool(Db.Scalar("SELECT IsReturned FROM CostingLines WHERE CostingID = 3 AND LineNumber = 1")))
    Assert.Equal("ACE-100", CStr(Db.Scalar("SELECT VendorInvoice FROM Returns WHERE WOEntryNumber = 2 AND Type = 'Wrong Color'")))
    Assert.True(CBool(Db.Scalar("SELECT IsReturned FROM OtherCosts WHERE WOEntryNumber = 2")))
  End Sub

  <Fact>
  Public Sub ReturnsViewMarksReturnedAndCreditedAndDeleteClearsTheSourceFlag()
    Dim h As IEltaLio = Db.Host()
    Show(h, Sub(f)
              Dim lines As List(Of Object) = Shown(f)
              Sel(f, Function(o) o Is lines(0))
              Choose(f, "Return", "Poor Fit")
              f.optViewReturns.Checked = True
              Sel(f, Function(o) CType(o, ReturnLine).Type = "Poor Fit")
              Click(f, "MarkReturned")
              Click(f, "MarkCredited")
              Sel(f, Function(o) CType(o, ReturnLine).Type = "Damaged")
              Assert.False(Live(f, "MarkReturned"))
              Click(f, "Delete")
              Assert.Equal(1, Shown(f).Count)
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
    Db.Scalar("INSERT INTO PurchaseOrders (PONum, VendorID, POStatus, PODate, WOEntry) VALUES ('1001', 3, 'Open', '2024-05-03', 2)")
    Show(h, Sub(f)
              f.optViewPOs.Checked = True
              Assert.Equal(2, Sel(f, Function(o) TypeOf o Is POLine AndAlso CType(o, POLine).LineNumber >= 2))
              Click(f, "RemoveParts")
              Assert.Equal(1, Shown(f).OfType(Of POLine).Count)
              f.btnApply.PerformClick()
              Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM POLines WHERE POIndexNo = 5")))
              f.optViewPOs.Checked = True
              Assert.Equal(2, Sel(f, Function(o) TypeOf o Is PurchaseOrder))
              Click(f, "DeletePOs")
              Assert.Equal(0, Shown(f).Count)
              f.optViewVIs.Checked = True
              Sel(f, Function(o) TypeOf o Is VendorInvoice)
              Click(f, "DeleteVendorInvoice")
              f.btnOkay.PerformClick()
            End Sub)
    Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM PurchaseOrders WHERE WOEntry = 2")))
    Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM Costing WHERE WOEntry = 2")))
  End Sub
#End Region

End Class
