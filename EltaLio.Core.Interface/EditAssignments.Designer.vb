Imports Janus.Windows.GridEX

Partial Class EditAssignments
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnOkay As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAssign As System.Windows.Forms.Button
    Friend WithEvents btnComplete As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents lbEmployees As System.Windows.Forms.ListBox
    Friend WithEvents lblEmployeeList As System.Windows.Forms.Label
    Friend WithEvents lblAssignmentList As System.Windows.Forms.Label
    Friend WithEvents lbAssignments As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnDue As System.Windows.Forms.Button
    Friend WithEvents gridAssignments As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents optAll As System.Windows.Forms.RadioButton
    Friend WithEvents optNotCompleted As System.Windows.Forms.RadioButton
    Friend WithEvents optNotStarted As System.Windows.Forms.RadioButton
    Friend WithEvents optEmployee As System.Windows.Forms.RadioButton
    Friend WithEvents calDate As System.Windows.Forms.MonthCalendar
    Friend WithEvents btnPrintMaster As System.Windows.Forms.Button
    Friend WithEvents btnPrintEmployee As System.Windows.Forms.Button
    Friend WithEvents btnPrintEmplMaster As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EditAssignments))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.btnOkay = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAssign = New System.Windows.Forms.Button()
        Me.btnComplete = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.lbEmployees = New System.Windows.Forms.ListBox()
        Me.lblEmployeeList = New System.Windows.Forms.Label()
        Me.lblAssignmentList = New System.Windows.Forms.Label()
        Me.lbAssignments = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDue = New System.Windows.Forms.Button()
        Me.gridAssignments = New Janus.Windows.GridEX.GridEX()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optNotCompleted = New System.Windows.Forms.RadioButton()
        Me.optNotStarted = New System.Windows.Forms.RadioButton()
        Me.optEmployee = New System.Windows.Forms.RadioButton()
        Me.optAll = New System.Windows.Forms.RadioButton()
        Me.calDate = New System.Windows.Forms.MonthCalendar()
        Me.btnPrintMaster = New System.Windows.Forms.Button()
        Me.btnPrintEmployee = New System.Windows.Forms.Button()
        Me.btnPrintEmplMaster = New System.Windows.Forms.Button()
        CType(Me.gridAssignments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOkay
        '
        Me.btnOkay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOkay.Location = New System.Drawing.Point(469, 536)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.TabIndex = 12
        Me.btnOkay.Text = "Okay"
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApply.Enabled = False
        Me.btnApply.Location = New System.Drawing.Point(629, 536)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.TabIndex = 14
        Me.btnApply.Text = "Apply"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(549, 536)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        '
        'btnAssign
        '
        Me.btnAssign.Location = New System.Drawing.Point(628, 24)
        Me.btnAssign.Name = "btnAssign"
        Me.btnAssign.TabIndex = 5
        Me.btnAssign.Text = "Assign"
        '
        'btnComplete
        '
        Me.btnComplete.Enabled = False
        Me.btnComplete.Location = New System.Drawing.Point(628, 108)
        Me.btnComplete.Name = "btnComplete"
        Me.btnComplete.TabIndex = 8
        Me.btnComplete.Text = "Complete"
        '
        'btnStart
        '
        Me.btnStart.Enabled = False
        Me.btnStart.Location = New System.Drawing.Point(628, 52)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.TabIndex = 6
        Me.btnStart.Text = "Start"
        '
        'lbEmployees
        '
        Me.lbEmployees.IntegralHeight = False
        Me.lbEmployees.Location = New System.Drawing.Point(8, 24)
        Me.lbEmployees.Name = "lbEmployees"
        Me.lbEmployees.Size = New System.Drawing.Size(212, 156)
        Me.lbEmployees.TabIndex = 1
        '
        'lblEmployeeList
        '
        Me.lblEmployeeList.AutoSize = True
        Me.lblEmployeeList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmployeeList.Location = New System.Drawing.Point(8, 8)
        Me.lblEmployeeList.Name = "lblEmployeeList"
        Me.lblEmployeeList.Size = New System.Drawing.Size(89, 16)
        Me.lblEmployeeList.TabIndex = 0
        Me.lblEmployeeList.Text = "Select Employee"
        '
        'lblAssignmentList
        '
        Me.lblAssignmentList.AutoSize = True
        Me.lblAssignmentList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssignmentList.Location = New System.Drawing.Point(224, 8)
        Me.lblAssignmentList.Name = "lblAssignmentList"
        Me.lblAssignmentList.Size = New System.Drawing.Size(105, 16)
        Me.lblAssignmentList.TabIndex = 2
        Me.lblAssignmentList.Text = "Choose Assignment"
        '
        'lbAssignments
        '
        Me.lbAssignments.IntegralHeight = False
        Me.lbAssignments.Location = New System.Drawing.Point(224, 24)
        Me.lbAssignments.Name = "lbAssignments"
        Me.lbAssignments.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbAssignments.Size = New System.Drawing.Size(212, 156)
        Me.lbAssignments.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 188)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Assignments"
        '
        'btnDue
        '
        Me.btnDue.Enabled = False
        Me.btnDue.Location = New System.Drawing.Point(628, 80)
        Me.btnDue.Name = "btnDue"
        Me.btnDue.TabIndex = 7
        Me.btnDue.Text = "Due"
        '
        'gridAssignments
        '
        Me.gridAssignments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><AllowAddNew>False</AllowAddNew><AllowDelete>True</AllowDelete><AllowEdit>True</AllowEdit><Columns Collection=""true""><Column0 ID=""Description""><Caption>Assignment</Caption><DataMember>Description</DataMember><Key>Description</Key><Position>0</Position><Width>87</Width></Column0><Column1 ID=""EmployeeID""><Caption>Employee</Caption><DataMember>EmployeeIDAsString</DataMember><Key>EmployeeID</Key><Position>1</Position><Selectable>False</Selectable></Column1><Column2 ID=""Assigned""><Caption>Assigned</Caption><DataMember>Assigned</DataMember><EditType>CalendarCombo</EditType><Key>Assigned</Key><Position>2</Position><Width>70</Width></Column2><Column3 ID=""Started""><Caption>Started</Caption><DataMember>Started</DataMember><EditType>CalendarCombo</EditType><Key>Started</Key><Position>3</Position><Width>70</Width></Column3><Column4 ID=""Due""><Caption>Due</Caption><DataMember>Due</DataMember><DefaultGroupFormatString /><EditType>CalendarDropDown</EditType><Key>Due</Key><Position>4</Position><Width>70</Width></Column4><Column5 ID=""Completed""><Caption>Completed</Caption><DataMember>Completed</DataMember><EditType>CalendarDropDown</EditType><Key>Completed</Key><Position>5</Position><Width>70</Width></Column5><Column6 ID=""Notes""><Caption>Notes</Caption><DataMember>Notes</DataMember><Key>Notes</Key><Position>6</Position><Width>110</Width></Column6></Columns><GroupCondition ID="""" /><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>0</ColIndex></SortKey0></SortKeys><StoredFilters Collection=""true""><StoredFilter0 ID=""Overdue""><FilterCondition><ColumnIndex>4</ColumnIndex><ConditionOperator>LessThan</ConditionOperator><Value1>Now</Value1><Conditions Collection=""true""><FilterCondition0><ColumnIndex>5</ColumnIndex><ConditionOperator>IsEmpty</ConditionOperator><LogicalOperator>And</LogicalOperator></FilterCondition0></Conditions></FilterCondition><Key>Overdue</Key></StoredFilter0></StoredFilters></RootTable></GridEXLayoutData>"
        Me.gridAssignments.DesignTimeLayout = GridEXLayout1
        Me.gridAssignments.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gridAssignments.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gridAssignments.GroupByBoxVisible = False
        Me.gridAssignments.Location = New System.Drawing.Point(8, 204)
        Me.gridAssignments.Name = "gridAssignments"
        Me.gridAssignments.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gridAssignments.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.gridAssignments.Size = New System.Drawing.Size(696, 324)
        Me.gridAssignments.TabIndex = 11
        Me.gridAssignments.ThemedAreas = Janus.Windows.GridEX.ThemedArea.None
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.optNotCompleted)
        Me.Panel1.Controls.Add(Me.optNotStarted)
        Me.Panel1.Controls.Add(Me.optEmployee)
        Me.Panel1.Controls.Add(Me.optAll)
        Me.Panel1.Location = New System.Drawing.Point(124, 188)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(500, 16)
        Me.Panel1.TabIndex = 10
        '
        'optNotCompleted
        '
        Me.optNotCompleted.Location = New System.Drawing.Point(200, 0)
        Me.optNotCompleted.Name = "optNotCompleted"
        Me.optNotCompleted.Size = New System.Drawing.Size(98, 16)
        Me.optNotCompleted.TabIndex = 2
        Me.optNotCompleted.Text = "Not Completed"
        '
        'optNotStarted
        '
        Me.optNotStarted.Location = New System.Drawing.Point(304, 0)
        Me.optNotStarted.Name = "optNotStarted"
        Me.optNotStarted.Size = New System.Drawing.Size(80, 16)
        Me.optNotStarted.TabIndex = 3
        Me.optNotStarted.Text = "Not Started"
        '
        'optEmployee
        '
        Me.optEmployee.Location = New System.Drawing.Point(76, 0)
        Me.optEmployee.Name = "optEmployee"
        Me.optEmployee.Size = New System.Drawing.Size(120, 16)
        Me.optEmployee.TabIndex = 1
        Me.optEmployee.Text = "Selected Employee"
        '
        'optAll
        '
        Me.optAll.Checked = True
        Me.optAll.Location = New System.Drawing.Point(0, 0)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(72, 16)
        Me.optAll.TabIndex = 0
        Me.optAll.TabStop = True
        Me.optAll.Text = "Show All"
        '
        'calDate
        '
        Me.calDate.Location = New System.Drawing.Point(444, 24)
        Me.calDate.MaxSelectionCount = 1
        Me.calDate.Name = "calDate"
        Me.calDate.TabIndex = 4
        '
        'btnPrintMaster
        '
        Me.btnPrintMaster.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrintMaster.Location = New System.Drawing.Point(8, 536)
        Me.btnPrintMaster.Name = "btnPrintMaster"
        Me.btnPrintMaster.Size = New System.Drawing.Size(112, 23)
        Me.btnPrintMaster.TabIndex = 15
        Me.btnPrintMaster.Text = "Print Job Report"
        '
        'btnPrintEmployee
        '
        Me.btnPrintEmployee.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrintEmployee.Location = New System.Drawing.Point(124, 536)
        Me.btnPrintEmployee.Name = "btnPrintEmployee"
        Me.btnPrintEmployee.Size = New System.Drawing.Size(128, 23)
        Me.btnPrintEmployee.TabIndex = 16
        Me.btnPrintEmployee.Text = "Print Employee Report"
        '
        'btnPrintEmplMaster
        '
        Me.btnPrintEmplMaster.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrintEmplMaster.Location = New System.Drawing.Point(256, 536)
        Me.btnPrintEmplMaster.Name = "btnPrintEmplMaster"
        Me.btnPrintEmplMaster.Size = New System.Drawing.Size(164, 23)
        Me.btnPrintEmplMaster.TabIndex = 17
        Me.btnPrintEmplMaster.Text = "Print Master Employee Report"
        '
        'EditAssignments
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(712, 566)
        Me.Controls.Add(Me.btnPrintEmplMaster)
        Me.Controls.Add(Me.btnPrintEmployee)
        Me.Controls.Add(Me.btnPrintMaster)
        Me.Controls.Add(Me.calDate)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.gridAssignments)
        Me.Controls.Add(Me.btnDue)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblAssignmentList)
        Me.Controls.Add(Me.lblEmployeeList)
        Me.Controls.Add(Me.lbAssignments)
        Me.Controls.Add(Me.lbEmployees)
        Me.Controls.Add(Me.btnAssign)
        Me.Controls.Add(Me.btnComplete)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnOkay)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "EditAssignments"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EditAssignments"
        CType(Me.gridAssignments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
