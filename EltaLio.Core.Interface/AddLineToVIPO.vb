' Lets the user pick line items from the parent of a vendor invoice or purchase order and attach
' the chosen ones to that document. A caller opens it through one of the ShowDialog overloads,
' which first runs the matching BindLIs. BindLIs stores the target document and mode in mVI or mPO
' and mAddType, then fills the grid with the lines that qualify. When Add is clicked, btnAdd_Click
' reads mAddType to decide whether each selected line is ordered onto the purchase order or
' received onto the invoice. The Load handler replaces the title, button texts and the first nine
' column captions with localized strings.
Imports EltaLio.Core.Library
Imports EltaLio.Core.Languages

Public Class AddLineToVIPO
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region


    ' --- Private Members ---
    Private mVI As VendorInvoice
    Private mPO As PurchaseOrder
    ''' <summary>
    ''' Holds the filtered line items that are bound to the grid; each BindLIs call replaces it with
    ''' a new Collection.
    ''' </summary>
    Private mLines As Collection
    ''' <summary>
    ''' Only BindLIs sets this, and btnAdd_Click uses it to choose whether mPO or mVI is the target.
    ''' </summary>
    Private mAddType As AddTypes

    Private Enum AddTypes
        PurchaseOrder
        VendorInvoice
    End Enum

    ' --- Private Methods ---
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim counter As Integer
        ' OK is set before the loop, so the caller gets OK even when no rows are selected and the
        ' loop body never runs.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        For counter = 0 To Me.gridLines.SelectedItems.Count - 1
            Dim li As Lineitem = CType(Me.gridLines.SelectedItems.Item(counter).GetRow().DataRow, Lineitem)
            Select Case mAddType
                Case AddTypes.PurchaseOrder
                    ' A line that already carries a PO number is skipped, so a selected row is
                    ' never ordered a second time here.
                    If li.PONumber = "" Then
                        li.OrderLine(mPO)
                    End If
                Case AddTypes.VendorInvoice
                    ' A line that already has an invoice number is skipped, so it is not received
                    ' twice.
                    If li.InvoiceNumber = "" Then
                        li.ReceiveLine(mVI)
                    End If
            End Select
        Next
        Me.Close()
    End Sub

    Public Overloads Function ShowDialog(ByVal VI As VendorInvoice) As DialogResult
        ' Binding has to happen before the modal call, because the grid and mAddType must be ready
        ' before the form is shown and the call blocks until it closes.
        BindLIs(VI)
        Return MyBase.ShowDialog
    End Function

    Public Overloads Function ShowDialog(ByVal PO As PurchaseOrder) As DialogResult
        BindLIs(PO)
        Return MyBase.ShowDialog()
    End Function

    Public Overloads Function ShowDialog(ByVal VI As VendorInvoice, ByVal owner As System.Windows.Forms.IWin32Window) As DialogResult
        BindLIs(VI)
        Return MyBase.ShowDialog(owner)
    End Function

    Public Overloads Function ShowDialog(ByVal PO As PurchaseOrder, ByVal owner As System.Windows.Forms.IWin32Window) As DialogResult
        BindLIs(PO)
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' A line is kept only if it has no invoice number, a non-empty GLCode1 and a nonzero
    ''' LineAmount1. A line with a PO number also needs VendorName equal to VI.Name; a line without
    ''' one passes with no vendor check. For example, a line on a PO with GL code set, amount 12.5
    ''' and vendor "A" is listed only for an invoice whose Name is "A".
    ''' </summary>
    Private Sub BindLIs(ByVal VI As VendorInvoice)
        Dim counter As Integer
        mVI = VI
        mAddType = AddTypes.VendorInvoice
        mLines = New Collection
        ' When the parent has no line items, the loop does not run and the grid is bound to an
        ' empty collection.
        For counter = 0 To mVI.Parent.Lineitems.Count - 1 Step 1
            Dim li As Lineitem = mVI.Parent.Lineitems.Item(counter)
            If li.InvoiceNumber = "" Then
                If li.GLCode1 <> "" Then
                    If li.LineAmount1 <> 0 Then
                        If li.PONumber <> "" Then
                            If li.VendorName = VI.Name Then
                                mLines.Add(li)
                            End If
                        Else
                            mLines.Add(li)
                        End If
                    End If
                End If
            End If
        Next
        Me.gridLines.DataSource = mLines
    End Sub

    ''' <summary>
    ''' For a purchase order, a line qualifies only if it has neither a PO number nor an invoice
    ''' number, has a non-empty GLCode1 and has a nonzero LineAmount1.
    ''' </summary>
    Private Sub BindLIs(ByVal PO As PurchaseOrder)
        Dim counter As Integer
        mPO = PO
        mAddType = AddTypes.PurchaseOrder
        mLines = New Collection
        For counter = 0 To mPO.Parent.Lineitems.Count - 1 Step 1
            Dim li As Lineitem = mPO.Parent.Lineitems.Item(counter)
            If li.PONumber = "" And li.InvoiceNumber = "" Then
                If li.GLCode1 <> "" Then
                    If li.LineAmount1 <> 0 Then
                        mLines.Add(li)
                    End If
                End If
            End If
        Next
        Me.gridLines.DataSource = mLines
    End Sub

    Private Sub AddLineToVIPO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oLanguage As New LanguageService
        oLanguage.SetLocaleNow()
        Me.Text = oLanguage.GetString("AddLineToVIPO")
        Me.btnAdd.Text = oLanguage.GetString("AddLineToVIPO_Add")
        Me.btnCancel.Text = oLanguage.GetString("AddLineToVIPO_Cancel")
        ' Captions are assigned by column position 0 to 8, so reordering the grid's columns would
        ' put the wrong localized caption on them.
        Me.gridLines.Tables("").Columns(0).Caption = oLanguage.GetString("AddLineToVIPO_LineNumber")
        Me.gridLines.Tables("").Columns(1).Caption = oLanguage.GetString("AddLineToVIPO_Description")
        Me.gridLines.Tables("").Columns(2).Caption = oLanguage.GetString("AddLineToVIPO_PartNumber")
        Me.gridLines.Tables("").Columns(3).Caption = oLanguage.GetString("AddLineToVIPO_GLCode")
        Me.gridLines.Tables("").Columns(4).Caption = oLanguage.GetString("AddLineToVIPO_Type")
        Me.gridLines.Tables("").Columns(5).Caption = oLanguage.GetString("AddLineToVIPO_LineQty")
        Me.gridLines.Tables("").Columns(6).Caption = oLanguage.GetString("AddLineToVIPO_LineEach")
        Me.gridLines.Tables("").Columns(7).Caption = oLanguage.GetString("AddLineToVIPO_Operation")
        Me.gridLines.Tables("").Columns(8).Caption = oLanguage.GetString("AddLineToVIPO_InvoiceNumber")
    End Sub

End Class
