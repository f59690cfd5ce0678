' Drives the user-privileges panel of the security setup form, where each privilege is held only
' as the Visible state of a marker label. Clicking a category label flips its marker, and the
' Administrator marker also calls enablePriveleges with the opposite of its new state. Choosing a
' default role clears every marker through clearPrivelegesSettings. It then refills them from
' SecurityProfiles.xml in the startup folder, reading the role node's first child as on/off flags
' and its second child as per-module View, Print, Modify and Delete rights. In the code shown,
' these label Visible values are the only record of the chosen privileges.
Imports EltaLio.Core.Library.Globals
Imports System.Configuration.ConfigurationSettings
Imports System.Windows.Forms

Imports System.ApplicationException
Imports EltaLio.Core.Library.DBGlobals
Imports System.Text.RegularExpressions
Imports EltaLio.Core.Library

Imports EltaLio.Core.Library.sGlobals
Imports EltaLio.Core.Library.CoreGlobals
Imports System
Imports System.Data.SqlClient
Imports System.Xml
Imports EltaLio.Core.DataAccess

Partial Public Class Setup_UsersSecurity
	Inherits System.Windows.Forms.Form

	'---------------------------------------------------------------------------------------------------	
	Private Sub Setup_UsersSecurity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

	End Sub

	Private Sub lblPriveleges_Administrator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPriveleges_Administrator.Click
		' A shown marker means the right is granted. Revoking Administrator passes True to
		' enablePriveleges and granting it passes False, so the call always takes the opposite of
		' the marker's new state.
		If lblPriveleges_Administrator_Enabled.Visible = True Then
			lblPriveleges_Administrator_Enabled.Visible = False
			Me.enablePriveleges(True)
		Else
			lblPriveleges_Administrator_Enabled.Visible = True
			Me.enablePriveleges(False)
		End If
	End Sub

	''' <summary>
	''' A plain toggle that flips only the Company Setup marker and, unlike the Administrator
	''' handler, touches nothing else. The eight category handlers below follow the same pattern,
	''' each for its own marker.
	''' </summary>
	Private Sub lblPriveleges_CompanySetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPriveleges_CompanySetup.Click
		If lblPriveleges_CompanySetup_Enabled.Visible = True Then
			lblPriveleges_CompanySetup_Enabled.Visible = False
		Else
			lblPriveleges_CompanySetup_Enabled.Visible = True
		End If

	End Sub

	Private Sub lblPriveleges_ImportExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPriveleges_ImportExport.Click
		If lblPriveleges_ImportExport_Enabled.Visible = True Then
			lblPriveleges_ImportExport_Enabled.Visible = False
		Else
			lblPriveleges_ImportExport_Enabled.Visible = True
		End If

	End Sub

	Private Sub lblPriveleges_ProductionReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPriveleges_ProductionReports.Click
		If lblPriveleges_ProductionReports_Enabled.Visible = True Then
			lblPriveleges_ProductionReports_Enabled.Visible = False
		Else
			lblPriveleges_ProductionReports_Enabled.Visible = True
		End If

	End Sub

	Private Sub lblPriveleges_FinancialReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPriveleges_FinancialReports.Click
		If lblPriveleges_FinancialReports_Enabled.Visible = True Then
			lblPriveleges_FinancialReports_Enabled.Visible = False
		Else
			lblPriveleges_FinancialReports_Enabled.Visible = True
		End If

	End Sub

	Private Sub lblPriveleges_GLSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPriveleges_GLSetup.Click
		If lblPriveleges_GLSetup_Enabled.Visible = True Then
			lblPriveleges_GLSetup_Enabled.Visible = False
		Else
			lblPriveleges_GLSetup_Enabled.Visible = True
		End If

	End Sub

	Private Sub lblPriveleges_Security_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPriveleges_Security.Click
		If lblPriveleges_Security_Enabled.Visible = True Then
			lblPriveleges_Security_Enabled.Visible = False
		Else
			lblPriveleges_Security_Enabled.Visible = True
		End If

	End Sub

	Private Sub lblPriveleges_Invoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPriveleges_Invoices.Click
		If lblPriveleges_Invoices_Enabled.Visible = True Then
			lblPriveleges_Invoices_Enabled.Visible = False
		Else
			lblPriveleges_Invoices_Enabled.Visible = True
		End If

	End Sub

	Private Sub lblPriveleges_PurchaseOrders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPriveleges_PurchaseOrders.Click
		If lblPriveleges_PurchaseOrders_Enabled.Visible = True Then
			lblPriveleges_PurchaseOrders_Enabled.Visible = False
		Else
			lblPriveleges_PurchaseOrders_Enabled.Visible = True
		End If

	End Sub

	Private Sub lblPriveleges_Scheduling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPriveleges_Scheduling.Click
		If lblPriveleges_Scheduling_Enabled.Visible = True Then
			lblPriveleges_Scheduling_Enabled.Visible = False
		Else
			lblPriveleges_Scheduling_Enabled.Visible = True
		End If
	End Sub

	Private Sub cmdUserSecurity_UserPriveleges_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUserSecurity_UserPriveleges_Clear.Click
		' Resets every marker, Administrator included, to hidden. It then makes the same
		' enablePriveleges(True) call the Administrator handler makes on revoke, so the panel ends
		' as if Administrator had just been turned off.
		Me.clearPrivelegesSettings(True)
		Me.enablePriveleges(True)
	End Sub

	'---------------------------------------------------------------------------------------------------
	Private Sub mnuPriveleges_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPriveleges_SelectAll.Click
		' The cast assumes the event source is a MenuItem, and CType throws InvalidCastException
		' otherwise. The clicked item itself is handed on, so one routine serves all five menu
		' entries.
		Dim menu As MenuItem = CType(sender, MenuItem)
		Me.enableSelectedPrivelege(menu)
	End Sub

	'---------------------------------------------------------------------------------------------------
	Private Sub mnuPriveleges_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPriveleges_Delete.Click
		' Same hand-off as Select All; only the item passed tells this call apart from the other
		' four menu handlers.
		Dim menu As MenuItem = CType(sender, MenuItem)
		Me.enableSelectedPrivelege(menu)
	End Sub

	'---------------------------------------------------------------------------------------------------
	Private Sub mnuPriveleges_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPriveleges_Modify.Click
		Dim menu As MenuItem = CType(sender, MenuItem)
		Me.enableSelectedPrivelege(menu)
	End Sub

	'---------------------------------------------------------------------------------------------------
	Private Sub mnuPriveleges_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPriveleges_Print.Click
		Dim menu As MenuItem = CType(sender, MenuItem)
		Me.enableSelectedPrivelege(menu)
	End Sub

	'---------------------------------------------------------------------------------------------------
	Private Sub mnuPriveleges_View_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPriveleges_View.Click
		Dim menu As MenuItem = CType(sender, MenuItem)
		Me.enableSelectedPrivelege(menu)
	End Sub

	'---------------------------------------------------------------------------------------------------
	Private Sub cmdSetSelectedDefaultRole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetSelectedDefaultRole.Click
		Dim doc As New System.Xml.XmlDocument
		Dim groupPrivs As XmlNodeList
		Dim existingUserRole As XmlNode

		' Resolved against the startup folder, so the file is looked up next to the executable
		' regardless of the current directory.
		Dim pathSecurityProfiles As String = System.IO.Path.Combine(Application.StartupPath, "SecurityProfiles.xml")
		' Every marker, Administrator included, is hidden before loading. A right the profile does
		' not mention therefore stays off instead of carrying over from the previous selection.
		clearPrivelegesSettings(True)

		' Runs before the file is read, for every selection whose text is not exactly
		' "Administrator".
		If (CStr(cbDefaultRoles.SelectedItem) <> "Administrator") Then
			enablePriveleges(True)
		End If

		Try
			' With no resolver, Load does not fetch external DTDs or entities that the file might
			' reference.
			doc.XmlResolver = Nothing
			doc.Load(pathSecurityProfiles)
			' The file is loaded before the role is examined, so a missing or malformed file is
			' reported even for the Administrator choice, which reads nothing from it.
			Select Case CStr(cbDefaultRoles.SelectedItem)
				Case "Administrator (Full Access)"
					' Administrator needs no profile lookup. It sets the marker and calls
					' enablePriveleges(False), the same as granting Administrator by clicking its
					' label, while the other markers stay cleared.
					lblPriveleges_Administrator_Enabled.Visible = True
					enablePriveleges(False)
					Return
				Case "Manager"
					' SelectSingleNode returns Nothing when the file lacks this role element. The
					' loops below then throw NullReferenceException, which the general handler
					' reports.
					existingUserRole = doc.SelectSingleNode("Profiles/Profile/Manager")
				Case "Accounting"
					existingUserRole = doc.SelectSingleNode("Profiles/Profile/Accounting")
				Case "Estimator"
					existingUserRole = doc.SelectSingleNode("Profiles/Profile/Estimator")
				Case "User"
					existingUserRole = doc.SelectSingleNode("Profiles/Profile/User")
				Case Else
					' An unrecognised role stops here with all markers already cleared by the
					' steps above.
					MessageBox.Show("Invalid user role selected. Please make another selection.", "Invalid User Role", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Return
			End Select

			'read the nodes from "Privileges" 

			For i As Integer = 0 To existingUserRole.ChildNodes.Item(0).ChildNodes.Count - 1
				' The flags group is taken by position as the role node's first child, so its
				' order in the file matters. Flags are matched by element name, and unknown names
				' are skipped. CBool converts text such as True or False; text it cannot convert
				' throws InvalidCastException, and markers set before that point keep their new
				' values.
				Select Case existingUserRole.ChildNodes.Item(0).ChildNodes.Item(i).Name
					Case "CompanySetup"
						lblPriveleges_CompanySetup_Enabled.Visible = CBool(existingUserRole.ChildNodes.Item(0).ChildNodes.Item(i).InnerText)
					Case "ImportExport"
						lblPriveleges_ImportExport_Enabled.Visible = CBool(existingUserRole.ChildNodes.Item(0).ChildNodes.Item(i).InnerText)
					Case "FinancialReports"
						lblPriveleges_FinancialReports_Enabled.Visible = CBool(existingUserRole.ChildNodes.Item(0).ChildNodes.Item(i).InnerText)
					Case "ProductionReports"
						lblPriveleges_ProductionReports_Enabled.Visible = CBool(existingUserRole.ChildNodes.Item(0).ChildNodes.Item(i).InnerText)
					Case "GLSetup"
						lblPriveleges_GLSetup_Enabled.Visible = CBool(existingUserRole.ChildNodes.Item(0).ChildNodes.Item(i).InnerText)
					Case "Invoices"
						lblPriveleges_Invoices_Enabled.Visible = CBool(existingUserRole.ChildNodes.Item(0).ChildNodes.Item(i).InnerText)
					Case "PurchaseOrders"
						lblPriveleges_PurchaseOrders_Enabled.Visible = CBool(existingUserRole.ChildNodes.Item(0).ChildNodes.Item(i).InnerText)
					Case "Security"
						lblPriveleges_Security_Enabled.Visible = CBool(existingUserRole.ChildNodes.Item(0).ChildNodes.Item(i).InnerText)
					Case "Scheduling"
						lblPriveleges_Scheduling_Enabled.Visible = CBool(existingUserRole.ChildNodes.Item(0).ChildNodes.Item(i).InnerText)
				End Select
			Next

			'read the nodes from "Modules" group
			For i As Integer = 0 To existingUserRole.ChildNodes.Item(1).ChildNodes.Count - 1
				' The modules group is the role's second child, again by position. Each module
				' element's own children are the rights applied in the inner loops.
				groupPrivs = existingUserRole.ChildNodes(1).ChildNodes(i).ChildNodes

				' Rights are applied in file order, so within a module a later element wins.
				' Tracing <Payments><All>True</All><Delete>False</Delete></Payments>: All shows
				' all four markers, then Delete hides its own, leaving View, Print and Modify
				' granted.
				Select Case existingUserRole.ChildNodes.Item(1).ChildNodes.Item(i).Name
					Case "Payments"
						For i2 As Integer = 0 To groupPrivs.Count - 1
							Select Case groupPrivs.Item(i2).Name
								Case "View"
									lblPriveleges_Payments_View.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Print"
									lblPriveleges_Payments_Print.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Modify"
									lblPriveleges_Payments_Modify.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Delete"
									lblPriveleges_Payments_Delete.Visible = CBool(groupPrivs.Item(i2).InnerText)
								' All never reads its own text, so even an All element containing
								' False grants all four rights of the module.
								Case "All"
									lblPriveleges_Payments_View.Visible = True
									lblPriveleges_Payments_Print.Visible = True
									lblPriveleges_Payments_Modify.Visible = True
									lblPriveleges_Payments_Delete.Visible = True
							End Select
						Next
					Case "Contacts"
						For i2 As Integer = 0 To groupPrivs.Count - 1
							Select Case groupPrivs.Item(i2).Name
								Case "View"
									lblPriveleges_Contacts_View.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Print"
									lblPriveleges_Contacts_Print.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Modify"
									lblPriveleges_Contacts_Modify.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Delete"
									lblPriveleges_Contacts_Delete.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "All"
									lblPriveleges_Contacts_View.Visible = True
									lblPriveleges_Contacts_Print.Visible = True
									lblPriveleges_Contacts_Modify.Visible = True
									lblPriveleges_Contacts_Delete.Visible = True
							End Select
						Next
					Case "PendingWork"
						For i2 As Integer = 0 To groupPrivs.Count - 1
							Select Case groupPrivs.Item(i2).Name
								Case "View"
									lblPriveleges_PendingWork_View.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Print"
									lblPriveleges_PendingWork_Print.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Modify"
									lblPriveleges_PendingWork_Modify.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Delete"
									lblPriveleges_PendingWork_Delete.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "All"
									lblPriveleges_PendingWork_View.Visible = True
									lblPriveleges_PendingWork_Print.Visible = True
									lblPriveleges_PendingWork_Modify.Visible = True
									lblPriveleges_PendingWork_Delete.Visible = True
							End Select
						Next
					Case "WIP"
						For i2 As Integer = 0 To groupPrivs.Count - 1
							Select Case groupPrivs.Item(i2).Name
								Case "View"
									lblPriveleges_WIP_View.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Print"
									lblPriveleges_WIP_Print.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Modify"
									lblPriveleges_WIP_Modify.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Delete"
									lblPriveleges_WIP_Delete.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "All"
									lblPriveleges_WIP_View.Visible = True
									lblPriveleges_WIP_Print.Visible = True
									lblPriveleges_WIP_Modify.Visible = True
									lblPriveleges_WIP_Delete.Visible = True
							End Select
						Next
				   Case "CompletedWork"
						For i2 As Integer = 0 To groupPrivs.Count - 1
							Select Case groupPrivs.Item(i2).Name
								Case "View"
									lblPriveleges_CompletedWork_View.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Print"
									lblPriveleges_CompletedWork_Print.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Modify"
									lblPriveleges_CompletedWork_Modify.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Delete"
									lblPriveleges_CompletedWork_Delete.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "All"
									lblPriveleges_CompletedWork_View.Visible = True
									lblPriveleges_CompletedWork_Print.Visible = True
									lblPriveleges_CompletedWork_Modify.Visible = True
									lblPriveleges_CompletedWork_Delete.Visible = True
							End Select
						Next
				' Costing is handled exactly like the modules above, with its own four markers.
				Case "Costing"
					For i2 As Integer = 0 To groupPrivs.Count - 1
							Select Case groupPrivs.Item(i2).Name
								Case "View"
									lblPriveleges_Costing_View.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Print"
									lblPriveleges_Costing_Print.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Modify"
									lblPriveleges_Costing_Modify.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Delete"
									lblPriveleges_Costing_Delete.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "All"
									lblPriveleges_Costing_View.Visible = True
									lblPriveleges_Costing_Print.Visible = True
									lblPriveleges_Costing_Modify.Visible = True
									lblPriveleges_Costing_Delete.Visible = True
							End Select
						Next
					' Module names not listed in this Select, and rights other than View, Print,
					' Modify, Delete and All, are skipped without error.
					Case "Management"
						For i2 As Integer = 0 To groupPrivs.Count - 1
							Select Case groupPrivs.Item(i2).Name
								Case "View"
									lblPriveleges_Management_View.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Print"
									lblPriveleges_Management_Print.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Modify"
									lblPriveleges_Management_Modify.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "Delete"
									lblPriveleges_Management_Delete.Visible = CBool(groupPrivs.Item(i2).InnerText)
								Case "All"
									lblPriveleges_Management_View.Visible = True
									lblPriveleges_Management_Print.Visible = True
									lblPriveleges_Management_Modify.Visible = True
									lblPriveleges_Management_Delete.Visible = True
							End Select
						Next
				End Select
			Next

			Return

		Catch ex As System.Xml.XmlException
			' Only Load raises this here, for XML that is not well formed. All markers remain in
			' the cleared state set before the Try.
			MessageBox.Show("There was an exception generated while reading the profile settings XML file." + vbCrLf + _
					   "Please contact EltaLio Software technical support @ (555) 555-0100 for further assistance with this issue.", _
					   "Profile XML Read Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return
		Catch ex As Exception
			' Catches the remaining failures, such as a missing file, a missing role element or
			' flag text CBool cannot convert. Markers already set before the failure are not
			' rolled back.
			MessageBox.Show("There was a general exception generated while attempting to read from the profile settings XML file." + vbCrLf + _
					   "Please contact EltaLio Software technical support @ (555) 555-0100 for further assistance with this issue.", _
					   "General Exception Profile Settings XNL File", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return
		Finally
			doc = Nothing
		End Try
	End Sub

	Private Sub cmdUserSecurity_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUserSecurity_Save.Click

	End Sub

	''' <summary>
	''' Sets every marker to allOn in one pass; when clearAdministrator is False, the Administrator
	''' marker keeps its current state. Both callers in this file pass True and omit allOn, so they
	''' hide all markers. A new privilege label must be added here too, or it will survive a reset.
	''' </summary>
	Private Sub clearPrivelegesSettings(ByVal clearAdministrator As Boolean, Optional ByVal allOn As Boolean = False)
		If clearAdministrator Then
			lblPriveleges_Administrator_Enabled.Visible = allOn
		End If
		lblPriveleges_CompanySetup_Enabled.Visible = allOn
		lblPriveleges_ImportExport_Enabled.Visible = allOn
		lblPriveleges_FinancialReports_Enabled.Visible = allOn
		lblPriveleges_ProductionReports_Enabled.Visible = allOn
		lblPriveleges_GLSetup_Enabled.Visible = allOn
		lblPriveleges_Invoices_Enabled.Visible = allOn
		lblPriveleges_PurchaseOrders_Enabled.Visible = allOn
		lblPriveleges_Security_Enabled.Visible = allOn
		lblPriveleges_Scheduling_Enabled.Visible = allOn

		' Module rights have no Enabled suffix: the four labels per module are themselves the
		' markers, matching those set by the role loader.
		lblPriveleges_Payments_View.Visible = allOn
		lblPriveleges_Payments_Print.Visible = allOn
		lblPriveleges_Payments_Modify.Visible = allOn
		lblPriveleges_Payments_Delete.Visible = allOn

		lblPriveleges_Contacts_View.Visible = allOn
		lblPriveleges_Contacts_Print.Visible = allOn
		lblPriveleges_Contacts_Modify.Visible = allOn
		lblPriveleges_Contacts_Delete.Visible = allOn

		lblPriveleges_PendingWork_View.Visible = allOn
		lblPriveleges_PendingWork_Print.Visible = allOn
		lblPriveleges_PendingWork_Modify.Visible = allOn
		lblPriveleges_PendingWork_Delete.Visible = allOn

		lblPriveleges_WIP_View.Visible = allOn
		lblPriveleges_WIP_Print.Visible = allOn
		lblPriveleges_WIP_Modify.Visible = allOn
		lblPriveleges_WIP_Delete.Visible = allOn

		lblPriveleges_CompletedWork_View.Visible = allOn
		lblPriveleges_CompletedWork_Print.Visible = allOn
		lblPriveleges_CompletedWork_Modify.Visible = allOn
		lblPriveleges_CompletedWork_Delete.Visible = allOn

		lblPriveleges_Costing_View.Visible = allOn
		lblPriveleges_Costing_Print.Visible = allOn
		lblPriveleges_Costing_Modify.Visible = allOn
		lblPriveleges_Costing_Delete.Visible = allOn

		lblPriveleges_Management_View.Visible = allOn
		lblPriveleges_Management_Print.Visible = allOn
		lblPriveleges_Management_Modify.Visible = allOn
		lblPriveleges_Management_Delete.Visible = allOn
	End Sub

End Class
