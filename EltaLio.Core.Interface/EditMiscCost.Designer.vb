Partial Class EditMiscCost
	Inherits System.Windows.Forms.Form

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
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOkay As System.Windows.Forms.Button
	Friend WithEvents grpVendor As System.Windows.Forms.GroupBox
	Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
	Friend WithEvents txtDescription As System.Windows.Forms.TextBox
	Friend WithEvents txtPartNumber As System.Windows.Forms.TextBox
	Friend WithEvents txtQty As System.Windows.Forms.TextBox
	Friend WithEvents txtCost As System.Windows.Forms.TextBox
	Friend WithEvents txtList As System.Windows.Forms.TextBox
	Friend WithEvents txtInvoice As System.Windows.Forms.TextBox
	Friend WithEvents formProvider As FormProvider
	Friend WithEvents dtpOtherDate As Janus.Windows.CalendarCombo.CalendarCombo
	Friend WithEvents cboGLCodes As System.Windows.Forms.ComboBox
	Friend WithEvents chkIsDirty As System.Windows.Forms.CheckBox
	Friend WithEvents lblVehicleValue As System.Windows.Forms.Label
	Friend WithEvents lblCustomerValue As System.Windows.Forms.Label
	Friend WithEvents lblWorkorderValue As System.Windows.Forms.Label
	Friend WithEvents lblVendorValue As System.Windows.Forms.Label
	Friend WithEvents lblQty As System.Windows.Forms.Label
	Friend WithEvents lblCost As System.Windows.Forms.Label
	Friend WithEvents lblList As System.Windows.Forms.Label
	Friend WithEvents lblInvoice As System.Windows.Forms.Label
	Friend WithEvents lblGLCode As System.Windows.Forms.Label
	Friend WithEvents lblPartNumber As System.Windows.Forms.Label
	Friend WithEvents lblDescription As System.Windows.Forms.Label
	Friend WithEvents lblDate As System.Windows.Forms.Label
	Friend WithEvents lblVehicle As System.Windows.Forms.Label
	Friend WithEvents lblCustomer As System.Windows.Forms.Label
	Friend WithEvents lblWorkorder As System.Windows.Forms.Label
	Friend WithEvents lblVendor As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EditMiscCost))
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnOkay = New System.Windows.Forms.Button
		Me.grpVendor = New System.Windows.Forms.GroupBox
		Me.lblVehicle = New System.Windows.Forms.Label
		Me.lblCustomer = New System.Windows.Forms.Label
		Me.lblWorkorder = New System.Windows.Forms.Label
		Me.lblVendor = New System.Windows.Forms.Label
		Me.lblVehicleValue = New System.Windows.Forms.Label
		Me.lblCustomerValue = New System.Windows.Forms.Label
		Me.lblWorkorderValue = New System.Windows.Forms.Label
		Me.lblVendorValue = New System.Windows.Forms.Label
		Me.grpDetails = New System.Windows.Forms.GroupBox
		Me.cboGLCodes = New System.Windows.Forms.ComboBox
		Me.dtpOtherDate = New Janus.Windows.CalendarCombo.CalendarCombo
		Me.txtInvoice = New System.Windows.Forms.TextBox
		Me.txtList = New System.Windows.Forms.TextBox
		Me.txtCost = New System.Windows.Forms.TextBox
		Me.txtQty = New System.Windows.Forms.TextBox
		Me.lblQty = New System.Windows.Forms.Label
		Me.lblCost = New System.Windows.Forms.Label
		Me.lblList = New System.Windows.Forms.Label
		Me.lblInvoice = New System.Windows.Forms.Label
		Me.lblGLCode = New System.Windows.Forms.Label
		Me.txtDescription = New System.Windows.Forms.TextBox
		Me.lblPartNumber = New System.Windows.Forms.Label
		Me.lblDescription = New System.Windows.Forms.Label
		Me.txtPartNumber = New System.Windows.Forms.TextBox
		Me.lblDate = New System.Windows.Forms.Label
		Me.formProvider = New FormProvider(Me.components)
		Me.chkIsDirty = New System.Windows.Forms.CheckBox
		Me.grpVendor.SuspendLayout()
		Me.grpDetails.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(176, 350)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.TabIndex = 3
		Me.btnCancel.Text = "Cancel"
		'
		'btnOkay
		'
		Me.btnOkay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnOkay.Location = New System.Drawing.Point(92, 350)
		Me.btnOkay.Name = "btnOkay"
		Me.btnOkay.TabIndex = 2
		Me.btnOkay.Text = "Okay"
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
		Me.grpVendor.Location = New System.Drawing.Point(8, 228)
		Me.grpVendor.Name = "grpVendor"
		Me.grpVendor.Size = New System.Drawing.Size(244, 116)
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
		Me.lblVendor.AutoSize = True
		Me.lblVendor.Location = New System.Drawing.Point(12, 20)
		Me.lblVendor.Name = "lblVendor"
		Me.lblVendor.Size = New System.Drawing.Size(44, 16)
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
		'grpDetails
		'
		Me.grpDetails.Controls.Add(Me.cboGLCodes)
		Me.grpDetails.Controls.Add(Me.dtpOtherDate)
		Me.grpDetails.Controls.Add(Me.txtInvoice)
		Me.grpDetails.Controls.Add(Me.txtList)
		Me.grpDetails.Controls.Add(Me.txtCost)
		Me.grpDetails.Controls.Add(Me.txtQty)
		Me.grpDetails.Controls.Add(Me.lblQty)
		Me.grpDetails.Controls.Add(Me.lblCost)
		Me.grpDetails.Controls.Add(Me.lblList)
		Me.grpDetails.Controls.Add(Me.lblInvoice)
		Me.grpDetails.Controls.Add(Me.lblGLCode)
		Me.grpDetails.Controls.Add(Me.txtDescription)
		Me.grpDetails.Controls.Add(Me.lblPartNumber)
		Me.grpDetails.Controls.Add(Me.lblDescription)
		Me.grpDetails.Controls.Add(Me.txtPartNumber)
		Me.grpDetails.Controls.Add(Me.lblDate)
		Me.grpDetails.Location = New System.Drawing.Point(8, 8)
		Me.grpDetails.Name = "grpDetails"
		Me.grpDetails.Size = New System.Drawing.Size(244, 212)
		Me.grpDetails.TabIndex = 0
		Me.grpDetails.TabStop = False
		Me.grpDetails.Text = "Miscellaneous Cost Information"
		'
		'cboGLCodes
		'
		Me.cboGLCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboGLCodes.Location = New System.Drawing.Point(84, 88)
		Me.cboGLCodes.Name = "cboGLCodes"
		Me.cboGLCodes.Size = New System.Drawing.Size(121, 21)
		Me.cboGLCodes.TabIndex = 7
		'
		'dtpOtherDate
		'
		Me.dtpOtherDate.BindableValue = New Date(2004, 6, 23, 0, 0, 0, 0)
		'
		'
		'
		Me.dtpOtherDate.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
		Me.dtpOtherDate.DropDownCalendar.Name = ""
		Me.dtpOtherDate.DropDownCalendar.Size = New System.Drawing.Size(166, 169)
		Me.dtpOtherDate.DropDownCalendar.TabIndex = 0
		Me.dtpOtherDate.Location = New System.Drawing.Point(84, 16)
		Me.dtpOtherDate.Name = "dtpOtherDate"
		Me.dtpOtherDate.Size = New System.Drawing.Size(112, 20)
		Me.dtpOtherDate.TabIndex = 1
		Me.dtpOtherDate.Value = New Date(2004, 6, 23, 0, 0, 0, 0)
		'
		'txtInvoice
		'
		Me.txtInvoice.Enabled = False
		Me.txtInvoice.Location = New System.Drawing.Point(84, 184)
		Me.txtInvoice.Name = "txtInvoice"
		Me.txtInvoice.Size = New System.Drawing.Size(144, 20)
		Me.txtInvoice.TabIndex = 15
		Me.txtInvoice.Text = ""
		'
		'txtList
		'
		Me.txtList.Location = New System.Drawing.Point(84, 160)
		Me.txtList.Name = "txtList"
		Me.txtList.Size = New System.Drawing.Size(48, 20)
		Me.txtList.TabIndex = 13
		Me.txtList.Text = ""
		Me.txtList.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtCost
		'
		Me.txtCost.Location = New System.Drawing.Point(84, 136)
		Me.txtCost.Name = "txtCost"
		Me.txtCost.Size = New System.Drawing.Size(48, 20)
		Me.txtCost.TabIndex = 11
		Me.txtCost.Text = ""
		Me.txtCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtQty
		'
		Me.txtQty.Location = New System.Drawing.Point(84, 112)
		Me.txtQty.Name = "txtQty"
		Me.txtQty.Size = New System.Drawing.Size(48, 20)
		Me.txtQty.TabIndex = 9
		Me.txtQty.Text = ""
		Me.txtQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblQty
		'
		Me.lblQty.AutoSize = True
		Me.lblQty.Location = New System.Drawing.Point(16, 116)
		Me.lblQty.Name = "lblQty"
		Me.lblQty.Size = New System.Drawing.Size(22, 16)
		Me.lblQty.TabIndex = 8
		Me.lblQty.Text = "Qty"
		'
		'lblCost
		'
		Me.lblCost.AutoSize = True
		Me.lblCost.Location = New System.Drawing.Point(16, 140)
		Me.lblCost.Name = "lblCost"
		Me.lblCost.Size = New System.Drawing.Size(27, 16)
		Me.lblCost.TabIndex = 10
		Me.lblCost.Text = "Cost"
		'
		'lblList
		'
		Me.lblList.AutoSize = True
		Me.lblList.Location = New System.Drawing.Point(16, 164)
		Me.lblList.Name = "lblList"
		Me.lblList.Size = New System.Drawing.Size(22, 16)
		Me.lblList.TabIndex = 12
		Me.lblList.Text = "List"
		'
		'lblInvoice
		'
		Me.lblInvoice.AutoSize = True
		Me.lblInvoice.Location = New System.Drawing.Point(16, 188)
		Me.lblInvoice.Name = "lblInvoice"
		Me.lblInvoice.Size = New System.Drawing.Size(40, 16)
		Me.lblInvoice.TabIndex = 14
		Me.lblInvoice.Text = "Invoice"
		'
		'lblGLCode
		'
		Me.lblGLCode.AutoSize = True
		Me.lblGLCode.Location = New System.Drawing.Point(16, 92)
		Me.lblGLCode.Name = "lblGLCode"
		Me.lblGLCode.Size = New System.Drawing.Size(49, 16)
		Me.lblGLCode.TabIndex = 6
		Me.lblGLCode.Text = "GL Code"
		'
		'txtDescription
		'
		Me.txtDescription.Location = New System.Drawing.Point(84, 40)
		Me.txtDescription.Name = "txtDescription"
		Me.txtDescription.Size = New System.Drawing.Size(144, 20)
		Me.txtDescription.TabIndex = 3
		Me.txtDescription.Text = ""
		'
		'lblPartNumber
		'
		Me.lblPartNumber.AutoSize = True
		Me.lblPartNumber.Location = New System.Drawing.Point(16, 68)
		Me.lblPartNumber.Name = "lblPartNumber"
		Me.lblPartNumber.Size = New System.Drawing.Size(68, 16)
		Me.lblPartNumber.TabIndex = 4
		Me.lblPartNumber.Text = "Part Number"
		'
		'lblDescription
		'
		Me.lblDescription.AutoSize = True
		Me.lblDescription.Location = New System.Drawing.Point(16, 44)
		Me.lblDescription.Name = "lblDescription"
		Me.lblDescription.Size = New System.Drawing.Size(61, 16)
		Me.lblDescription.TabIndex = 2
		Me.lblDescription.Text = "Description"
		'
		'txtPartNumber
		'
		Me.txtPartNumber.Location = New System.Drawing.Point(84, 64)
		Me.txtPartNumber.Name = "txtPartNumber"
		Me.txtPartNumber.Size = New System.Drawing.Size(144, 20)
		Me.txtPartNumber.TabIndex = 5
		Me.txtPartNumber.Text = ""
		'
		'lblDate
		'
		Me.lblDate.AutoSize = True
		Me.lblDate.Location = New System.Drawing.Point(16, 20)
		Me.lblDate.Name = "lblDate"
		Me.lblDate.Size = New System.Drawing.Size(28, 16)
		Me.lblDate.TabIndex = 0
		Me.lblDate.Text = "Date"
		'
		'chkIsDirty
		'
		Me.chkIsDirty.Enabled = False
		Me.chkIsDirty.Location = New System.Drawing.Point(8, 352)
		Me.chkIsDirty.Name = "chkIsDirty"
		Me.chkIsDirty.Size = New System.Drawing.Size(0, 0)
		Me.chkIsDirty.TabIndex = 4
		Me.chkIsDirty.Text = "CheckBox1"
		'
		'EditMiscCost
		'
		Me.AcceptButton = Me.btnOkay
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.formProvider.SetBusinessObject(Me, Nothing)
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(258, 380)
		Me.Controls.Add(Me.chkIsDirty)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOkay)
		Me.Controls.Add(Me.grpDetails)
		Me.Controls.Add(Me.grpVendor)
		Me.formProvider.SetExtendControl(Me, False)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "EditMiscCost"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Edit Miscellaneous Cost"
		Me.grpVendor.ResumeLayout(False)
		Me.grpDetails.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
