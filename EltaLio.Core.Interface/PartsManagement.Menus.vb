' Turns clicks on explorer-bar items and context-menu entries into actions on the work order held
' in mWorkorder, for its vendor invoices, other costs, returns and line items. Many explorer-bar
' items open a context menu just below the clicked item. The vendor submenus in those menus are
' rebuilt on every popup from SetupVendorCache, which fills the all-vendor list and the
' preferred-vendor list for the vehicle's make. Clicking a vendor creates a purchase order, vendor
' invoice or other cost inside BeginEdit, opens its edit dialog, then calls ApplyEdit on OK or
' CancelEdit otherwise. RefreshValues then redraws the form.
Imports EltaLio.Core.Library
Imports EltaLio.Core.Reports

Imports Janus.Windows.ExplorerBar

Partial Public Class PartsManagement
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


#Region "  Window menu events  "

    ''' <summary>
    ''' Chooses an action by the item's Key; the AddNewPart and PartLabels keys do nothing in this
    ''' menu. Each context menu is placed 2 pixels right of the item's left edge, at its bottom.
    ''' </summary>
    Private Sub HandleVendorInvoicesMenu(ByVal e As ExplorerBarItem)
        Dim myLine As VendorInvoice
        Dim err As Exception
        Select Case e.Key
            Case "AddVendorInvoice"
                cmenuAddInvoice.Show(ebarMain, New Point(e.Bounds.Left + 2, e.Bounds.Bottom))
            Case "AddNewPart"
            Case "ReturnParts"
                cmenuLIReturn.Show(ebarMain, New Point(e.Bounds.Left + 2, e.Bounds.Bottom))
            Case "PartLabels"
            Case "DeleteVendorInvoice"
                ' Only the first selected grid row is read, so just one invoice is removed per
                ' click, even when several rows are selected.
                myLine = CType(gridLines.SelectedItems(0).GetRow.DataRow, VendorInvoice)
                Try
                    mWorkorder.VendorInvoices.Remove(myLine)
                Catch err
                    ' Any failure from Remove is passed back to the caller.
                    Throw err
                End Try
            Case "AddVendor"
                cmenuAddVendor.Show(ebarMain, New Point(e.Bounds.Left + 2, e.Bounds.Bottom))
        End Select

    End Sub

    ''' <summary>
    ''' AddInvoice and ReturnMiscCost reuse the invoice and return menus from the other panels, so
    ''' their vendor lists and handlers are the same.
    ''' </summary>
    Private Sub HandleMiscCostsMenu(ByVal e As ExplorerBarItem)
        Select Case e.Key
            Case "AddInvoice"
                cmenuAddInvoice.Show(ebarMain, New Point(e.Bounds.Left + 2, e.Bounds.Bottom))
            Case "AddMiscCost"
                cmenuAddMisc.Show(ebarMain, New Point(e.Bounds.Left + 2, e.Bounds.Bottom))
            Case "ReturnMiscCost"
                cmenuLIReturn.Show(ebarMain, New Point(e.Bounds.Left + 2, e.Bounds.Bottom))
            Case "DeleteMiscCost"
                ' Deletion goes through the grid's own Delete on its selected rows rather than
                ' through mWorkorder.OtherCosts.
                gridLines.Delete()
        End Select
    End Sub

    ''' <summary>
    ''' Add is ignored here, because returns are created from the vendor invoices menu.
    ''' </summary>
    Private Sub HandleReturnsMenu(ByVal e As ExplorerBarItem)
        Dim myItem As ReturnLine
        Dim err As Exception
        Select Case e.Key
            Case "Add"
                'do nothing; use returnparts from vendor invoices menu
            Case "Delete"
                Try
                    gridLines.Delete()
                Catch err
                    Throw err
                End Try
            Case "MarkReturned"
                For i As Integer = 0 To gridLines.SelectedItems.Count - 1
                    myItem = CType(gridLines.SelectedItems(i).GetRow.DataRow, ReturnLine)
                    ' Every selected row is stamped with today's short date string, replacing any
                    ' earlier value; RefreshValues after the loop updates the grid once.
                    myItem.Date = Date.Today.ToShortDateString
                Next
                RefreshValues()
            Case "MarkCredited"
                For i As Integer = 0 To gridLines.SelectedItems.Count - 1
                    myItem = CType(gridLines.SelectedItems(i).GetRow.DataRow, ReturnLine)
                    myItem.Credited = Date.Today.ToShortDateString
                Next
                RefreshValues()
        End Select
    End Sub

    ''' <summary>
    ''' Handles line-item actions on the rows selected in gridLines, which are cast to Lineitem in
    ''' every branch that reads them.
    ''' </summary>
    Private Sub HandleLineItemMenu(ByVal e As ExplorerBarItem)
        Select Case e.Key
            Case "Order"
                cmenuLIOrder.Show(ebarMain, New Point(e.Bounds.Left + 2, e.Bounds.Bottom))
                ' The clicked explorer-bar item is disabled after its menu is shown; Receive,
                ' Backorder, Return and Remove do the same.
                e.Enabled = False
            Case "Receive"
                'do it right if doing inventory
                Dim myLine As Lineitem = CType(gridLines.SelectedItems(0).GetRow.DataRow, Lineitem)
                ' Only the first selected line's purchase order decides the path. If it has one,
                ' all selected lines are received onto a new invoice for that PO's vendor. If not,
                ' the receive menu is shown so a vendor can be picked.
                If Not myLine.GetPurchaseOrder Is Nothing Then

                    ' BeginEdit comes before the invoice is added, so CancelEdit on a cancelled
                    ' dialog undoes both the new invoice and the ReceiveLine changes.
                    mWorkorder.BeginEdit()
                    Me.Cursor = Cursors.WaitCursor
                    Dim po As PurchaseOrder = myLine.GetPurchaseOrder
                    mWorkorder.VendorInvoices.Add(mWorkorder, po.Vendor, po)
                    ' The new invoice is taken as the last item in VendorInvoices, so this relies
                    ' on Add appending to the end.
                    Dim vi As VendorInvoice = mWorkorder.VendorInvoices.Item(mWorkorder.VendorInvoices.Count - 1)

                    For i As Integer = 0 To gridLines.SelectedItems.Count - 1
                        CType(gridLines.SelectedItems(i).GetRow.DataRow, Lineitem).ReceiveLine(vi)
                    Next

                    Dim frmVI As New EditVI
                    frmVI.ShowDialog(vi, Me)
                    If frmVI.DialogResult = Windows.Forms.DialogResult.OK Then
                        mWorkorder.ApplyEdit()
                    Else
                        mWorkorder.CancelEdit()
                    End If
                    frmVI.Dispose()
                    RefreshValues()
                    ' The wait cursor is set and reset only in this branch; the menu branch never
                    ' changes it.
                    Me.Cursor = Cursors.Default
                Else
                    cmenuLIReceive.Show(ebarMain, New Point(e.Bounds.Left + 2, e.Bounds.Bottom))
                End If

                e.Enabled = False
            Case "Backorder"
                For i As Integer = 0 To gridLines.SelectedItems.Count - 1
                    CType(gridLines.SelectedItems(i).GetRow.DataRow, Lineitem).BackOrderLine()
                Next
                e.Enabled = False
                RefreshValues()
            Case "Return"
                cmenuLIReturn.Show(ebarMain, New Point(e.Bounds.Left + 2, e.Bounds.Bottom))
                e.Enabled = False
            Case "Remove"
                Dim tmpLine As Lineitem
                Dim tmpPO As PurchaseOrder
                ' The selection is walked from the last index down to 0, and each line is removed
                ' from its own purchase order's Lines.
                For i As Integer = gridLines.SelectedItems.Count - 1 To 0 Step -1
                    tmpLine = CType(gridLines.SelectedItems(i).GetRow.DataRow, Lineitem)
                    tmpPO = tmpLine.GetPurchaseOrder
                    ' The line is found in its purchase order by its part number and description,
                    ' not by object reference.
                    tmpPO.Lines.RemoveAt(tmpPO.Lines.IndexOfPartNumber(tmpLine.PartNumber, tmpLine.Description))
                Next
                e.Enabled = False
                RefreshValues()
            Case "AddInvoice"
                cmenuAddInvoice.Show(ebarMain, New Point(e.Bounds.Left + 2, e.Bounds.Bottom))
            Case "PrintPOs"
                ' Prints only when exactly one row is selected and that line has a purchase order.
                ' Zero or several selected rows, or a line with no PO, do nothing.
                If gridLines.SelectedItems.Count = 1 Then
                    Dim tmpPO As PurchaseOrder
                    tmpPO = CType(gridLines.SelectedItems(0).GetRow.DataRow, Lineitem).GetPurchaseOrder
                    If Not tmpPO Is Nothing Then
                        Dim rep As New PurchaseOrderForm(tmpPO)
                        rep.Preview()
                    End If
                End If
            Case "PartStatus"
                ' Both reports cover the whole work order and ignore the grid selection.
                Dim rep As New WOPartsStatusReport(mWorkorder)
                rep.Preview()
            Case "PartsPriceVariance"
                Dim rep As New WOPartsPriceVariance(mWorkorder)
                rep.Preview()
            Case "PartLabels"
                ' Labels for the selected lines, or for every part of the work order when no line
                ' is selected.
                Dim rep As PartLabels
                If gridLines.SelectedItems.Count > 0 Then
                    ' The selected rows' data objects are passed to PartLabels in a VB Collection,
                    ' in selection order.
                    Dim parts As New Collection
                    For i As Integer = 0 To gridLines.SelectedItems.Count - 1
                        parts.Add(gridLines.SelectedItems(i).GetRow.DataRow)
                    Next
                    rep = New PartLabels(mWorkorder, parts)
                Else
                    rep = New PartLabels(mWorkorder)
                End If
                rep.Preview()
            Case "ShowDocuments"
                mWorkorder.ShowDocumentsFolder()
        End Select
    End Sub

#End Region

#Region "  Menu Handlers  "

#Region "  Line Item Menus  "

    ''' <summary>
    ''' Rebuilds the order menu on each popup. It has an all-vendors submenu, a sorted
    ''' preferred-vendors submenu at position 0, and a submenu of the work order's existing purchase
    ''' orders at position 2.
    ''' </summary>
    Private Sub cmenuLIOrder_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmenuLIOrder.Popup
        SetupVendorCache()
        mitemLIOrderNewPOAll.MenuItems.Clear()
        Dim i As Integer
        Dim tmpItem As MenuItem
        For i = 0 To mAllVendors.Count - 1
            ' The vendor list's keys are display names. LIOrderNewPO_Click later maps the clicked
            ' text back to a vendor ID through mAllVendors.Item.
            tmpItem = New MenuItem(mAllVendors.Keys(i))
            AddHandler tmpItem.Click, AddressOf LIOrderNewPO_Click
            mitemLIOrderNewPOAll.MenuItems.Add(tmpItem)
        Next

        ' The preferred submenu is removed and then added again at index 0, so it stays first
        ' however often the menu opens.
        cmenuLIOrder.MenuItems.Remove(mitemLIOrderNewPOPreferred)
        mitemLIOrderNewPOPreferred.MenuItems.Clear()
        ' With no preferred vendors, the bound is -1, which gives an empty array; UBound then
        ' returns -1 and the loop below adds nothing.
        Dim prefKeys(mPrefVendors.Count - 1) As String
        For i = 0 To mPrefVendors.Count - 1
            ' Each preferred vendor's ID is turned back into its display name, so the entries can
            ' be sorted alphabetically.
            prefKeys(i) = mAllVendors.Key(mPrefVendors.Item(i).VendorID)
        Next
        Array.Sort(prefKeys)
        For i = 0 To UBound(prefKeys)
            tmpItem = New MenuItem(prefKeys(i))
            AddHandler tmpItem.Click, AddressOf LIOrderNewPO_Click
            mitemLIOrderNewPOPreferred.MenuItems.Add(tmpItem)
        Next
        cmenuLIOrder.MenuItems.Add(0, mitemLIOrderNewPOPreferred)

        Dim POList As Specialized.NameValueCollection
        cmenuLIOrder.MenuItems.Remove(mitemLIOrderAddToPO)
        mitemLIOrderAddToPO.MenuItems.Clear()
        POList = mWorkorder.PurchaseOrders.GetPOList
        ' Both branches add the PO submenu back at index 2; when there are no purchase orders it
        ' is added with no children.
        If POList.Count = 0 Then
            cmenuLIOrder.MenuItems.Add(2, mitemLIOrderAddToPO)
            Exit Sub
        Else
            For i = 0 To POList.Count - 1
                tmpItem = New MenuItem(POList.Keys.Item(i))
                AddHandler tmpItem.Click, AddressOf LIOrderExistingPO_Click
                mitemLIOrderAddToPO.MenuItems.Add(tmpItem)
            Next
            cmenuLIOrder.MenuItems.Add(2, mitemLIOrderAddToPO)
        End If

    End Sub

    ''' <summary>
    ''' Creates a purchase order for the clicked vendor, orders every selected line on it, and keeps
    ''' the change only if the PO dialog returns OK.
    ''' </summary>
    Private Sub LIOrderNewPO_Click(ByVal sender As Object, ByVal e As EventArgs)

        mWorkorder.BeginEdit()

        Dim tmpItem As MenuItem = DirectCast(sender, MenuItem)
        Dim v As IProfileVendor = Profile.GetProfile(CInt(mAllVendors.Item(tmpItem.Text)))
        mWorkorder.PurchaseOrders.Add(mWorkorder, v)
        ' The new PO is assumed to be the last entry after Add.
        Dim tmpPO As PurchaseOrder = mWorkorder.PurchaseOrders.Item(mWorkorder.PurchaseOrders.Count - 1)

        Dim tmpLine As Lineitem
        For i As Integer = 0 To gridLines.SelectedItems.Count - 1
            tmpLine = CType(gridLines.SelectedItems(i).GetRow.DataRow, Lineitem)
            tmpLine.OrderLine(tmpPO)
        Next

        Dim edit As New EditPO
        edit.ShowDialog(tmpPO)
        If edit.DialogResult = DialogResult.OK Then
            mWorkorder.ApplyEdit()
        Else
            mWorkorder.CancelEdit()
        End If
        edit.Dispose()
        RefreshValues()

    End Sub

    ''' <summary>
    ''' Adds the selected lines to the existing purchase order whose Number matches the value stored
    ''' under the clicked menu text in GetPOList. The loop stops at the first match. This path has
    ''' no BeginEdit or dialog.
    ''' </summary>
    Private Sub LIOrderExistingPO_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim tmpItem As MenuItem = DirectCast(sender, MenuItem)

        Dim col As Specialized.NameValueCollection = mWorkorder.PurchaseOrders.GetPOList
        For i As Integer = 0 To mWorkorder.PurchaseOrders.Count - 1
            If mWorkorder.PurchaseOrders.Item(i).Number = col.Item(tmpItem.Text) Then
                Dim tmpLine As Lineitem
                For j As Integer = 0 To gridLines.SelectedItems.Count - 1
                    tmpLine = CType(gridLines.SelectedItems(j).GetRow.DataRow, Lineitem)
                    tmpLine.OrderLine(mWorkorder.PurchaseOrders.Item(i))
                Next
                Exit For
            End If
        Next
        RefreshValues()
    End Sub

    ''' <summary>
    ''' Used when the line has no purchase order: a new invoice is made for the chosen vendor with
    ''' no PO, the selected lines are received onto it, and the whole change is kept or rolled back
    ''' by the dialog result.
    ''' </summary>
    Private Sub LIReceive_Click(ByVal sender As Object, ByVal e As EventArgs)
        mWorkorder.BeginEdit()

        Dim tmpItem As MenuItem = DirectCast(sender, MenuItem)
        Dim v As IProfileVendor = Profile.GetProfile(CInt(mAllVendors.Item(tmpItem.Text)))
        mWorkorder.VendorInvoices.Add(mWorkorder, v, Nothing)
        Dim tmpVI As VendorInvoice = mWorkorder.VendorInvoices.Item(mWorkorder.VendorInvoices.Count - 1)

        Dim tmpLine As Lineitem
        For i As Integer = 0 To gridLines.SelectedItems.Count - 1
            tmpLine = CType(gridLines.SelectedItems(i).GetRow.DataRow, Lineitem)
            tmpLine.ReceiveLine(tmpVI)
        Next

        Dim edit As New EditVI
        edit.ShowDialog(tmpVI)
        If edit.DialogResult = DialogResult.OK Then
            mWorkorder.ApplyEdit()
        Else
            mWorkorder.CancelEdit()
        End If
        edit.Dispose()
        RefreshValues()
    End Sub

