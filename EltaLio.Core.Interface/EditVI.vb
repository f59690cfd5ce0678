' Edits one vendor invoice that belongs to a workorder. The caller passes the invoice to a
' ShowDialog overload, which binds the invoice's fields, its lines grid and the workorder's
' other-cost grid before the form appears. Load then fills the return-reason context menu from the
' database and localizes captions. While the form is open, grid, text-box and explorer-bar events
' call AdjustView to enable items and line editing from the invoice number and the selected line.
' Most actions that change lines or other costs wrap their work in BeginEdit on the invoice's
' parent, then call ApplyEdit or CancelEdit depending on the child dialog's result.
Imports System.Data.SqlClient
Imports System.Data
Imports EltaLio.Core.Library

Partial Public Class EditVI

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "   Private Variables "
    ''' <summary>
    ''' Supplies the localized strings used for titles and captions; BindVI and Load both call
    ''' SetLocaleNow before reading any string.
    ''' </summary>
    Dim LanguageService As New EltaLio.Core.Languages.LanguageService

    ''' <summary>
    ''' The invoice being edited. Only BindVI sets it, and only for a non-null argument, yet every
    ''' handler dereferences it, so the form must be opened through a ShowDialog overload with a
    ''' real invoice.
    ''' </summary>
    Private mVI As VendorInvoice
    ''' <summary>
    ''' Tells ReturnItem_Click which grid the shared return menu acts on: the "Return" action sets
    ''' it to False (the selected invoice line) and "ReturnOther" sets it to True (the selected
    ''' other cost).
    ''' </summary>
    Private boolOther As Boolean = False
#End Region

#Region "   Public Methods "
    ''' <summary>
    ''' Binding runs before MyBase.ShowDialog so the form is already populated when it first
    ''' appears; the result returned is the DialogResult that btnOkay or btnCancel sets.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal VI As VendorInvoice) As System.Windows.Forms.DialogResult
        BindVI(VI)
        Try
            Return MyBase.ShowDialog()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same as the overload above, but the form is shown modally over the given owner window.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal VI As VendorInvoice, ByVal owner As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult
        BindVI(VI)
        Return MyBase.ShowDialog(owner)
    End Function

#End Region

#Region "   Private Methods "

    ''' <summary>
    ''' With a Nothing argument nothing is bound and mVI keeps its earlier value. Otherwise the
    ''' order is: register the business object, set the title, bind the grids and filter, bind the
    ''' fields, fill the info labels, then run AdjustView.
    ''' </summary>
    Private Sub BindVI(ByVal VI As VendorInvoice)
        LanguageService.SetLocaleNow()

        If Not VI Is Nothing Then
            mVI = VI
            ' Adding an other cost needs an invoice number, because the new cost is stamped with
            ' that number and the misc grid filters on it; AdjustView applies the same rule again.
            Me.ebarMain.Groups("VendorInvoice").Items("AddOtherCost").Enabled = mVI.Number <> ""

            formProvider.SetExtendControl(Me, True)
            Me.formProvider.SetBusinessObject(Me, mVI)

            ' IsNew chooses the "new" or "edit" title prefix; both append the vendor's company
            ' name.
            If mVI.IsNew Then
                Me.Text = LanguageService.GetString("EditVI_NewVendorInvoiceFor") & " " & VI.Vendor.CompanyName
            Else
                Me.Text = LanguageService.GetString("EditVI_EditVendorInvoiceFor") & " " & VI.Vendor.CompanyName
            End If

            Me.gridLines.DataSource = mVI.Lines
            ' The misc-costs grid is bound to the parent's whole OtherCosts collection, not only
            ' this invoice's costs, so the filter below is what limits the view.
            Me.gridMiscCosts.DataSource = mVI.Parent.OtherCosts

            ' Shows only the other costs whose InvoiceNumber equals this invoice's number at bind
            ' time. It is set again after an other cost is added.
            Dim filterOtherCosts As New Janus.Windows.GridEX.GridEXFilterCondition(gridMiscCosts.RootTable.Columns("InvoiceNumber"), Janus.Windows.GridEX.ConditionOperator.Equal, mVI.Number)
            gridMiscCosts.CurrentTable.FilterCondition = filterOtherCosts
            gridMiscCosts.Refresh()

            ' This IsDirty binding is removed in both the OK and Cancel paths before the form
            ' closes.
            Utility.BindField(chkIsDirty, "Checked", mVI, "IsDirty")
            Utility.BindField(Me.txtInvoiceNumber, mVI, "Number")
            Utility.BindField(Me.dtpVInvoiceDate, "Value", mVI, "Date")
            Utility.BindField(Me.txtProfitPct, mVI, "ProfitPct")
            ' The invoice amount label is bound again after each change that can alter GrandTotal
            ' (cell edits, profit percent, added, new or converted lines, other costs), so it
            ' reads the total fresh each time.
            Utility.BindField(Me.lblInvoiceAmt, mVI, "GrandTotal")
            Utility.BindField(Me.lblInvoiceQty, mVI, "Qty")


            ' These labels are filled once here and are not updated if the values change while the
            ' form is open.
            Me.lblVendorValue.Text = mVI.Name
            Me.lblWorkorderValue.Text = mVI.Parent.Number.ToString
            Me.lblCustomerValue.Text = mVI.Parent.CustomerL1
            Me.lblVehicleValue.Text = mVI.Parent.Vehicle.ServiceItemDescriptionL1

            ' Runs last so the explorer bar reflects the bound invoice number and the grid's
            ' initial selection.
            AdjustView()
        End If

    End Sub

    ''' <summary>
    ''' After a cell edit, the grid is redrawn, the total label is re-read, and item states are
    ''' recomputed for the edited row.
    ''' </summary>
    Private Sub gridLines_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gridLines.CellUpdated
        Me.gridLines.Refresh()
        Utility.BindField(Me.lblInvoiceAmt, mVI, "GrandTotal")
        AdjustView()
    End Sub
    ''' <summary>
    ''' When the profit percent field loses focus, GrandTotal is re-read and the lines grid is
    ''' redrawn.
    ''' </summary>
    Private Sub txtProfitPct_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProfitPct.LostFocus
        Utility.BindField(Me.lblInvoiceAmt, mVI, "GrandTotal")
        Me.gridLines.Refresh()
    End Sub

    ''' <summary>
    ''' Computes the explorer-bar and grid permissions. AddLine and AddOtherCost need a non-empty
    ''' invoice number. Backorder needs the selected line's part number and description to appear in
    ''' some purchase order of the parent. Return needs a selected line that is not returned.
    ''' Example: with no selection, Return is off while edit and delete stay allowed; with a
    ''' returned line selected, Return, edit and delete are all off.
    ''' </summary>
    Private Sub AdjustView()
        Dim ItemEnabled As Boolean = False
        Dim BackOrderEnabled As Boolean = False
        Dim ReturnEnabled As Boolean = False
        ' bool1 drives AllowEdit, bool2 drives AllowDelete and bool3 drives the Return item. The
        ' first two default to True, so they only turn off for a selected returned line.
        Dim bool1 As Boolean = True
        Dim bool2 As Boolean = True
        Dim bool3 As Boolean = False

        If Not mVI.Number = "" Then
            ItemEnabled = True
        End If

        If mVI.Number <> "" Then
            ItemEnabled = True
        End If


        Dim vilTemp As VILine
        If Me.gridLines.SelectedItems.Count > 0 Then
            ' The selected grid row's bound object is taken as the invoice line.
            vilTemp = Me.gridLines.SelectedItems(0).GetRow.DataRow

            ' The search stops at the first purchase order that contains the same part number and
            ' description pair.
            For i As Integer = 0 To mVI.Parent.PurchaseOrders.Count - 1

                If mVI.Parent.PurchaseOrders(i).Lines.ContainsPartNumber(vilTemp.PartNumber, vilTemp.Description) Then
                    BackOrderEnabled = True
                    Exit For
                End If

            Next

            If vilTemp.IsReturned Then
                bool3 = False
                bool1 = False
                bool2 = False
            Else
                bool3 = True
            End If

        End If

        ' Only these four items are set here; AddNewLine, ReturnOther and ConvertOther keep
        ' whatever state they already have.
        With Me.ebarMain.Groups("VendorInvoice").Items
            .Item("AddLine").Enabled = ItemEnabled
            .Item("AddOtherCost").Enabled = ItemEnabled
            .Item("Backorder").Enabled = BackOrderEnabled
            .Item("Return").Enabled = bool3
        End With

        If Not bool1 Then
            Me.gridLines.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Else
            Me.gridLines.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        End If
        If Not bool2 Then
            Me.gridLines.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
        Else
            Me.gridLines.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        End If
    End Sub

    Private Sub gridLines_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridLines.SelectionChanged
        AdjustView()
    End Sub

    ''' <summary>
    ''' Opens the selected other cost for editing inside a parent edit level. OK applies the edit
    ''' and any other result cancels it; with nothing selected it does nothing.
    ''' </summary>
    Private Sub gridMiscCosts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridMiscCosts.DoubleClick
        If Me.gridMiscCosts.SelectedItems.Count = 0 Then Exit Sub
        Dim frm As New EditMiscCost
        mVI.Parent.BeginEdit()

        If frm.ShowDialog(Me.gridMiscCosts.SelectedItems(0).GetRow.DataRow) = Windows.Forms.DialogResult.OK Then
            mVI.Parent.ApplyEdit()
        Else
            mVI.Parent.CancelEdit()
        End If
        Me.gridMiscCosts.Refresh()
    End Sub

    Private Sub txtInvoiceNumber_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInvoiceNumber.LostFocus
        AdjustView()
    End Sub

    ''' <summary>
    ''' Cancel only drops the IsDirty binding and closes; each earlier action has already applied or
    ''' cancelled its own parent edit.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Utility.RemoveBindingToControl(chkIsDirty, "Checked", mVI, "IsDirty")
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' An invalid invoice shows a message and the form stays open. A valid one may first update
    ''' supplement data on the workorder's line items, then closes with OK.
    ''' </summary>
    Private Sub btnOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click
        If mVI.IsValid() Then
            Dim diffListCost As Boolean = False
            Dim VLTemp As VILine
            Dim LItemTemp As Lineitem
            Dim comp As CompanyInfo = CompanyInfo.GetCompanyInfo

            'first check if we need to ask the suppliment question. If that is enabled in system settings
            If comp.GenerateSupplement Then
                ' Runs only when GenerateSupplement is on, and stops at the first line whose List
                ' differs from LIAmount. Example: lines with List/LIAmount of 10/10 and 12/11
                ' trigger the prompt at the second line.
                For count As Integer = 0 To mVI.Lines.Count - 1 Step 1
                    If mVI.Lines(count).List <> mVI.Lines(count).LIAmount Then
                        diffListCost = True
                        Exit For
                    End If
                Next
            End If


            If diffListCost Then

                ' Answering No leaves the line items unchanged, but the form still closes with OK
                ' below.
                Select Case (MsgBox("Line amounts do not match list prices. Do you want to generate a supplement?", MsgBoxStyle.YesNo, "Generate Supplement"))
                    Case MsgBoxResult.Yes
                        'added to bump supplement count and add it to current lineitem
                        For count As Integer = 0 To mVI.Lines.Count - 1 Step 1
                            If mVI.Lines(count).List <> mVI.Lines(count).LIAmount Then
                                VLTemp = mVI.Lines(count)
                                LItemTemp = Nothing
                                ' A parent line item is matched by part number plus description;
                                ' invoice lines with no match are skipped.
                                If mVI.Parent.Lineitems.ContainsPartNumber(VLTemp.PartNumber, VLTemp.Description) Then
                                    LItemTemp = mVI.Parent.Lineitems.Item(mVI.Parent.Lineitems.IndexOfPartNumber(VLTemp.PartNumber, VLTemp.Description))
                                End If

                                If Not LItemTemp Is Nothing Then
                                    With LItemTemp
                                        ' SupNumber1 goes up once for each differing invoice line
                                        ' that maps to this line item. If two invoice lines map to
                                        ' the same item, it is bumped twice and ActEach1 and
                                        ' ActQty1 keep the later line's values.
                                        .SupNumber1 += 1
                                        ' The line item's actual price takes the invoice line's
                                        ' list price, and its actual quantity takes the quantity
                                        ' received.
                                        LItemTemp.ActEach1 = VLTemp.List
                                        LItemTemp.ActQty1 = VLTemp.QtyReceived
                                    End With

                                End If
                            End If
                        Next

                End Select
            End If
            Utility.RemoveBindingToControl(chkIsDirty, "Checked", mVI, "IsDirty")
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("This Vendor Invoice is invalid. Please check your entries and try again. Press F4 to see a list of problems with the form.")
        End If
    End Sub


    ''' <summary>
    ''' Serves both the designer's return-reason items and the ones that Load adds. The clicked
    ''' item's text is passed as the return reason to whichever grid boolOther selects.
    ''' </summary>
    Private Sub ReturnItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitemLIReturnCoreReturn.Click, mitemLIReturnDamaged.Click, mitemLIReturnIncorrectPart.Click, mitemLIReturnNotDelivered.Click, mitemLIReturnNotNeeded.Click, mitemLIReturnNotOrdered.Click, mitemLIReturnNotUsed.Click, mitemLIReturnPoorFit.Click, mitemLIReturnPoorQuality.Click
        Dim menuResponse As MenuItem = CType(sender, MenuItem)
        If boolOther = False Then
            Dim vilTemp As VILine
            ' Uses the first selected line; the Return item is only enabled by AdjustView when a
            ' line is selected.
            vilTemp = Me.gridLines.SelectedItems(0).GetRow.DataRow
            vilTemp.ReturnLine(menuResponse.Text)
            Me.gridLines.Refresh()
        Else
            Dim oc As OtherCost = Me.gridMiscCosts.SelectedItems(0).GetRow.DataRow
            oc.ReturnOtherCost(menuResponse.Text)
            Me.gridMiscCosts.Refresh()
        End If

    End Sub
    ''' <summary>
    ''' Dispatches on the clicked item's key.
    ''' </summary>
    Private Sub ebarMain_ItemClick(ByVal sender As Object, ByVal e As Janus.Windows.ExplorerBar.ItemEventArgs) Handles ebarMain.ItemClick

        Select Case e.Item.Key
            Case "AddLine"
                ' The parent edit level is opened before AddLineToVIPO runs, so a non-OK result
                ' can be rolled back with CancelEdit.
                mVI.Parent.BeginEdit()

                Dim frm As New AddLineToVIPO
                If frm.ShowDialog(mVI) = Windows.Forms.DialogResult.OK Then
                    Me.gridLines.Refresh()
                    Utility.BindField(Me.lblInvoiceAmt, mVI, "GrandTotal")
                    mVI.Parent.ApplyEdit()
                Else
                    mVI.Parent.CancelEdit()
                End If

            Case "AddNewLine"
                mVI.Parent.BeginEdit()

                ' A blank line is appended first and the dialog then edits that last line; on any
                ' result other than OK the parent's CancelEdit is called. The line number is the
                ' parent's line-item count plus the invoice's line count plus one; for example, 5
                ' line items and 2 lines give 8.
                mVI.Lines.Add(mVI, mVI.Parent.Lineitems.Count + mVI.Lines.Count + 1, "", "", "", 0.0, 0, 0, 0)

                Dim frm As New AddNewLineToVIPO
                If frm.ShowDialog(mVI.Lines(mVI.Lines.Count - 1)) = Windows.Forms.DialogResult.OK Then
                    Me.gridLines.Refresh()
                    Utility.BindField(Me.lblInvoiceAmt, mVI, "GrandTotal")
                    mVI.Parent.ApplyEdit()
                    Application.DoEvents()
                Else
                    mVI.Parent.CancelEdit()
                End If

            Case "AddOtherCost"
                mVI.Parent.BeginEdit()

                Dim oc As OtherCost
                ' The new cost is taken as the last item of the parent's OtherCosts. It is stamped
                ' with this invoice's number and date so it passes the misc grid's filter.
                mVI.Parent.OtherCosts.Add(mVI.Parent, mVI.Vendor)
                oc = mVI.Parent.OtherCosts(mVI.Parent.OtherCosts.Count - 1)
                oc.InvoiceNumber = mVI.Number
                oc.Date = mVI.Date

                Dim frm As New EditMiscCost
                frm.ShowDialog(oc)
                ' The result is read from frm.DialogResult; only Cancel rolls back, and any other
                ' result applies.
                If frm.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    mVI.Parent.CancelEdit()
                Else
                    mVI.Parent.ApplyEdit()
                End If
                ' The filter is rebuilt from the current Number, since the invoice number may have
                ' changed since BindVI set the first filter.
                gridMiscCosts.CurrentTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(gridMiscCosts.RootTable.Columns("InvoiceNumber"), Janus.Windows.GridEX.ConditionOperator.Equal, mVI.Number)
                Me.gridMiscCosts.Refresh()
                Utility.BindField(Me.lblInvoiceAmt, mVI, "GrandTotal")

            Case "BackOrder"
                Dim vltemp As VILine
                mVI.Parent.BeginEdit()
                vltemp = Me.gridLines.SelectedItems(0).GetRow.DataRow
                Dim po As PurchaseOrder
                ' Unlike AdjustView, this marks the matching line backordered in every purchase
                ' order that contains the part and description, not just the first.
                For count As Integer = 0 To mVI.Parent.PurchaseOrders.Count - 1 Step 1
                    po = mVI.Parent.PurchaseOrders(count)
                    If po.Lines.ContainsPartNumber(vltemp.PartNumber, vltemp.Description) Then
                        po.Lines.Item(po.Lines.IndexOfPartNumber(vltemp.PartNumber, vltemp.Description)).MarkBackOrdered(True)
                    End If
                    po = Nothing
                Next

                ' The selected line is then deleted from the lines grid before the parent edit is
                ' applied.
                Me.gridLines.Delete()

                mVI.Parent.ApplyEdit()


            Case "Return"
                boolOther = False
                ' The return menu opens just under the clicked item, 2 pixels in from its left
                ' edge.
                Me.cmenuLIReturn.Show(Me.ebarMain, New System.Drawing.Point(e.Item.Bounds.Left + 2, e.Item.Bounds.Bottom))


            Case "ReturnOther"
                ' With no other cost selected nothing happens, so ReturnItem_Click always has a
                ' selected cost when boolOther is True.
                If Me.gridMiscCosts.SelectedItems.Count = 0 Then Exit Select
                boolOther = True
                Me.cmenuLIReturn.Show(Me.ebarMain, New System.Drawing.Point(e.Item.Bounds.Left + 2, e.Item.Bounds.Bottom))

            Case "ConvertOther"
                If Me.gridMiscCosts.SelectedItems.Count = 0 Then Exit Select
                Dim OtherCost As OtherCost = Me.gridMiscCosts.SelectedItems(0).GetRow.DataRow
                ' The other cost becomes an invoice line numbered by the same rule as AddNewLine,
                ' with its description, part number, GL code, quantity and cost copied and List
                ' passed for both trailing amounts. The cost is then removed from the parent's
                ' collection.
                mVI.Lines.Add(mVI, mVI.Parent.Lineitems.Count + mVI.Lines.Count + 1, OtherCost.Description, OtherCost.PartNumber, OtherCost.GLCode, OtherCost.Qty, OtherCost.Cost, OtherCost.List, OtherCost.List)
                mVI.Parent.OtherCosts.Remove(OtherCost)
                Utility.BindField(Me.lblInvoiceAmt, mVI, "GrandTotal")
        End Select
    End Sub

    ''' <summary>
    ''' Adds a return-reason menu item for each PartsReturnDescription row, then sets every caption
    ''' from the language service.
    ''' </summary>
    Private Sub EditVI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LanguageService.SetLocaleNow()

        Dim dac As New DataAccess.Connection(False)
        ' The connection string is built from the server, database and credentials held as shared
        ' values on DataAccess.Connection.
        Dim sqlconn As New SqlConnection("Persist Security Info = True; Data Source = " & DataAccess.Connection.Server _
        & "; Initial Catalog = " & DataAccess.Connection.Database & "; User ID = " & _
        DataAccess.Connection.UserID & "; Password = " & EltaLio.Core.DataAccess.Connection.Password)
        Dim sqlcomm As New SqlCommand("SELECT Description FROM AutoLook WHERE Type = 'PartsReturnDescription'", sqlconn)
        Dim sqldread As SqlDataReader = Nothing
        Dim tempMenuItem As MenuItem
        Try
            sqlconn.Open()
            sqldread = sqlcomm.ExecuteReader()
            While sqldread.Read
                ' Database items are appended after the designer's items. Their Click handler is
                ' attached here because the Handles clause only covers the designer items.
                tempMenuItem = cmenuLIReturn.MenuItems.Add(CStr(sqldread(0)))
                AddHandler tempMenuItem.Click, AddressOf Me.ReturnItem_Click
            End While


        Catch ex As SqlException
        Catch ex As Exception
        Finally
            ' The connection is closed in Finally whenever it reached the Open state, whether or
            ' not reading succeeded.
            If sqlconn.State = ConnectionState.Open Then
                sqlconn.Close()
            End If
        End Try

        grpDetails.Text = LanguageService.GetString("EditVI_VendorInvoiceInformation")
        lblInvoiceNumber.Text = LanguageService.GetString("EditVI_InvoiceNumber")
        Label1.Text = LanguageService.GetString("EditVI_InvoiceDate")
        Label2.Text = LanguageService.GetString("EditVI_ProfitPercent")
        Label3.Text = LanguageService.GetString("EditVI_InvoiceAmt")
        grpVendor.Text = LanguageService.GetString("EditVI_WorkorderInformation")
        lblVendor.Text = LanguageService.GetString("EditVI_Vendor")
        lblWorkorder.Text = LanguageService.GetString("EditVI_Workorder")
        lblCustomer.Text = LanguageService.GetString("EditVI_Customer")
        lblVehicle.Text = LanguageService.GetString("EditVI_Vehicle")
        btnOkay.Text = LanguageService.GetString("EditVI_Okay")
        btnCancel.Text = LanguageService.GetString("EditVI_Cancel")
        'grid lines
        gridLines.Tables("").Caption = LanguageService.GetString("EditVI_ReceivedLines")
        ' Captions are assigned by column position, so reordering the grid's columns would put
        ' these labels on the wrong columns.
        gridLines.Tables("").Columns(0).Caption = LanguageService.GetString("EditVI_LineNumber")
        gridLines.Tables("").Columns(1).Caption = LanguageService.GetString("EditVI_QtyReceived")
        gridLines.Tables("").Columns(2).Caption = LanguageService.GetString("EditVI_List")
        gridLines.Tables("").Columns(3).Caption = LanguageService.GetString("EditVI_Cost")
        gridLines.Tables("").Columns(4).Caption = LanguageService.GetString("EditVI_GLCode")
        gridLines.Tables("").Columns(5).Caption = LanguageService.GetString("EditVI_Description")
        gridLines.Tables("").Columns(6).Caption = LanguageService.GetString("EditVI_PartNumber")
        gridLines.Tables("").Columns(7).Caption = LanguageService.GetString("EditVI_LIAmount")
        gridLines.Tables("").Columns(8).Caption = LanguageService.GetString("EditVI_AdjPct")
        gridLines.Tables("").Columns(9).Caption = LanguageService.GetString("EditVI_ExtendedCost")
        gridLines.Tables("").Columns(10).Caption = LanguageService.GetString("EditVI_Profit")
        gridLines.Tables("").Columns(11).Caption = LanguageService.GetString("EditVI_ProfitPercent")
        gridLines.Tables("").Columns(12).Caption = LanguageService.GetString("EditVI_IsReturned")
        'grid misc costs
        gridMiscCosts.Tables("OtherCosts").Caption = LanguageService.GetString("EditVI_MiscCosts")
        ' The misc-cost captions are also assigned by column position within the OtherCosts table.
        gridMiscCosts.Tables("OtherCosts").Columns(0).Caption = LanguageService.GetString("EditVI_Date")
        gridMiscCosts.Tables("OtherCosts").Columns(1).Caption = LanguageService.GetString("EditVI_Description")
        gridMiscCosts.Tables("OtherCosts").Columns(2).Caption = LanguageService.GetString("EditVI_PartNumber")
        gridMiscCosts.Tables("OtherCosts").Columns(3).Caption = LanguageService.GetString("EditVI_GLCode")
        gridMiscCosts.Tables("OtherCosts").Columns(4).Caption = LanguageService.GetString("EditVI_Qty")
        gridMiscCosts.Tables("OtherCosts").Columns(5).Caption = LanguageService.GetString("EditVI_Cost")
        gridMiscCosts.Tables("OtherCosts").Columns(6).Caption = LanguageService.GetString("EditVI_List")
        gridMiscCosts.Tables("OtherCosts").Columns(7).Caption = LanguageService.GetString("EditVI_VendorName")
        gridMiscCosts.Tables("OtherCosts").Columns(8).Caption = LanguageService.GetString("EditVI_InvoiceNumber")
        gridMiscCosts.Tables("OtherCosts").Columns(9).Caption = LanguageService.GetString("EditVI_IsReturned")
        'Explorer Bar
        ebarMain.Groups("VendorInvoice").Text = LanguageService.GetString("EditVI_VendorInvoice")
        ' Items are addressed by index here but by key in ebarMain_ItemClick and AdjustView, so
        ' the item order in the group must match this caption order.
        ebarMain.Groups("VendorInvoice").Items(0).Text = LanguageService.GetString("EditVI_AddLineFromWO")
        ebarMain.Groups("VendorInvoice").Items(1).Text = LanguageService.GetString("EditVI_AddNewLine")
        ebarMain.Groups("VendorInvoice").Items(2).Text = LanguageService.GetString("EditVI_BackorderLine")
        ebarMain.Groups("VendorInvoice").Items(3).Text = LanguageService.GetString("EditVI_ReturnLine")
        ebarMain.Groups("VendorInvoice").Items(4).Text = LanguageService.GetString("EditVI_AddOtherCost")
        ebarMain.Groups("VendorInvoice").Items(5).Text = LanguageService.GetString("EditVI_ReturnOtherCost")
        ebarMain.Groups("VendorInvoice").Items(6).Text = LanguageService.GetString("EditVI_ConvertOtherCost")
    End Sub

#End Region

End Class
