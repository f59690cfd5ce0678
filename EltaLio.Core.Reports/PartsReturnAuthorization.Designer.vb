Partial Public Class PartsReturnAuthorization
    Inherits DataDynamics.ActiveReports.ActiveReport3

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the ActiveReports Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PartsReturnAuthorization))
        Me.PageHeader1 = New DataDynamics.ActiveReports.PageHeader
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.lblCompanyPhone = New DataDynamics.ActiveReports.Label
        Me.lblCompanyCityStateZip = New DataDynamics.ActiveReports.Label
        Me.Line1 = New DataDynamics.ActiveReports.Line
        Me.lblCompanyFax = New DataDynamics.ActiveReports.Label
        Me.lblCompanyAddress = New DataDynamics.ActiveReports.Label
        Me.Label19 = New DataDynamics.ActiveReports.Label
        Me.lblCompanyName = New DataDynamics.ActiveReports.Label
        Me.lblDateofPrint = New DataDynamics.ActiveReports.Label
        Me.Detail1 = New DataDynamics.ActiveReports.Detail
        Me.txtPartDescription = New DataDynamics.ActiveReports.TextBox
        Me.txtQuantity = New DataDynamics.ActiveReports.TextBox
        Me.txtCost = New DataDynamics.ActiveReports.TextBox
        Me.txtCostExtended = New DataDynamics.ActiveReports.TextBox
        Me.txtReasonForReturn = New DataDynamics.ActiveReports.TextBox
        Me.txtInvoiceNumber = New DataDynamics.ActiveReports.TextBox
        Me.txtPartNumber = New DataDynamics.ActiveReports.TextBox
        Me.PageFooter1 = New DataDynamics.ActiveReports.PageFooter
        Me.grpVendor = New DataDynamics.ActiveReports.GroupHeader
        Me.Line2 = New DataDynamics.ActiveReports.Line
        Me.txtVendorAddress = New DataDynamics.ActiveReports.TextBox
        Me.txtVendorCityStateZip = New DataDynamics.ActiveReports.TextBox
        Me.txtVendorPhone = New DataDynamics.ActiveReports.TextBox
        Me.txtVendorFax = New DataDynamics.ActiveReports.TextBox
        Me.Label2 = New DataDynamics.ActiveReports.Label
        Me.Line3 = New DataDynamics.ActiveReports.Line
        Me.Label3 = New DataDynamics.ActiveReports.Label
        Me.Label4 = New DataDynamics.ActiveReports.Label
        Me.Label5 = New DataDynamics.ActiveReports.Label
        Me.Label6 = New DataDynamics.ActiveReports.Label
        Me.Label7 = New DataDynamics.ActiveReports.Label
        Me.Label8 = New DataDynamics.ActiveReports.Label
        Me.txtVendorName = New DataDynamics.ActiveReports.TextBox
        Me.Label9 = New DataDynamics.ActiveReports.Label
        Me.Label10 = New DataDynamics.ActiveReports.Label
        Me.Label21 = New DataDynamics.ActiveReports.Label
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter
        Me.Label11 = New DataDynamics.ActiveReports.Label
        Me.Line4 = New DataDynamics.ActiveReports.Line
        Me.TextBox6 = New DataDynamics.ActiveReports.TextBox
        Me.Label13 = New DataDynamics.ActiveReports.Label
        Me.Line5 = New DataDynamics.ActiveReports.Line
        Me.Label14 = New DataDynamics.ActiveReports.Label
        Me.Line6 = New DataDynamics.ActiveReports.Line
        Me.Label12 = New DataDynamics.ActiveReports.Label
        Me.txtWorkOrderNumber = New DataDynamics.ActiveReports.TextBox
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompanyPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompanyCityStateZip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompanyFax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompanyAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompanyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDateofPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPartDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQuantity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCostExtended, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReasonForReturn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPartNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVendorAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVendorCityStateZip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVendorPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVendorFax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVendorName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWorkOrderNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader1
        '
        Me.PageHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label1, Me.lblCompanyPhone, Me.lblCompanyCityStateZip, Me.Line1, Me.lblCompanyFax, Me.lblCompanyAddress, Me.Label19, Me.lblCompanyName, Me.lblDateofPrint})
        Me.PageHeader1.Height = 1.489583!
        Me.PageHeader1.Name = "PageHeader1"
        '
        'Label1
        '
        Me.Label1.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label1.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label1.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label1.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.HyperLink = Nothing
        Me.Label1.Location = CType(resources.GetObject("Label1.Location"), System.Drawing.PointF)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = CType(resources.GetObject("Label1.Size"), System.Drawing.SizeF)
        Me.Label1.Text = "FAX"
        '
        'lblCompanyPhone
        '
        Me.lblCompanyPhone.Alignment = DataDynamics.ActiveReports.TextAlignment.Center
        Me.lblCompanyPhone.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyPhone.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyPhone.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyPhone.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyPhone.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyPhone.HyperLink = Nothing
        Me.lblCompanyPhone.Location = CType(resources.GetObject("lblCompanyPhone.Location"), System.Drawing.PointF)
        Me.lblCompanyPhone.Name = "lblCompanyPhone"
        Me.lblCompanyPhone.Size = CType(resources.GetObject("lblCompanyPhone.Size"), System.Drawing.SizeF)
        Me.lblCompanyPhone.Text = "(555) 010-0100"
        '
        'lblCompanyCityStateZip
        '
        Me.lblCompanyCityStateZip.Alignment = DataDynamics.ActiveReports.TextAlignment.Center
        Me.lblCompanyCityStateZip.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyCityStateZip.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyCityStateZip.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyCityStateZip.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyCityStateZip.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyCityStateZip.HyperLink = Nothing
        Me.lblCompanyCityStateZip.Location = CType(resources.GetObject("lblCompanyCityStateZip.Location"), System.Drawing.PointF)
        Me.lblCompanyCityStateZip.Name = "lblCompanyCityStateZip"
        Me.lblCompanyCityStateZip.Size = CType(resources.GetObject("lblCompanyCityStateZip.Size"), System.Drawing.SizeF)
        Me.lblCompanyCityStateZip.Text = "Anytown, ST 00000"
        Me.lblCompanyCityStateZip.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Line1
        '
        Me.Line1.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line1.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line1.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line1.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line1.LineWeight = 5.0!
        Me.Line1.Name = "Line1"
        Me.Line1.X1 = 0!
        Me.Line1.X2 = 7.95!
        Me.Line1.Y1 = 1.4375!
        Me.Line1.Y2 = 1.4375!
        '
        'lblCompanyFax
        '
        Me.lblCompanyFax.Alignment = DataDynamics.ActiveReports.TextAlignment.Center
        Me.lblCompanyFax.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyFax.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyFax.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyFax.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyFax.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyFax.HyperLink = Nothing
        Me.lblCompanyFax.Location = CType(resources.GetObject("lblCompanyFax.Location"), System.Drawing.PointF)
        Me.lblCompanyFax.Name = "lblCompanyFax"
        Me.lblCompanyFax.Size = CType(resources.GetObject("lblCompanyFax.Size"), System.Drawing.SizeF)
        Me.lblCompanyFax.Text = "(555) 010-0101"
        '
        'lblCompanyAddress
        '
        Me.lblCompanyAddress.Alignment = DataDynamics.ActiveReports.TextAlignment.Center
        Me.lblCompanyAddress.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyAddress.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyAddress.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyAddress.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyAddress.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyAddress.HyperLink = Nothing
        Me.lblCompanyAddress.Location = CType(resources.GetObject("lblCompanyAddress.Location"), System.Drawing.PointF)
        Me.lblCompanyAddress.Name = "lblCompanyAddress"
        Me.lblCompanyAddress.Size = CType(resources.GetObject("lblCompanyAddress.Size"), System.Drawing.SizeF)
        Me.lblCompanyAddress.Text = "100 Main Avenue, Unit 5"
        Me.lblCompanyAddress.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Label19
        '
        Me.Label19.Alignment = DataDynamics.ActiveReports.TextAlignment.Center
        Me.Label19.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label19.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label19.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label19.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label19.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label19.HyperLink = Nothing
        Me.Label19.Location = CType(resources.GetObject("Label19.Location"), System.Drawing.PointF)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = CType(resources.GetObject("Label19.Size"), System.Drawing.SizeF)
        Me.Label19.Text = "Parts Return - Credit Memo"
        '
        'lblCompanyName
        '
        Me.lblCompanyName.Alignment = DataDynamics.ActiveReports.TextAlignment.Center
        Me.lblCompanyName.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyName.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyName.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyName.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblCompanyName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyName.HyperLink = Nothing
        Me.lblCompanyName.Location = CType(resources.GetObject("lblCompanyName.Location"), System.Drawing.PointF)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = CType(resources.GetObject("lblCompanyName.Size"), System.Drawing.SizeF)
        Me.lblCompanyName.Text = "Sample Parts Company"
        Me.lblCompanyName.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'lblDateofPrint
        '
        Me.lblDateofPrint.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblDateofPrint.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblDateofPrint.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblDateofPrint.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.lblDateofPrint.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblDateofPrint.HyperLink = Nothing
        Me.lblDateofPrint.Location = CType(resources.GetObject("lblDateofPrint.Location"), System.Drawing.PointF)
        Me.lblDateofPrint.MultiLine = False
        Me.lblDateofPrint.Name = "lblDateofPrint"
        Me.lblDateofPrint.Size = CType(resources.GetObject("lblDateofPrint.Size"), System.Drawing.SizeF)
        Me.lblDateofPrint.Text = "Monday, January 29, 2007"
        Me.lblDateofPrint.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Detail1
        '
        Me.Detail1.BackColor = System.Drawing.Color.White
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtPartDescription, Me.txtQuantity, Me.txtCost, Me.txtCostExtended, Me.txtReasonForReturn, Me.txtInvoiceNumber, Me.txtPartNumber, Me.txtWorkOrderNumber})
        Me.Detail1.Height = 0.5!
        Me.Detail1.Name = "Detail1"
        '
        'txtPartDescription
        '
        Me.txtPartDescription.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtPartDescription.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtPartDescription.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtPartDescription.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtPartDescription.DataField = "PartDescription"
        Me.txtPartDescription.DistinctField = Nothing
        Me.txtPartDescription.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtPartDescription.Location = CType(resources.GetObject("txtPartDescription.Location"), System.Drawing.PointF)
        Me.txtPartDescription.Name = "txtPartDescription"
        Me.txtPartDescription.OutputFormat = Nothing
        Me.txtPartDescription.Size = CType(resources.GetObject("txtPartDescription.Size"), System.Drawing.SizeF)
        Me.txtPartDescription.Text = "TextBox2"
        Me.txtPartDescription.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'txtQuantity
        '
        Me.txtQuantity.Alignment = DataDynamics.ActiveReports.TextAlignment.Right
        Me.txtQuantity.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtQuantity.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtQuantity.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtQuantity.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtQuantity.DataField = "PartQty"
        Me.txtQuantity.DistinctField = Nothing
        Me.txtQuantity.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtQuantity.Location = CType(resources.GetObject("txtQuantity.Location"), System.Drawing.PointF)
        Me.txtQuantity.MultiLine = False
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.OutputFormat = "#,##0"
        Me.txtQuantity.Size = CType(resources.GetObject("txtQuantity.Size"), System.Drawing.SizeF)
        Me.txtQuantity.Text = "TextBox1"
        '
        'txtCost
        '
        Me.txtCost.Alignment = DataDynamics.ActiveReports.TextAlignment.Right
        Me.txtCost.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtCost.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtCost.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtCost.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtCost.DataField = "PartCost"
        Me.txtCost.DistinctField = Nothing
        Me.txtCost.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtCost.Location = CType(resources.GetObject("txtCost.Location"), System.Drawing.PointF)
        Me.txtCost.MultiLine = False
        Me.txtCost.Name = "txtCost"
        Me.txtCost.OutputFormat = "$#,##0.00"
        Me.txtCost.Size = CType(resources.GetObject("txtCost.Size"), System.Drawing.SizeF)
        Me.txtCost.Text = "TextBox4"
        '
        'txtCostExtended
        '
        Me.txtCostExtended.Alignment = DataDynamics.ActiveReports.TextAlignment.Right
        Me.txtCostExtended.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtCostExtended.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtCostExtended.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtCostExtended.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtCostExtended.DataField = "CostExtended"
        Me.txtCostExtended.DistinctField = Nothing
        Me.txtCostExtended.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtCostExtended.Location = CType(resources.GetObject("txtCostExtended.Location"), System.Drawing.PointF)
        Me.txtCostExtended.MultiLine = False
        Me.txtCostExtended.Name = "txtCostExtended"
        Me.txtCostExtended.OutputFormat = "$#,##0.00"
        Me.txtCostExtended.Size = CType(resources.GetObject("txtCostExtended.Size"), System.Drawing.SizeF)
        Me.txtCostExtended.Text = "TextBox5"
        '
        'txtReasonForReturn
        '
        Me.txtReasonForReturn.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtReasonForReturn.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtReasonForReturn.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtReasonForReturn.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtReasonForReturn.DataField = "ReturnReason"
        Me.txtReasonForReturn.DistinctField = Nothing
        Me.txtReasonForReturn.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtReasonForReturn.Location = CType(resources.GetObject("txtReasonForReturn.Location"), System.Drawing.PointF)
        Me.txtReasonForReturn.Name = "txtReasonForReturn"
        Me.txtReasonForReturn.OutputFormat = Nothing
        Me.txtReasonForReturn.Size = CType(resources.GetObject("txtReasonForReturn.Size"), System.Drawing.SizeF)
        Me.txtReasonForReturn.Text = "TextBox6"
        '
        'txtInvoiceNumber
        '
        Me.txtInvoiceNumber.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtInvoiceNumber.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtInvoiceNumber.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtInvoiceNumber.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtInvoiceNumber.DataField = "InvoiceNumber"
        Me.txtInvoiceNumber.DistinctField = Nothing
        Me.txtInvoiceNumber.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtInvoiceNumber.Location = CType(resources.GetObject("txtInvoiceNumber.Location"), System.Drawing.PointF)
        Me.txtInvoiceNumber.Name = "txtInvoiceNumber"
        Me.txtInvoiceNumber.OutputFormat = Nothing
        Me.txtInvoiceNumber.Size = CType(resources.GetObject("txtInvoiceNumber.Size"), System.Drawing.SizeF)
        Me.txtInvoiceNumber.Text = "TextBox7"
        '
        'txtPartNumber
        '
        Me.txtPartNumber.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtPartNumber.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtPartNumber.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtPartNumber.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtPartNumber.DataField = "PartNumber"
        Me.txtPartNumber.DistinctField = Nothing
        Me.txtPartNumber.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtPartNumber.Location = CType(resources.GetObject("txtPartNumber.Location"), System.Drawing.PointF)
        Me.txtPartNumber.Name = "txtPartNumber"
        Me.txtPartNumber.OutputFormat = Nothing
        Me.txtPartNumber.Size = CType(resources.GetObject("txtPartNumber.Size"), System.Drawing.SizeF)
        Me.txtPartNumber.Text = "TextBox1"
        '
        'PageFooter1
        '
        Me.PageFooter1.Height = 0.2083333!
        Me.PageFooter1.Name = "PageFooter1"
        Me.PageFooter1.Visible = False
        '
        'grpVendor
        '
        Me.grpVendor.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Line2, Me.txtVendorAddress, Me.txtVendorCityStateZip, Me.txtVendorPhone, Me.txtVendorFax, Me.Label2, Me.Line3, Me.Label3, Me.Label4, Me.Label5, Me.Label6, Me.Label7, Me.Label8, Me.txtVendorName, Me.Label9, Me.Label10, Me.Label21, Me.Label12})
        Me.grpVendor.Height = 1.239583!
        Me.grpVendor.Name = "grpVendor"
        '
        'Line2
        '
        Me.Line2.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line2.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line2.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line2.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line2.LineWeight = 5.0!
        Me.Line2.Name = "Line2"
        Me.Line2.X1 = 0!
        Me.Line2.X2 = 7.95!
        Me.Line2.Y1 = 1.1875!
        Me.Line2.Y2 = 1.1875!
        '
        'txtVendorAddress
        '
        Me.txtVendorAddress.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorAddress.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorAddress.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorAddress.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorAddress.DataField = "VendorAddress"
        Me.txtVendorAddress.DistinctField = Nothing
        Me.txtVendorAddress.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtVendorAddress.Location = CType(resources.GetObject("txtVendorAddress.Location"), System.Drawing.PointF)
        Me.txtVendorAddress.Name = "txtVendorAddress"
        Me.txtVendorAddress.OutputFormat = Nothing
        Me.txtVendorAddress.Size = CType(resources.GetObject("txtVendorAddress.Size"), System.Drawing.SizeF)
        Me.txtVendorAddress.Text = "100 Main Avenue, Unit 5"
        Me.txtVendorAddress.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'txtVendorCityStateZip
        '
        Me.txtVendorCityStateZip.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorCityStateZip.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorCityStateZip.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorCityStateZip.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorCityStateZip.DataField = "VendorCityStateZip"
        Me.txtVendorCityStateZip.DistinctField = Nothing
        Me.txtVendorCityStateZip.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtVendorCityStateZip.Location = CType(resources.GetObject("txtVendorCityStateZip.Location"), System.Drawing.PointF)
        Me.txtVendorCityStateZip.Name = "txtVendorCityStateZip"
        Me.txtVendorCityStateZip.OutputFormat = Nothing
        Me.txtVendorCityStateZip.Size = CType(resources.GetObject("txtVendorCityStateZip.Size"), System.Drawing.SizeF)
        Me.txtVendorCityStateZip.Text = "Anytown, ST 00000"
        Me.txtVendorCityStateZip.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'txtVendorPhone
        '
        Me.txtVendorPhone.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorPhone.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorPhone.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorPhone.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorPhone.DataField = "VendorPhone"
        Me.txtVendorPhone.DistinctField = Nothing
        Me.txtVendorPhone.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtVendorPhone.Location = CType(resources.GetObject("txtVendorPhone.Location"), System.Drawing.PointF)
        Me.txtVendorPhone.Name = "txtVendorPhone"
        Me.txtVendorPhone.OutputFormat = Nothing
        Me.txtVendorPhone.Size = CType(resources.GetObject("txtVendorPhone.Size"), System.Drawing.SizeF)
        Me.txtVendorPhone.Text = "(555) 010-0100"
        Me.txtVendorPhone.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'txtVendorFax
        '
        Me.txtVendorFax.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorFax.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorFax.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorFax.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorFax.DataField = "VendorFax"
        Me.txtVendorFax.DistinctField = Nothing
        Me.txtVendorFax.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtVendorFax.Location = CType(resources.GetObject("txtVendorFax.Location"), System.Drawing.PointF)
        Me.txtVendorFax.Name = "txtVendorFax"
        Me.txtVendorFax.OutputFormat = Nothing
        Me.txtVendorFax.Size = CType(resources.GetObject("txtVendorFax.Size"), System.Drawing.SizeF)
        Me.txtVendorFax.Text = "(555) 010-0101"
        Me.txtVendorFax.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Label2
        '
        Me.Label2.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label2.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label2.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label2.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label2.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.HyperLink = Nothing
        Me.Label2.Location = CType(resources.GetObject("Label2.Location"), System.Drawing.PointF)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = CType(resources.GetObject("Label2.Size"), System.Drawing.SizeF)
        Me.Label2.Text = "Attn: Parts Department"
        Me.Label2.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Line3
        '
        Me.Line3.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line3.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line3.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line3.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line3.LineWeight = 5.0!
        Me.Line3.Name = "Line3"
        Me.Line3.X1 = 0!
        Me.Line3.X2 = 7.95!
        Me.Line3.Y1 = 0.9375!
        Me.Line3.Y2 = 0.9375!
        '
        'Label3
        '
        Me.Label3.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label3.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label3.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label3.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label3.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label3.HyperLink = Nothing
        Me.Label3.Location = CType(resources.GetObject("Label3.Location"), System.Drawing.PointF)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = CType(resources.GetObject("Label3.Size"), System.Drawing.SizeF)
        Me.Label3.Text = "Invoice #"
        Me.Label3.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Label4
        '
        Me.Label4.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label4.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label4.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label4.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label4.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label4.HyperLink = Nothing
        Me.Label4.Location = CType(resources.GetObject("Label4.Location"), System.Drawing.PointF)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = CType(resources.GetObject("Label4.Size"), System.Drawing.SizeF)
        Me.Label4.Text = "Part No."
        Me.Label4.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Label5
        '
        Me.Label5.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label5.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label5.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label5.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label5.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label5.HyperLink = Nothing
        Me.Label5.Location = CType(resources.GetObject("Label5.Location"), System.Drawing.PointF)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = CType(resources.GetObject("Label5.Size"), System.Drawing.SizeF)
        Me.Label5.Text = "Description"
        Me.Label5.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Label6
        '
        Me.Label6.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label6.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label6.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label6.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label6.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label6.HyperLink = Nothing
        Me.Label6.Location = CType(resources.GetObject("Label6.Location"), System.Drawing.PointF)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = CType(resources.GetObject("Label6.Size"), System.Drawing.SizeF)
        Me.Label6.Text = "Qty"
        Me.Label6.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Label7
        '
        Me.Label7.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label7.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label7.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label7.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label7.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.HyperLink = Nothing
        Me.Label7.Location = CType(resources.GetObject("Label7.Location"), System.Drawing.PointF)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = CType(resources.GetObject("Label7.Size"), System.Drawing.SizeF)
        Me.Label7.Text = "Vendor:"
        Me.Label7.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Label8
        '
        Me.Label8.Alignment = DataDynamics.ActiveReports.TextAlignment.Right
        Me.Label8.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label8.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label8.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label8.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label8.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label8.HyperLink = Nothing
        Me.Label8.Location = CType(resources.GetObject("Label8.Location"), System.Drawing.PointF)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = CType(resources.GetObject("Label8.Size"), System.Drawing.SizeF)
        Me.Label8.Text = "Cost"
        Me.Label8.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'txtVendorName
        '
        Me.txtVendorName.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorName.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorName.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorName.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtVendorName.DataField = "VendorName"
        Me.txtVendorName.DistinctField = Nothing
        Me.txtVendorName.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtVendorName.Location = CType(resources.GetObject("txtVendorName.Location"), System.Drawing.PointF)
        Me.txtVendorName.Name = "txtVendorName"
        Me.txtVendorName.OutputFormat = Nothing
        Me.txtVendorName.Size = CType(resources.GetObject("txtVendorName.Size"), System.Drawing.SizeF)
        Me.txtVendorName.Text = "Sample Parts Company"
        Me.txtVendorName.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Label9
        '
        Me.Label9.Alignment = DataDynamics.ActiveReports.TextAlignment.Right
        Me.Label9.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label9.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label9.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label9.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label9.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label9.HyperLink = Nothing
        Me.Label9.Location = CType(resources.GetObject("Label9.Location"), System.Drawing.PointF)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = CType(resources.GetObject("Label9.Size"), System.Drawing.SizeF)
        Me.Label9.Text = "Extended"
        Me.Label9.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Label10
        '
        Me.Label10.Alignment = DataDynamics.ActiveReports.TextAlignment.Center
        Me.Label10.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label10.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label10.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label10.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label10.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label10.HyperLink = Nothing
        Me.Label10.Location = CType(resources.GetObject("Label10.Location"), System.Drawing.PointF)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = CType(resources.GetObject("Label10.Size"), System.Drawing.SizeF)
        Me.Label10.Text = "Reason"
        Me.Label10.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Label21
        '
        Me.Label21.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label21.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label21.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label21.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label21.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label21.HyperLink = Nothing
        Me.Label21.Location = CType(resources.GetObject("Label21.Location"), System.Drawing.PointF)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = CType(resources.GetObject("Label21.Size"), System.Drawing.SizeF)
        Me.Label21.Text = "FAX"
        Me.Label21.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label11, Me.Line4, Me.TextBox6, Me.Label13, Me.Line5, Me.Label14, Me.Line6})
        Me.GroupFooter1.Height = 0.6666666!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'Label11
        '
        Me.Label11.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label11.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label11.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label11.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label11.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label11.HyperLink = Nothing
        Me.Label11.Location = CType(resources.GetObject("Label11.Location"), System.Drawing.PointF)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = CType(resources.GetObject("Label11.Size"), System.Drawing.SizeF)
        Me.Label11.Text = "Date:"
        Me.Label11.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Bottom
        '
        'Line4
        '
        Me.Line4.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line4.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line4.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line4.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line4.LineWeight = 4.0!
        Me.Line4.Name = "Line4"
        Me.Line4.X1 = 4.15625!
        Me.Line4.X2 = 5.28125!
        Me.Line4.Y1 = 0.6354167!
        Me.Line4.Y2 = 0.6354167!
        '
        'TextBox6
        '
        Me.TextBox6.Alignment = DataDynamics.ActiveReports.TextAlignment.Right
        Me.TextBox6.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.TextBox6.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.TextBox6.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.TextBox6.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.TextBox6.DataField = "CostExtended"
        Me.TextBox6.DistinctField = Nothing
        Me.TextBox6.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TextBox6.Location = CType(resources.GetObject("TextBox6.Location"), System.Drawing.PointF)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.OutputFormat = "$#,##0.00"
        Me.TextBox6.Size = CType(resources.GetObject("TextBox6.Size"), System.Drawing.SizeF)
        Me.TextBox6.Text = "TextBox1"
        Me.TextBox6.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'Label13
        '
        Me.Label13.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label13.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label13.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label13.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label13.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label13.HyperLink = Nothing
        Me.Label13.Location = CType(resources.GetObject("Label13.Location"), System.Drawing.PointF)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = CType(resources.GetObject("Label13.Size"), System.Drawing.SizeF)
        Me.Label13.Text = "Total"
        Me.Label13.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Bottom
        '
        'Line5
        '
        Me.Line5.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line5.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line5.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line5.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line5.LineWeight = 5.0!
        Me.Line5.Name = "Line5"
        Me.Line5.X1 = 0!
        Me.Line5.X2 = 7.8875!
        Me.Line5.Y1 = 0!
        Me.Line5.Y2 = 0!
        '
        'Label14
        '
        Me.Label14.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label14.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label14.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label14.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label14.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label14.HyperLink = Nothing
        Me.Label14.Location = CType(resources.GetObject("Label14.Location"), System.Drawing.PointF)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = CType(resources.GetObject("Label14.Size"), System.Drawing.SizeF)
        Me.Label14.Text = "Signature:"
        Me.Label14.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Bottom
        '
        'Line6
        '
        Me.Line6.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line6.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line6.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line6.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Line6.LineWeight = 4.0!
        Me.Line6.Name = "Line6"
        Me.Line6.X1 = 0.8875!
        Me.Line6.X2 = 3.46875!
        Me.Line6.Y1 = 0.6354167!
        Me.Line6.Y2 = 0.6354167!
        '
        'Label12
        '
        Me.Label12.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label12.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label12.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label12.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.Label12.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label12.HyperLink = Nothing
        Me.Label12.Location = CType(resources.GetObject("Label12.Location"), System.Drawing.PointF)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = CType(resources.GetObject("Label12.Size"), System.Drawing.SizeF)
        Me.Label12.Text = "WO"
        Me.Label12.VerticalAlignment = DataDynamics.ActiveReports.VerticalTextAlignment.Middle
        '
        'txtWorkOrderNumber
        '
        Me.txtWorkOrderNumber.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtWorkOrderNumber.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtWorkOrderNumber.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtWorkOrderNumber.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
        Me.txtWorkOrderNumber.DataField = "WorkOrderNumber"
        Me.txtWorkOrderNumber.DistinctField = Nothing
        Me.txtWorkOrderNumber.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtWorkOrderNumber.Location = CType(resources.GetObject("txtWorkOrderNumber.Location"), System.Drawing.PointF)
        Me.txtWorkOrderNumber.Name = "txtWorkOrderNumber"
        Me.txtWorkOrderNumber.OutputFormat = Nothing
        Me.txtWorkOrderNumber.Size = CType(resources.GetObject("txtWorkOrderNumber.Size"), System.Drawing.SizeF)
        Me.txtWorkOrderNumber.Text = "TextBox7"
        '
        'PartsReturnAuthorization
        '
        Me.DataSource = New DataDynamics.ActiveReports.DataSources.SqlDBDataSource("data source=db-server.example;initial catalog=zalsaRex;persist security info=False;us" & _
                "er id=sa;Password=<password>", "Select * from WorkOrder", 30)
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.25!
        Me.PageSettings.Margins.Right = 0.25!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 8.072917!
        Me.Sections.Add(Me.PageHeader1)
        Me.Sections.Add(Me.grpVendor)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.GroupFooter1)
        Me.Sections.Add(Me.PageFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-" & _
                    "size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: itali" & _
                    "c; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompanyPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompanyCityStateZip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompanyFax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompanyAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompanyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDateofPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPartDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQuantity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCostExtended, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReasonForReturn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPartNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVendorAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVendorCityStateZip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVendorPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVendorFax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVendorName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWorkOrderNumber, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
    Private WithEvents txtPartDescription As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtQuantity As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtCost As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtCostExtended As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtReasonForReturn As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtInvoiceNumber As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtPartNumber As DataDynamics.ActiveReports.TextBox
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents Line2 As DataDynamics.ActiveReports.Line
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents Line3 As DataDynamics.ActiveReports.Line
    Private WithEvents Label3 As DataDynamics.ActiveReports.Label
    Private WithEvents Label4 As DataDynamics.ActiveReports.Label
    Private WithEvents Label5 As DataDynamics.ActiveReports.Label
    Private WithEvents Label6 As DataDynamics.ActiveReports.Label
    Private WithEvents Label7 As DataDynamics.ActiveReports.Label
    Private WithEvents Label8 As DataDynamics.ActiveReports.Label
    Private WithEvents Label9 As DataDynamics.ActiveReports.Label
    Private WithEvents Label10 As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents Line1 As DataDynamics.ActiveReports.Line
    Private WithEvents Label19 As DataDynamics.ActiveReports.Label
    Private WithEvents Label21 As DataDynamics.ActiveReports.Label
    Private WithEvents lblDateofPrint As DataDynamics.ActiveReports.Label
    Private WithEvents grpVendor As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Label11 As DataDynamics.ActiveReports.Label
    Private WithEvents Line4 As DataDynamics.ActiveReports.Line
    Private WithEvents TextBox6 As DataDynamics.ActiveReports.TextBox
    Private WithEvents Label13 As DataDynamics.ActiveReports.Label
    Private WithEvents Line5 As DataDynamics.ActiveReports.Line
    Private WithEvents Label14 As DataDynamics.ActiveReports.Label
    Private WithEvents Line6 As DataDynamics.ActiveReports.Line
    Private WithEvents Label12 As DataDynamics.ActiveReports.Label
    Private WithEvents lblCompanyPhone As DataDynamics.ActiveReports.Label
    Private WithEvents lblCompanyCityStateZip As DataDynamics.ActiveReports.Label
    Private WithEvents lblCompanyFax As DataDynamics.ActiveReports.Label
    Private WithEvents lblCompanyAddress As DataDynamics.ActiveReports.Label
    Private WithEvents lblCompanyName As DataDynamics.ActiveReports.Label
    Private WithEvents txtVendorAddress As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtVendorCityStateZip As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtVendorPhone As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtVendorFax As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtVendorName As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtWorkOrderNumber As DataDynamics.ActiveReports.TextBox
End Class
