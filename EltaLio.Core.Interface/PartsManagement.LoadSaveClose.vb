' Loads one work order into a parts management form, binds its fields to the form's controls,
' translates every caption, and saves or discards changes when the user clicks Apply, OK or Cancel
' or closes the form. Show or ShowDialog takes an ID, BindForm fetches the Workorder, and BindToWO
' stores it in mWorkorder, sets up the bindings and switches to the Line Items view. Save and the
' Closing handler later work on that same mWorkorder. The view and filter option buttons re-render
' the grid through SetView, and grid selection routes to an Adjust...View method chosen by
' mCurrentView. Grid double-clicks open sub-dialogs inside BeginEdit/ApplyEdit/CancelEdit on the
' work order.
Imports EltaLio.Core.Library
Imports EltaLio.Core.Languages
Imports EltaLio.Core.DataAccess

Partial Public Class PartsManagement
    Inherits System.Windows.Forms.Form

#Region " Declarations "
    ''' <summary>
    ''' The one work order this form edits. WithEvents lets mWorkorder_IsDirtyChanged keep btnApply
    ''' in step. Save replaces it with the object returned from Workorder.Save, which is why the
    ''' controls are rebound afterwards.
    ''' </summary>
    Dim WithEvents mWorkorder As Workorder
#End Region

#Region " Methods "
    ''' <summary>
    ''' strInUseByWhom must be set before BindForm, because BindToWO reads it to decide whether to
    ''' lock the form; any non-empty value locks it. Show(WOID) leaves the field untouched, so there
    ''' the lock depends on whatever value the field already holds.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal WOID As Integer, Optional ByVal strInUse As String = "")
        strInUseByWhom = strInUse
        BindForm(WOID)
        ' The parameterless call resolves to the inherited Form.ShowDialog, not to this overload,
        ' so it opens the form modally instead of recursing.
        Me.ShowDialog()
    End Sub
    Public Overloads Sub Show(ByVal WOID As Integer)
        BindForm(WOID)
        ' As in ShowDialog above, this resolves to the inherited Form.Show and returns at once,
        ' leaving the form modeless.
        Me.Show()
    End Sub

    ''' <summary>
    ''' Entry path from an ID: the work order is fetched first and then bound.
    ''' </summary>
    Private Overloads Sub BindForm(ByVal WOID As Integer)
        Dim WO As Workorder
        WO = Workorder.GetWorkorder(WOID)
        BindToWO(WO)
    End Sub

    ''' <summary>
    ''' Used by Save to rebind to the object that Workorder.Save returned, without fetching it
    ''' again.
    ''' </summary>
    Private Overloads Sub BindForm(ByVal WO As Workorder)
        BindToWO(WO)
    End Sub

    ''' <summary>
    ''' Wires every control to WO and leaves the form showing the Line Items view. It runs again
    ''' after each successful Save, so each step here must be safe to repeat on the same form.
    ''' </summary>
    Private Sub BindToWO(ByVal WO As Workorder)
        ' Set Private ModuleLevel (MLVs)
        mWorkorder = WO

        ' Turn on Error Handling for this form
        If Not formProvider.GetExtendControl(Me) Then
            ' Turned on only when it is off; on a rebind after Save the check finds it already
            ' enabled.
            formProvider.SetExtendControl(Me, True)
        End If

        Dim ls As New LanguageService
        ' The locale is set before GetString so that the caption lookup below uses the current
        ' language.
        ls.SetLocaleNow()

        ' For example, with Number 1001 and CustomerL1 "Smith", the title is the translated
        ' caption followed by "1001 - Smith".
        Me.Text = "" & ls.GetString("PartsManagement") & mWorkorder.Number & " - " & mWorkorder.CustomerL1

        'Bind the Form
        formProvider.SetBusinessObject(Me, mWorkorder)
        ' Apply stays enabled only while the work order has unsaved changes.
        ' mWorkorder_IsDirtyChanged sets the same property directly.
        Utility.BindField(btnApply, "Enabled", mWorkorder, "IsDirty")

        ' The customer and the three vehicle description lines are joined with single spaces, plus
        ' a trailing space. An empty description leaves two spaces in a row.
        lblCustInfo.Text = mWorkorder.CustomerL1 & " " & mWorkorder.Vehicle.ServiceItemDescriptionL1 & " " & mWorkorder.Vehicle.ServiceItemDescriptionL2 & " " & mWorkorder.Vehicle.ServiceItemDescriptionL3 & " "

        'Status
        With cboStatus
            ' Each BindableList entry exposes Key and Value. The combo shows Key and writes Value
            ' into Workorder.Status through the binding below. The DataSource is set before
            ' binding so that SelectedValue can be matched against the list.
            .DataSource = Workorder.Statuses.BindableList
            .DisplayMember = "Key"
            .ValueMember = "Value"
        End With
        Utility.BindField(cboStatus, "SelectedValue", mWorkorder, "Status")

        'Category
        With cboCategory
            .DataSource = Workorder.Categories.BindableList
            .DisplayMember = "Key"
            .ValueMember = "Value"
        End With
        Utility.BindField(cboCategory, "SelectedValue", mWorkorder, "Category")

        'Department
        With cboDepartment
            .DataSource = Workorder.Departments.BindableList
            .DisplayMember = "Key"
            ' Unlike the other three combos, Department uses Key as both display and value, so
            ' Workorder.Department receives the displayed text itself.
            .ValueMember = "Key"
        End With
        Utility.BindField(cboDepartment, "SelectedValue", mWorkorder, "Department")

        'Progress
        With cboProgress
            .DataSource = Workorder.Progresses.BindableList
            .DisplayMember = "Key"
            .ValueMember = "Value"
        End With
        ' Progress follows the same Key-shown, Value-stored pattern as Status and Category.
        Utility.BindField(cboProgress, "SelectedValue", mWorkorder, "Progress")

        'Set the View to be "Line Items"
        SetView(ViewTypes.LineItems)

        'Form is locked for editing
        If strInUseByWhom <> "" Then
            ' When the work order is marked in use, the tooltip on lblInUse names the holder, and
            ' the toolbar, grid, combos, OK and Apply are all disabled. Cancel stays enabled, so
            ' the user can still close the form.
            ttipInUse.SetToolTip(Me.lblInUse, strInUseByWhom)
            Me.lblInUse.Visible = True
            Me.ebarMain.Enabled = False
            Me.gridLines.Enabled = False
            Me.cboStatus.Enabled = False
            Me.cboCategory.Enabled = False
            Me.cboProgress.Enabled = False
            Me.cboDepartment.Enabled = False
            Me.btnOkay.Enabled = False
            Me.btnApply.Enabled = False
        End If


    End Sub
