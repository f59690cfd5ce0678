' A dialog for editing the assignments of one work order. Show or ShowDialog with a work order ID
' loads that order's assignment collection, then binds the grid, the employee list and the master
' list of assignment descriptions. The user adds rows by pairing one employee with master items,
' stamps start, due and completion dates from the calendar, and filters the grid with option
' buttons. Apply and OK save the collection. The Apply button's Enabled state is bound to the
' collection's IsDirty flag until it turns on, and is bound again after each save.
Imports EltaLio.Core.DataAccess
Imports EltaLio.Core.Library
Imports Janus.Windows.GridEX

Public Class EditAssignments

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Variables "

    Private mAssignmentList As AssignmentList
    Private mWO As Workorder
    Private WithEvents mAssignments As AssignmentsByWOID
    ''' <summary>
    ''' BindToWO reads this ID, so it must be set first. The collection overload of BindForm relies
    ''' on the value left by the earlier ID-based call.
    ''' </summary>
    Private mWOID As Integer = 0

#End Region

#Region " Methods "

    ''' <summary>
    ''' Binds before the base ShowDialog, so the grid and lists are filled when the form first
    ''' appears.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal WOID As Integer)
        BindForm(WOID)
        MyBase.ShowDialog()
    End Sub

    Private Sub EditAssignments_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' setup labels, fonts and colors
        Dim ls As New Languages.LanguageService
        ' Runs before any GetString call, so every caption comes from the locale it sets.
        ls.SetLocaleNow()
        lblEmployeeList.Text = ls.GetString("Assignments_lblEmployeeList")
        lblAssignmentList.Text = ls.GetString("Assignments_lblAssignmentList")
        btnAssign.Text = ls.GetString("Assignments_btnAssign")
        btnStart.Text = ls.GetString("Assignments_btnStart")
        btnDue.Text = ls.GetString("Assignments_btnDue")
        btnComplete.Text = ls.GetString("Assignments_btnComplete")
        Label1.Text = ls.GetString("Assignments_Label1")
        optAll.Text = ls.GetString("Assignments_optAll")
        optEmployee.Text = ls.GetString("Assignments_optEmployee")
        optNotCompleted.Text = ls.GetString("Assignments_optNotCompleted")
        optNotStarted.Text = ls.GetString("Assignments_optNotStarted")
        btnPrintMaster.Text = ls.GetString("Assignments_btnPrintMaster")
        btnPrintEmployee.Text = ls.GetString("Assignments_btnPrintEmployee")
        btnPrintEmplMaster.Text = ls.GetString("Assignments_btnPrintEmplMaster")
        btnOkay.Text = ls.GetString("Assignments_btnOkay")
        btnCancel.Text = ls.GetString("Assignments_btnCancel")
        btnApply.Text = ls.GetString("Assignments_btnApply")

        ' setup gridAssignments
        gridAssignments.Tables("").Columns(0).Caption = ls.GetString("Assignments_Assignment")
        ' Captions are set by column position, so indexes 0 to 6 must follow the grid's designed
        ' column order.
        gridAssignments.Tables("").Columns(1).Caption = ls.GetString("Assignments_Employee")
        gridAssignments.Tables("").Columns(2).Caption = ls.GetString("Assignments_Assigned")
        gridAssignments.Tables("").Columns(3).Caption = ls.GetString("Assignments_Started")
        gridAssignments.Tables("").Columns(4).Caption = ls.GetString("Assignments_Due")
        gridAssignments.Tables("").Columns(5).Caption = ls.GetString("Assignments_Completed")
        gridAssignments.Tables("").Columns(6).Caption = ls.GetString("Assignments_Notes")
    End Sub

    Public Overloads Sub Show(ByVal WOID As Integer)
        BindForm(WOID)
        MyBase.Show()
    End Sub

#End Region

#Region " Bind Form "

    Private Sub BindForm(ByVal WOID As Integer)
        ' The ID is stored after the fetch but before BindToWO, which reloads the work order from
        ' it.
        mAssignments = AssignmentsByWOID.GetCollection(WOID)
        mWOID = WOID

        BindToWO()
    End Sub

    ''' <summary>
    ''' Used after Save to rebind to the collection that Save returned, without fetching it again;
    ''' mWOID keeps its earlier value.
    ''' </summary>
    Private Sub BindForm(ByVal assgn As AssignmentsByWOID)
        mAssignments = assgn
        BindToWO()
    End Sub

    Private Sub BindToWO()
        ' give form name
        mWO = Workorder.GetWorkorder(mWOID)
        Me.Text = "Assignments: " & mWO.Number & " - " & mWO.CustomerL1

        ' get employee list
        lbEmployees.DataSource = Assignment.Employees.BindableList
        ' The list shows the Key and returns the Value as SelectedValue. That value is the
        ' employee ID passed to Add, the employee filter and the per-employee reports.
        lbEmployees.DisplayMember = "Key"
        lbEmployees.ValueMember = "Value"

        ' Get Assignment Master List
        mAssignmentList = AssignmentList.GetList
        lbAssignments.DataSource = mAssignmentList.BindableList
        lbAssignments.DisplayMember = "Key"
        lbAssignments.ValueMember = "Value"


        ' The grid edits the same collection object that Save validates and persists.
        gridAssignments.DataSource = mAssignments
        With gridAssignments.RootTable.Columns("EmployeeID")
            .HasValueList = True
            ' Maps the stored EmployeeID in each row to the employee's display key, so the grid
            ' shows names instead of raw IDs.
            .ValueList.PopulateValueList(Assignment.Employees.BindableList, "Value", "Key")
        End With

        ' binding
        Utility.BindField(btnApply, "Enabled", mAssignments, "IsDirty")
    End Sub

#End Region

#Region " Control Events "

    Private Sub btnAssign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAssign.Click
        ' Add assignments to stack
        Dim i As Integer
        ' Each selected master item adds one assignment for the single selected employee. For
        ' example, three selected items and employee 7 give three new rows, each with EmployeeID 7
        ' and this work order's ID.
        For i = 0 To lbAssignments.SelectedItems.Count - 1
            mAssignments.Add(lbEmployees.SelectedValue, mWO.WOID)

            ' The row just added is the last one in the collection. Its description is the master
            ' entry's Value, and its Assigned date is the calendar's first selected day as a short
            ' date string.
            mAssignments(mAssignments.Count - 1).Description = CType(lbAssignments.SelectedItems(i), DictionaryEntry).Value.ToString
            mAssignments(mAssignments.Count - 1).Assigned = calDate.SelectionStart.ToShortDateString
        Next
    End Sub

    Private Sub gridAssignments_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridAssignments.RowCountChanged
        ' The three date buttons act on selected grid rows, so they are disabled whenever the grid
        ' has no rows.
        btnStart.Enabled = (Not gridAssignments.RowCount = 0)
        btnDue.Enabled = (Not gridAssignments.RowCount = 0)
        btnComplete.Enabled = (Not gridAssignments.RowCount = 0)
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim i As Integer
        For i = 0 To gridAssignments.SelectedItems.Count - 1
            With CType(gridAssignments.SelectedItems(i).GetRow.DataRow, Assignment)
                ' Only an empty Started value is filled, so dates already recorded are never
                ' overwritten. The same rule holds for Due and Completed.
                If .Started = "" Then
                    .Started = calDate.SelectionStart.ToShortDateString
                End If
            End With

        Next
        ' Redraws the grid to show values set directly on the row objects.
        gridAssignments.Refresh()
    End Sub

    Private Sub btnComplete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComplete.Click
        Dim i As Integer
        For i = 0 To gridAssignments.SelectedItems.Count - 1
            With CType(gridAssignments.SelectedItems(i).GetRow.DataRow, Assignment)
                If .Completed = "" Then
                    .Completed = calDate.SelectionStart.ToShortDateString
                End If
            End With

        Next
        gridAssignments.Refresh()
    End Sub

    Private Sub btnDue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDue.Click
        Dim i As Integer
        For i = 0 To gridAssignments.SelectedItems.Count - 1
            With CType(gridAssignments.SelectedItems(i).GetRow.DataRow, Assignment)
                If .Due = "" Then
                    .Due = calDate.SelectionStart.ToShortDateString
                End If
            End With
        Next
        gridAssignments.Refresh()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Save()
    End Sub

    Private Sub btnOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click
        ' Close runs after Save returns.
        Save()
        Close()
    End Sub

    Private Sub Save()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' An invalid collection is not saved; only a message is shown. For a valid one,
            ' EndCurrentEdit commits any half-finished grid edit before saving. The collection
            ' that Save returns replaces the field, and the form is rebound to it.
            If mAssignments.IsValid Then
                Me.BindingContext(mAssignments).EndCurrentEdit()
                mAssignments = mAssignments.Save
                BindForm(mAssignments)
            Else
                MessageBox.Show("This list of assignments is invalid. Please check your entries and try again.")
            End If
            ' Apply is switched off, then bound again to IsDirty of the collection now held in
            ' mAssignments.
            btnApply.Enabled = False
            Utility.BindField(btnApply, "Enabled", mAssignments, "IsDirty")
        Catch ex As Exception
            Throw ex
        Finally
            ' The default cursor is restored whether the save succeeded, was refused, or threw.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnApply_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.EnabledChanged
        ' Once Apply turns on, its IsDirty binding is removed. From then on only direct
        ' assignments, such as the cell-edit handler and Save, control it until Save binds it
        ' again.
        If btnApply.Enabled Then
            Utility.RemoveBindingToControl(btnApply, "Enabled", mAssignments, "IsDirty")
        End If
    End Sub

    Private Sub gridAssignments_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gridAssignments.CellValueChanged
        ' Grid edits turn Apply on directly, not only through IsDirty.
        btnApply.Enabled = True
    End Sub

    Private Sub optAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAll.CheckedChanged
        ' Clearing the condition shows every row.
        gridAssignments.CurrentTable.FilterCondition = Nothing
    End Sub

    Private Sub optEmployee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optEmployee.CheckedChanged
        ' Filters by the employee ID selected in the list when this option changes.
        gridAssignments.CurrentTable.FilterCondition = New GridEXFilterCondition(gridAssignments.CurrentTable.Columns("EmployeeID"), ConditionOperator.Equal, lbEmployees.SelectedValue)
    End Sub

    Private Sub optNotStarted_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNotStarted.CheckedChanged
        ' Shows only rows whose Started cell is empty; the not-completed option does the same with
        ' Completed.
        gridAssignments.CurrentTable.FilterCondition = New GridEXFilterCondition(gridAssignments.CurrentTable.Columns("Started"), ConditionOperator.IsEmpty, Nothing)
    End Sub

    Private Sub optNotCompleted_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNotCompleted.CheckedChanged

        gridAssignments.CurrentTable.FilterCondition = New GridEXFilterCondition(gridAssignments.CurrentTable.Columns("Completed"), ConditionOperator.IsEmpty, Nothing)
    End Sub

    Private Sub lbEmployees_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbEmployees.SelectedIndexChanged
        ' The employee filter captures the selected ID when it is built, so it is rebuilt when the
        ' selection changes while that option is active.
        If optEmployee.Checked Then
            optEmployee_CheckedChanged(optEmployee, New System.EventArgs)
        End If
    End Sub

    Private Sub btnPrintMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintMaster.Click
        ' Previews a report of the whole assignment collection and the work order in memory.
        Dim rpt As New Reports.Assignments(mAssignments, mWO)
        rpt.Preview()
    End Sub

    Private Sub btnPrintEmployee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintEmployee.Click
        ' Limited to the selected employee's ID within this work order's collection.
        Dim rpt As New Reports.AssignmentsForTech(mAssignments, mWO, lbEmployees.SelectedValue)
        rpt.Preview()
    End Sub

    Private Sub btnPrintEmplMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintEmplMaster.Click
        ' Only the employee ID is passed; neither this collection nor this work order is given to
        ' the report.
        Dim rpt As New Reports.AssignmentForTechAll(lbEmployees.SelectedValue)
        rpt.Preview()
    End Sub

#End Region

End Class
