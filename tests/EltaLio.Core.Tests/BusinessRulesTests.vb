''' <summary>
''' The rules the work-order jobs rest on, through the Library's own business classes on the sample data.
''' </summary>
Public Class BusinessRulesTests

  ''' <summary>
  ''' The host is set up first, and then the action runs inside Ui.Run on work order 1001, which is
  ''' stored as WOID 1.
  ''' </summary>
  Private Shared Sub OnWorkorder(ByVal act As Action(Of Workorder))
    Db.Host()
    Ui.Run(Sub() act(Workorder.GetWorkorder(1)))
  End Sub

  <Fact>
  Public Sub AChildChangeMakesTheWorkorderDirtyAndCancelEditRestoresIt()
    OnWorkorder(Sub(wo)
                  Dim before As String = wo.Lineitems(0).Description
                  Assert.False(wo.IsDirty)
                  wo.BeginEdit()
                  ' Two nested BeginEdit calls need two CancelEdit calls to restore the state from
                  ' before the first one.
                  wo.BeginEdit()
                  wo.Lineitems(0).Description = "Changed"
                  Assert.True(wo.IsDirty)
                  wo.CancelEdit()
                  wo.CancelEdit()
                  Assert.Equal(before, wo.Lineitems(0).Description)
                  Assert.False(wo.IsDirty)
                End Sub)
  End Sub

  <Fact>
  Public Sub CancelEditDropsALineAddedSinceBeginEditAndApplyEditKeepsIt()
    OnWorkorder(Sub(wo)
                  Dim count As Integer = wo.Lineitems.Count
                  wo.BeginEdit()
                  ' Passing the work order adds a new line for that work order.
                  wo.Lineitems.Add(wo)
                  Assert.Equal(count + 1, wo.Lineitems.Count)
                  wo.CancelEdit()
                  Assert.Equal(count, wo.Lineitems.Count)
                  wo.BeginEdit()
                  wo.Lineitems.Add(wo)
                  wo.ApplyEdit()
                  Assert.Equal(count + 1, wo.Lineitems.Count)
                End Sub)
  End Sub

  <Fact>
  Public Sub ARemovedLineIsKeptForDeletionAndAnUndoneRemovalIsNot()
    OnWorkorder(Sub(wo)
                  Dim li As Lineitem = wo.Lineitems(0)
                  wo.BeginEdit()
                  wo.Lineitems.Remove(li)
                  ' A line removed inside an edit is kept in the deleted list for the save, and
                  ' CancelEdit returns it to the live list.
                  Assert.True(wo.Lineitems.ContainsDeleted(li))
                  Assert.True(wo.IsDirty)
                  wo.CancelEdit()
                  Assert.False(wo.Lineitems.ContainsDeleted(li))
                  Assert.True(wo.Lineitems.Contains(li))
                End Sub)
  End Sub

  <Fact>
  Public Sub ALineWithoutDescriptionBreaksItsRuleAndTheWorkorderIsNotSaved()
    OnWorkorder(Sub(wo)
                  Dim li As Lineitem = wo.Lineitems(0)
                  li.Description = ""
                  Assert.False(wo.IsValid)
                  Dim rules As CSLA.BrokenRules.RulesCollection = li.GetBrokenRulesCollection
                  Assert.Equal("You must enter a value for Description", rules(0).Description)
                  ' An invalid work order cannot be saved, and restoring the description makes it
                  ' valid again.
                  Assert.ThrowsAny(Of Exception)(Sub() wo.Save())
                  li.Description = "Back again"
                  Assert.True(wo.IsValid)
                End Sub)
  End Sub

  <Fact>
  Public Sub NullColumnsLoadAsEmptyValues()
    OnWorkorder(Sub(wo)
                  ' A null Closed column reads as an empty string, while ClosedSmart keeps DBNull
                  ' as its database value.
                  Assert.Equal("", wo.Closed)
                  Assert.Equal(DBNull.Value, wo.ClosedSmart.DBValue)
                  Assert.Equal("", wo.InsuranceP2)
                End Sub)
  End Sub

End Class