#End Region

#Region " PartsManagement "

    ''' <summary>
    ''' Fills the Return context menu from the database, then sets every caption, tooltip and menu
    ''' text from the language resources.
    ''' </summary>
    Private Sub PartsManagement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ls As New LanguageService

        Dim myConn As New Connection(False)
        Dim dbConn As New SqlClient.SqlConnection("Persist Security Info = True; Data Source = " & Connection.Server & "; Initial Catalog = " & Connection.Database & "; User ID = " & Connection.UserID & "; Password = " & Connection.Password)
        ' Reads every AutoLook description whose type is PartsReturnDescription. Each row becomes
        ' one return reason in the menu.
        Dim cmdCommand As New SqlClient.SqlCommand("SELECT Description FROM AutoLook WHERE Type = " & "'PartsReturnDescription'", dbConn)
        Dim dbReader As SqlClient.SqlDataReader = Nothing
        Dim myMenuItem As MenuItem
        Dim se As SqlClient.SqlException
        Dim e2 As Exception

        Try
            dbConn.Open()
            dbReader = cmdCommand.ExecuteReader()
            While dbReader.Read()
                ' Menu items are added in reader order, and duplicate descriptions produce
                ' duplicate items. If the open or the read throws, the catches below keep whatever
                ' items were added before the failure, and loading continues.
                myMenuItem = cmenuLIReturn.MenuItems.Add(dbReader(0))
                ' All these items share ReturnItem_Click, so that handler must tell them apart by
                ' sender.
                AddHandler myMenuItem.Click, AddressOf ReturnItem_Click
            End While

        Catch se
        Catch e2
        Finally
            ' The connection is closed on both success and failure, but only if Open got far
            ' enough to open it.
            If dbConn.State = ConnectionState.Open Then
                dbConn.Close()
            End If
        End Try

        ' The locale is set before the long run of GetString calls below, so that all captions
        ' come from the same language.
        ls.SetLocaleNow()

        'BUTTONS INITIALIZATION
        btnOkay.Text = ls.GetString("PM_btnOkay")
        btnCancel.Text = ls.GetString("PM_btnCancel")
        btnApply.Text = ls.GetString("PM_btnApply")

        'GROUPBOX AND RADIOBUTTONS INITIALIZATION
        chkShowParts.Text = ls.GetString("PM_chkShowParts")

        ' Resource keys follow the pattern PM_ plus the control name, so renaming a control does
        ' not rename its key.
        grpPartTypes.Text = ls.GetString("PM_grpPartTypes")
        optShowParts_Sublet.Text = ls.GetString("PM_optShowParts_Sublet")
        optShowParts.Text = ls.GetString("PM_optShowParts")
        optShowAllLines.Text = ls.GetString("PM_optShowAllLines")
        lblInUse.Text = ls.GetString("PM_lblInUse")

        grpView.Text = ls.GetString("PM_grpView")
        optViewWOs.Text = ls.GetString("PM_optViewWOs")
        optViewPOs.Text = ls.GetString("PM_optViewPOs")
        optViewVIs.Text = ls.GetString("PM_optViewVIs")
        optViewMiscs.Text = ls.GetString("PM_optViewMiscs")
        optViewReturns.Text = ls.GetString("PM_optViewReturns")

        grpShow.Text = ls.GetString("PM_grpShow")
        optShowAll.Text = ls.GetString("PM_optShowAll")
        optShowOrdered.Text = ls.GetString("PM_optShowOrdered")
        optShowReceived.Text = ls.GetString("PM_optShowReceived")
        optShowNotOrdered.Text = ls.GetString("PM_optShowNotOrdered")

        grpStatus.Text = ls.GetString("PM_grpStatus")
        lblStatus.Text = ls.GetString("PM_lblStatus")

        ' The three plain labels are translated through keys named after their designer names.
        Label1.Text = ls.GetString("PM_Label1")
        Label2.Text = ls.GetString("PM_Label2")
        Label3.Text = ls.GetString("PM_Label3")

        'DATAGRID INITIALIZATION
        gridLines.Tables("LineItems").Columns(0).Caption = ls.GetString("PM_gridLines0")
        ' This block and the tooltip block below address the LineItems columns by position 0 to
        ' 14. The grid must define at least 15 columns, and reordering them in the designer shifts
        ' which text each column receives.
        gridLines.Tables("LineItems").Columns(1).Caption = ls.GetString("PM_gridLines1")
        gridLines.Tables("LineItems").Columns(2).Caption = ls.GetString("PM_gridLines2")
        gridLines.Tables("LineItems").Columns(3).Caption = ls.GetString("PM_gridLines3")
        gridLines.Tables("LineItems").Columns(4).Caption = ls.GetString("PM_gridLines4")
        gridLines.Tables("LineItems").Columns(5).Caption = ls.GetString("PM_gridLines5")
        gridLines.Tables("LineItems").Columns(6).Caption = ls.GetString("PM_gridLines6")
        gridLines.Tables("LineItems").Columns(7).Caption = ls.GetString("PM_gridLines7")
        gridLines.Tables("LineItems").Columns(8).Caption = ls.GetString("PM_gridLines8")
        gridLines.Tables("LineItems").Columns(9).Caption = ls.GetString("PM_gridLines9")
        gridLines.Tables("LineItems").Columns(10).Caption = ls.GetString("PM_gridLines10")
        gridLines.Tables("LineItems").Columns(11).Caption = ls.GetString("PM_gridLines11")
        gridLines.Tables("LineItems").Columns(12).Caption = ls.GetString("PM_gridLines12")
        gridLines.Tables("LineItems").Columns(13).Caption = ls.GetString("PM_gridLines13")
        gridLines.Tables("LineItems").Columns(14).Caption = ls.GetString("PM_gridLines14")

        ' Tooltip keys are the caption keys with TT appended, for example PM_gridLines3TT for
        ' column 3.
        gridLines.Tables("LineItems").Columns(0).HeaderToolTip = ls.GetString("PM_gridLines0TT")
        gridLines.Tables("LineItems").Columns(1).HeaderToolTip = ls.GetString("PM_gridLines1TT")
        gridLines.Tables("LineItems").Columns(2).HeaderToolTip = ls.GetString("PM_gridLines2TT")
        gridLines.Tables("LineItems").Columns(3).HeaderToolTip = ls.GetString("PM_gridLines3TT")
        gridLines.Tables("LineItems").Columns(4).HeaderToolTip = ls.GetString("PM_gridLines4TT")
        gridLines.Tables("LineItems").Columns(5).HeaderToolTip = ls.GetString("PM_gridLines5TT")
        gridLines.Tables("LineItems").Columns(6).HeaderToolTip = ls.GetString("PM_gridLines6TT")
        gridLines.Tables("LineItems").Columns(7).HeaderToolTip = ls.GetString("PM_gridLines7TT")
        gridLines.Tables("LineItems").Columns(8).HeaderToolTip = ls.GetString("PM_gridLines8TT")
        gridLines.Tables("LineItems").Columns(9).HeaderToolTip = ls.GetString("PM_gridLines9TT")
        gridLines.Tables("LineItems").Columns(10).HeaderToolTip = ls.GetString("PM_gridLines10TT")
        gridLines.Tables("LineItems").Columns(11).HeaderToolTip = ls.GetString("PM_gridLines11TT")
        gridLines.Tables("LineItems").Columns(12).HeaderToolTip = ls.GetString("PM_gridLines12TT")
        gridLines.Tables("LineItems").Columns(13).HeaderToolTip = ls.GetString("PM_gridLines13TT")
        gridLines.Tables("LineItems").Columns(14).HeaderToolTip = ls.GetString("PM_gridLines14TT")

        'TOOLBAR INITIALIZATION
        'LINE ITEMS GROUP
        ebarMain.Groups("LineItems").Text = ls.GetString("PM_LineItems_LineItems")
        ' Toolbar groups are found by key, but the items within each group are found by index, so
        ' the designer order of items must match these resource keys.
        ebarMain.Groups("LineItems").Items(0).Text = ls.GetString("PM_LineItems_Order")
        ebarMain.Groups("LineItems").Items(1).Text = ls.GetString("PM_LineItems_Receive")
        ebarMain.Groups("LineItems").Items(2).Text = ls.GetString("PM_LineItems_Backorder")
        ebarMain.Groups("LineItems").Items(3).Text = ls.GetString("PM_LineItems_Return")
        ebarMain.Groups("LineItems").Items(4).Text = ls.GetString("PM_LineItems_Remove")
        ebarMain.Groups("LineItems").Items(5).Text = ls.GetString("PM_LineItems_AddInvoice")
        ebarMain.Groups("LineItems").Items(6).Text = ls.GetString("PM_LineItems_PrintPOs")
        ebarMain.Groups("LineItems").Items(7).Text = ls.GetString("PM_LineItems_PartStatus")
        ebarMain.Groups("LineItems").Items(8).Text = ls.GetString("PM_LineItems_PartsPriceVariance")
        ebarMain.Groups("LineItems").Items(9).Text = ls.GetString("PM_LineItems_PartLabels")

        ebarMain.Groups("LineItems").Items(10).Text = ls.GetString("PM_LineItems_ShowDocuments")
        'PURCHASE ORDERS GROUP
        ebarMain.Groups("PurchaseOrders").Text = ls.GetString("PM_PurchaseOrders_PurchaseOrders")
        ' The Purchase Orders group has items 0 to 8. Any item added in the designer beyond these
        ' keeps its designer text.
        ebarMain.Groups("PurchaseOrders").Items(0).Text = ls.GetString("PM_PurchaseOrders_ReceiveParts")
        ebarMain.Groups("PurchaseOrders").Items(1).Text = ls.GetString("PM_PurchaseOrders_BackorderParts")
        ebarMain.Groups("PurchaseOrders").Items(2).Text = ls.GetString("PM_PurchaseOrders_ReturnParts")
        ebarMain.Groups("PurchaseOrders").Items(3).Text = ls.GetString("PM_PurchaseOrders_RemoveParts")
        ebarMain.Groups("PurchaseOrders").Items(4).Text = ls.GetString("PM_PurchaseOrders_PrintPOs")
        ebarMain.Groups("PurchaseOrders").Items(5).Text = ls.GetString("PM_PurchaseOrders_EmailPOs")
        ebarMain.Groups("PurchaseOrders").Items(6).Text = ls.GetString("PM_PurchaseOrders_MarkPOSent")
        ebarMain.Groups("PurchaseOrders").Items(7).Text = ls.GetString("PM_PurchaseOrders_DeletePOs")
        ebarMain.Groups("PurchaseOrders").Items(8).Text = ls.GetString("PM_PurchaseOrders_AddVendor")
        'VENDOR INVOICES GROUP
        ebarMain.Groups("VendorInvoices").Text = ls.GetString("PM_VendorInvoices_VendorInvoices")
        ' Vendor Invoices items 0 to 5, matched by position as in the other groups.
        ebarMain.Groups("VendorInvoices").Items(0).Text = ls.GetString("PM_VendorInvoices_AddVendorInvoice")
        ebarMain.Groups("VendorInvoices").Items(1).Text = ls.GetString("PM_VendorInvoices_AddNewPart")
        ebarMain.Groups("VendorInvoices").Items(2).Text = ls.GetString("PM_VendorInvoices_ReturnParts")
        ebarMain.Groups("VendorInvoices").Items(3).Text = ls.GetString("PM_VendorInvoices_PartLabels")
        ebarMain.Groups("VendorInvoices").Items(4).Text = ls.GetString("PM_VendorInvoices_DeleteVendorInvoice")
        ebarMain.Groups("VendorInvoices").Items(5).Text = ls.GetString("PM_VendorInvoices_AddVendor")
        'MISC COSTS GROUP
        ebarMain.Groups("MiscCosts").Text = ls.GetString("PM_MiscCosts_MiscCosts")
        ' Misc Costs items 0 to 3.
        ebarMain.Groups("MiscCosts").Items(0).Text = ls.GetString("PM_MiscCosts_AddInvoice")
        ebarMain.Groups("MiscCosts").Items(1).Text = ls.GetString("PM_MiscCosts_AddMiscCost")
        ebarMain.Groups("MiscCosts").Items(2).Text = ls.GetString("PM_MiscCosts_ReturnMiscCost")
        ebarMain.Groups("MiscCosts").Items(3).Text = ls.GetString("PM_MiscCosts_DeleteMiscCost")
        'RETURNS GROUP
        ebarMain.Groups("Returns").Text = ls.GetString("PM_Returns_Returns")
        ' Returns items 0 to 4.
        ebarMain.Groups("Returns").Items(0).Text = ls.GetString("PM_Returns_MarkReturned")
        ebarMain.Groups("Returns").Items(1).Text = ls.GetString("PM_Returns_MarkCredited")
        ebarMain.Groups("Returns").Items(2).Text = ls.GetString("PM_Returns_Add")
        ebarMain.Groups("Returns").Items(3).Text = ls.GetString("PM_Returns_Delete")
        ebarMain.Groups("Returns").Items(4).Text = ls.GetString("PM_Returns_ReturnPartsToVendor")

        'MENU INITIALIZATION
        mitemLIOrderNewPOPreferred.Text = ls.GetString("PM_Menu_FromAPreferredVendor")
        mitemLIOrderNewPOAll.Text = ls.GetString("PM_Menu_FromAnyVendor")
        mitemLIOrderAddToPO.Text = ls.GetString("PM_Menu_OnAnExistingPurchaseOrder")

        ' These are designer-defined return reasons, separate from the database-driven items added
        ' to cmenuLIReturn earlier in Load.
        mitemLIReturnNotUsed.Text = ls.GetString("PM_Menu_NotUsed")
        mitemLIReturnDamaged.Text = ls.GetString("PM_Menu_Damaged")
        mitemLIReturnNotNeeded.Text = ls.GetString("PM_Menu_NotNeeded")
        mitemLIReturnNotOrdered.Text = ls.GetString("PM_Menu_NotOrdered")
        mitemLIReturnCoreReturn.Text = ls.GetString("PM_Menu_CoreReturn")
        mitemLIReturnIncorrectPart.Text = ls.GetString("PM_Menu_IncorrectPart")
        mitemLIReturnPoorQuality.Text = ls.GetString("PM_Menu_PoorQuality")
        mitemLIReturnPoorFit.Text = ls.GetString("PM_Menu_PoorFit")
        mitemLIReturnNotDelivered.Text = ls.GetString("PM_Menu_NotDelivered")

        mitemLIReceiveNewVIPreferred.Text = ls.GetString("PM_Menu_FromAPreferredVendor")
        mitemLIReceiveNewVIAll.Text = ls.GetString("PM_Menu_FromAnyVendor")

        mitemAddMiscNoVendor.Text = ls.GetString("PM_Menu_NoVendorSpecified")
        mitemAddMiscVendor.Text = ls.GetString("PM_Menu_FromVendor")
        mitemAddPrefVendor.Text = ls.GetString("PM_Menu_FromPreferredVendor")

        ' The four ways a purchase order can be marked as sent.
        mitemPOSentPhone.Text = ls.GetString("PM_Menu_ByPhone")
        mitemPOSentFax.Text = ls.GetString("PM_Menu_ByFax")
        mitemPOSentEmail.Text = ls.GetString("PM_Menu_ByEmail")
        mitemPOSentOther.Text = ls.GetString("PM_Menu_ByOtherMethod")


        ' The vendor menu entries are reached through Me.
        Me.QuickAddVendor.Text = ls.GetString("PM_Menu_QuickAddVendor")
        Me.AddVendor.Text = ls.GetString("PM_Menu_AddVendor")

    End Sub
