Imports System.Linq
Imports System.Drawing.Printing
Imports EltaLio.Core.Reports

''' <summary>
''' Technician assignments (IEltaLio.ShowAssignments) and their reports, on the sample data:
''' WO 1001 (entry 1) has Body Labor for Tom Baker (7); WO 1002 (entry 2) Body Labor for Tom and Refinish
''' Labor for Lisa Nguyen (8).
''' </summary>
Public Class AssignmentTests

  ''' <summary>The assignments the grid shows, sorted by description.</summary>
  Private Shared Function Shown(ByVal f As EditAssignments) As List(Of Assignment)
    ' CompareOrdinal compares character codes, and "{" comes after every letter, so a
    ' "{Assignment}" row always sorts after the named tasks, for example "Body Labor", "Refinish
    ' Labor", "{Assignment}".
    Dim l As List(Of Assignment) = Drive.Shown(f.gridAssignments).Cast(Of Assignment).ToList
    l.Sort(Function(a, b) String.CompareOrdinal(a.Description, b.Description))
    Return l
  End Function

  ''' <summary>Matches the grid rows of these tasks.</summary>
  Private Shared Function Tasks(ByVal ParamArray names() As String) As Func(Of Object, Boolean)
    ' Grid rows are matched by their exact Description, so a row renamed by TypeIn must be found
    ' by its new name afterwards.
    Return Function(o) Array.IndexOf(names, CType(o, Assignment).Description) >= 0
  End Function

  ''' <summary>Picks the employee and the tasks in the lists and the date on the calendar.</summary>
  Private Shared Sub Choose(ByVal f As EditAssignments, ByVal employee As String, ByVal day As Date, ByVal ParamArray tasks() As String)
    ' The employee is given by its ID as text, for example "8" for Lisa Nguyen in the sample data.
    f.lbEmployees.SelectedValue = employee
    ' Clearing first keeps tasks picked by an earlier call from being assigned again with this
    ' one.
    f.lbAssignments.ClearSelected()
    For Each t As String In tasks
      ' FindStringExact gives -1 for a name that is not in the list, and SetSelected then throws,
      ' so a misspelled task makes the test fail at once.
      f.lbAssignments.SetSelected(f.lbAssignments.FindStringExact(t), True)
    Next
    f.calDate.SetDate(day)
  End Sub

  Private Shared Function Dt(ByVal s As String) As String
    ' An empty date stays empty and any other text is shown as month/day/year without padding, so
    ' "2024-06-04" becomes "6/4/2024".
    Return If(s = "", "", CDate(s).ToString("M/d/yyyy"))
  End Function

  ''' <summary>A column of the stored assignment of work order 1001 with this description.</summary>
  Private Shared Function Col(ByVal what As String, ByVal task As String) As Object
    ' Work order 1001 is stored as WOID 1, and a description with no stored row gives Nothing,
    ' which the checks after the dialog closes rely on.
    Return Db.Scalar("SELECT " & what & " FROM Assignments WHERE WOID = 1 AND Description = @p0", task)
  End Function

  <Fact>
  Public Sub AssignDateEditDeleteFilterAndSave()
    Dim h As IEltaLio = Db.Host()
    ' These steps act on the EditAssignments form that the ShowAssignments call below opens for
    ' work order 1001.
    Ui.When(Of EditAssignments)(Sub(f)
                                  Assert.Equal("Assignments: 1001 - Smith, John", f.Text)
                                  Assert.Equal("{New Assignment} Body Labor Refinish Labor Mechanical Labor", String.Join(" ", From o As Collections.DictionaryEntry In f.lbAssignments.Items Select o.Key))
                                  ' Assigns employee 8 to Refinish Labor and to one new, unnamed
                                  ' task on 6/3/2024, so the grid gains two rows next to the
                                  ' sample's Body Labor.
                                  Choose(f, "8", #6/3/2024#, "Refinish Labor", "{New Assignment}")
                                  f.btnAssign.PerformClick()
                                  ' The grid draws the new rows with the task and date that Assign set after adding them.
                                  Assert.Contains("|Refinish Labor 6/3/2024|", "|" & String.Join("|", From r As DataGridViewRow In View(f.gridAssignments).Rows Select r.Cells(0).FormattedValue & " " & r.Cells(2).FormattedValue) & "|")
                                  Assert.Equal("Body Labor Refinish Labor {Assignment}", String.Join(" ", Shown(f)))
                                  ' Index 1 of the sorted list is Refinish Labor, which took the
                                  ' date chosen on the calendar.
                                  Assert.Equal(#6/3/2024#, CDate(Shown(f)(1).Assigned))
                                  ' Start and Due fill only the empty dates of the selected rows, Complete the one selected.
                                  Pick(f.gridAssignments, Tasks("Body Labor", "Refinish Labor"))
                                  f.calDate.SetDate(#6/4/2024#)
                                  f.btnStart.PerformClick()
                                  f.btnDue.PerformClick()
                                  Pick(f.gridAssignments, Tasks("Refinish Labor"))
                                  f.btnComplete.PerformClick()
                                  ' Body Labor keeps its stored due date of 5/8/2024 because Due
                                  ' fills only empty dates, and the new row shows three blank
                                  ' dates, which leaves the three trailing spaces.
                                  Assert.Equal("Body Labor 6/4/2024 5/8/2024 |Refinish Labor 6/4/2024 6/4/2024 6/4/2024|{Assignment}   ",
                                               String.Join("|", From a In Shown(f) Select a.Description & " " & Dt(a.Started) & " " & Dt(a.Due) & " " & Dt(a.Completed)))
                                  ' The new row is renamed first, and the next two edits find it
                                  ' by its new name.
                                  TypeIn(f.gridAssignments, Tasks("{Assignment}"), "Description", "Frame Pull")
                                  TypeIn(f.gridAssignments, Tasks("Frame Pull"), "Due", "2024-06-20")
                                  TypeIn(f.gridAssignments, Tasks("Frame Pull"), "Notes", "Bring the rack")
                                  ' Edits in the grid enable Apply before anything is saved.
                                  Assert.True(f.btnApply.Enabled)
                                  Pick(f.gridAssignments, Tasks("Body Labor"))
                                  Press(View(f.gridAssignments), Keys.Delete)
                                  ' Pressing Delete removes the selected Body Labor row from the
                                  ' grid.
                                  Assert.Equal("Frame Pull Refinish Labor", String.Join(" ", Shown(f)))
                                  f.optNotCompleted.Checked = True
                                  ' Refinish Labor was completed on 6/4, so only Frame Pull is
                                  ' still open.
                                  Assert.Equal("Frame Pull", String.Join(" ", Shown(f)))
                                  f.optNotStarted.Checked = True
                                  ' Frame Pull is still shown because Start was pressed while only
                                  ' Body Labor and Refinish Labor were selected.
                                  Assert.Equal("Frame Pull", String.Join(" ", Shown(f)))
                                  f.lbEmployees.SelectedValue = "7"
                                  f.optEmployee.Checked = True
                                  ' Employee 7 has no rows left once Body Labor is deleted, while
                                  ' employee 8 holds both remaining rows.
                                  Assert.Equal(0, Shown(f).Count)
                                  f.lbEmployees.SelectedValue = "8"
                                  Assert.Equal(2, Shown(f).Count)
                                  f.optAll.Checked = True
                                  ' Apply saves while the dialog stays open, so Apply is disabled
                                  ' again and the database already holds the note.
                                  f.btnApply.PerformClick()
                                  Assert.False(f.btnApply.Enabled)
                                  Assert.Equal("Bring the rack", Col("Notes", "Frame Pull"))
                                  TypeIn(f.gridAssignments, Tasks("Refinish Labor"), "Notes", "Second coat")
                                  ' Okay saves the later Notes edit as well, which the check on
                                  ' "Second coat" after the dialog closes shows.
                                  f.btnOkay.PerformClick()
                                End Sub)
    Ui.Run(Sub() h.ShowAssignments(1))
    Assert.Null(Col("AssignmentID", "Body Labor"))
    ' Frame Pull began as the new task assigned to employee 8, so it is stored under that
    ' employee.
    Assert.Equal(8, Col("EmployeeID", "Frame Pull"))
    Assert.Equal(#6/20/2024#, Col("Due", "Frame Pull"))
    Assert.Equal(#6/4/2024#, Col("Completed", "Refinish Labor"))
    Assert.Equal("Second coat", Col("Notes", "Refinish Labor"))
    ' Cancel closes without saving.
    Ui.When(Of EditAssignments)(Sub(f)
                                  ' These changes are made only to show that Cancel keeps them out
                                  ' of the database.
                                  Choose(f, "7", #6/5/2024#, "Mechanical Labor")
                                  f.btnAssign.PerformClick()
                                  TypeIn(f.gridAssignments, Tasks("Frame Pull"), "Notes", "")
                                  f.btnCancel.PerformClick()
                                End Sub)
    Ui.Run(Sub() h.ShowAssignments(1))
    ' Only Frame Pull and Refinish Labor remain, so the Mechanical Labor assigned before Cancel
    ' was not stored.
    Assert.Equal(2, CInt(Db.Scalar("SELECT COUNT(*) FROM Assignments WHERE WOID = 1")))
    Assert.Equal("Bring the rack", Col("Notes", "Frame Pull"))
  End Sub

  ''' <summary>Each report button previews its report; the detail lines drawn show which assignments it took.</summary>
  <Fact>
  Public Sub TheThreeReportsPreview()
    Dim h As IEltaLio = Db.Host()
    ' Tom's task on this work order is done: the master report lists only his open one on WO 1001.
    Db.Scalar("UPDATE Assignments SET Completed = '2024-05-08' WHERE WOID = 2 AND EmployeeID = 7")
    Dim got As New List(Of String)
    Ui.When(Of EditAssignments)(Sub(f)
                                  f.lbEmployees.SelectedValue = "7"
                                  ' The preview handler is registered before each click, so it is
                                  ' ready when that button opens its preview.
                                  For Each b As Button In {f.btnPrintMaster, f.btnPrintEmployee, f.btnPrintEmplMaster}
                                    ' Answered once the preview has drawn its pages (its "Printing" window is gone).
                                    Ui.When(Function(x) TypeOf x Is frmPreview AndAlso Not (From o As Form In Application.OpenForms Where o.Visible AndAlso o.Text = "Printing").Any,
                                            Sub(x)
                                              Dim p As frmPreview = CType(x, frmPreview)
                                              Dim doc As ReportBase = CType(p.Document, ReportBase), rows As Integer
                                              ' Only detail lines whose event reports
                                              ' HasMoreRecords are counted, so rows is the number
                                              ' of assignments the report drew.
                                              AddHandler doc.DetailLine, Sub(s, e, a) If e.HasMoreRecords Then rows += 1
                                              Dim pc As New PreviewPrintController
                                              ' With a PreviewPrintController, Print renders the
                                              ' pages in memory instead of sending them to a
                                              ' printer, and GetPreviewPageInfo then gives one
                                              ' entry for each page.
                                              doc.PrintController = pc
                                              doc.Print()
                                              ' Each entry holds the report type, the document
                                              ' name, the page count and the detail-row count,
                                              ' which the expected list below compares in button
                                              ' order.
                                              got.Add(doc.GetType.Name & " " & doc.DocumentName & " " & pc.GetPreviewPageInfo.Length & " " & rows)
                                              p.Close()
                                            End Sub)
                                    b.PerformClick()
                                  Next
                                  f.btnCancel.PerformClick()
                                End Sub)
    Ui.Run(Sub() h.ShowAssignments(2))
    ' The master report draws both of work order 1002's assignments, while each employee report
    ' draws one line for Tom.
    Assert.Equal({"Assignments Workorder Assignments 1 2", "AssignmentsForTech Workorder Assignments 1 1",
                  "AssignmentForTechAll Workorder Assignments 1 1"}, got)
  End Sub

  ''' <summary>Both employee reports print for an employee with no assignments, headed with that employee's name.</summary>
  <Fact>
  Public Sub EmployeeReportsPrintForAnEmployeeWithNoAssignments()
    Dim h As IEltaLio = Db.Host()
    ' Lisa Nguyen, employee 8, is left with no assignments at all, so each employee report has no
    ' detail records for her.
    Db.Scalar("DELETE FROM Assignments WHERE EmployeeID = 8")
    For Each report As String In {"btnPrintEmployee", "btnPrintEmplMaster"}
      Ui.When(Of EditAssignments)(Sub(f)
                                    f.lbEmployees.SelectedValue = "8"
                                    Ui.When(Function(x) TypeOf x Is frmPreview AndAlso Not (From o As Form In Application.OpenForms Where o.Visible AndAlso o.Text = "Printing").Any,
                                            Sub(p)
                                              CType(p, frmPreview).Document.Print()
                                              p.Close()
                                            End Sub)
                                    ' Controls.Find with True searches nested containers as well,
                                    ' and the first match is the button named by this loop.
                                    CType(f.Controls.Find(report, True)(0), Button).PerformClick()
                                    f.btnCancel.PerformClick()
                                  End Sub)
      ' Both reports must still print a heading that names the selected employee, although she has
      ' no assignments.
      Assert.Contains("Employee Nguyen, Lisa", New ReportTests().Printed(Sub() h.ShowAssignments(2), "Workorder Assignments"))
    Next
  End Sub

  <Fact>
  Public Sub AssignWithNoTaskSelectedAddsNothing()
    Dim h As IEltaLio = Db.Host()
    Ui.When(Of EditAssignments)(Sub(f)
                                  ' No task names are passed, so Choose leaves nothing selected in
                                  ' the task list.
                                  Choose(f, "8", #6/3/2024#)
                                  f.btnAssign.PerformClick()
                                  ' The grid still holds only the sample Body Labor row, and Apply
                                  ' stays disabled because nothing changed.
                                  Assert.Equal(1, Shown(f).Count)
                                  Assert.False(f.btnApply.Enabled)
                                  f.btnOkay.PerformClick()
                                End Sub)
    Ui.Run(Sub() h.ShowAssignments(1))
    Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM Assignments WHERE WOID = 1")))
  End Sub

End Class
