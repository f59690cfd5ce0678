' Provides a modal dialog for adding or editing one VILine. A caller passes the line to either
' ShowDialog overload, which binds the form's controls to that line before the form is shown. The
' header labels show the vendor, workorder, customer and vehicle, read from the line's parent and
' grandparent. The Load handler then replaces label and button captions with localized strings. OK
' and Cancel both remove the IsDirty check box binding before closing, but OK closes only when the
' line reports itself valid.
Imports EltaLio.Core.Library
Imports EltaLio.Core.Settings

Partial Public Class AddNewLineToVIPO
    Inherits System.Windows.Forms.Form

#Region " Private Members "
    ''' <summary>
    ''' The line being edited, set by BindOtherCost and read by the OK and Cancel handlers; it stays
    ''' Nothing if ShowDialog is given Nothing.
    ''' </summary>
    Private mVILine As VILine

#End Region

#Region " Web Form Designer Generated Code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

#Region " Public Interface "
    ''' <summary>
    ''' Binding must happen before MyBase.ShowDialog, because that call blocks until the form
    ''' closes; passing Nothing shows the form with no bindings and no header data.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal VIL As VILine) As System.Windows.Forms.DialogResult
        BindOtherCost(VIL)
        Return MyBase.ShowDialog
    End Function

    Public Overloads Function ShowDialog(ByVal VIL As VILine, ByVal owner As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult
        BindOtherCost(VIL)
        Return MyBase.ShowDialog(owner)
    End Function
#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Does nothing when VIL is Nothing. The title is chosen by IsNew: a new line shows "New Line",
    ''' and an existing one shows "Edit Line".
    ''' </summary>
    Private Sub BindOtherCost(ByVal VIL As VILine)
        If Not VIL Is Nothing Then
            mVILine = VIL

            formProvider.SetExtendControl(Me, True)
            formProvider.SetBusinessObject(Me, mVILine)

            If mVILine.IsNew Then
                Me.Text = "New Line"
            Else
                Me.Text = "Edit Line"
            End If

            'The isdirty check box.
            Utility.BindField(chkIsDirty, "Checked", mVILine, "IsDirty")

            'text boxes
            Utility.BindField(txtDescription, mVILine, "Description")
            Utility.BindField(txtPartNumber, mVILine, "PartNumber")

            ' DataSource is set before the SelectedValue binding below so the bound GLCode can be
            ' matched to a listed item; each entry displays its Key and stores its Value.
            With cboGLCodes
                .DataSource = VILine.GLCodes.BindableList
                .DisplayMember = "Key"
                .ValueMember = "Value"
            End With
            Utility.BindField(cboGLCodes, "SelectedValue", mVILine, "GLCode")

            Utility.BindField(txtQty, mVILine, "QtyReceived")
            Utility.BindField(txtCost, mVILine, "Cost")
            Utility.BindField(txtList, mVILine, "List")
            Utility.BindField(txtLineNotes, mVILine, "Notes")

            'The workorder information
            lblVendorValue.Text = mVILine.Parent.Vendor.CompanyName
            ' These reads assume the line's parent has a vendor and that a grandparent with a
            ' vehicle exists, since each step of the chain is dereferenced.
            lblWorkorderValue.Text = mVILine.Parent.Parent.Number.ToString
            lblCustomerValue.Text = mVILine.Parent.Parent.CustomerL1
            lblVehicleValue.Text = mVILine.Parent.Parent.Vehicle.ServiceItemDescriptionL1

        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel closes without checking IsValid.
        Utility.RemoveBindingToControl(chkIsDirty, "Checked", mVILine, "IsDirty")
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click
        ' When the line is invalid, the dialog stays open and shows a message, and the caller's
        ' ShowDialog call keeps waiting.
        If Me.mVILine.IsValid Then
            Utility.RemoveBindingToControl(chkIsDirty, "Checked", mVILine, "IsDirty")
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("This line entry is invalid. Please check your entries and try again. Press F4 to see a list of problems with the form.")
        End If
    End Sub

#End Region


''' <summary>
''' Fires during ShowDialog, after BindOtherCost has run, and sets the locale before looking up each
''' caption by key; the title set by BindOtherCost is left unchanged.
''' </summary>
Private Sub AddNewLineToVIPO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Dim languageService As New EltaLio.Core.Languages.LanguageService
    languageService.SetLocaleNow()

    Me.grpDetails.Text = languageService.GetString("AddNewLineToVIPO_NewLineInformation")
    Me.lblDescription.Text = languageService.GetString("AddNewLineToVIPO_Description")
    Me.lblPartNumber.Text = languageService.GetString("AddNewLineToVIPO_PartNumber")
    Me.lblGLCode.Text = languageService.GetString("AddNewLineToVIPO_GLCode")
    Me.lblQty.Text = languageService.GetString("AddNewLineToVIPO_Qty")
    Me.lblCost.Text = languageService.GetString("AddNewLineToVIPO_Cost")
    Me.lblList.Text = languageService.GetString("AddNewLineToVIPO_List")
    Me.lblNotes.Text = languageService.GetString("AddNewLineToVIPO_LineNotes")
    Me.grpVendor.Text = languageService.GetString("AddNewLineToVIPO_WorkorderInformation")
    Me.lblVendor.Text = languageService.GetString("AddNewLineToVIPO_Vendor")
    Me.lblWorkorder.Text = languageService.GetString("AddNewLineToVIPO_Workorder")
    Me.lblCustomer.Text = languageService.GetString("AddNewLineToVIPO_Customer")
    Me.lblVehicle.Text = languageService.GetString("AddNewLineToVIPO_Vehicle")


    Me.btnOkay.Text = languageService.GetString("AddNewLineToVIPO_Okay")
    Me.btnCancel.Text = languageService.GetString("AddNewLineToVIPO_Cancel")


End Sub
End Class
