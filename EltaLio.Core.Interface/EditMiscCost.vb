' Provides a modal dialog for editing one OtherCost entry that belongs to a work order. Either
' ShowDialog overload first binds the object's properties to the form controls and then shows the
' form. When the form loads, its captions come from the language service, and the title chosen
' during binding is left as it is. OK closes with DialogResult.OK only while the object reports
' itself valid. Cancel closes with DialogResult.Cancel.
Imports EltaLio.Core.Library

Partial Class EditMiscCost

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	' Private Fields
	Private mOtherCost As OtherCost

	' Public Methods
#Region " Public Methods "

	''' <summary>
	''' Binding happens before the base ShowDialog call, so the form is already bound when Load runs
	''' and when it first appears.
	''' </summary>
	Public Overloads Function ShowDialog(ByVal OC As OtherCost) As DialogResult
		' Bind OtherCost object
		BindOtherCost(OC)
		Return MyBase.ShowDialog()
	End Function

	Public Overloads Function ShowDialog(ByVal OC As OtherCost, ByVal owner As IWin32Window) As DialogResult
		' Bind OtherCost object
		BindOtherCost(OC)
		Return MyBase.ShowDialog(owner)
	End Function

#End Region

	' Private Methods 
#Region " Private Methods "

	''' <summary>
	''' Given Nothing, this does nothing, so the controls stay unbound and mOtherCost keeps its
	''' previous value.
	''' </summary>
	Private Sub BindOtherCost(ByVal OtherCost As OtherCost)
		' Bind OtherCost object
		If Not OtherCost Is Nothing Then
			mOtherCost = OtherCost
			Me.formProvider.SetExtendControl(Me, True)
			Me.formProvider.SetBusinessObject(Me, mOtherCost)

			' If the item is new, set the title
			If mOtherCost.IsNew Then
				Me.Text = "New Miscellaneous Cost"
			Else
				Me.Text = "Edit Miscellaneous Cost"
			End If

			' Bind GUI Controls to MiscCost object properties.
			Utility.BindField(chkIsDirty, "Checked", mOtherCost, "IsDirty")
			Utility.BindField(dtpOtherDate, "Value", mOtherCost, "Date")
			Utility.BindField(txtDescription, mOtherCost, "Description")
			Utility.BindField(txtPartNumber, mOtherCost, "PartNumber")
			' The list source and its Key and Value members are set before SelectedValue is bound
			' to GLCode, so the stored code can be matched to an item: each entry shows its Key
			' and stores its Value in GLCode.
			With Me.cboGLCodes
				.DataSource = OtherCost.GLCodes.BindableList
				.DisplayMember = "Key"
				.ValueMember = "Value"
			End With
			Utility.BindField(cboGLCodes, "SelectedValue", mOtherCost, "GLCode")
			Utility.BindField(txtQty, mOtherCost, "Qty")
			Utility.BindField(txtCost, mOtherCost, "Cost")
			Utility.BindField(txtList, mOtherCost, "List")
			Utility.BindField(txtInvoice, mOtherCost, "InvoiceNumber")

			' Bind non-database fields
			Me.lblVendorValue.Text = mOtherCost.VendorName
			' These labels get plain text copied once from the object and its parent work order,
			' so they do not follow later changes to those values.
			Me.lblWorkorderValue.Text = mOtherCost.Parent.Number.ToString
			Me.lblCustomerValue.Text = mOtherCost.Parent.CustomerL1
			Me.lblVehicleValue.Text = mOtherCost.Parent.Vehicle.ServiceItemDescriptionL1
		End If
	End Sub

#End Region

	' Event Handlers
#Region " Event Handlers "

	' Handles the Click Event of the btnCancel Button
	Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		' Both ways of closing remove the IsDirty check box binding before setting the result.
		Utility.RemoveBindingToControl(chkIsDirty, "Checked", mOtherCost, "IsDirty")
		' Set the Dialog Result
		Me.DialogResult = DialogResult.Cancel
		Me.Close()
	End Sub

	' Handles the Click Event of the btnOkay Button
	Private Sub btnOkay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOkay.Click
		' An invalid entry leaves DialogResult unset, so the modal dialog stays open for
		' correction.
		If mOtherCost.IsValid Then
			Utility.RemoveBindingToControl(chkIsDirty, "Checked", mOtherCost, "IsDirty")
			' Set the Dialog Result
			Me.DialogResult = DialogResult.OK
			Me.Close()
		Else
			MessageBox.Show("This Other Cost entry is invalid. Please check your entries and try again. Press F4 to see a list of problems with the form.")
		End If
	End Sub

	Private Sub EditMiscCost_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Load runs when ShowDialog displays the form, after binding. The locale is set before any
		' string lookup, and the title set in BindOtherCost is not touched here.
		Dim mLanguageSrv As New EltaLio.Core.Languages.LanguageService
		mLanguageSrv.SetLocaleNow()

		Me.grpDetails.Text = mLanguageSrv.GetString("EditMiscCost_MiscellaneousCostInformation")

		Me.lblDate.Text = mLanguageSrv.GetString("EditMiscCost_Date")
		Me.lblDescription.Text = mLanguageSrv.GetString("EditMiscCost_Description")
		Me.lblPartNumber.Text = mLanguageSrv.GetString("EditMiscCost_PartNumber")
		Me.lblGLCode.Text = mLanguageSrv.GetString("EditMiscCost_GLCode")
		Me.lblQty.Text = mLanguageSrv.GetString("EditMiscCost_Qty")
		Me.lblCost.Text = mLanguageSrv.GetString("EditMiscCost_Cost")
		Me.lblList.Text = mLanguageSrv.GetString("EditMiscCost_List")
		Me.lblInvoice.Text = mLanguageSrv.GetString("EditMiscCost_Invoice")

		Me.grpVendor.Text = mLanguageSrv.GetString("EditMiscCost_WorkorderInformation")
		Me.lblVendor.Text = mLanguageSrv.GetString("EditMiscCost_Vendor")
		Me.lblWorkorder.Text = mLanguageSrv.GetString("EditMiscCost_Workorder")
		Me.lblCustomer.Text = mLanguageSrv.GetString("EditMiscCost_Customer")
		Me.lblVehicle.Text = mLanguageSrv.GetString("EditMiscCost_Vehicle")

		Me.btnOkay.Text = mLanguageSrv.GetString("EditMiscCost_Okay")
		Me.btnCancel.Text = mLanguageSrv.GetString("EditMiscCost_Cancel")
	End Sub

#End Region

End Class
