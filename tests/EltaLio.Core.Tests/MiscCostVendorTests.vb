Imports System.Reflection

''' <summary>
''' Issue 14: misc costs and adding a vendor in Parts Management, entered through IEltaLio.ShowPartsManagement;
''' with issue 7's vendor menu dispatch (menu captions from LanguageService, AddNewVendor choosing on the caption).
''' </summary>
Public Class MiscCostVendorTests

  Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
  Private Shared Failure As Exception

  ''' <summary>
  ''' Runs act from a timer of its own: Ui's answers run inside Ui's timer, which cannot tick again
  ''' while one runs, so an answer that opens another window hands its work on to this.
  ''' </summary>
  Private Shared Sub Later(ByVal act As Action)
    Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
    AddHandler t.Tick, Sub()
                         t.Stop()
                         Try
                           act()
                         Catch ex As Exception
                           If Failure Is Nothing Then Failure = ex
                           For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                             If Not TypeOf Application.OpenForms(i) Is PartsManagement Then Application.OpenForms(i).DialogResult = DialogResult.Cancel
                           Next
                         End Try
                       End Sub
    t.Start()
  End Sub

  Private Shared Sub Answer(Of T As Form)(ByVal act As Action(Of T))
    Ui.When(Of T)(Sub(f) Later(Sub() act(f)))
  End Sub

  ''' <summary>Opens work order 2 in Parts Management, runs act there, then closes it (unsaved changes dropped).</summary>
  Private Shared Sub OnParts(ByVal act As Action(Of PartsManagement))
    Dim h As IEltaLio = Db.Host()
    Failure = Nothing
    Answer(Of PartsManagement)(Sub(f)
                                 Try
                                   act(f)
                                 Finally
                                   If f.btnApply.Enabled Then Ui.Answer("Save Changes", DialogResult.No)
                                   f.DialogResult = DialogResult.Cancel
                                 End Try
                               End Sub)
    Try
      Ui.Run(Sub() h.ShowPartsManagement(2, ""))
    Finally
      If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
    End Try
  End Sub

  ''' <summary>Clicks an Explorer Bar item as the mouse does, so the bar raises ItemClick.</summary>
  Private Shared Sub ClickItem(ByVal f As PartsManagement, ByVal group As String, ByVal key As String)
    Dim r As Drawing.Rectangle = f.ebarMain.Groups(group).Items(key).Bounds
    GetType(Control).GetMethod("OnMouseClick", Hidden).Invoke(f.ebarMain, New Object() {New MouseEventArgs(MouseButtons.Left, 1, r.Left + 4, r.Top + 4, 0)})
  End Sub

  ''' <summary>Clicks the Explorer Bar item, and in the context menu it pops up, runs pick (which chooses with PerformClick).</summary>
  Private Shared Sub Choose(ByVal f As PartsManagement, ByVal group As String, ByVal key As String, ByVal menu As ContextMenu, ByVal pick As Action)
    Dim shown As Boolean = False
    Later(Sub()
            shown = True
            Dim tracker As Object = GetType(Menu).GetProperty("Tracker", Hidden).GetValue(menu, Nothing)
            tracker.GetType.GetMethod("Deactivate", Hidden).Invoke(tracker, Nothing)
            pick()
          End Sub)
    ClickItem(f, group, key)
    Assert.True(shown, key & " popped up no menu")
  End Sub

  Private Shared Function Item(ByVal menu As MenuItem, ByVal text As String) As MenuItem
    For Each m As MenuItem In menu.MenuItems
      If m.Text = text Then Return m
    Next
    Throw New Exception(text & " is not offered under " & menu.Text)
  End Function

  ''' <summary>Types into each box in turn (control, text, control, text, ...), moving the focus as the Tab key does.</summary>
  Private Shared Sub Type(ParamArray ByVal boxesAndTexts() As Object)
    For i As Integer = 0 To boxesAndTexts.Length - 1 Step 2
      CType(boxesAndTexts(i), Control).Focus()
      CType(boxesAndTexts(i), Control).Text = CStr(boxesAndTexts(i + 1))
    Next
  End Sub

  Private Shared Sub Click(ByVal b As Button)
    b.Focus()
    b.PerformClick()
  End Sub

  Private Shared Function Costs(ByVal f As PartsManagement) As OtherCosts
    Return CType(f.gridLines.DataSource, OtherCosts)
  End Function

  Private Shared Function Grid(ByVal f As PartsManagement) As DataGridView
    For Each c As Control In f.gridLines.Controls
      If TypeOf c Is DataGridView Then Return CType(c, DataGridView)
    Next
    Return Nothing
  End Function

  <Fact>
  Public Sub AddMiscCostOpensATodayCostWithTheDefaultGLCodeFromEachMenuAndOkayKeepsItForTheSave()
    OnParts(Sub(f)
              f.optViewMiscs.Checked = True
              Dim before As Integer = Costs(f).Count
              Answer(Of EditMiscCost)(Sub(m)
                                        Assert.Equal("New Miscellaneous Cost", m.Text)
                                        Assert.Equal(Date.Today, CDate(m.dtpOtherDate.Value))
                                        Assert.Equal("PA - Parts", m.cboGLCodes.Text)
                                        Assert.Equal("", m.lblVendorValue.Text)
                                        Assert.False(m.txtInvoice.Enabled)
                                        Type(m.txtDescription, "Shop Rags", m.txtQty, "2", m.txtCost, "3.5", m.txtList, "5")
                                        Click(m.btnOkay)
                                      End Sub)
              Choose(f, "MiscCosts", "AddMiscCost", f.cmenuAddMisc, Sub() f.mitemAddMiscNoVendor.PerformClick())
              Answer(Of EditMiscCost)(Sub(m)
                                        Assert.Equal("Metro Ford Parts", m.lblVendorValue.Text)
                                        Type(m.txtDescription, "Clip Kit", m.txtQty, "1", m.txtCost, "12")
                                        Click(m.btnOkay)
                                      End Sub)
              Choose(f, "MiscCosts", "AddMiscCost", f.cmenuAddMisc, Sub() Item(f.mitemAddMiscVendor, "Metro Ford Parts").PerformClick())
              Answer(Of EditMiscCost)(Sub(m)
                                        Assert.Equal("Valley Toyota Parts", m.lblVendorValue.Text)
                                        Click(m.btnCancel)
                                      End Sub)
              Choose(f, "MiscCosts", "AddMiscCost", f.cmenuAddMisc, Sub() Item(f.mitemAddMiscPrefVendor, "Valley Toyota Parts").PerformClick())
              Assert.Equal(before + 2, Costs(f).Count)
              Assert.Equal(before + 2, f.gridLines.RowCount)
              f.btnApply.PerformClick()
            End Sub)
    Assert.Equal(3, CInt(Db.Scalar("SELECT COUNT(*) FROM OtherCosts WHERE WOEntryNumber = 2")))
    Assert.Equal(0, CInt(Db.Scalar("SELECT VendorID FROM OtherCosts WHERE Description = 'Shop Rags' AND Qty = 2 AND Cost = 3.5 AND List = 5 AND GLCode = 'PA' AND InvoiceNo = ''")))
    Assert.Equal(3, CInt(Db.Scalar("SELECT VendorID FROM OtherCosts WHERE Description = 'Clip Kit' AND Cost = 12")))
    Assert.Equal(Date.Today, CDate(Db.Scalar("SELECT OtherDate FROM OtherCosts WHERE Description = 'Clip Kit'")))
  End Sub

End Class
