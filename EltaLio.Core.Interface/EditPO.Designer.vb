Imports EltaLio.Core.Library
Imports EltaLio.Core.Reports
Imports EltaLio.Core.Languages
Partial Class EditPO
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Friend WithEvents btnOkay As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
    Friend WithEvents txtAttention As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPONumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDue As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPONotes As System.Windows.Forms.TextBox
    Friend WithEvents txtDeliveryNotes As System.Windows.Forms.TextBox
    Friend WithEvents txtPOManager As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents formProvider As FormProvider
    Friend WithEvents grpVendor As System.Windows.Forms.GroupBox
    Friend WithEvents lblVehicle As System.Windows.Forms.Label
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents lblWorkorder As System.Windows.Forms.Label
    Friend WithEvents lblVendor As System.Windows.Forms.Label
    Friend WithEvents lblVehicleValue As System.Windows.Forms.Label
    Friend WithEvents lblCustomerValue As System.Windows.Forms.Label
    Friend WithEvents lblWorkorderValue As System.Windows.Forms.Label
    Friend WithEvents lblVendorValue As System.Windows.Forms.Label
    Friend WithEvents chkIsDirty As System.Windows.Forms.CheckBox
    Friend WithEvents btnPrintPO As System.Windows.Forms.Button
    Friend WithEvents btnEmailPO As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents gridLines As Janus.Windows.GridEX.GridEX
    Friend WithEvents dtpPODate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents dtpDue As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents lblEmailConfirmation As System.Windows.Forms.Label

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim gridLines_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EditPO))
        Me.btnOkay = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.grpDetails = New System.Windows.Forms.GroupBox
        Me.dtpPODate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.dtpDue = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.lblDue = New System.Windows.Forms.Label
        Me.txtAttention = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPONumber = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtPONotes = New System.Windows.Forms.TextBox
        Me.txtDeliveryNotes = New System.Windows.Forms.TextBox
        Me.txtPOManager = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.formProvider = New EltaLio.Core.[Interface].FormProvider(Me.components)
        Me.grpVendor = New System.Windows.Forms.GroupBox
        Me.lblVehicle = New System.Windows.Forms.Label
        Me.lblCustomer = New System.Windows.Forms.Label
        Me.lblWorkorder = New System.Windows.Forms.Label
        Me.lblVendor = New System.Windows.Forms.Label
        Me.lblVehicleValue = New System.Windows.Forms.Label
        Me.lblCustomerValue = New System.Windows.Forms.Label
        Me.lblWorkorderValue = New System.Windows.Forms.Label
        Me.lblVendorValue = New System.Windows.Forms.Label
        Me.chkIsDirty = New System.Windows.Forms.CheckBox
        Me.btnPrintPO = New System.Windows.Forms.Button
        Me.btnEmailPO = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.gridLines = New Janus.Windows.GridEX.GridEX
        Me.lblEmailConfirmation = New System.Windows.Forms.Label
        Me.grpDetails.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpVendor.SuspendLayout()
        CType(Me.gridLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOkay
        '
        Me.btnOkay.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btnOkay.Location = New System.Drawing.Point(456, 455)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.Size = New System.Drawing.Size(75, 24)
        Me.btnOkay.TabIndex = 4
        Me.btnOkay.Text = "Okay"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(540, 455)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.dtpPODate)
        Me.grpDetails.Controls.Add(Me.dtpDue)
        Me.grpDetails.Controls.Add(Me.lblDue)
        Me.grpDetails.Controls.Add(Me.txtAttention)
        Me.grpDetails.Controls.Add(Me.Label4)
        Me.grpDetails.Controls.Add(Me.Label3)
        Me.grpDetails.Controls.Add(Me.txtPONumber)
        Me.grpDetails.Controls.Add(Me.Label1)
        Me.grpDetails.Location = New System.Drawing.Point(8, 8)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(244, 116)
        Me.grpDetails.TabIndex = 0
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Purchase Order Information"
        '
        'dtpPODate
        '
        Me.dtpPODate.DropDownCalendar.FirstMonth = New Date(2006, 8, 1, 0, 0, 0, 0)
        Me.dtpPODate.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.dtpPODate.DropDownCalendar.Name = ""
        Me.dtpPODate.DropDownCalendar.Size = New System.Drawing.Size(164, 194)
        Me.dtpPODate.DropDownCalendar.TabIndex = 0
        Me.dtpPODate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.dtpPODate.Location = New System.Drawing.Point(84, 39)
        Me.dtpPODate.Name = "dtpPODate"
        Me.dtpPODate.Size = New System.Drawing.Size(144, 20)
        Me.dtpPODate.TabIndex = 8
        Me.dtpPODate.Value = New Date(2006, 1, 1, 0, 0, 0, 0)
        '
        'dtpDue
        '
        Me.dtpDue.DropDownCalendar.FirstMonth = New Date(2006, 8, 1, 0, 0, 0, 0)
        Me.dtpDue.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.dtpDue.DropDownCalendar.Name = ""
        Me.dtpDue.DropDownCalendar.Size = New System.Drawing.Size(164, 194)
        Me.dtpDue.DropDownCalendar.TabIndex = 0
        Me.dtpDue.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.dtpDue.Location = New System.Drawing.Point(84, 88)
        Me.dtpDue.Name = "dtpDue"
        Me.dtpDue.Size = New System.Drawing.Size(144, 20)
        Me.dtpDue.TabIndex = 7
        Me.dtpDue.Value = New Date(2006, 1, 1, 0, 0, 0, 0)
        '
        'lblDue
        '
        Me.lblDue.AutoSize = True
        Me.lblDue.Location = New System.Drawing.Point(16, 92)
        Me.lblDue.Name = "lblDue"
        Me.lblDue.Size = New System.Drawing.Size(25, 16)
        Me.lblDue.TabIndex = 6
        Me.lblDue.Text = "Due"
        '
        'txtAttention
        '
        Me.txtAttention.Location = New System.Drawing.Point(84, 64)
        Me.txtAttention.Name = "txtAttention"
        Me.txtAttention.Size = New System.Drawing.Size(144, 20)
        Me.txtAttention.TabIndex = 5
        Me.txtAttention.Text = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Attention"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "PO Date"
        '
        'txtPONumber
        '
        Me.txtPONumber.Location = New System.Drawing.Point(84, 16)
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.Size = New System.Drawing.Size(144, 20)
        Me.txtPONumber.TabIndex = 1
        Me.txtPONumber.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "PO Number"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtPONotes)
        Me.GroupBox1.Controls.Add(Me.txtDeliveryNotes)
        Me.GroupBox1.Controls.Add(Me.txtPOManager)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 128)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(608, 156)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Notes"
        '
        'txtPONotes
        '
        Me.txtPONotes.Location = New System.Drawing.Point(408, 36)
        Me.txtPONotes.Multiline = True
        Me.txtPONotes.Name = "txtPONotes"
        Me.txtPONotes.Size = New System.Drawing.Size(192, 108)
        Me.txtPONotes.TabIndex = 5
        Me.txtPONotes.Text = ""
        '
        'txtDeliveryNotes
        '
        Me.txtDeliveryNotes.Location = New System.Drawing.Point(208, 36)
        Me.txtDeliveryNotes.Multiline = True
        Me.txtDeliveryNotes.Name = "txtDeliveryNotes"
        Me.txtDeliveryNotes.Size = New System.Drawing.Size(192, 108)
        Me.txtDeliveryNotes.TabIndex = 3
        Me.txtDeliveryNotes.Text = ""
        '
        'txtPOManager
        '
        Me.txtPOManager.Location = New System.Drawing.Point(8, 36)
        Me.txtPOManager.Multiline = True
        Me.txtPOManager.Name = "txtPOManager"
        Me.txtPOManager.Size = New System.Drawing.Size(192, 108)
        Me.txtPOManager.TabIndex = 1
        Me.txtPOManager.Text = ""
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(208, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Delivery Remarks"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(408, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(132, 16)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Purchase Order Remarks"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Shop Contact"
        '
        'grpVendor
        '
        Me.grpVendor.BackColor = System.Drawing.SystemColors.Control
        Me.grpVendor.Controls.Add(Me.lblVehicle)
        Me.grpVendor.Controls.Add(Me.lblCustomer)
        Me.grpVendor.Controls.Add(Me.lblWorkorder)
        Me.grpVendor.Controls.Add(Me.lblVendor)
        Me.grpVendor.Controls.Add(Me.lblVehicleValue)
        Me.grpVendor.Controls.Add(Me.lblCustomerValue)
        Me.grpVendor.Controls.Add(Me.lblWorkorderValue)
        Me.grpVendor.Controls.Add(Me.lblVendorValue)
        Me.grpVendor.Location = New System.Drawing.Point(260, 8)
        Me.grpVendor.Name = "grpVendor"
        Me.grpVendor.Size = New System.Drawing.Size(356, 116)
        Me.grpVendor.TabIndex = 1
        Me.grpVendor.TabStop = False
        Me.grpVendor.Text = "Workorder Information"
        '
        'lblVehicle
        '
        Me.lblVehicle.AutoSize = True
        Me.lblVehicle.Location = New System.Drawing.Point(12, 92)
        Me.lblVehicle.Name = "lblVehicle"
        Me.lblVehicle.Size = New System.Drawing.Size(45, 16)
        Me.lblVehicle.TabIndex = 6
        Me.lblVehicle.Text = "Vehicle:"
        '
        'lblCustomer
        '
        Me.lblCustomer.AutoSize = True
        Me.lblCustomer.Location = New System.Drawing.Point(12, 68)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(56, 16)
        Me.lblCustomer.TabIndex = 4
        Me.lblCustomer.Text = "Customer:"
        '
        'lblWorkorder
        '
        Me.lblWorkorder.AutoSize = True
        Me.lblWorkorder.Location = New System.Drawing.Point(12, 44)
        Me.lblWorkorder.Name = "lblWorkorder"
        Me.lblWorkorder.Size = New System.Drawing.Size(60, 16)
        Me.lblWorkorder.TabIndex = 2
        Me.lblWorkorder.Text = "Workorder:"
        '
        'lblVendor
        '
        Me.lblVendor.Location = New System.Drawing.Point(12, 20)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(60, 16)
        Me.lblVendor.TabIndex = 0
        Me.lblVendor.Text = "Vendor:"
        '
        'lblVehicleValue
        '
        Me.lblVehicleValue.AutoSize = True
        Me.lblVehicleValue.Location = New System.Drawing.Point(72, 92)
        Me.lblVehicleValue.Name = "lblVehicleValue"
        Me.lblVehicleValue.Size = New System.Drawing.Size(0, 16)
        Me.lblVehicleValue.TabIndex = 7
        '
        'lblCustomerValue
        '
        Me.lblCustomerValue.AutoSize = True
        Me.lblCustomerValue.Location = New System.Drawing.Point(72, 68)
        Me.lblCustomerValue.Name = "lblCustomerValue"
        Me.lblCustomerValue.Size = New System.Drawing.Size(0, 16)
        Me.lblCustomerValue.TabIndex = 5
        '
        'lblWorkorderValue
        '
        Me.lblWorkorderValue.AutoSize = True
        Me.lblWorkorderValue.Location = New System.Drawing.Point(72, 44)
        Me.lblWorkorderValue.Name = "lblWorkorderValue"
        Me.lblWorkorderValue.Size = New System.Drawing.Size(0, 16)
        Me.lblWorkorderValue.TabIndex = 3
        '
        'lblVendorValue
        '
        Me.lblVendorValue.AutoSize = True
        Me.lblVendorValue.Location = New System.Drawing.Point(72, 20)
        Me.lblVendorValue.Name = "lblVendorValue"
        Me.lblVendorValue.Size = New System.Drawing.Size(0, 16)
        Me.lblVendorValue.TabIndex = 1
        '
        'chkIsDirty
        '
        Me.chkIsDirty.Enabled = False
        Me.chkIsDirty.Location = New System.Drawing.Point(8, 456)
        Me.chkIsDirty.Name = "chkIsDirty"
        Me.chkIsDirty.Size = New System.Drawing.Size(0, 0)
        Me.chkIsDirty.TabIndex = 6
        Me.chkIsDirty.Text = "CheckBox1"
        '
        'btnPrintPO
        '
        Me.btnPrintPO.Location = New System.Drawing.Point(104, 456)
        Me.btnPrintPO.Name = "btnPrintPO"
        Me.btnPrintPO.Size = New System.Drawing.Size(92, 24)
        Me.btnPrintPO.TabIndex = 7
        Me.btnPrintPO.Text = "Print PO"
        '
        'btnEmailPO
        '
        Me.btnEmailPO.Location = New System.Drawing.Point(200, 455)
        Me.btnEmailPO.Name = "btnEmailPO"
        Me.btnEmailPO.Size = New System.Drawing.Size(75, 24)
        Me.btnEmailPO.TabIndex = 8
        Me.btnEmailPO.Text = "Email PO"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(8, 455)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(92, 24)
        Me.btnAdd.TabIndex = 9
        Me.btnAdd.Text = "Add Line"
        '
        'gridLines
        '
        Me.gridLines.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gridLines.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        gridLines_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><AllowEdit>True</AllowEdit><Caption>Ordered Lines</Caption><Columns Collection=""true""><Column0 ID=""LineNumber""><Caption>#</Caption><DataMember>LineNumber</DataMember><HeaderAlignment>Center</HeaderAlignment><Key>LineNumber</Key><Position>0</Position><Selectable>False</Selectable><TextAlignment>Near</TextAlignment><Width>32</Width></Column0><Column1 ID=""Description""><Caption>Description</Caption><DataMember>Description</DataMember><Key>Description</Key><Position>1</Position><Selectable>False</Selectable><Width>111</Width></Column1><Column2 ID=""PartNumber""><Caption>Part #</Caption><DataMember>PartNumber</DataMember><Key>PartNumber</Key><Position>2</Position><Width>79</Width></Column2><Column3 ID=""GLCode""><Caption>Code</Caption><DataMember>GLCode</DataMember><Key>GLCode</Key><Position>3</Position><Selectable>False</Selectable><Width>35</Width></Column3><Column4 ID=""Type""><Caption>Type</Caption><DataMember>Type</DataMember><Key>Type</Key><Position>4</Position><Width>64</Width></Column4><Column5 ID=""QtyOrdered""><Caption>Qty</Caption><DataMember>QtyOrdered</DataMember><HeaderAlignment>Far</HeaderAlignment><Key>QtyOrdered</Key><Position>5</Position><Selectable>False</Selectable><TextAlignment>Far</TextAlignment><Width>35</Width></Column5><Column6 ID=""Notes""><Caption>Notes</Caption><DataMember>Notes</DataMember><Key>Notes</Key><Position>6</Position><Width>112</Width></Column6><Column7 ID=""Status""><Caption>Status</Caption><DataMember>GetStatus</DataMember><Key>Status</Key><Position>7</Position><Selectable>False</Selectable></Column7></Columns><DataMember>Lines</DataMember><FormatConditions Collection=""true""><Condition0 ID=""Received""><ColIndex>7</ColIndex><FormatStyle><Alpha>150</Alpha><BackColor>Green</BackColor><BackColorGradient>White</BackColorGradient><BackColorAlphaMode>UseAlpha</BackColorAlphaMode><BackgroundGradientMode>Vertical</BackgroundGradientMode></FormatStyle><TargetColIndex>7</TargetColIndex><Value1>Received</Value1><Key>Received</Key></Condition0><Condition1 ID=""Back Ordered""><ColIndex>7</ColIndex><FormatStyle><Alpha>150</Alpha><BackColor>DarkOrange</BackColor><BackColorGradient>White</BackColorGradient><BackColorAlphaMode>UseAlpha</BackColorAlphaMode><BackgroundGradientMode>Vertical</BackgroundGradientMode></FormatStyle><TargetColIndex>7</TargetColIndex><Value1>Back Ordered</Value1><Key>Back Ordered</Key></Condition1><Condition2 ID=""Ordered""><ColIndex>7</ColIndex><FormatStyle><Alpha>150</Alpha><BackColor>Yellow</BackColor><BackColorGradient>White</BackColorGradient><BackColorAlphaMode>UseAlpha</BackColorAlphaMode><BackgroundGradientMode>Vertical</BackgroundGradientMode></FormatStyle><TargetColIndex>7</TargetColIndex><Value1>Ordered</Value1><Key>Ordered</Key></Condition2></FormatConditions><GroupCondition ID="""" /><Key>POLines</Key><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>0</ColIndex><SortOrder>Descending</SortOrder></SortKey0></SortKeys><TableHeader>True</TableHeader><TableHeaderFormatStyle><Appearance>RaisedLight</Appearance><BackColor>ControlDark</BackColor><ForeColor>ControlText</ForeColor></TableHeaderFormatStyle></RootTable></GridEXLayoutData>"
        Me.gridLines.DesignTimeLayout = gridLines_DesignTimeLayout
        Me.gridLines.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gridLines.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gridLines.GroupByBoxVisible = False
        Me.gridLines.Location = New System.Drawing.Point(8, 289)
        Me.gridLines.Name = "gridLines"
        Me.gridLines.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gridLines.SelectedFormatStyle.BackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.UseAlpha
        Me.gridLines.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical
        Me.gridLines.Size = New System.Drawing.Size(608, 156)
        Me.gridLines.TabIndex = 10
        Me.gridLines.ThemedAreas = Janus.Windows.GridEX.ThemedArea.None
        '
        'lblEmailConfirmation
        '
        Me.lblEmailConfirmation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEmailConfirmation.Location = New System.Drawing.Point(280, 459)
        Me.lblEmailConfirmation.Name = "lblEmailConfirmation"
        Me.lblEmailConfirmation.Size = New System.Drawing.Size(168, 17)
        Me.lblEmailConfirmation.TabIndex = 11
        Me.lblEmailConfirmation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEmailConfirmation.Visible = False
        '
        'EditPO
        '
        Me.AcceptButton = Me.btnOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.formProvider.SetBusinessObject(Me, Nothing)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(622, 486)
        Me.Controls.Add(Me.lblEmailConfirmation)
        Me.Controls.Add(Me.gridLines)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnEmailPO)
        Me.Controls.Add(Me.btnPrintPO)
        Me.Controls.Add(Me.chkIsDirty)
        Me.Controls.Add(Me.grpVendor)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpDetails)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOkay)
        Me.formProvider.SetExtendControl(Me, False)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditPO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Purchase Order"
        Me.grpDetails.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpVendor.ResumeLayout(False)
        CType(Me.gridLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
