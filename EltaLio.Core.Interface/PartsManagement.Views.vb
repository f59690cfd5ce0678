' Switches the parts form's single grid between the current work order's line items, purchase
' orders, vendor invoices, misc costs and returns, and enables the menu items that fit what is
' selected. SetView binds the grid to the chosen collection and layout and shows only that view's
' explorer bar group. It also applies the line item filters and locks editing for work orders
' closed in a locked period, then calls the matching Adjust routine, which reads the selected rows
' and sets each item's Enabled flag. Explorer bar clicks are routed by group key to a handler,
' such as HandlePurchaseOrdersMenu, which acts on the selected rows. Window placement, grid layout
' and the parts checkbox are restored by LoadSettings and written by SaveSettings through
' mSettingsFile.
Imports EltaLio.Core.Settings
Imports System.ComponentModel
Imports EltaLio.Core.MasterData
Imports Janus.Windows.GridEX
Imports Janus.Windows.ExplorerBar
Imports EltaLio.Core.Library
Partial Public Class PartsManagement
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    'keeps track of the current view

    'Current workorder/settingsfile

    Private Sub SetView(ByVal ViewType As ViewTypes)
        ' The wait cursor is set back to the default at the end of the method, after
        ' RefreshValues, also when no work order is loaded.
        Me.Cursor = Cursors.WaitCursor

        'If data's available
        If Not mWorkorder Is Nothing Then

            gridLines.SuspendLayout()

            'If view has changed
            If mCurrentView <> ViewType Then
                mCurrentView = ViewType
                ' Every view-specific control and all five explorer bar groups are hidden first,
                ' and the case below shows only those of the chosen view, so no group of the
                ' previous view stays visible.
                grpShow.Visible = False
                grpPartTypes.Visible = False
                optShowParts.Visible = False
                optShowParts_Sublet.Visible = False
                optShowAllLines.Visible = False
                ebarMain.Groups("LineItems").Visible = False
                ebarMain.Groups("PurchaseOrders").Visible = False
                ebarMain.Groups("VendorInvoices").Visible = False
                ebarMain.Groups("MiscCosts").Visible = False
                ebarMain.Groups("Returns").Visible = False
                'Goto the selected view and display the
                'correct data and layout.
                Select Case ViewType
                    ' Only the line item view shows the show options; grpPartTypes stays hidden
                    ' here too.
                    Case ViewTypes.LineItems
                        grpShow.Visible = True
                        grpPartTypes.Visible = False
                        optShowParts.Visible = True
                        optShowParts_Sublet.Visible = True
                        optShowAllLines.Visible = True
                        ' Each view pairs a grid layout and an explorer bar group with the same
                        ' key and binds the grid to the matching work order collection; the Adjust
                        ' call then sets that group's items right after binding.
                        gridLines.CurrentLayout = gridLines.Layouts("LineItems")
                        gridLines.DataSource = mWorkorder.Lineitems
                        gridLines.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
                        ebarMain.Groups("LineItems").Visible = True
                        'Adjust the line menu according to which lines are selected.
                        AdjustLineItemView()
                    Case ViewTypes.PurchaseOrder
                        gridLines.CurrentLayout = gridLines.Layouts("PurchaseOrders")
                        gridLines.DataSource = mWorkorder.PurchaseOrders
                        gridLines.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
                        ebarMain.Groups("PurchaseOrders").Visible = True
                        'Adjust the line menu according to which lines are selected.
                        AdjustPurchaseOrderView()
                    Case ViewTypes.VendorInvoice
                        gridLines.CurrentLayout = gridLines.Layouts("VendorInvoices")
                        gridLines.DataSource = mWorkorder.VendorInvoices
                        gridLines.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
                        ebarMain.Groups("VendorInvoices").Visible = True
                        'Adjust the line menu according to which lines are selected.
                        AdjustVendorInvoiceView()
                    Case ViewTypes.MiscCosts
                        gridLines.CurrentLayout = gridLines.Layouts("MiscCosts")
                        gridLines.DataSource = mWorkorder.OtherCosts
                        gridLines.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
                        ebarMain.Groups("MiscCosts").Visible = True
                        'Adjust the line menu according to which lines are selected.
                        AdjustOtherCostsView()
                    Case ViewTypes.Returns
                        gridLines.CurrentLayout = gridLines.Layouts("Returns")
                        gridLines.DataSource = mWorkorder.ReturnLines
                        gridLines.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
                        ebarMain.Groups("Returns").Visible = True
                        'Adjust the line menu according to which lines are selected.
                        AdjustReturnsView()
                End Select
            End If

            ' The line item filter is applied on every call in that view, not only on a switch, so
            ' a repeated call with the same view refilters without rebinding.
            If ViewType = ViewTypes.LineItems Then

                ' The show option picks the row state and chkShowParts picks lines or parts,
                ' giving eight combinations: all lines with parts off clears the filter, and, for
                ' example, Ordered with parts on uses the stored filter OrderedParts. If none of
                ' the four options is checked, the filter is left as it was.
                If optShowAll.Checked And Not chkShowParts.Checked Then
                    gridLines.CurrentTable.FilterCondition = Nothing
                ElseIf optShowAll.Checked And chkShowParts.Checked Then
                    gridLines.CurrentTable.FilterCondition = gridLines.CurrentTable.StoredFilters("AllParts")
                ElseIf optShowOrdered.Checked And Not chkShowParts.Checked Then
                    gridLines.CurrentTable.FilterCondition = gridLines.CurrentTable.StoredFilters("OrderedLines")
                ElseIf optShowOrdered.Checked And chkShowParts.Checked Then
                    gridLines.CurrentTable.FilterCondition = gridLines.CurrentTable.StoredFilters("OrderedParts")
                ElseIf optShowReceived.Checked And Not chkShowParts.Checked Then
                    gridLines.CurrentTable.FilterCondition = gridLines.CurrentTable.StoredFilters("ReceivedLines")
                ElseIf optShowReceived.Checked And chkShowParts.Checked Then
                    gridLines.CurrentTable.FilterCondition = gridLines.CurrentTable.StoredFilters("ReceivedParts")
                ElseIf optShowNotOrdered.Checked And Not chkShowParts.Checked Then
                    gridLines.CurrentTable.FilterCondition = gridLines.CurrentTable.StoredFilters("NotOrderedLines")
                ElseIf optShowNotOrdered.Checked And chkShowParts.Checked Then
                    gridLines.CurrentTable.FilterCondition = gridLines.CurrentTable.StoredFilters("NotOrderedParts")
                End If

            End If

            ' Editing is locked when both the company lock value and the work order's closed value
            ' read as dates and the work order closed on or before the lock date; if either is
            ' blank or not a date, edits, deletes and all five groups stay enabled.
            Dim cInfo As CompanyInfo = CompanyInfo.GetCompanyInfo
            If IsDate(cInfo.Locked) AndAlso IsDate(mWorkorder.Closed) AndAlso CDate(mWorkorder.Closed) <= CDate(cInfo.Locked) Then
                gridLines.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
                gridLines.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                ebarMain.Groups("LineItems").Enabled = False
                ebarMain.Groups("PurchaseOrders").Enabled = False
                ebarMain.Groups("VendorInvoices").Enabled = False
                ebarMain.Groups("MiscCosts").Enabled = False
                ebarMain.Groups("Returns").Enabled = False
            Else
                gridLines.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
                gridLines.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                ebarMain.Groups("LineItems").Enabled = True
                ebarMain.Groups("PurchaseOrders").Enabled = True
                ebarMain.Groups("VendorInvoices").Enabled = True
                ebarMain.Groups("MiscCosts").Enabled = True
                ebarMain.Groups("Returns").Enabled = True
            End If

        Else
            ' With no work order the view is reset to None, so the next call with any view type
            ' counts as a change and rebinds the grid.
            mCurrentView = ViewTypes.None
        End If

        ' Pairs with SuspendLayout above so the grid lays out once after the layout, data source
        ' and filter changes.
        gridLines.ResumeLayout()

        Call RefreshValues()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Enables DeleteMiscCost from canDelete, which starts as True and is set to True again when
    ''' the root table is OtherCosts and rows are selected.
    ''' </summary>
    Private Sub AdjustOtherCostsView()

        Dim canDelete As Boolean = True

        If gridLines.RootTable.Key = "OtherCosts" AndAlso gridLines.SelectedItems.Count Then
            canDelete = True
        End If

        With ebarMain.Groups("MiscCosts").Items
            .Item("DeleteMiscCost").Enabled = canDelete
        End With

    End Sub

    ''' <summary>
    ''' Starts with every returns action enabled and narrows them from the selected rows: a line
    ''' that already has a Date cannot be marked returned, and one with a Credited value cannot be
    ''' marked credited. For example, selecting one line with a Date and one without disables
    ''' MarkReturned, because one such line is enough.
    ''' </summary>
    Private Sub AdjustReturnsView()

        'Controls which line actions are available to user.
        Dim canDelete, canMarkReturned, canMarkCredited As Boolean

        canDelete = True
        canMarkCredited = True
        canMarkReturned = True

        ' When the grid's root table is not Returns, no narrowing runs and all three items end up
        ' enabled.
        If gridLines.RootTable.Key = "Returns" Then
            Try
                If gridLines.SelectedItems.Count Then
                    Dim x As Integer
                    For x = 0 To gridLines.SelectedItems.Count - 1
                        Dim GridEXRow As Janus.Windows.GridEX.GridEXSelectedItem = gridLines.SelectedItems(x)

                        Dim li As ReturnLine = GridEXRow.GetRow.DataRow
                        ' A selected row without a ReturnLine data row disables every action and
                        ' stops the scan, since later rows cannot turn anything back on.
                        If Not li Is Nothing Then
                            If Not li.Date = "" Then canMarkReturned = False
                            If Not li.Credited = "" Then canMarkCredited = False
                        Else
                            canDelete = False
                            canMarkCredited = False
                            canMarkReturned = False
                            Exit For
                        End If
                    Next
                Else
                    ' With nothing selected, none of the returns actions apply.
                    canDelete = False
                    canMarkCredited = False
                    canMarkReturned = False
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End If

        With ebarMain.Groups("Returns").Items
            .Item("MarkReturned").Enabled = canMarkReturned
            .Item("MarkCredited").Enabled = canMarkCredited
            .Item("Delete").Enabled = canDelete
        End With

    End Sub

    ''' <summary>
    ''' The first selected row decides the mode: an invoice row enables deleting the invoice, while
    ''' any other row, such as a part row under an invoice, enables returning parts. AddNewPart and
    ''' PartLabels are disabled on every call, and outside the VendorInvoices root table ReturnParts
    ''' and DeleteVendorInvoice are disabled as well.
    ''' </summary>
    Private Sub AdjustVendorInvoiceView()

        Dim canDeleteVI As Boolean = False
        Dim canReturnParts As Boolean = False
        Dim canMarkReady As Boolean = False

        Dim canDelete As Boolean = False

        If gridLines.RootTable.Key = "VendorInvoices" Then
            Try

                If gridLines.SelectedItems.Count Then
                    ' Only the first selected item's table key is checked, so a mixed selection
                    ' takes the mode of whichever row comes first.
                    If gridLines.SelectedItems(0).Table.Key = "VendorInvoices" Then
                        canDeleteVI = True
                        canMarkReady = True
                        canDelete = True
                    Else
                        canReturnParts = True
                        canMarkReady = True
                    End If

                End If

            Catch ex As Exception
                Throw ex
            End Try
        End If

        With ebarMain.Groups("VendorInvoices").Items
            .Item("AddNewPart").Enabled = False
            .Item("ReturnParts").Enabled = canReturnParts
            .Item("PartLabels").Enabled = False
            .Item("DeleteVendorInvoice").Enabled = canDeleteVI
        End With

    End Sub

    ''' <summary>
    ''' Works in two modes chosen by the first selected row: purchase order header rows keep the PO
    ''' actions (print, email, delete, mark sent) and turn off the line actions, while part rows
    ''' turn off the PO actions and narrow the line actions by each row's status.
    ''' </summary>
    Private Sub AdjustPurchaseOrderView()

        'Controls which line actions are available to user.
        Dim canReceiveParts, canBackorderParts, canRemoveParts, canPrintPOs, canEmailPOs, canDeletePOs, canReturnParts, canMarkPOSent As Boolean

        'Initial setting
        canPrintPOs = True
        canEmailPOs = True
        canDeletePOs = True
        canRemoveParts = True
        canBackorderParts = True
        canReceiveParts = True
        canReturnParts = True
        canMarkPOSent = True

        ' The menu items are only written inside this check, so when the root table is not
        ' PurchaseOrders the group keeps its previous enabled states.
        If gridLines.RootTable.Key = "PurchaseOrders" Then
            Try
                If gridLines.SelectedItems.Count Then
                    If gridLines.SelectedItems(0).Table.Key = "PurchaseOrders" Then
                        canRemoveParts = False
                        canBackorderParts = False
                        canReceiveParts = False
                        canReturnParts = False
                    Else
                        'If any part is up for removal, then we can not delete a purchase order
                        canPrintPOs = False
                        canEmailPOs = False
                        canDeletePOs = False
                        canMarkPOSent = False
                        Dim x As Integer
                        For x = 0 To gridLines.SelectedItems.Count - 1
                            Dim GridEXRow As Janus.Windows.GridEX.GridEXSelectedItem = gridLines.SelectedItems(x)

                            'If any part is recieved then don't let the end-user remove the part or the PO
                            If GridEXRow.GetRow.Cells("GetStatus").Text = "Received" Then
                                canRemoveParts = False
                                canBackorderParts = False
                                canReceiveParts = False
                            End If

                            If GridEXRow.GetRow.Cells("GetStatus").Text = "Ordered" Or GridEXRow.GetRow.Cells("GetStatus").Text = "Returned" Then
                                canReturnParts = False
                            End If

                            ' A back ordered part can still be received or removed, but it cannot
                            ' be back ordered again or returned.
                            If GridEXRow.GetRow.Cells("GetStatus").Text = "Back Ordered" Then
                                canReturnParts = False
                                canBackorderParts = False
                            End If
                        Next
                    End If
                Else
                    ' With no selection every purchase order action is off.
                    canPrintPOs = False
                    canEmailPOs = False
                    canDeletePOs = False
                    canRemoveParts = False
                    canBackorderParts = False
                    canReceiveParts = False
                    canReturnParts = False
                    canMarkPOSent = False
                End If

                With ebarMain.Groups("PurchaseOrders").Items
                    .Item("ReceiveParts").Enabled = canReceiveParts
                    .Item("BackorderParts").Enabled = canBackorderParts
                    .Item("RemoveParts").Enabled = canRemoveParts
                    .Item("PrintPOs").Enabled = canPrintPOs
                    .Item("EmailPOs").Enabled = canEmailPOs
                    .Item("DeletePOs").Enabled = canDeletePOs
                    .Item("ReturnParts").Enabled = canReturnParts
                    .Item("MarkPOSent").Enabled = canMarkPOSent
                End With
            Catch ex As Exception
                Throw ex
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Every action starts enabled and each selected line can only turn actions off, so the result
    ''' is what all selected lines allow together. A row with no Lineitem data row turns everything
    ''' off and ends the scan.
    ''' </summary>
    Private Sub AdjustLineItemView()

        'Controls which line actions are available to user.
        Dim canOrder, canReceive, canBackOrder, canReturn, canRemove, canPrintPO As Boolean
        Dim vendor As String = ""

        'Initial setting
        canOrder = True
        canReceive = True
        canBackOrder = True
        canReturn = True
        canRemove = True
        canPrintPO = True

        If gridLines.RootTable.Key = "LineItems" Then
            Try
                If gridLines.SelectedItems.Count Then

                    Dim x As Integer
                    For x = 0 To gridLines.SelectedItems.Count - 1
                        Dim GridEXRow As Janus.Windows.GridEX.GridEXSelectedItem = gridLines.SelectedItems(x)

                        Dim li As Lineitem = GridEXRow.GetRow.DataRow
                        If Not li Is Nothing Then

                            ' vendor holds the first non-empty vendor name met in the selection; a
                            ' line with a blank vendor leaves it open for the next line to fill.
                            If vendor = "" Then vendor = li.VendorName

                            If GridEXRow.GetRow.Cells("Status").Text = "Received" Then
                                canOrder = False
                                canReceive = False
                                canBackOrder = False
                                canRemove = False
                            End If

                            If GridEXRow.GetRow.Cells("Status").Text = "Ordered" Then
                                canOrder = False
                                canReturn = False
                                ' Ordered lines can only be received together when they share that
                                ' first vendor; for example, ordered lines from two different
                                ' vendors disable Receive, since the second line's VendorName cell
                                ' text differs from the first line's name.
                                If Not (GridEXRow.GetRow.Cells("VendorName").Text = vendor) Then
                                    canReceive = False
                                End If
                            End If

                            If GridEXRow.GetRow.Cells("Status").Text = "Returned" Then
                                canReturn = False
                                canRemove = False
                                ' A returned line that never had a PO number cannot be back
                                ' ordered.
                                If GridEXRow.GetRow.Cells("PONumber").Text = "" Then canBackOrder = False
                            End If

                            ' A blank status marks a line that has not been ordered, so backorder,
                            ' return and remove are turned off while order and receive are left as
                            ' they are.
                            If GridEXRow.GetRow.Cells("Status").Text = "" Then
                                canBackOrder = False
                                canReturn = False
                                canRemove = False
                            End If

                            ' PrintPOs needs exactly one selected line, and that line must have a
                            ' PO number.
                            If GridEXRow.GetRow.Cells("PONumber").Text = "" Then
                                canPrintPO = False
                            End If

                            If gridLines.SelectedItems.Count > 1 Then
                                canPrintPO = False
                            End If
                        Else
                            canOrder = False
                            canReceive = False
                            canBackOrder = False
                            canReturn = False
                            canRemove = False
                            canPrintPO = False
                            Exit For
                        End If
                    Next
                Else
                    canOrder = False
                    canReceive = False
                    canBackOrder = False
                    canReturn = False
                    canRemove = False
                    canPrintPO = False
                End If

                'Adjust interface
                With ebarMain.Groups("LineItems").Items
                    .Item("Order").Enabled = canOrder
                    .Item("Receive").Enabled = canReceive
                    .Item("Backorder").Enabled = canBackOrder
                    .Item("Return").Enabled = canReturn
                    .Item("Remove").Enabled = canRemove
                    .Item("PrintPOs").Enabled = canPrintPO
                End With
            Catch ex As Exception
                Throw ex
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Repaints the grid so that changes to the bound collections show; SetView and the purchase
    ''' order handlers use this one routine.
    ''' </summary>
    Private Sub RefreshValues()

        gridLines.Refresh()

    End Sub
    ''' <summary>
    ''' Each setting falls back to the form's current value, so a missing key leaves that property
    ''' as it already is. Checkbox values are stored as integer strings, and CType turns "0" into
    ''' False and any other number, such as the "-1" SaveSettings writes for True, into True.
    ''' </summary>
    Private Sub LoadSettings()
        With mSettingsFile
            Me.Left = CType(.GetSetting("Form_Left", Me.Left.ToString), Integer)
            Me.Top = CType(.GetSetting("Form_Top", Me.Top.ToString), Integer)
            Me.Height = CType(.GetSetting("Form_Height", Me.Height.ToString), Integer)
            Me.Width = CType(.GetSetting("Form_Width", Me.Width.ToString), Integer)
            Me.WindowState = CType(.GetSetting("Form_WindowState", CType(Me.WindowState, Integer).ToString), FormWindowState)
            GridHelper.SetLayoutString(gridLines, .GetSetting("gridLines_Layout", ""))

            optShowParts.Checked = CType(.GetSetting("optShowParts_Checked", "0"), Boolean)
            chkShowParts.Checked = CType(.GetSetting("chkShowParts_Checked", "0"), Boolean)

        End With
    End Sub

    ''' <summary>
    ''' Every value is written with SetSetting first, and the settings file's SaveSettings is called
    ''' last, after all values are set.
    ''' </summary>
    Private Sub SaveSettings()
        With mSettingsFile
            .SetSetting("Form_Left", Me.Left.ToString)
            .SetSetting("Form_Top", Me.Top.ToString)
            .SetSetting("Form_Height", Me.Height.ToString)
            .SetSetting("Form_Width", Me.Width.ToString)
            ' A minimized window is stored as Normal so that LoadSettings does not reopen the form
            ' minimized.
            If Me.WindowState = FormWindowState.Minimized Then
                .SetSetting("Form_WindowState", CType(FormWindowState.Normal, Integer).ToString)
            Else
                .SetSetting("Form_WindowState", CType(Me.WindowState, Integer).ToString)
            End If
            .SetSetting("gridLines_Layout", GridHelper.GetLayoutString(gridLines))

            ' Converting a Boolean to Integer gives -1 for True and 0 for False, which
            ' LoadSettings reads back as the same Boolean.
            .SetSetting("chkShowParts_Checked", CType(chkShowParts.Checked, Integer).ToString)

            .SaveSettings()
        End With
    End Sub

    ''' <summary>
    ''' Routes each explorer bar click to the handler for its group by group key; clicks in a group
    ''' with any other key are ignored.
    ''' </summary>
    Private Sub ebarMain_ItemClick(ByVal sender As Object, ByVal e As Janus.Windows.ExplorerBar.ItemEventArgs) Handles ebarMain.ItemClick
        Select Case e.Item.Group.Key
            Case "LineItems"
                HandleLineItemMenu(e.Item)
            Case "PurchaseOrders"
                HandlePurchaseOrdersMenu(e.Item)
            Case "VendorInvoices"
                HandleVendorInvoicesMenu(e.Item)
            Case "MiscCosts"
                HandleMiscCostsMenu(e.Item)
            Case "Returns"
                HandleReturnsMenu(e.Item)
        End Select
    End Sub

    ''' <summary>
    ''' Acts on the rows selected in the purchase order view. The items were enabled by
    ''' AdjustPurchaseOrderView, so each case relies on its rules about what the selection holds,
    ''' such as part rows for receiving and header rows for printing.
    ''' </summary>
    Private Sub HandlePurchaseOrdersMenu(ByVal e As Janus.Windows.ExplorerBar.ExplorerBarItem)
        Select Case e.Key
            Case "ReceiveParts"

                ' The edit begins before the invoice is created, so the new invoice and every
                ' receipt fall inside the one edit that is applied on OK or cancelled otherwise.
                mWorkorder.BeginEdit()
                Dim pol As POLine = gridLines.SelectedItems(0).GetRow.DataRow
                Me.Cursor = Cursors.WaitCursor

                'Get purchase order
                Dim po As PurchaseOrder = gridLines.SelectedItems(0).GetRow.Parent.DataRow

                'Create a vendor invoice
                mWorkorder.VendorInvoices.Add(mWorkorder, po.Vendor, po)
                ' The new invoice is taken as the last item of the collection, which relies on Add
                ' appending it.
                Dim vi As VendorInvoice = mWorkorder.VendorInvoices(mWorkorder.VendorInvoices.Count - 1)

                'Get parts list
                Dim x As Integer
                ' Every selected line is received into the one invoice made for the first line's
                ' purchase order and vendor; a line linked to a line item is received through that
                ' item, and the others through the PO line itself.
                For x = 0 To gridLines.SelectedItems.Count - 1
                    Dim li As Lineitem
                    Dim pl As POLine = gridLines.SelectedItems(x).GetRow.DataRow
                    li = pl.GetLineItem
                    If li Is Nothing Then pl.ReceiveLine(vi) Else li.ReceiveLine(vi)
                Next

                Dim frmVI As New EditVI
                ' The dialog edits the new invoice, and its result decides whether the whole
                ' receipt is kept.
                frmVI.ShowDialog(vi, Me)

                If frmVI.DialogResult = System.Windows.Forms.DialogResult.OK Then
                    mWorkorder.ApplyEdit()
                Else
                    mWorkorder.CancelEdit()
                End If
                frmVI.Dispose()

                RefreshValues()
                ' The item stays disabled after use until the menu states are computed again.
                e.Enabled = False
                Me.Cursor = Cursors.Default

            Case "BackorderParts"
                Dim x As Integer
                For x = 0 To gridLines.SelectedItems.Count - 1
                    ' Each selected row is cast to POLine and marked back ordered.
                    CType(gridLines.SelectedItems(x).GetRow.DataRow, POLine).MarkBackOrdered(True)
                Next
                e.Enabled = False
                RefreshValues()

            Case "ReturnParts"
                ' Return, mark sent and add vendor each open a context menu just under the clicked
                ' item, two pixels in from its left edge, where the actual choice is made.
                cmenuLIReturn.Show(ebarMain, New Point(e.Bounds.Left + 2, e.Bounds.Bottom))
            Case "RemoveParts"

                Dim x As Integer
                ' Removal walks the selection from last to first so that removing a row does not
                ' shift positions still to be visited; each line is removed from its parent
                ' purchase order's Lines.
                For x = gridLines.SelectedItems.Count - 1 To 0 Step -1
                    Dim po As PurchaseOrder = gridLines.SelectedItems(x).GetRow.Parent.DataRow
                    po.Lines.Remove(gridLines.SelectedItems(x).GetRow.DataRow)
                Next
                RefreshValues()

            Case "MarkPOSent"
                cmenuPOSent.Show(ebarMain, New Point(e.Bounds.Left + 2, e.Bounds.Bottom))

            Case "PrintPOs"

                ' A single selected purchase order is previewed on screen, while several are
                ' printed one by one without a preview.
                If gridLines.SelectedItems.Count = 1 Then

                    Dim po As PurchaseOrder = gridLines.SelectedItems(0).GetRow.DataRow
                    Dim PurchaseOrderForm As New Reports.PurchaseOrderForm(po)
                    PurchaseOrderForm.Preview()

                Else

                    Dim x As Integer
                    For x = 0 To gridLines.SelectedItems.Count - 1
                        Dim po As PurchaseOrder = gridLines.SelectedItems(x).GetRow.DataRow
                        Dim PurchaseOrderForm As New Reports.PurchaseOrderForm(po)
                        PurchaseOrderForm.Print()
                    Next

                End If

            Case "EmailPOs"
                Dim x As Integer
                ' Each selected purchase order gets its own report and its own email.
                For x = 0 To gridLines.SelectedItems.Count - 1
                    Dim po As PurchaseOrder = gridLines.SelectedItems(x).GetRow.DataRow
                    Dim PurchaseOrderForm As New Reports.PurchaseOrderForm(po)
                    PurchaseOrderForm.Email()
                Next

            Case "DeletePOs"
                Dim x As Integer
                ' Deletes run from last to first for the same reason as RemoveParts, removing each
                ' order from the work order's PurchaseOrders.
                For x = gridLines.SelectedItems.Count - 1 To 0 Step -1
                    Dim po As PurchaseOrder = gridLines.SelectedItems(x).GetRow.DataRow
                    mWorkorder.PurchaseOrders.Remove(po)
                Next
                RefreshValues()

            Case "AddVendor"
                cmenuAddVendor.Show(ebarMain, New Point(e.Bounds.Left + 2, e.Bounds.Bottom))
        End Select
    End Sub

End Class