#End Region

#Region "  Vendor Invoice Menus  "

    ''' <summary>
    ''' Same vendor-menu build as the order menu, but the preferred submenu is added back at the end
    ''' of the menu instead of at index 0.
    ''' </summary>
    Private Sub cmenuAddInvoice_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmenuAddInvoice.Popup
        SetupVendorCache()
        mitemAddVendor.MenuItems.Clear()
        Dim i As Integer
        Dim tmpItem As MenuItem
        For i = 0 To mAllVendors.Count - 1
            tmpItem = New MenuItem(mAllVendors.Keys(i))
            AddHandler tmpItem.Click, AddressOf AddVendorInvoice_Click
            mitemAddVendor.MenuItems.Add(tmpItem)
        Next

        cmenuAddInvoice.MenuItems.Remove(mitemAddPrefVendor)
        mitemAddPrefVendor.MenuItems.Clear()
        Dim prefKeys(mPrefVendors.Count - 1) As String
        For i = 0 To mPrefVendors.Count - 1
            prefKeys(i) = mAllVendors.Key(mPrefVendors.Item(i).VendorID)
        Next
        Array.Sort(prefKeys)
        For i = 0 To UBound(prefKeys)
            tmpItem = New MenuItem(prefKeys(i))
            AddHandler tmpItem.Click, AddressOf AddVendorInvoice_Click
            mitemAddPrefVendor.MenuItems.Add(tmpItem)
        Next
        cmenuAddInvoice.MenuItems.Add(mitemAddPrefVendor)

    End Sub

    ''' <summary>
    ''' Creates an empty vendor invoice for the clicked vendor, with no lines received, and keeps it
    ''' only if the dialog returns OK.
    ''' </summary>
    Private Sub AddVendorInvoice_Click(ByVal sender As Object, ByVal e As EventArgs)
        mWorkorder.BeginEdit()

        Dim tmpItem As MenuItem = DirectCast(sender, MenuItem)
        Dim v As IProfileVendor = Profile.GetProfile(CInt(mAllVendors.Item(tmpItem.Text)))
        mWorkorder.VendorInvoices.Add(mWorkorder, v, Nothing)
        Dim tmpVI As VendorInvoice = mWorkorder.VendorInvoices.Item(mWorkorder.VendorInvoices.Count - 1)

        Dim edit As New EditVI
        edit.ShowDialog(tmpVI)
        If edit.DialogResult = DialogResult.OK Then
            mWorkorder.ApplyEdit()
        Else
            mWorkorder.CancelEdit()
        End If
        edit.Dispose()
        RefreshValues()
    End Sub

