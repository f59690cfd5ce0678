' Lets the user view and edit the preferred vendor list in a grid and save it. BindForm loads the
' collection through PreferredVendors.GetCollection, ties the Apply button's Enabled state to its
' IsDirty, and sets it as the grid's data source. It runs before each Show or ShowDialog and again
' after the clean and nuke actions. Okay and Apply save the shared mPrefVend, Cancel closes
' without saving, and a grid double-click reveals the nuke button for the selected vehicle make.
Imports EltaLio.Core.Library
Imports EltaLio.Core.Languages
Imports EltaLio.Core.Interface.Utility

Public Class EditPreferredVendor
	''' <summary>
	''' Used by the binding, the saves and the dirty checks. Each BindForm call replaces it, so the
	''' form stops referring to any unsaved edits in the previous collection.
	''' </summary>
	Dim mPrefVend As PreferredVendors

	Public Sub New()
		InitializeComponent()
	End Sub

	''' <summary>
	''' Hides the base ShowDialog so the list is loaded and bound before the form appears. Show
	''' below does the same.
	''' </summary>
	Public Sub ShowDialog()
		BindForm()
		MyBase.ShowDialog()
	End Sub

	Public Sub Show()
		BindForm()
		MyBase.Show()
	End Sub

	Private Sub BindForm()
		mPrefVend = PreferredVendors.GetCollection

		' This binding reads the current row's IsDirty; RecordsDeleted and Apply set Apply from the collection's.
		BindField(btnApply, "Enabled", mPrefVend, "IsDirty")
		Me.gridVendors.DataSource = mPrefVend
	End Sub

	Private Sub EditPreferredVendor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim mLanguage As New LanguageService

		mLanguage.SetLocaleNow()

		Me.btnApply.Text = mLanguage.GetString("EPV_btnApply")
		Me.btnCancel.Text = mLanguage.GetString("EPV_btnCancel")
		Me.btnOkay.Text = mLanguage.GetString("EPV_btnOkay")
		Me.cmdCleanPreferredVendorList.Text = mLanguage.GetString("EPV_cmdCleanPreferredVendorList")
		Me.cmdNukeVehicleMake.Text = mLanguage.GetString("EPV_cmdNukeVehicleMake")

		' The captions are looked up by table name and column index, so the grid layout must
		' define a "Preferred Vendors" table with vehicle make first and vendor second.
		Me.gridVendors.Tables("Preferred Vendors").Columns(0).Caption = mLanguage.GetString("EPV_VehicleMake")
		Me.gridVendors.Tables("Preferred Vendors").Columns(1).Caption = mLanguage.GetString("EPV_Vendor")

	End Sub

	Private Sub btnOkay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOkay.Click
		' If Save throws, Close is not reached and the form stays open.
		Me.mPrefVend.Save()
		Me.Close()
	End Sub

	Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub

	Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
		Me.mPrefVend.Save()
		' Apply stays enabled after saving only if the collection still reports changes.
		btnApply.Enabled = mPrefVend.IsDirty
	End Sub

	Private Sub gridVendors_RecordsDeleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridVendors.RecordsDeleted
		btnApply.Enabled = mPrefVend.IsDirty
	End Sub

	Private Sub cmdCleanPreferredVendorList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCleanPreferredVendorList.Click
		Try
			EltaLio.Core.Library.PreferredVendors.CleanPreferredVendorList()
			' The grid is rebound only after a successful clean, so it shows the reloaded list. On
			' an exception the old binding is kept.
			Me.BindForm()
		Catch SQLException As System.Data.SqlClient.SqlException
			MessageBox.Show("There was an SQL Exception while attempting to clean the preferred vendor list," & vbCrLf & SQLException.Message, "SQL Exception", MessageBoxButtons.OK)
		Catch Exception As System.Exception
			MessageBox.Show("There was a general exception while attempting to clean the preferred vendor list." & vbCrLf & Exception.Message, "General Exception", MessageBoxButtons.OK)
		End Try

	End Sub

	Private Sub cmdNukeVehicleMake_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNukeVehicleMake.Click
		Try
			' If no row is selected, indexing SelectedItems throws and the general handler catches
			' it. The first cell holds the vehicle make, which is trimmed before the call.
			EltaLio.Core.Library.PreferredVendors.NukePreferredVendorVehicleMake(Me.gridVendors.SelectedItems(0).GetRow.Cells(0).Text.Trim)
		Catch sysClientException As System.Data.SqlClient.SqlException
			MessageBox.Show("There was an SQL Exception while attempting to 'Nuke' a vehicle make from the Preferred Vendor list." & vbCrLf & sysClientException.Message, "SQL Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Catch Exception As System.Exception
			MessageBox.Show("There was a general exception while attempting to 'Nuke' a vehicle make from the Preferred Vendor list." & vbCrLf & Exception.Message, "General Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		' Runs whether or not the nuke succeeded: the button is hidden again and the grid is
		' reloaded.
		Me.cmdNukeVehicleMake.Visible = False
		Me.BindForm()
	End Sub

	Private Sub gridVendors_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridVendors.DoubleClick
		' Together with the next check, this shows the nuke button only when a row with a
		' non-empty make cell is selected, which is the cell cmdNukeVehicleMake_Click reads.
		If Me.gridVendors.SelectedItems.Count = 0 Then
			Exit Sub
		End If

		If Me.gridVendors.SelectedItems(0).GetRow.Cells(0).Text = "" Then
			Exit Sub
		End If

		Me.cmdNukeVehicleMake.Visible = True

	End Sub
End Class
