' Lets the user view and edit a purchase order in a modal dialog. Each ShowDialog overload binds
' the order to the form's controls before the base dialog opens. The Load handler then runs as the
' dialog appears and fills the captions and grid headings with localized text. The due date is
' copied to its picker rather than bound, so OK, Print and Email each write the picker's text back
' to the order before using it, while Cancel does not. Adding a line goes through a second dialog
' and then redraws the grid.
Imports EltaLio.Core.Library
Imports EltaLio.Core.Reports
Imports EltaLio.Core.Languages

Public Class EditPO
    ''' <summary>
    ''' The order being edited. It stays Nothing if ShowDialog was given Nothing, and every button
    ''' handler reads it.
    ''' </summary>
    Private mPO As PurchaseOrder


    Public Overloads Function ShowDialog(ByVal PO As PurchaseOrder) As DialogResult
        BindPO(PO)
        Return MyBase.ShowDialog
    End Function

    Public Overloads Function ShowDialog(ByVal PO As PurchaseOrder, ByVal owner As System.Windows.Forms.IWin32Window) As DialogResult
        BindPO(PO)
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' Binds the text fields and the dirty checkbox to order properties through Utility.BindField,
    ''' points the grid at the order's Lines, and fills read-only labels from the vendor and the
    ''' parent work order. When PO is Nothing none of this runs, and the form keeps its designer
    ''' defaults.
    ''' </summary>
    Private Sub BindPO(ByVal PO As PurchaseOrder)
        Dim language As New LanguageService
        language.SetLocaleNow()
        If Not PO Is Nothing Then
            mPO = PO
            formProvider.SetExtendControl(Me, True)
            formProvider.SetBusinessObject(Me, mPO)
            gridLines.DataSource = mPO.Lines
            ' New orders get a localized title, and existing ones use a fixed English caption.
            ' Both are followed by the vendor's company name.
            If Me.mPO.IsNew Then
                Me.Text = language.GetString("EditPO") & " " & mPO.Vendor.CompanyName
            Else
                Me.Text = "Edit Purchase Order for " & mPO.Vendor.CompanyName
            End If

            Utility.BindField(Me.chkIsDirty, "Checked", mPO, "IsDirty")
            Utility.BindField(Me.txtPONumber, mPO, "Number")
            Utility.BindField(Me.dtpPODate, "Value", mPO, "Date")
            ' Due is copied once rather than bound, so picker edits reach the order only where a
            ' handler assigns them back.
            dtpDue.Text = mPO.Due
            Utility.BindField(Me.txtAttention, mPO, "AttnTo")
            Utility.BindField(Me.txtDeliveryNotes, mPO, "DeliveryNote")
            Utility.BindField(Me.txtPONotes, mPO, "Notes")
            Utility.BindField(Me.txtPOManager, mPO, "POManager")

            Me.lblVendorValue.Text = Me.mPO.VendorName
            Me.lblWorkorderValue.Text = mPO.Parent.Number.ToString
            Me.lblCustomerValue.Text = mPO.Parent.CustomerL1
            lblVehicleValue.Text = Me.mPO.Parent.Vehicle.ServiceItemDescriptionL1

            ' The confirmation label is shown only when the order already holds a non-empty
            ' confirmation.
            If Me.mPO.Confirmation.Length > 0 Then
                Me.lblEmailConfirmation.Text = Me.mPO.Confirmation
                Me.lblEmailConfirmation.Visible = True
            Else
                Me.lblEmailConfirmation.Visible = False
            End If

        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Both close paths drop the checkbox binding on IsDirty before the dialog closes.
        Utility.RemoveBindingToControl(chkIsDirty, "Checked", mPO, "IsDirty")
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click

        ' Saves the picked due date, which is not data bound, before closing with OK.
        Me.mPO.Due = Me.dtpDue.Text
        Utility.RemoveBindingToControl(chkIsDirty, "Checked", mPO, "IsDirty")
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub btnPrintPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPO.Click
        ' The due date is written first so the previewed form shows the value currently in the
        ' picker.
        Me.mPO.Due = Me.dtpDue.Text
        Dim po As New PurchaseOrderForm(Me.mPO)
        po.Preview()
    End Sub

    Private Sub btnEmailPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmailPO.Click
        Me.mPO.Due = Me.dtpDue.Text
        Dim po As New PurchaseOrderForm(Me.mPO)
        po.Email()
        Cursor.Current = Cursors.Default
        ' Confirmation is read again after sending, so the label matches the order's value once
        ' Email returns.
        If Me.mPO.Confirmation.Length > 0 Then
            Me.lblEmailConfirmation.Visible = True
            Me.lblEmailConfirmation.Text = Me.mPO.Confirmation.ToString
        Else
            Me.lblEmailConfirmation.Visible = False
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim frmAdd As New AddLineToVIPO
        ' The grid is redrawn only when the add dialog returns OK.
        If frmAdd.ShowDialog(mPO) = Windows.Forms.DialogResult.OK Then
            gridLines.Refresh()
        End If
    End Sub

    Private Sub EditPO_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim language As New LanguageService
        language.SetLocaleNow()

        Me.grpDetails.Text = language.GetString("EditPO_PurchaseOrderInformation")
        Me.Label1.Text = language.GetString("EditPO_PONumber")
        Me.Label3.Text = language.GetString("EditPO_PODate")
        Me.Label4.Text = language.GetString("EditPO_Attention")
        Me.lblDue.Text = language.GetString("EditPO_Due")

        Me.grpVendor.Text = language.GetString("EditPO_WorkorderInformation")
        Me.lblVendor.Text = language.GetString("EditPO_Vendor")
        Me.lblWorkorder.Text = language.GetString("EditPO_Workorder")
        Me.lblCustomer.Text = language.GetString("EditPO_Customer")
        Me.lblVehicle.Text = language.GetString("EditPO_Vehicle")

        Me.GroupBox1.Text = language.GetString("EditPO_Notes")
        Me.Label5.Text = language.GetString("EditPO_ShopContact")
        Me.Label7.Text = language.GetString("EditPO_DeliveryRemarks")
        Me.Label6.Text = language.GetString("EditPO_PurchaseOrderRemarks")

        ' Column captions are set by position, so indexes 0 to 7 must match the column order of
        ' the POLines table.
        Me.gridLines.Tables("POLines").Caption = language.GetString("EditPO_OrderedLines")
        Me.gridLines.Tables("POLines").Columns(0).Caption = language.GetString("EditPO_#")
        Me.gridLines.Tables("POLines").Columns(1).Caption = language.GetString("EditPO_Description")
        Me.gridLines.Tables("POLines").Columns(2).Caption = language.GetString("EditPO_Part#")
        Me.gridLines.Tables("POLines").Columns(3).Caption = language.GetString("EditPO_Code")
        Me.gridLines.Tables("POLines").Columns(4).Caption = language.GetString("EditPO_Type")
        Me.gridLines.Tables("POLines").Columns(5).Caption = language.GetString("EditPO_Qty")
        Me.gridLines.Tables("POLines").Columns(6).Caption = language.GetString("EditPO_Notes")
        Me.gridLines.Tables("POLines").Columns(7).Caption = language.GetString("EditPO_Status")

        Me.btnAdd.Text = language.GetString("EditPO_AddLine")
        Me.btnPrintPO.Text = language.GetString("EditPO_PrintPO")
        Me.btnEmailPO.Text = language.GetString("EditPO_EmailPO")
        Me.btnOkay.Text = language.GetString("EditPO_Okay")
        Me.btnCancel.Text = language.GetString("EditPO_Cancel")
    End Sub

End Class