#End Region

#Region "  Misc Cost Menus  "

    ''' <summary>
    ''' Fills the vendor submenus of the misc-cost menu; both submenus route clicks to
    ''' AddMiscCostFromVendor_Click.
    ''' </summary>
    Private Sub cmenuAddMisc_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmenuAddMisc.Popup
        SetupVendorCache()
        mitemAddMiscVendor.MenuItems.Clear()
        Dim i As Integer
        Dim tmpItem As MenuItem
        For i = 0 To mAllVendors.Count - 1
            tmpItem = New MenuItem(mAllVendors.Keys(i))
            AddHandler tmpItem.Click, AddressOf AddMiscCostFromVendor_Click
            mitemAddMiscVendor.MenuItems.Add(tmpItem)
        Next

        cmenuAddMisc.MenuItems.Remove(mitemAddMiscPrefVendor)
        mitemAddMiscPrefVendor.MenuItems.Clear()
        Dim prefKeys(mPrefVendors.Count - 1) As String
        For i = 0 To mPrefVendors.Count - 1
            prefKeys(i) = mAllVendors.Key(mPrefVendors.Item(i).VendorID)
        Next
        Array.Sort(prefKeys)
        For i = 0 To UBound(prefKeys)
            tmpItem = New MenuItem(prefKeys(i))
            AddHandler tmpItem.Click, AddressOf AddMiscCostFromVendor_Click
            mitemAddMiscPrefVendor.MenuItems.Add(tmpItem)
        Next
        cmenuAddMisc.MenuItems.Add(mitemAddMiscPrefVendor)
    End Sub

    ''' <summary>
    ''' Adds an other-cost entry tied to the clicked vendor, inside an edit that the dialog's result
    ''' applies or cancels.
    ''' </summary>
    Private Sub AddMiscCostFromVendor_Click(ByVal sender As Object, ByVal e As EventArgs)
        mWorkorder.BeginEdit()

        Dim tmpItem As MenuItem = DirectCast(sender, MenuItem)
        Dim v As IProfileVendor = Profile.GetProfile(CInt(mAllVendors.Item(tmpItem.Text)))
        mWorkorder.OtherCosts.Add(mWorkorder, v)
        Dim tmpMisc As OtherCost = mWorkorder.OtherCosts.Item(mWorkorder.OtherCosts.Count - 1)

        Dim edit As New EditMiscCost
        edit.ShowDialog(tmpMisc)
        If edit.DialogResult = DialogResult.OK Then
            mWorkorder.ApplyEdit()
        Else
            mWorkorder.CancelEdit()
        End If
        edit.Dispose()
        RefreshValues()
    End Sub

    ''' <summary>
    ''' Same flow as the vendor version, but uses the Add overload that takes only the work order.
    ''' </summary>
    Private Sub AddMiscCostNoVendor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mitemAddMiscNoVendor.Click
        mWorkorder.BeginEdit()
        mWorkorder.OtherCosts.Add(mWorkorder)
        Dim tmpMisc As OtherCost = mWorkorder.OtherCosts.Item(mWorkorder.OtherCosts.Count - 1)

        Dim edit As New EditMiscCost
        edit.ShowDialog(tmpMisc)
        If edit.DialogResult = DialogResult.OK Then
            mWorkorder.ApplyEdit()
        Else
            mWorkorder.CancelEdit()
        End If
        edit.Dispose()
        RefreshValues()

    End Sub


#End Region

    ''' <summary>
    ''' One handler serves the email, fax, phone and other items. The clicked caption, a space and
    ''' today's short date are written to each selected row's Confirmation, so the grid must be
    ''' showing purchase orders.
    ''' </summary>
    Private Sub MarkPOSent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitemPOSentEmail.Click, mitemPOSentFax.Click, mitemPOSentOther.Click, mitemPOSentPhone.Click
        Dim tmpMenu As MenuItem = DirectCast(sender, MenuItem)
        Dim tmpPO As PurchaseOrder

        For i As Integer = 0 To gridLines.SelectedItems.Count - 1
            tmpPO = CType(gridLines.SelectedItems(i).GetRow.DataRow, PurchaseOrder)
            tmpPO.Confirmation = tmpMenu.Text & " " & Today.ToShortDateString
        Next
        RefreshValues()
    End Sub

    ''' <summary>
    ''' Builds the receive menu's vendor lists; every entry leads to LIReceive_Click, and the
    ''' preferred submenu is put back at index 0.
    ''' </summary>
    Private Sub cmenuLIReceive_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmenuLIReceive.Popup
        SetupVendorCache()

        mitemLIReceiveNewVIAll.MenuItems.Clear()
        Dim i As Integer = 0
        Dim tmpItem As MenuItem
        For i = 0 To mAllVendors.Count - 1
            tmpItem = New MenuItem(mAllVendors.Keys(i))
            AddHandler tmpItem.Click, AddressOf LIReceive_Click
            mitemLIReceiveNewVIAll.MenuItems.Add(tmpItem)
        Next

        cmenuLIReceive.MenuItems.Remove(mitemLIReceiveNewVIPreferred)
        mitemLIReceiveNewVIPreferred.MenuItems.Clear()
        Dim prefKeys(mPrefVendors.Count - 1) As String
        For i = 0 To mPrefVendors.Count - 1
            prefKeys(i) = mAllVendors.Key(mPrefVendors.Item(i).VendorID)
        Next
        Array.Sort(prefKeys)
        For i = 0 To UBound(prefKeys)
            tmpItem = New MenuItem(prefKeys(i))
            AddHandler tmpItem.Click, AddressOf LIReceive_Click
            mitemLIReceiveNewVIPreferred.MenuItems.Add(tmpItem)
        Next
        cmenuLIReceive.MenuItems.Add(0, mitemLIReceiveNewVIPreferred)

    End Sub


    ''' <summary>
    ''' Called at the start of every popup, so the vendor lists are reloaded each time. Preferred
    ''' vendors are chosen by the current vehicle's Make.
    ''' </summary>
    Private Sub SetupVendorCache()
        mAllVendors = ProfileList.GetList("Vendor")
        mPrefVendors = PreferredVendors.GetCollection(mWorkorder.Vehicle.Make)
    End Sub

#End Region

End Class
