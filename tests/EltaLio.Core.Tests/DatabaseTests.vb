Imports System.Data.SqlClient
Imports System.Threading

Public Class DatabaseTests

  <Fact>
  Public Sub LoginSetsRolesFromUserPrivsAndRefusesAWrongPassword()
    Db.Host("admin", "admin")
    ' The role is checked inside Ui.Run, where the principal set by logging in is expected.
    Ui.Run(Sub() Assert.True(Thread.CurrentPrincipal.IsInRole("Admin")))
    Dim h As IEltaLio = New VBExtender
    ' A wrong password must fail with an SqlException rather than leave the earlier login in
    ' place.
    Assert.Throws(Of SqlException)(Sub() h.Login("admin", "wrong", "EltaLio", Db.Server))
    ' A user with no privileges gets no role.
    Db.Scalar("DELETE FROM UserPrivs WHERE UserID = 'clerk'")
    Ui.Run(Sub() h.Login("clerk", "clerk", Db.Database, Db.Server))
    Ui.Run(Sub() Assert.False(Thread.CurrentPrincipal.IsInRole("admin")))
  End Sub

  <Fact>
  Public Sub AddAuditNoteStoresTheNote()
    Dim h As IEltaLio = Db.Host()
    ' The Guid makes the note unique, so a count of exactly one proves that this call stored it.
    Dim note As String = "audit " & Guid.NewGuid.ToString
    Ui.Run(Sub() h.AddAuditNote(note))
    Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM EditNotes WHERE EditDescription = @p0", note)))
  End Sub

  <Fact>
  Public Sub GetWorkorderLoadsEveryPart()
    Db.Host()
    Ui.Run(Sub()
             Dim wo As Workorder = Workorder.GetWorkorder(2)
             Assert.Equal(2, wo.WOID)
             Assert.NotNull(wo.Vehicle)
             Assert.NotEqual(0, wo.Lineitems.Count)
             ' The sample data ties purchase order 5 and vendor invoice 3 to work order 1002.
             Assert.Equal(5, wo.PurchaseOrders(0).ID)
             Assert.NotEqual(0, wo.PurchaseOrders(0).Lines.Count)
             Assert.Equal(3, wo.VendorInvoices(0).ID)
             Assert.NotEqual(0, wo.ReturnLines.Count)
             Assert.NotEqual(0, wo.OtherCosts.Count)
           End Sub)
  End Sub

  <Fact>
  Public Sub WorkorderSavesAnEditedLineAndARemovedLine()
    Db.Host()
    Ui.Run(Sub()
             Dim wo As Workorder = Workorder.GetWorkorder(1)
             Assert.True(wo.Lineitems.Count >= 2)
             Dim kept As Integer = wo.Lineitems(0).ID
             Dim gone As Integer = wo.Lineitems(1).ID
             wo.Lineitems(0).Description = "Edited by test"
             wo.Lineitems.Remove(wo.Lineitems(1))
             ' Saving must update the first line and delete the second line, and then the work
             ' order is reloaded from the database.
             wo.Save()
             wo = Workorder.GetWorkorder(1)
             Assert.Equal("Edited by test", wo.Lineitems(0).Description)
             Assert.Equal(kept, wo.Lineitems(0).ID)
             For Each li As Lineitem In wo.Lineitems
               Assert.NotEqual(gone, li.ID)
             Next
           End Sub)
    ' Work order 2's return stays tied to its invoice.
    Assert.Equal(3, CInt(Db.Scalar("SELECT CostingID FROM [Returns] WHERE WOEntryNumber = 2")))
  End Sub

  <Fact>
  Public Sub AnInvoiceLineWithoutALineItemKeepsItsAmountWhenSaved()
    Db.Host()
    Db.Scalar("INSERT INTO CostingLines (CostingID, WOID, LineNumber, Description, PartNumber, GLCode, QtyReceived, Cost, List, LIAmount, LineNotes) VALUES (3, 2, 9, 'Touch-up Paint', 'TP-1', 'PA', 1, 8, 10, 12.5, '')")
    Ui.Run(Sub()
             Dim wo As Workorder = Workorder.GetWorkorder(2)
             For Each l As VILine In wo.VendorInvoices(0).Lines
               If l.PartNumber = "TP-1" Then l.Notes = "Edited by test"
             Next
             wo.Save()
           End Sub)
    ' After the notes edit is saved, the stored LIAmount of that line must still be 12.5.
    Assert.Equal(12.5D, CDec(Db.Scalar("SELECT LIAmount FROM CostingLines WHERE PartNumber = 'TP-1' AND LineNotes LIKE 'Edited by test'")))
  End Sub

End Class
