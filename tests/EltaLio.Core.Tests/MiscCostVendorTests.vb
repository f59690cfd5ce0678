Imports System.Reflection
Imports Janus.Windows.ExplorerBar

''' <summary>
''' Issue 14 (and 7's menu dispatch): misc costs and adding a vendor in Parts Management, through IEltaLio.ShowPartsManagement.
''' </summary>
Public Class MiscCostVendorTests

  ''' <summary>Clicks an Explorer Bar item as the mouse does, so the bar raises ItemClick.</summary>
  Private Shared Sub ClickItem(ByVal f As PartsManagement, ByVal group As String, ByVal key As String)
    Dim r As Drawing.Rectangle = f.ebarMain.Groups(group).Items(key).Bounds
    Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.Left + 4, r.Top + r.Height \ 2, 0)
    GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.ebarMain, New Object() {e})
  End Sub

  ''' <summary>Runs pick inside the loop of the context menu that click pops up: closes the menu, then pick chooses an item.</summary>
  Private Shared Sub Choose(ByVal menu As ContextMenu, ByVal click As Action, ByVal pick As Action)
    Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
    Dim shown As Boolean = False
    AddHandler t.Tick, Sub()
                         t.Stop()
                         shown = True
                         Dim tracker As Object = GetType(Menu).GetProperty("Tracker", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(menu, Nothing)
                         tracker.GetType.GetMethod("Deactivate", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tracker, Nothing)
                         pick()
                       End Sub
    t.Start()
    click()
    Assert.True(shown, "the menu did not pop up")
  End Sub

  Private Shared Sub OnParts(ByVal wo As Integer, ByVal act As Action(Of PartsManagement))
    Dim h As IEltaLio = Db.Host()
    Ui.When(Of PartsManagement)(Sub(f)
                                  act(f)
                                  f.DialogResult = DialogResult.Cancel
                                End Sub)
    Ui.Run(Sub() h.ShowPartsManagement(wo, ""))
  End Sub

  <Fact>
  Public Sub Probe()
    OnParts(2, Sub(f)
                 f.optViewMiscs.Checked = True
                 Ui.When(Of EditMiscCost)(Sub(m)
                                            IO.File.WriteAllText("/tmp/mcv/probe.txt", m.Text & "|" & m.dtpOtherDate.Value & "|" & m.cboGLCodes.Text & "|" & m.txtInvoice.Enabled)
                                            m.btnCancel.PerformClick()
                                          End Sub)
                 Choose(f.cmenuAddMisc, Sub() ClickItem(f, "MiscCosts", "AddMiscCost"), Sub() f.mitemAddMiscNoVendor.PerformClick())
               End Sub)
  End Sub

End Class
