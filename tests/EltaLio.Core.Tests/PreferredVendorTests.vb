Imports System.Linq
Imports Janus.Windows.GridEX

''' <summary>
''' The preferred vendor list (IEltaLio.EditPreferredVendors) and the AddPreferredVendors window,
''' on the sample data: FORD - Metro Ford Parts (3) and Ace Aftermarket Supply (5), TOYOTA - Valley Toyota Parts (4).
''' </summary>
Public Class PreferredVendorTests

  ''' <summary>The rows shown, as "MAKE vendor".</summary>
  Private Shared Function Rows(ByVal f As EditPreferredVendor) As String
    ' Each grid row's Tag holds the GridEXRow behind it, and cells 0 and 1 give the make and the
    ' vendor name. The seed data therefore reads "FORD Metro Ford Parts|FORD Ace Aftermarket
    ' Supply|TOYOTA Valley Toyota Parts", and an empty grid gives an empty string.
    Dim l As New List(Of String)
    For Each r As DataGridViewRow In View(f.gridVendors).Rows
      l.Add(CType(r.Tag, GridEXRow).Cells(0).Text & " " & CType(r.Tag, GridEXRow).Cells(1).Text)
    Next
    Return String.Join("|", l)
  End Function

  ''' <summary>Matches the grid row of this make and vendor.</summary>
  Private Shared Function Preferred(ByVal make As String, ByVal vendor As Integer) As Func(Of Object, Boolean)
    ' There is no TypeOf check, so every row the predicate sees must be a PreferredVendor or CType
    ' throws InvalidCastException. Preferred("TOYOTA", 4) matches only the Valley Toyota Parts
    ' row.
    Return Function(o) CType(o, PreferredVendor).VehicleMake = make AndAlso CType(o, PreferredVendor).VendorID = vendor
  End Function

  ''' <summary>
  ''' The form action is registered with Ui.When before Ui.Run calls EditPreferredVendors, which
  ''' opens that window, so the action runs against the open form.
  ''' </summary>
  Private Shared Sub Edit(ByVal act As Action(Of EditPreferredVendor))
    Dim h As IEltaLio = Db.Host()
    Ui.When(Of EditPreferredVendor)(act)
    Ui.Run(Sub() h.EditPreferredVendors())
  End Sub

  ''' <summary>
  ''' The where text goes into the SQL as it stands. The default "1 = 1" counts every row, while
  ''' Count("VendorID = 4") runs SELECT COUNT(*) FROM PreferredVendor WHERE VendorID = 4.
  ''' </summary>
  Private Shared Function Count(Optional ByVal where As String = "1 = 1") As Integer
    Return CInt(Db.Scalar("SELECT COUNT(*) FROM PreferredVendor WHERE " & where))
  End Function

  <Fact>
  Public Sub DeleteRowsThenApplyOrOkaySavesAndCancelDoesNot()
    Edit(Sub(f)
           Assert.Equal("FORD Metro Ford Parts|FORD Ace Aftermarket Supply|TOYOTA Valley Toyota Parts", Rows(f))
           ' Apply starts disabled and turns on only after a row is deleted.
           Assert.False(f.btnApply.Enabled)
           Pick(f.gridVendors, Preferred("TOYOTA", 4))
           Press(View(f.gridVendors), Keys.Delete)
           Assert.Equal("FORD Metro Ford Parts|FORD Ace Aftermarket Supply", Rows(f))
           Assert.True(f.btnApply.Enabled)
           f.btnApply.PerformClick()
           Assert.False(f.btnApply.Enabled)
           ' Apply writes at once, before the window closes, and Apply turns off again.
           Assert.Equal(0, Count("VendorID = 4"))
           Pick(f.gridVendors, Preferred("FORD", 5))
           Press(View(f.gridVendors), Keys.Delete)
           f.btnOkay.PerformClick()
         End Sub)
    ' Okay saves the second delete, which leaves only FORD with vendor 3 of the three seed rows.
    Assert.Equal(1, Count())
    Assert.Equal(1, Count("VendorID = 3"))
    ' On a fresh catalog: Cancel drops a delete.
    Edit(Sub(f)
           Pick(f.gridVendors, Preferred("FORD", 3))
           Press(View(f.gridVendors), Keys.Delete)
           f.btnCancel.PerformClick()
         End Sub)
    Assert.Equal(3, Count())
  End Sub

  <Fact>
  Public Sub CleanRemovesBadRowsWithAnAuditNoteAndReloads()
    Dim h As IEltaLio = Db.Host()
    ' Five extra rows are added: vendors 0 and 1, a blank make, KIA with Valley Toyota Parts, and
    ' HONDA with vendor 6. With the seed rows the table holds eight.
    Db.Scalar("INSERT INTO PreferredVendor (VehicleMake, VendorID) VALUES ('KIA', 0), ('KIA', 1), ('  ', 4), ('KIA', 4), ('HONDA', 6)")
    Ui.When(Of EditPreferredVendor)(Sub(f)
                                      Assert.Contains("KIA Valley Toyota Parts", Rows(f))
                                      f.cmdCleanPreferredVendorList.PerformClick()
                                      Assert.Equal("FORD Metro Ford Parts|FORD Ace Aftermarket Supply|KIA Valley Toyota Parts|TOYOTA Valley Toyota Parts", Rows(f))
                                      f.btnCancel.PerformClick()
                                    End Sub)
    Ui.Run(Sub() h.EditPreferredVendors())
    ' Cancel does not undo the clean. Eight rows minus the vendor 0, vendor 1 and blank-make rows
    ' leaves five, and HONDA with vendor 6 stays stored even though the reloaded grid does not
    ' list it.
    Assert.Equal(5, Count())
    Assert.Equal(1, Count("VendorID = 6"))
    Assert.Equal("admin", Db.Scalar("SELECT UserName FROM EditNotes WHERE Action = 'Clean Preferred Vendor List'"))
  End Sub

  <Fact>
  Public Sub DoubleClickAMakeThenRemoveVehicleMakeDeletesAllItsRows()
    Edit(Sub(f)
           Assert.False(f.cmdNukeVehicleMake.Visible)
           Pick(f.gridVendors, Preferred("FORD", 5))
           Raise(f.gridVendors, "OnDoubleClick", EventArgs.Empty)
           Assert.True(f.cmdNukeVehicleMake.Visible)
           f.cmdNukeVehicleMake.PerformClick()
           Assert.False(f.cmdNukeVehicleMake.Visible)
           ' Both FORD rows go, not just the picked Ace Aftermarket Supply row.
           Assert.Equal("TOYOTA Valley Toyota Parts", Rows(f))
           f.btnCancel.PerformClick()
         End Sub)
    ' Cancel does not bring the make back, since the removal is already stored; one row remains
    ' and an EditNotes entry names the make.
    Assert.Equal(0, Count("VehicleMake = 'FORD'"))
    Assert.Equal(1, Count())
    Assert.Contains("FORD", CStr(Db.Scalar("SELECT EditDescription FROM EditNotes WHERE Action = 'Remove Vehicle Make'")))
  End Sub

  ''' <summary>Expanding a vendor selects it and lists the makes not linked to it, whichever node was selected.</summary>
  <Fact>
  Public Sub AddPreferredVendorsExpandsAVendorAndAddsTheChosenMakes()
    Db.Host()
    Ui.When(Of AddPreferredVendors)(Sub(f)
                                      Dim names As New List(Of String)
                                      For Each n As TreeNode In f.trvListVendors.Nodes
                                        names.Add(n.Text & ":" & n.Nodes.Count)
                                      Next
                                      Assert.Equal("Ace Aftermarket Supply:1|Metro Ford Parts:1|Valley Toyota Parts:1", String.Join("|", names))
                                      Dim metro As TreeNode = f.trvListVendors.Nodes(1), valley As TreeNode = f.trvListVendors.Nodes(2)
                                      f.trvListVendors.SelectedNode = metro
                                      valley.Expand()
                                      ' Only makes not yet linked to the expanded vendor are
                                      ' offered. Valley Toyota Parts already has TOYOTA, so just
                                      ' FORD appears.
                                      Assert.Equal("FORD", String.Join("|", (From i As ListViewItem In f.lvwListVehicleMake.Items Select i.Text)))
                                      Assert.Same(valley, f.trvListVendors.SelectedNode)
                                      ' With a make of the vendor selected, the makes go to that vendor.
                                      f.trvListVendors.SelectedNode = valley.Nodes(0)
                                      f.lvwListVehicleMake.Items(0).Selected = True
                                      Raise(f.lvwListVehicleMake, "OnClick", EventArgs.Empty)
                                      f.cmdAddToVendor.PerformClick()
                                      Assert.Equal(0, f.lvwListVehicleMake.Items.Count)
                                      ' The added make leaves the list and joins Valley's nodes
                                      ' after TOYOTA.
                                      Assert.Equal("FORD TOYOTA", String.Join(" ", (From n As TreeNode In valley.Nodes Select n.Text)))
                                      f.DialogResult = DialogResult.Cancel
                                    End Sub)
    Ui.Run(Sub()
             Dim f As New AddPreferredVendors
             f.ShowDialog()
           End Sub)
    ' The link is stored even though the dialog closed with Cancel.
    Assert.Equal(1, Count("VehicleMake = 'FORD' AND VendorID = 4"))
    ' GetList is given the make in lower case and still finds all three vendors, keyed by
    ' upper-case name in alphabetical order.
    Assert.Equal("ACE AFTERMARKET SUPPLY|METRO FORD PARTS|VALLEY TOYOTA PARTS", String.Join("|", From d As Collections.DictionaryEntry In PreferredVendorList.GetList("ford").BindableList Select d.Key))
  End Sub

End Class