#End Region

#Region " Save "

    ''' <summary>
    ''' Apply saves but keeps the form open, and the rebind in Save refreshes the controls.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Save()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK saves and then always closes. If Save found the work order invalid, the Closing handler
    ''' still sees IsDirty and asks again. If the user lacks privileges, Closing skips the prompt
    ''' and the edits are dropped.
    ''' </summary>
    Private Sub btnOkay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOkay.Click
        Save()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves only when the user has save privileges and the work order is valid. It then saves the
    ''' preferred vendors and rebinds the form to the saved object.
    ''' </summary>
    Private Sub Save()
        Try
            'Check Privileges
            If Not UserHasSavePrivileges() Then
                ShowUserNoPrivilegesMessage()
                Exit Sub
            Else
                ' The wait cursor is reset in Finally. Exit Sub inside the Try also passes through
                ' Finally, so the cursor is restored on every path.
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                'Workorder Business Rules Checking
                If mWorkorder.IsValid Then
                    'Done with any edits
                    BindingContext(mWorkorder).EndCurrentEdit()

                    'Save Workorder
                    mWorkorder = mWorkorder.Save()

                    'Save Preferred Vendors
                    If Not mPrefVendors Is Nothing Then
                        ' mPrefVendors is saved only when it has been loaded, and its reference is
                        ' replaced with the returned object, as for the work order.
                        mPrefVendors = mPrefVendors.Save
                    End If

                    ' Rebinding is needed because mWorkorder now refers to the returned object,
                    ' while the existing bindings still point at the previous instance.
                    BindForm(mWorkorder)
                    ' If optViewWOs is already checked, no CheckedChanged fires, but the rebind
                    ' has already set the Line Items view.
                    optViewWOs.Checked = True
                Else
                    ' Nothing is saved, and the user's edits stay in the form for correction.
                    MessageBox.Show("This Work Order is invalid. Please check your entries and try again. Press F4 to see a list of problems with the form.")
                End If
            End If
        Catch ex As Exception
            ' The exception goes back to the caller after Finally restores the cursor.
            Throw ex
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

#End Region

#Region " Optionsets "
    ''' <summary>
    ''' CheckedChanged fires both for the option being unchecked and for the one being checked, so a
    ''' switch between views calls SetView twice.
    ''' </summary>
    Private Sub optViewPOs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optViewPOs.CheckedChanged
        SetView(ViewTypes.PurchaseOrder)
    End Sub

    Private Sub optViewVIs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optViewVIs.CheckedChanged
        SetView(ViewTypes.VendorInvoice)
    End Sub

    Private Sub optViewWOs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optViewWOs.CheckedChanged
        SetView(ViewTypes.LineItems)
    End Sub

    Private Sub optViewMiscs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optViewMiscs.CheckedChanged
        SetView(ViewTypes.MiscCosts)
    End Sub

    Private Sub optViewReturns_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optViewReturns.CheckedChanged
        SetView(ViewTypes.Returns)
    End Sub

    ''' <summary>
    ''' The four filter options share this handler and always re-render the line items, whichever
    ''' one changed.
    ''' </summary>
    Private Sub optShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optShowOrdered.CheckedChanged, optShowAll.CheckedChanged, optShowNotOrdered.CheckedChanged, optShowReceived.CheckedChanged
        SetView(ViewTypes.LineItems)
    End Sub

    Private Sub optShowParts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optShowParts.CheckedChanged
        ' CInt on a Boolean gives -1 for True and 0 for False, so the stored setting is "-1" or
        ' "0".
        mSettingsFile.SetSetting("optShowParts_Checked", CInt(optShowParts.Checked()).ToString)
        SetView(ViewTypes.LineItems)
    End Sub

    Private Sub optShowAllLines_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optShowAllLines.CheckedChanged
        ' Stored in the same "-1"/"0" form as the other option settings.
        mSettingsFile.SetSetting("optShowAllLines_Checked", CInt(optShowAllLines.Checked()).ToString())
        SetView(ViewTypes.LineItems)
    End Sub

    Private Sub optShowParts_Sublet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optShowParts_Sublet.CheckedChanged
        ' Same pattern: persist the option's state, then redraw the line items.
        mSettingsFile.SetSetting("optShowParts_Sublet_Checked", CInt(optShowParts_Sublet.Checked()).ToString())
        SetView(ViewTypes.LineItems)
    End Sub
#End Region

#Region " Show Parts Checkbox "
    Private Sub chkShowParts_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowParts.CheckedChanged
        ' Save current state of "Show Parts" checkbox as a user preference.
        mSettingsFile.SetSetting("chkShowParts_Checked", CInt(chkShowParts.Checked()).ToString())

        ' Set the current view so that the toggling of the checkbox actually is caught by the display.
        SetView(ViewTypes.LineItems)

    End Sub

#End Region

#Region " Line Items "
    ''' <summary>
    ''' Redraws the grid after rows are removed, so it no longer shows deleted records.
    ''' </summary>
    Private Sub gridLines_RecordsDeleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridLines.RecordsDeleted
        gridLines.Refresh()
    End Sub
    Private Sub gridLines_CurrentLayoutChanging(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gridLines.CurrentLayoutChanging
        ' Update is called on the outgoing layout before it is replaced, and is skipped when no
        ' layout is current.
        If Not gridLines.CurrentLayout Is Nothing Then gridLines.CurrentLayout.Update()
    End Sub
#Region " Toolbar Management "
    ''' <summary>
    ''' Routes the grid selection to the toolbar adjuster for the view set by SetView.
    ''' </summary>
    Private Sub gridLines_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridLines.SelectionChanged
        ' The toolbar is adjusted for line items, purchase orders, vendor invoices and returns.
        ' Misc costs leave it as it is.
        Select Case mCurrentView
            Case ViewTypes.LineItems
                AdjustLineItemView()
            Case ViewTypes.PurchaseOrder
                AdjustPurchaseOrderView()
            Case ViewTypes.VendorInvoice
                AdjustVendorInvoiceView()
            Case ViewTypes.Returns
                AdjustReturnsView()
            Case ViewTypes.MiscCosts
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Opens the editor that matches the table of the first selected row. Nothing happens when no
    ''' row is selected.
    ''' </summary>
    Private Sub gridLines_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridLines.DoubleClick
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        If Me.gridLines.SelectedItems.Count <> 0 Then
            Select Case gridLines.SelectedItems(0).Table.Key

                Case "LineItems"
                    'nothing yet

                Case "PurchaseOrders"
                    'Edit this Purchase order
                    Dim editPO As New EditPO
                    ' The dialog edits the selected grid row's DataRow. BeginEdit before it and
                    ' ApplyEdit or CancelEdit after it mean that any result other than OK calls
                    ' CancelEdit on the work order.
                    mWorkorder.BeginEdit()
                    If editPO.ShowDialog(gridLines.SelectedItems(0).GetRow.DataRow) = DialogResult.OK Then
                        mWorkorder.ApplyEdit()
                    Else
                        mWorkorder.CancelEdit()
                    End If
                    editPO.Dispose()
                    ' Runs after both OK and cancel, so the form's values reflect the outcome
                    ' either way.
                    RefreshValues()

                Case "VendorInvoices"
                    'Edit this Vendor Invoice
                    Dim editVI As New EditVI
                    mWorkorder.BeginEdit()
                    ' Same edit bracketing as for purchase orders, applied to the vendor invoice
                    ' row.
                    If editVI.ShowDialog(gridLines.SelectedItems(0).GetRow.DataRow) = DialogResult.OK Then
                        mWorkorder.ApplyEdit()
                    Else
                        mWorkorder.CancelEdit()
                    End If
                    editVI.Dispose()
                    RefreshValues()

                ' Misc cost rows live in the table keyed "OtherCosts", although the view enum
                ' calls them MiscCosts.
                Case "OtherCosts"
                    ' Edit misc costs
                    ' Go To EditMiscCost (dual purpose frame).
                    Dim editMiscCost As New EditMiscCost
                    mWorkorder.BeginEdit()
                    ' Same bracketing again: only OK applies the misc cost changes to the work
                    ' order.
                    If editMiscCost.ShowDialog(gridLines.SelectedItems(0).GetRow.DataRow) = DialogResult.OK Then
                        mWorkorder.ApplyEdit()
                    Else
                        mWorkorder.CancelEdit()
                    End If
                    editMiscCost.Dispose()
                    RefreshValues()
            End Select

        End If
        ' Restores the cursor after each branch, including the branch that opens no dialog.
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

#End Region

#Region " Form Closing "
    ''' <summary>
    ''' Settings are saved first, so they are stored even when the close is then cancelled.
    ''' </summary>
    Private Sub PartsManagement_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SaveSettings()

        ' Commits any pending control edit so that IsDirty reflects it.
        BindingContext(mWorkorder).EndCurrentEdit()
        ' Because And does not short-circuit, UserHasSavePrivileges is evaluated even when nothing
        ' changed. The prompt appears only for a dirty work order and a user who may save, so
        ' other users close without saving.
        If mWorkorder.IsDirty And UserHasSavePrivileges() Then

            Select Case MessageBox.Show("Do you want to save your changes before closing?", "Save Changes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Case DialogResult.Yes
                    ' Yes with a valid work order saves and lets the form close. Yes with an
                    ' invalid one cancels the close and keeps the form open.
                    If mWorkorder.IsValid Then
                        mWorkorder = mWorkorder.Save()
                    Else
                        MessageBox.Show("This Work Order is invalid. Please check your entries and try again. Press F4 to see a list of problems with the form.")
                        e.Cancel = True
                    End If
                ' No closes the form without saving.
                Case DialogResult.No
                Case DialogResult.Cancel
                    ' Cancel keeps the form open with its edits intact.
                    e.Cancel = True
            End Select

        End If
    End Sub
#End Region

#Region " Handle MWorkorder "
    ''' <summary>
    ''' Does the same job as the IsDirty binding on btnApply, set directly whenever the flag
    ''' changes.
    ''' </summary>
    Private Sub mWorkorder_IsDirtyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mWorkorder.IsDirtyChanged
        btnApply.Enabled = mWorkorder.IsDirty
    End Sub
#End Region

End Class
