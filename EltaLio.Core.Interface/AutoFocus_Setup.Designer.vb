Option Strict Off
Option Explicit On
Partial Class AutoFocus_Setup
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AutoFocus_Setup))
        Me.pnSetup_CompanyInfo = New System.Windows.Forms.Panel
        Me.tbcCompanyInfo = New System.Windows.Forms.TabControl
        Me.tpSetup_CompanyInfo_General = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdoSetup_Accounting_PeachTree = New System.Windows.Forms.RadioButton
        Me.rdoSetup_Accounting_BusinessWorks = New System.Windows.Forms.RadioButton
        Me.rdoSetup_Accounting_Quickbooks = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtSetup_CompanyInfo_ReplyeMail = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtSetup_CompanyInfo_FAX = New System.Windows.Forms.TextBox
        Me.txtSetup_CompanyInfo_Phone = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSetup_CompanyInfo_StateTaxID = New System.Windows.Forms.TextBox
        Me.txtSetup_CompanyInfo_FedTaxID = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtSetup_CompanyInfo_CompanyName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbpSetup_CompanyInfo_PrimaryAddress = New System.Windows.Forms.TabPage
        Me.txtSetup_CompanyInfo_PZip = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtSetup_CompanyInfo_PState = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtSetup_CompanyInfo_PCity = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtSetup_CompanyInfo_PAddress2 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtSetup_CompanyInfo_PAddress1 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.tbpSetup_CompanyInfo_SecondayrAddress = New System.Windows.Forms.TabPage
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.tbpSetup_CompanyInfo_Disclaimers = New System.Windows.Forms.TabPage
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.rdoSetup_CompanyInfo_DisclaimerReports = New System.Windows.Forms.RadioButton
        Me.rdoSetup_CompanyInfo_DisclaimerPO = New System.Windows.Forms.RadioButton
        Me.rdoSetup_CompanyInfo_DisclaimerInvoice = New System.Windows.Forms.RadioButton
        Me.rdoSetup_CompanyInfo_DisclaimerWorkorder = New System.Windows.Forms.RadioButton
        Me.rdoSetup_CompanyInfo_DisclaimerEstimate = New System.Windows.Forms.RadioButton
        Me.Label18 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.pnSetup_Selections = New System.Windows.Forms.Panel
        Me.lblSetup_Settings = New System.Windows.Forms.Label
        Me.lblSetup_Scheduling = New System.Windows.Forms.Label
        Me.lblSetup_ImportTranslation = New System.Windows.Forms.Label
        Me.lblSetup_UserDefinedFields = New System.Windows.Forms.Label
        Me.lblSetup_ZipCodes = New System.Windows.Forms.Label
        Me.lblSetup_AutoComplete = New System.Windows.Forms.Label
        Me.lblSetup_PO = New System.Windows.Forms.Label
        Me.lblSetup_Departments = New System.Windows.Forms.Label
        Me.lblSetup_Invoice = New System.Windows.Forms.Label
        Me.lblSetup_FileLocations = New System.Windows.Forms.Label
        Me.lblSetup_GeneralLedgerCodes = New System.Windows.Forms.Label
        Me.lblSetup_Security = New System.Windows.Forms.Label
        Me.lblSetup_CompanyInfo = New System.Windows.Forms.Label
        Me.cmdSaveSetups = New System.Windows.Forms.Button
        Me.pnSetup_Security = New System.Windows.Forms.Panel
        Me.lsvSetup_Security_Users = New System.Windows.Forms.ListView
        Me.mnuUserSecurity = New System.Windows.Forms.ContextMenu
        Me.mnuUserSecurity_AddNewUser = New System.Windows.Forms.MenuItem
        Me.mnuUserSecurity_ModifyUser = New System.Windows.Forms.MenuItem
        Me.mnuUserSecurity_DeleteUser = New System.Windows.Forms.MenuItem
        Me.imgSecurityUsers = New System.Windows.Forms.ImageList(Me.components)
        Me.pnSetup_GeneralLedger = New System.Windows.Forms.Panel
        Me.pnSetup_FileLocations = New System.Windows.Forms.Panel
        Me.pnSetup_Invoice = New System.Windows.Forms.Panel
        Me.chkSetup_Invoice_WhackAMole = New System.Windows.Forms.CheckBox
        Me.chkSetup_Invoice_CloseWithAdjustments = New System.Windows.Forms.CheckBox
        Me.txtSetup_Invoice_AdjustmentLimit = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtSetup_Invoice_TaxAdjustmentLimit = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtSetup_Invoice_LocalSaleTaxHeading = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtSetup_Invoice_GSTPercent = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtSetup_Invoice_PMProfit = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtSetup_Invoice_BMProfit = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtSetup_Invoice_LastWorkOrderNumber = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtSetup_Invoice_ReceivableActionDays = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.pnSetup_Departments = New System.Windows.Forms.Panel
        Me.pnSetup_PurchaseOrder = New System.Windows.Forms.Panel
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.txtSetup_PO_NumberAssignment_NextPONumber = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.rdoSetup_PO_NumberAssignment_UseWorkOrderNumber = New System.Windows.Forms.RadioButton
        Me.rdoSetup_PO_NumberAssignment_AutomaticallyIncrement = New System.Windows.Forms.RadioButton
        Me.rdoSetup_PO_NumberAssignment_None = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtSetup_PO_NumberPrefix_Custom = New System.Windows.Forms.TextBox
        Me.rdoSetup_PO_NumberPrefix_Custom = New System.Windows.Forms.RadioButton
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.rdoSetup_PO_NumberPrefix_LettersofContactName = New System.Windows.Forms.RadioButton
        Me.rdoSetup_PO_NumberPrefix_None = New System.Windows.Forms.RadioButton
        Me.pnSetup_AutoComplete = New System.Windows.Forms.Panel
        Me.pnSetup_ZipCodes = New System.Windows.Forms.Panel
        Me.pnSetup_UserDefined = New System.Windows.Forms.Panel
        Me.pnSetup_UserDefinedFields = New System.Windows.Forms.Panel
        Me.pnSetup_ImportTranslation = New System.Windows.Forms.Panel
        Me.pnSetup_Scheduling = New System.Windows.Forms.Panel
        Me.pnSetup_Settings = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ttUserSecurity = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnSetup_CompanyInfo.SuspendLayout()
        Me.tbcCompanyInfo.SuspendLayout()
        Me.tpSetup_CompanyInfo_General.SuspendLayout()
        Me.tbpSetup_CompanyInfo_PrimaryAddress.SuspendLayout()
        Me.tbpSetup_CompanyInfo_SecondayrAddress.SuspendLayout()
        Me.tbpSetup_CompanyInfo_Disclaimers.SuspendLayout()
        Me.pnSetup_Selections.SuspendLayout()
        Me.pnSetup_Security.SuspendLayout()
        Me.pnSetup_Invoice.SuspendLayout()
        Me.pnSetup_PurchaseOrder.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnSetup_CompanyInfo
        '
        Me.pnSetup_CompanyInfo.Controls.Add(Me.tbcCompanyInfo)
        Me.pnSetup_CompanyInfo.Location = New System.Drawing.Point(184, 8)
        Me.pnSetup_CompanyInfo.Name = "pnSetup_CompanyInfo"
        Me.pnSetup_CompanyInfo.Size = New System.Drawing.Size(466, 368)
        Me.pnSetup_CompanyInfo.TabIndex = 0
        '
        'tbcCompanyInfo
        '
        Me.tbcCompanyInfo.Controls.Add(Me.tpSetup_CompanyInfo_General)
        Me.tbcCompanyInfo.Controls.Add(Me.tbpSetup_CompanyInfo_PrimaryAddress)
        Me.tbcCompanyInfo.Controls.Add(Me.tbpSetup_CompanyInfo_SecondayrAddress)
        Me.tbcCompanyInfo.Controls.Add(Me.tbpSetup_CompanyInfo_Disclaimers)
        Me.tbcCompanyInfo.Location = New System.Drawing.Point(8, 8)
        Me.tbcCompanyInfo.Name = "tbcCompanyInfo"
        Me.tbcCompanyInfo.SelectedIndex = 0
        Me.tbcCompanyInfo.Size = New System.Drawing.Size(448, 352)
        Me.tbcCompanyInfo.TabIndex = 0
        '
        'tpSetup_CompanyInfo_General
        '
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.GroupBox1)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.rdoSetup_Accounting_PeachTree)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.rdoSetup_Accounting_BusinessWorks)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.rdoSetup_Accounting_Quickbooks)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.Label7)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.txtSetup_CompanyInfo_ReplyeMail)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.Label6)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.txtSetup_CompanyInfo_FAX)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.txtSetup_CompanyInfo_Phone)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.Label5)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.Label4)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.txtSetup_CompanyInfo_StateTaxID)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.txtSetup_CompanyInfo_FedTaxID)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.Label3)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.Label2)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.txtSetup_CompanyInfo_CompanyName)
        Me.tpSetup_CompanyInfo_General.Controls.Add(Me.Label1)
        Me.tpSetup_CompanyInfo_General.Location = New System.Drawing.Point(4, 22)
        Me.tpSetup_CompanyInfo_General.Name = "tpSetup_CompanyInfo_General"
        Me.tpSetup_CompanyInfo_General.Size = New System.Drawing.Size(440, 326)
        Me.tpSetup_CompanyInfo_General.TabIndex = 0
        Me.tpSetup_CompanyInfo_General.Text = "General"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(8, 278)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(416, 8)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        '
        'rdoSetup_Accounting_PeachTree
        '
        Me.rdoSetup_Accounting_PeachTree.Enabled = False
        Me.rdoSetup_Accounting_PeachTree.Location = New System.Drawing.Point(208, 294)
        Me.rdoSetup_Accounting_PeachTree.Name = "rdoSetup_Accounting_PeachTree"
        Me.rdoSetup_Accounting_PeachTree.Size = New System.Drawing.Size(80, 16)
        Me.rdoSetup_Accounting_PeachTree.TabIndex = 16
        Me.rdoSetup_Accounting_PeachTree.Text = "PeachTree"
        '
        'rdoSetup_Accounting_BusinessWorks
        '
        Me.rdoSetup_Accounting_BusinessWorks.Enabled = False
        Me.rdoSetup_Accounting_BusinessWorks.Location = New System.Drawing.Point(104, 294)
        Me.rdoSetup_Accounting_BusinessWorks.Name = "rdoSetup_Accounting_BusinessWorks"
        Me.rdoSetup_Accounting_BusinessWorks.Size = New System.Drawing.Size(104, 16)
        Me.rdoSetup_Accounting_BusinessWorks.TabIndex = 15
        Me.rdoSetup_Accounting_BusinessWorks.Text = "BusinessWorks"
        '
        'rdoSetup_Accounting_Quickbooks
        '
        Me.rdoSetup_Accounting_Quickbooks.Checked = True
        Me.rdoSetup_Accounting_Quickbooks.Location = New System.Drawing.Point(16, 294)
        Me.rdoSetup_Accounting_Quickbooks.Name = "rdoSetup_Accounting_Quickbooks"
        Me.rdoSetup_Accounting_Quickbooks.Size = New System.Drawing.Size(88, 16)
        Me.rdoSetup_Accounting_Quickbooks.TabIndex = 14
        Me.rdoSetup_Accounting_Quickbooks.TabStop = True
        Me.rdoSetup_Accounting_Quickbooks.Text = "QuickBooks"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(16, 264)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(183, 16)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Accounting System Export Format"
        '
        'txtSetup_CompanyInfo_ReplyeMail
        '
        Me.txtSetup_CompanyInfo_ReplyeMail.Location = New System.Drawing.Point(8, 171)
        Me.txtSetup_CompanyInfo_ReplyeMail.Name = "txtSetup_CompanyInfo_ReplyeMail"
        Me.txtSetup_CompanyInfo_ReplyeMail.Size = New System.Drawing.Size(184, 20)
        Me.txtSetup_CompanyInfo_ReplyeMail.TabIndex = 11
        Me.txtSetup_CompanyInfo_ReplyeMail.Text = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Reply to Address"
        '
        'txtSetup_CompanyInfo_FAX
        '
        Me.txtSetup_CompanyInfo_FAX.Location = New System.Drawing.Point(232, 123)
        Me.txtSetup_CompanyInfo_FAX.Name = "txtSetup_CompanyInfo_FAX"
        Me.txtSetup_CompanyInfo_FAX.Size = New System.Drawing.Size(184, 20)
        Me.txtSetup_CompanyInfo_FAX.TabIndex = 9
        Me.txtSetup_CompanyInfo_FAX.Text = ""
        '
        'txtSetup_CompanyInfo_Phone
        '
        Me.txtSetup_CompanyInfo_Phone.Location = New System.Drawing.Point(8, 123)
        Me.txtSetup_CompanyInfo_Phone.Name = "txtSetup_CompanyInfo_Phone"
        Me.txtSetup_CompanyInfo_Phone.Size = New System.Drawing.Size(184, 20)
        Me.txtSetup_CompanyInfo_Phone.TabIndex = 8
        Me.txtSetup_CompanyInfo_Phone.Text = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(232, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "FAX Number"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Phone Number"
        '
        'txtSetup_CompanyInfo_StateTaxID
        '
        Me.txtSetup_CompanyInfo_StateTaxID.Location = New System.Drawing.Point(232, 75)
        Me.txtSetup_CompanyInfo_StateTaxID.Name = "txtSetup_CompanyInfo_StateTaxID"
        Me.txtSetup_CompanyInfo_StateTaxID.Size = New System.Drawing.Size(184, 20)
        Me.txtSetup_CompanyInfo_StateTaxID.TabIndex = 5
        Me.txtSetup_CompanyInfo_StateTaxID.Text = ""
        '
        'txtSetup_CompanyInfo_FedTaxID
        '
        Me.txtSetup_CompanyInfo_FedTaxID.Location = New System.Drawing.Point(8, 75)
        Me.txtSetup_CompanyInfo_FedTaxID.Name = "txtSetup_CompanyInfo_FedTaxID"
        Me.txtSetup_CompanyInfo_FedTaxID.Size = New System.Drawing.Size(184, 20)
        Me.txtSetup_CompanyInfo_FedTaxID.TabIndex = 4
        Me.txtSetup_CompanyInfo_FedTaxID.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(232, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "State Tax ID"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Federal Tax ID"
        '
        'txtSetup_CompanyInfo_CompanyName
        '
        Me.txtSetup_CompanyInfo_CompanyName.Location = New System.Drawing.Point(8, 28)
        Me.txtSetup_CompanyInfo_CompanyName.Name = "txtSetup_CompanyInfo_CompanyName"
        Me.txtSetup_CompanyInfo_CompanyName.Size = New System.Drawing.Size(424, 20)
        Me.txtSetup_CompanyInfo_CompanyName.TabIndex = 1
        Me.txtSetup_CompanyInfo_CompanyName.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Company Name"
        '
        'tbpSetup_CompanyInfo_PrimaryAddress
        '
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Controls.Add(Me.txtSetup_CompanyInfo_PZip)
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Controls.Add(Me.Label12)
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Controls.Add(Me.txtSetup_CompanyInfo_PState)
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Controls.Add(Me.Label11)
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Controls.Add(Me.txtSetup_CompanyInfo_PCity)
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Controls.Add(Me.Label10)
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Controls.Add(Me.txtSetup_CompanyInfo_PAddress2)
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Controls.Add(Me.Label9)
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Controls.Add(Me.txtSetup_CompanyInfo_PAddress1)
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Controls.Add(Me.Label8)
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Location = New System.Drawing.Point(4, 22)
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Name = "tbpSetup_CompanyInfo_PrimaryAddress"
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Size = New System.Drawing.Size(440, 326)
        Me.tbpSetup_CompanyInfo_PrimaryAddress.TabIndex = 1
        Me.tbpSetup_CompanyInfo_PrimaryAddress.Text = "Primary Address"
        '
        'txtSetup_CompanyInfo_PZip
        '
        Me.txtSetup_CompanyInfo_PZip.Location = New System.Drawing.Point(330, 123)
        Me.txtSetup_CompanyInfo_PZip.Name = "txtSetup_CompanyInfo_PZip"
        Me.txtSetup_CompanyInfo_PZip.Size = New System.Drawing.Size(88, 20)
        Me.txtSetup_CompanyInfo_PZip.TabIndex = 9
        Me.txtSetup_CompanyInfo_PZip.Text = ""
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(330, 103)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 16)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Zip"
        '
        'txtSetup_CompanyInfo_PState
        '
        Me.txtSetup_CompanyInfo_PState.Location = New System.Drawing.Point(266, 123)
        Me.txtSetup_CompanyInfo_PState.Name = "txtSetup_CompanyInfo_PState"
        Me.txtSetup_CompanyInfo_PState.Size = New System.Drawing.Size(48, 20)
        Me.txtSetup_CompanyInfo_PState.TabIndex = 7
        Me.txtSetup_CompanyInfo_PState.Text = ""
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(266, 103)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 16)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "State"
        '
        'txtSetup_CompanyInfo_PCity
        '
        Me.txtSetup_CompanyInfo_PCity.Location = New System.Drawing.Point(8, 123)
        Me.txtSetup_CompanyInfo_PCity.Name = "txtSetup_CompanyInfo_PCity"
        Me.txtSetup_CompanyInfo_PCity.Size = New System.Drawing.Size(240, 20)
        Me.txtSetup_CompanyInfo_PCity.TabIndex = 5
        Me.txtSetup_CompanyInfo_PCity.Text = ""
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 103)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 16)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "City"
        '
        'txtSetup_CompanyInfo_PAddress2
        '
        Me.txtSetup_CompanyInfo_PAddress2.Location = New System.Drawing.Point(8, 75)
        Me.txtSetup_CompanyInfo_PAddress2.Name = "txtSetup_CompanyInfo_PAddress2"
        Me.txtSetup_CompanyInfo_PAddress2.Size = New System.Drawing.Size(416, 20)
        Me.txtSetup_CompanyInfo_PAddress2.TabIndex = 3
        Me.txtSetup_CompanyInfo_PAddress2.Text = ""
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 57)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 16)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Address 2"
        '
        'txtSetup_CompanyInfo_PAddress1
        '
        Me.txtSetup_CompanyInfo_PAddress1.Location = New System.Drawing.Point(8, 28)
        Me.txtSetup_CompanyInfo_PAddress1.Name = "txtSetup_CompanyInfo_PAddress1"
        Me.txtSetup_CompanyInfo_PAddress1.Size = New System.Drawing.Size(416, 20)
        Me.txtSetup_CompanyInfo_PAddress1.TabIndex = 1
        Me.txtSetup_CompanyInfo_PAddress1.Text = ""
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Address 1"
        '
        'tbpSetup_CompanyInfo_SecondayrAddress
        '
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Controls.Add(Me.TextBox1)
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Controls.Add(Me.Label13)
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Controls.Add(Me.TextBox2)
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Controls.Add(Me.Label14)
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Controls.Add(Me.TextBox3)
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Controls.Add(Me.Label15)
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Controls.Add(Me.TextBox4)
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Controls.Add(Me.Label16)
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Controls.Add(Me.TextBox5)
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Controls.Add(Me.Label17)
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Location = New System.Drawing.Point(4, 22)
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Name = "tbpSetup_CompanyInfo_SecondayrAddress"
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Size = New System.Drawing.Size(440, 326)
        Me.tbpSetup_CompanyInfo_SecondayrAddress.TabIndex = 2
        Me.tbpSetup_CompanyInfo_SecondayrAddress.Text = "Secondary Address"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(330, 123)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(88, 20)
        Me.TextBox1.TabIndex = 19
        Me.TextBox1.Text = ""
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(330, 103)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(20, 16)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Zip"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(266, 123)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(48, 20)
        Me.TextBox2.TabIndex = 17
        Me.TextBox2.Text = ""
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(266, 103)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(31, 16)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "State"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(8, 123)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(240, 20)
        Me.TextBox3.TabIndex = 15
        Me.TextBox3.Text = ""
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 103)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(24, 16)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "City"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(8, 75)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(416, 20)
        Me.TextBox4.TabIndex = 13
        Me.TextBox4.Text = ""
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 57)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(55, 16)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "Address 2"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(8, 28)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(416, 20)
        Me.TextBox5.TabIndex = 11
        Me.TextBox5.Text = ""
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 10)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(55, 16)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "Address 1"
        '
        'tbpSetup_CompanyInfo_Disclaimers
        '
        Me.tbpSetup_CompanyInfo_Disclaimers.Controls.Add(Me.RichTextBox1)
        Me.tbpSetup_CompanyInfo_Disclaimers.Controls.Add(Me.rdoSetup_CompanyInfo_DisclaimerReports)
        Me.tbpSetup_CompanyInfo_Disclaimers.Controls.Add(Me.rdoSetup_CompanyInfo_DisclaimerPO)
        Me.tbpSetup_CompanyInfo_Disclaimers.Controls.Add(Me.rdoSetup_CompanyInfo_DisclaimerInvoice)
        Me.tbpSetup_CompanyInfo_Disclaimers.Controls.Add(Me.rdoSetup_CompanyInfo_DisclaimerWorkorder)
        Me.tbpSetup_CompanyInfo_Disclaimers.Controls.Add(Me.rdoSetup_CompanyInfo_DisclaimerEstimate)
        Me.tbpSetup_CompanyInfo_Disclaimers.Controls.Add(Me.Label18)
        Me.tbpSetup_CompanyInfo_Disclaimers.Controls.Add(Me.GroupBox2)
        Me.tbpSetup_CompanyInfo_Disclaimers.Location = New System.Drawing.Point(4, 22)
        Me.tbpSetup_CompanyInfo_Disclaimers.Name = "tbpSetup_CompanyInfo_Disclaimers"
        Me.tbpSetup_CompanyInfo_Disclaimers.Size = New System.Drawing.Size(440, 326)
        Me.tbpSetup_CompanyInfo_Disclaimers.TabIndex = 3
        Me.tbpSetup_CompanyInfo_Disclaimers.Text = "Disclaimers"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(16, 64)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(408, 248)
        Me.RichTextBox1.TabIndex = 7
        Me.RichTextBox1.Text = "RichTextBox1"
        '
        'rdoSetup_CompanyInfo_DisclaimerReports
        '
        Me.rdoSetup_CompanyInfo_DisclaimerReports.Location = New System.Drawing.Point(360, 40)
        Me.rdoSetup_CompanyInfo_DisclaimerReports.Name = "rdoSetup_CompanyInfo_DisclaimerReports"
        Me.rdoSetup_CompanyInfo_DisclaimerReports.Size = New System.Drawing.Size(64, 16)
        Me.rdoSetup_CompanyInfo_DisclaimerReports.TabIndex = 6
        Me.rdoSetup_CompanyInfo_DisclaimerReports.Text = "Reports"
        '
        'rdoSetup_CompanyInfo_DisclaimerPO
        '
        Me.rdoSetup_CompanyInfo_DisclaimerPO.Location = New System.Drawing.Point(288, 40)
        Me.rdoSetup_CompanyInfo_DisclaimerPO.Name = "rdoSetup_CompanyInfo_DisclaimerPO"
        Me.rdoSetup_CompanyInfo_DisclaimerPO.Size = New System.Drawing.Size(48, 16)
        Me.rdoSetup_CompanyInfo_DisclaimerPO.TabIndex = 5
        Me.rdoSetup_CompanyInfo_DisclaimerPO.Text = "P.O."
        '
        'rdoSetup_CompanyInfo_DisclaimerInvoice
        '
        Me.rdoSetup_CompanyInfo_DisclaimerInvoice.Location = New System.Drawing.Point(208, 40)
        Me.rdoSetup_CompanyInfo_DisclaimerInvoice.Name = "rdoSetup_CompanyInfo_DisclaimerInvoice"
        Me.rdoSetup_CompanyInfo_DisclaimerInvoice.Size = New System.Drawing.Size(64, 16)
        Me.rdoSetup_CompanyInfo_DisclaimerInvoice.TabIndex = 4
        Me.rdoSetup_CompanyInfo_DisclaimerInvoice.Text = "Invoice"
        '
        'rdoSetup_CompanyInfo_DisclaimerWorkorder
        '
        Me.rdoSetup_CompanyInfo_DisclaimerWorkorder.Location = New System.Drawing.Point(104, 40)
        Me.rdoSetup_CompanyInfo_DisclaimerWorkorder.Name = "rdoSetup_CompanyInfo_DisclaimerWorkorder"
        Me.rdoSetup_CompanyInfo_DisclaimerWorkorder.Size = New System.Drawing.Size(88, 16)
        Me.rdoSetup_CompanyInfo_DisclaimerWorkorder.TabIndex = 3
        Me.rdoSetup_CompanyInfo_DisclaimerWorkorder.Text = "Work Order"
        '
        'rdoSetup_CompanyInfo_DisclaimerEstimate
        '
        Me.rdoSetup_CompanyInfo_DisclaimerEstimate.Checked = True
        Me.rdoSetup_CompanyInfo_DisclaimerEstimate.Location = New System.Drawing.Point(16, 40)
        Me.rdoSetup_CompanyInfo_DisclaimerEstimate.Name = "rdoSetup_CompanyInfo_DisclaimerEstimate"
        Me.rdoSetup_CompanyInfo_DisclaimerEstimate.Size = New System.Drawing.Size(72, 16)
        Me.rdoSetup_CompanyInfo_DisclaimerEstimate.TabIndex = 2
        Me.rdoSetup_CompanyInfo_DisclaimerEstimate.TabStop = True
        Me.rdoSetup_CompanyInfo_DisclaimerEstimate.Text = "Estimate"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(168, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(92, 16)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Disclaimer Memo"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(16, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(408, 8)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'pnSetup_Selections
        '
        Me.pnSetup_Selections.Controls.Add(Me.lblSetup_Settings)
        Me.pnSetup_Selections.Controls.Add(Me.lblSetup_Scheduling)
        Me.pnSetup_Selections.Controls.Add(Me.lblSetup_ImportTranslation)
        Me.pnSetup_Selections.Controls.Add(Me.lblSetup_UserDefinedFields)
        Me.pnSetup_Selections.Controls.Add(Me.lblSetup_ZipCodes)
        Me.pnSetup_Selections.Controls.Add(Me.lblSetup_AutoComplete)
        Me.pnSetup_Selections.Controls.Add(Me.lblSetup_PO)
        Me.pnSetup_Selections.Controls.Add(Me.lblSetup_Departments)
        Me.pnSetup_Selections.Controls.Add(Me.lblSetup_Invoice)
        Me.pnSetup_Selections.Controls.Add(Me.lblSetup_FileLocations)
        Me.pnSetup_Selections.Controls.Add(Me.lblSetup_GeneralLedgerCodes)
        Me.pnSetup_Selections.Controls.Add(Me.lblSetup_Security)
        Me.pnSetup_Selections.Controls.Add(Me.lblSetup_CompanyInfo)
        Me.pnSetup_Selections.Location = New System.Drawing.Point(8, 8)
        Me.pnSetup_Selections.Name = "pnSetup_Selections"
        Me.pnSetup_Selections.Size = New System.Drawing.Size(168, 368)
        Me.pnSetup_Selections.TabIndex = 1
        '
        'lblSetup_Settings
        '
        Me.lblSetup_Settings.Location = New System.Drawing.Point(16, 340)
        Me.lblSetup_Settings.Name = "lblSetup_Settings"
        Me.lblSetup_Settings.Size = New System.Drawing.Size(144, 16)
        Me.lblSetup_Settings.TabIndex = 12
        Me.lblSetup_Settings.Tag = "13"
        Me.lblSetup_Settings.Text = "Settings"
        '
        'lblSetup_Scheduling
        '
        Me.lblSetup_Scheduling.Location = New System.Drawing.Point(16, 313)
        Me.lblSetup_Scheduling.Name = "lblSetup_Scheduling"
        Me.lblSetup_Scheduling.Size = New System.Drawing.Size(144, 16)
        Me.lblSetup_Scheduling.TabIndex = 11
        Me.lblSetup_Scheduling.Tag = "12"
        Me.lblSetup_Scheduling.Text = "Scheduling"
        Me.lblSetup_Scheduling.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSetup_ImportTranslation
        '
        Me.lblSetup_ImportTranslation.Location = New System.Drawing.Point(16, 286)
        Me.lblSetup_ImportTranslation.Name = "lblSetup_ImportTranslation"
        Me.lblSetup_ImportTranslation.Size = New System.Drawing.Size(144, 16)
        Me.lblSetup_ImportTranslation.TabIndex = 10
        Me.lblSetup_ImportTranslation.Tag = "11"
        Me.lblSetup_ImportTranslation.Text = "Import Translation"
        Me.lblSetup_ImportTranslation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSetup_UserDefinedFields
        '
        Me.lblSetup_UserDefinedFields.Location = New System.Drawing.Point(16, 259)
        Me.lblSetup_UserDefinedFields.Name = "lblSetup_UserDefinedFields"
        Me.lblSetup_UserDefinedFields.Size = New System.Drawing.Size(144, 16)
        Me.lblSetup_UserDefinedFields.TabIndex = 9
        Me.lblSetup_UserDefinedFields.Tag = "10"
        Me.lblSetup_UserDefinedFields.Text = "User Defined Fields"
        Me.lblSetup_UserDefinedFields.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSetup_ZipCodes
        '
        Me.lblSetup_ZipCodes.Location = New System.Drawing.Point(16, 232)
        Me.lblSetup_ZipCodes.Name = "lblSetup_ZipCodes"
        Me.lblSetup_ZipCodes.Size = New System.Drawing.Size(144, 16)
        Me.lblSetup_ZipCodes.TabIndex = 8
        Me.lblSetup_ZipCodes.Tag = "9"
        Me.lblSetup_ZipCodes.Text = "Zip Codes"
        Me.lblSetup_ZipCodes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSetup_AutoComplete
        '
        Me.lblSetup_AutoComplete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetup_AutoComplete.Location = New System.Drawing.Point(16, 205)
        Me.lblSetup_AutoComplete.Name = "lblSetup_AutoComplete"
        Me.lblSetup_AutoComplete.Size = New System.Drawing.Size(144, 16)
        Me.lblSetup_AutoComplete.TabIndex = 7
        Me.lblSetup_AutoComplete.Tag = "8"
        Me.lblSetup_AutoComplete.Text = "AutoComplete/AutoSave"
        Me.lblSetup_AutoComplete.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSetup_PO
        '
        Me.lblSetup_PO.Location = New System.Drawing.Point(16, 178)
        Me.lblSetup_PO.Name = "lblSetup_PO"
        Me.lblSetup_PO.Size = New System.Drawing.Size(144, 16)
        Me.lblSetup_PO.TabIndex = 6
        Me.lblSetup_PO.Tag = "7"
        Me.lblSetup_PO.Text = "Purchase Order"
        Me.lblSetup_PO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSetup_Departments
        '
        Me.lblSetup_Departments.Location = New System.Drawing.Point(16, 151)
        Me.lblSetup_Departments.Name = "lblSetup_Departments"
        Me.lblSetup_Departments.Size = New System.Drawing.Size(144, 16)
        Me.lblSetup_Departments.TabIndex = 5
        Me.lblSetup_Departments.Tag = "6"
        Me.lblSetup_Departments.Text = "Departments"
        Me.lblSetup_Departments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSetup_Invoice
        '
        Me.lblSetup_Invoice.Location = New System.Drawing.Point(16, 124)
        Me.lblSetup_Invoice.Name = "lblSetup_Invoice"
        Me.lblSetup_Invoice.Size = New System.Drawing.Size(144, 16)
        Me.lblSetup_Invoice.TabIndex = 4
        Me.lblSetup_Invoice.Tag = "5"
        Me.lblSetup_Invoice.Text = "Invoice"
        Me.lblSetup_Invoice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSetup_FileLocations
        '
        Me.lblSetup_FileLocations.Location = New System.Drawing.Point(16, 97)
        Me.lblSetup_FileLocations.Name = "lblSetup_FileLocations"
        Me.lblSetup_FileLocations.Size = New System.Drawing.Size(144, 16)
        Me.lblSetup_FileLocations.TabIndex = 3
        Me.lblSetup_FileLocations.Tag = "4"
        Me.lblSetup_FileLocations.Text = "File Locations"
        Me.lblSetup_FileLocations.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSetup_GeneralLedgerCodes
        '
        Me.lblSetup_GeneralLedgerCodes.Location = New System.Drawing.Point(16, 70)
        Me.lblSetup_GeneralLedgerCodes.Name = "lblSetup_GeneralLedgerCodes"
        Me.lblSetup_GeneralLedgerCodes.Size = New System.Drawing.Size(144, 16)
        Me.lblSetup_GeneralLedgerCodes.TabIndex = 2
        Me.lblSetup_GeneralLedgerCodes.Tag = "3"
        Me.lblSetup_GeneralLedgerCodes.Text = "General Ledger"
        Me.lblSetup_GeneralLedgerCodes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSetup_Security
        '
        Me.lblSetup_Security.Location = New System.Drawing.Point(16, 43)
        Me.lblSetup_Security.Name = "lblSetup_Security"
        Me.lblSetup_Security.Size = New System.Drawing.Size(144, 16)
        Me.lblSetup_Security.TabIndex = 1
        Me.lblSetup_Security.Tag = "2"
        Me.lblSetup_Security.Text = "Security"
        Me.lblSetup_Security.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSetup_CompanyInfo
        '
        Me.lblSetup_CompanyInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetup_CompanyInfo.Location = New System.Drawing.Point(16, 16)
        Me.lblSetup_CompanyInfo.Name = "lblSetup_CompanyInfo"
        Me.lblSetup_CompanyInfo.Size = New System.Drawing.Size(144, 16)
        Me.lblSetup_CompanyInfo.TabIndex = 0
        Me.lblSetup_CompanyInfo.Tag = "1"
        Me.lblSetup_CompanyInfo.Text = "Company Info"
        Me.lblSetup_CompanyInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdSaveSetups
        '
        Me.cmdSaveSetups.Enabled = False
        Me.cmdSaveSetups.Location = New System.Drawing.Point(568, 401)
        Me.cmdSaveSetups.Name = "cmdSaveSetups"
        Me.cmdSaveSetups.Size = New System.Drawing.Size(80, 24)
        Me.cmdSaveSetups.TabIndex = 2
        Me.cmdSaveSetups.Text = "Save"
        '
        'pnSetup_Security
        '
        Me.pnSetup_Security.Controls.Add(Me.lsvSetup_Security_Users)
        Me.pnSetup_Security.Location = New System.Drawing.Point(-12000, 8)
        Me.pnSetup_Security.Name = "pnSetup_Security"
        Me.pnSetup_Security.Size = New System.Drawing.Size(473, 368)
        Me.pnSetup_Security.TabIndex = 3
        '
        'lsvSetup_Security_Users
        '
        Me.lsvSetup_Security_Users.ContextMenu = Me.mnuUserSecurity
        Me.lsvSetup_Security_Users.HideSelection = False
        Me.lsvSetup_Security_Users.LargeImageList = Me.imgSecurityUsers
        Me.lsvSetup_Security_Users.Location = New System.Drawing.Point(8, 8)
        Me.lsvSetup_Security_Users.MultiSelect = False
        Me.lsvSetup_Security_Users.Name = "lsvSetup_Security_Users"
        Me.lsvSetup_Security_Users.Size = New System.Drawing.Size(448, 352)
        Me.lsvSetup_Security_Users.SmallImageList = Me.imgSecurityUsers
        Me.lsvSetup_Security_Users.TabIndex = 0
        Me.ttUserSecurity.SetToolTip(Me.lsvSetup_Security_Users, "Right click for New, Modify, and Delete or Double Click to Modify Selected User." & _
                "")
        '
        'mnuUserSecurity
        '
        Me.mnuUserSecurity.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUserSecurity_AddNewUser, Me.mnuUserSecurity_ModifyUser, Me.mnuUserSecurity_DeleteUser})
        '
        'mnuUserSecurity_AddNewUser
        '
        Me.mnuUserSecurity_AddNewUser.Index = 0
        Me.mnuUserSecurity_AddNewUser.Text = "New"
        '
        'mnuUserSecurity_ModifyUser
        '
        Me.mnuUserSecurity_ModifyUser.Index = 1
        Me.mnuUserSecurity_ModifyUser.Text = "Modify"
        '
        'mnuUserSecurity_DeleteUser
        '
        Me.mnuUserSecurity_DeleteUser.Index = 2
        Me.mnuUserSecurity_DeleteUser.Text = "Delete"
        '
        'imgSecurityUsers
        '
        Me.imgSecurityUsers.ImageSize = New System.Drawing.Size(32, 32)
        Me.imgSecurityUsers.ImageStream = CType(resources.GetObject("imgSecurityUsers.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgSecurityUsers.TransparentColor = System.Drawing.Color.Transparent
        '
        'pnSetup_GeneralLedger
        '
        Me.pnSetup_GeneralLedger.Location = New System.Drawing.Point(-12000, 8)
        Me.pnSetup_GeneralLedger.Name = "pnSetup_GeneralLedger"
        Me.pnSetup_GeneralLedger.Size = New System.Drawing.Size(474, 368)
        Me.pnSetup_GeneralLedger.TabIndex = 4
        '
        'pnSetup_FileLocations
        '
        Me.pnSetup_FileLocations.Location = New System.Drawing.Point(-12000, 8)
        Me.pnSetup_FileLocations.Name = "pnSetup_FileLocations"
        Me.pnSetup_FileLocations.Size = New System.Drawing.Size(474, 368)
        Me.pnSetup_FileLocations.TabIndex = 5
        '
        'pnSetup_Invoice
        '
        Me.pnSetup_Invoice.Controls.Add(Me.chkSetup_Invoice_WhackAMole)
        Me.pnSetup_Invoice.Controls.Add(Me.chkSetup_Invoice_CloseWithAdjustments)
        Me.pnSetup_Invoice.Controls.Add(Me.txtSetup_Invoice_AdjustmentLimit)
        Me.pnSetup_Invoice.Controls.Add(Me.Label27)
        Me.pnSetup_Invoice.Controls.Add(Me.txtSetup_Invoice_TaxAdjustmentLimit)
        Me.pnSetup_Invoice.Controls.Add(Me.Label26)
        Me.pnSetup_Invoice.Controls.Add(Me.txtSetup_Invoice_LocalSaleTaxHeading)
        Me.pnSetup_Invoice.Controls.Add(Me.Label25)
        Me.pnSetup_Invoice.Controls.Add(Me.txtSetup_Invoice_GSTPercent)
        Me.pnSetup_Invoice.Controls.Add(Me.Label24)
        Me.pnSetup_Invoice.Controls.Add(Me.txtSetup_Invoice_PMProfit)
        Me.pnSetup_Invoice.Controls.Add(Me.Label23)
        Me.pnSetup_Invoice.Controls.Add(Me.txtSetup_Invoice_BMProfit)
        Me.pnSetup_Invoice.Controls.Add(Me.Label22)
        Me.pnSetup_Invoice.Controls.Add(Me.txtSetup_Invoice_LastWorkOrderNumber)
        Me.pnSetup_Invoice.Controls.Add(Me.Label21)
        Me.pnSetup_Invoice.Controls.Add(Me.Label20)
        Me.pnSetup_Invoice.Controls.Add(Me.txtSetup_Invoice_ReceivableActionDays)
        Me.pnSetup_Invoice.Controls.Add(Me.Label19)
        Me.pnSetup_Invoice.Location = New System.Drawing.Point(-12000, 8)
        Me.pnSetup_Invoice.Name = "pnSetup_Invoice"
        Me.pnSetup_Invoice.Size = New System.Drawing.Size(473, 368)
        Me.pnSetup_Invoice.TabIndex = 6
        '
        'chkSetup_Invoice_WhackAMole
        '
        Me.chkSetup_Invoice_WhackAMole.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSetup_Invoice_WhackAMole.Location = New System.Drawing.Point(18, 281)
        Me.chkSetup_Invoice_WhackAMole.Name = "chkSetup_Invoice_WhackAMole"
        Me.chkSetup_Invoice_WhackAMole.Size = New System.Drawing.Size(224, 16)
        Me.chkSetup_Invoice_WhackAMole.TabIndex = 18
        Me.chkSetup_Invoice_WhackAMole.Text = "Locate Mismatched Parts During Import"
        '
        'chkSetup_Invoice_CloseWithAdjustments
        '
        Me.chkSetup_Invoice_CloseWithAdjustments.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSetup_Invoice_CloseWithAdjustments.Location = New System.Drawing.Point(96, 254)
        Me.chkSetup_Invoice_CloseWithAdjustments.Name = "chkSetup_Invoice_CloseWithAdjustments"
        Me.chkSetup_Invoice_CloseWithAdjustments.Size = New System.Drawing.Size(144, 16)
        Me.chkSetup_Invoice_CloseWithAdjustments.TabIndex = 17
        Me.chkSetup_Invoice_CloseWithAdjustments.Text = "Close with Adjustments"
        '
        'txtSetup_Invoice_AdjustmentLimit
        '
        Me.txtSetup_Invoice_AdjustmentLimit.Location = New System.Drawing.Point(186, 223)
        Me.txtSetup_Invoice_AdjustmentLimit.Name = "txtSetup_Invoice_AdjustmentLimit"
        Me.txtSetup_Invoice_AdjustmentLimit.Size = New System.Drawing.Size(56, 20)
        Me.txtSetup_Invoice_AdjustmentLimit.TabIndex = 16
        Me.txtSetup_Invoice_AdjustmentLimit.Text = "$0.10"
        Me.txtSetup_Invoice_AdjustmentLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(99, 225)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(88, 16)
        Me.Label27.TabIndex = 15
        Me.Label27.Text = "Adjustment Limit"
        '
        'txtSetup_Invoice_TaxAdjustmentLimit
        '
        Me.txtSetup_Invoice_TaxAdjustmentLimit.Location = New System.Drawing.Point(186, 192)
        Me.txtSetup_Invoice_TaxAdjustmentLimit.Name = "txtSetup_Invoice_TaxAdjustmentLimit"
        Me.txtSetup_Invoice_TaxAdjustmentLimit.Size = New System.Drawing.Size(56, 20)
        Me.txtSetup_Invoice_TaxAdjustmentLimit.TabIndex = 14
        Me.txtSetup_Invoice_TaxAdjustmentLimit.Text = "$0.10"
        Me.txtSetup_Invoice_TaxAdjustmentLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(77, 194)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 16)
        Me.Label26.TabIndex = 13
        Me.Label26.Text = "Tax Adjustment Limit"
        '
        'txtSetup_Invoice_LocalSaleTaxHeading
        '
        Me.txtSetup_Invoice_LocalSaleTaxHeading.Enabled = False
        Me.txtSetup_Invoice_LocalSaleTaxHeading.Location = New System.Drawing.Point(186, 162)
        Me.txtSetup_Invoice_LocalSaleTaxHeading.Name = "txtSetup_Invoice_LocalSaleTaxHeading"
        Me.txtSetup_Invoice_LocalSaleTaxHeading.Size = New System.Drawing.Size(208, 20)
        Me.txtSetup_Invoice_LocalSaleTaxHeading.TabIndex = 12
        Me.txtSetup_Invoice_LocalSaleTaxHeading.Text = ".000"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(57, 164)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(130, 16)
        Me.Label25.TabIndex = 11
        Me.Label25.Text = "Local Sales Tax Heading"
        '
        'txtSetup_Invoice_GSTPercent
        '
        Me.txtSetup_Invoice_GSTPercent.Enabled = False
        Me.txtSetup_Invoice_GSTPercent.Location = New System.Drawing.Point(186, 133)
        Me.txtSetup_Invoice_GSTPercent.Name = "txtSetup_Invoice_GSTPercent"
        Me.txtSetup_Invoice_GSTPercent.Size = New System.Drawing.Size(56, 20)
        Me.txtSetup_Invoice_GSTPercent.TabIndex = 10
        Me.txtSetup_Invoice_GSTPercent.Text = ""
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(146, 135)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(41, 16)
        Me.Label24.TabIndex = 9
        Me.Label24.Text = "GST %"
        '
        'txtSetup_Invoice_PMProfit
        '
        Me.txtSetup_Invoice_PMProfit.Location = New System.Drawing.Point(186, 106)
        Me.txtSetup_Invoice_PMProfit.Name = "txtSetup_Invoice_PMProfit"
        Me.txtSetup_Invoice_PMProfit.Size = New System.Drawing.Size(48, 20)
        Me.txtSetup_Invoice_PMProfit.TabIndex = 8
        Me.txtSetup_Invoice_PMProfit.Text = "33"
        Me.txtSetup_Invoice_PMProfit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(123, 108)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(64, 16)
        Me.Label23.TabIndex = 7
        Me.Label23.Text = "PM Profit %"
        '
        'txtSetup_Invoice_BMProfit
        '
        Me.txtSetup_Invoice_BMProfit.Location = New System.Drawing.Point(186, 78)
        Me.txtSetup_Invoice_BMProfit.Name = "txtSetup_Invoice_BMProfit"
        Me.txtSetup_Invoice_BMProfit.Size = New System.Drawing.Size(48, 20)
        Me.txtSetup_Invoice_BMProfit.TabIndex = 6
        Me.txtSetup_Invoice_BMProfit.Text = "33"
        Me.txtSetup_Invoice_BMProfit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(123, 80)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(64, 16)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "BM Profit %"
        '
        'txtSetup_Invoice_LastWorkOrderNumber
        '
        Me.txtSetup_Invoice_LastWorkOrderNumber.Location = New System.Drawing.Point(186, 49)
        Me.txtSetup_Invoice_LastWorkOrderNumber.Name = "txtSetup_Invoice_LastWorkOrderNumber"
        Me.txtSetup_Invoice_LastWorkOrderNumber.Size = New System.Drawing.Size(86, 20)
        Me.txtSetup_Invoice_LastWorkOrderNumber.TabIndex = 4
        Me.txtSetup_Invoice_LastWorkOrderNumber.Text = ""
        Me.txtSetup_Invoice_LastWorkOrderNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(57, 51)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(130, 16)
        Me.Label21.TabIndex = 3
        Me.Label21.Text = "Last Work Order Number"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(242, 24)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(31, 16)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "days."
        '
        'txtSetup_Invoice_ReceivableActionDays
        '
        Me.txtSetup_Invoice_ReceivableActionDays.Location = New System.Drawing.Point(186, 22)
        Me.txtSetup_Invoice_ReceivableActionDays.Name = "txtSetup_Invoice_ReceivableActionDays"
        Me.txtSetup_Invoice_ReceivableActionDays.Size = New System.Drawing.Size(48, 20)
        Me.txtSetup_Invoice_ReceivableActionDays.TabIndex = 1
        Me.txtSetup_Invoice_ReceivableActionDays.Text = ""
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(36, 24)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(151, 16)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Begin Receivable action after"
        '
        'pnSetup_Departments
        '
        Me.pnSetup_Departments.Location = New System.Drawing.Point(-12000, 8)
        Me.pnSetup_Departments.Name = "pnSetup_Departments"
        Me.pnSetup_Departments.Size = New System.Drawing.Size(474, 368)
        Me.pnSetup_Departments.TabIndex = 7
        '
        'pnSetup_PurchaseOrder
        '
        Me.pnSetup_PurchaseOrder.Controls.Add(Me.GroupBox5)
        Me.pnSetup_PurchaseOrder.Controls.Add(Me.GroupBox4)
        Me.pnSetup_PurchaseOrder.Location = New System.Drawing.Point(-12000, 8)
        Me.pnSetup_PurchaseOrder.Name = "pnSetup_PurchaseOrder"
        Me.pnSetup_PurchaseOrder.Size = New System.Drawing.Size(474, 368)
        Me.pnSetup_PurchaseOrder.TabIndex = 8
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label29)
        Me.GroupBox5.Controls.Add(Me.txtSetup_PO_NumberAssignment_NextPONumber)
        Me.GroupBox5.Controls.Add(Me.Label28)
        Me.GroupBox5.Controls.Add(Me.rdoSetup_PO_NumberAssignment_UseWorkOrderNumber)
        Me.GroupBox5.Controls.Add(Me.rdoSetup_PO_NumberAssignment_AutomaticallyIncrement)
        Me.GroupBox5.Controls.Add(Me.rdoSetup_PO_NumberAssignment_None)
        Me.GroupBox5.Location = New System.Drawing.Point(24, 152)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(416, 200)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = " Use the Following PO Number Assignment "
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(64, 143)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(280, 32)
        Me.Label29.TabIndex = 5
        Me.Label29.Text = "Duplicate PO Numbers will be appended with a sequential suffix (-1, -2, etc.)"
        '
        'txtSetup_PO_NumberAssignment_NextPONumber
        '
        Me.txtSetup_PO_NumberAssignment_NextPONumber.Enabled = False
        Me.txtSetup_PO_NumberAssignment_NextPONumber.Location = New System.Drawing.Point(152, 90)
        Me.txtSetup_PO_NumberAssignment_NextPONumber.Name = "txtSetup_PO_NumberAssignment_NextPONumber"
        Me.txtSetup_PO_NumberAssignment_NextPONumber.Size = New System.Drawing.Size(80, 20)
        Me.txtSetup_PO_NumberAssignment_NextPONumber.TabIndex = 4
        Me.txtSetup_PO_NumberAssignment_NextPONumber.Text = "1001"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(64, 92)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(90, 16)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "Next PO Number"
        '
        'rdoSetup_PO_NumberAssignment_UseWorkOrderNumber
        '
        Me.rdoSetup_PO_NumberAssignment_UseWorkOrderNumber.Checked = True
        Me.rdoSetup_PO_NumberAssignment_UseWorkOrderNumber.Location = New System.Drawing.Point(32, 123)
        Me.rdoSetup_PO_NumberAssignment_UseWorkOrderNumber.Name = "rdoSetup_PO_NumberAssignment_UseWorkOrderNumber"
        Me.rdoSetup_PO_NumberAssignment_UseWorkOrderNumber.Size = New System.Drawing.Size(232, 16)
        Me.rdoSetup_PO_NumberAssignment_UseWorkOrderNumber.TabIndex = 2
        Me.rdoSetup_PO_NumberAssignment_UseWorkOrderNumber.TabStop = True
        Me.rdoSetup_PO_NumberAssignment_UseWorkOrderNumber.Text = "Use Work Order Number as PO Number"
        '
        'rdoSetup_PO_NumberAssignment_AutomaticallyIncrement
        '
        Me.rdoSetup_PO_NumberAssignment_AutomaticallyIncrement.Location = New System.Drawing.Point(32, 60)
        Me.rdoSetup_PO_NumberAssignment_AutomaticallyIncrement.Name = "rdoSetup_PO_NumberAssignment_AutomaticallyIncrement"
        Me.rdoSetup_PO_NumberAssignment_AutomaticallyIncrement.Size = New System.Drawing.Size(216, 16)
        Me.rdoSetup_PO_NumberAssignment_AutomaticallyIncrement.TabIndex = 1
        Me.rdoSetup_PO_NumberAssignment_AutomaticallyIncrement.Text = "Automatically Increment PO Numbers"
        '
        'rdoSetup_PO_NumberAssignment_None
        '
        Me.rdoSetup_PO_NumberAssignment_None.Location = New System.Drawing.Point(32, 28)
        Me.rdoSetup_PO_NumberAssignment_None.Name = "rdoSetup_PO_NumberAssignment_None"
        Me.rdoSetup_PO_NumberAssignment_None.Size = New System.Drawing.Size(232, 24)
        Me.rdoSetup_PO_NumberAssignment_None.TabIndex = 0
        Me.rdoSetup_PO_NumberAssignment_None.Text = "None - Manual PO Number Assignment"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtSetup_PO_NumberPrefix_Custom)
        Me.GroupBox4.Controls.Add(Me.rdoSetup_PO_NumberPrefix_Custom)
        Me.GroupBox4.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox4.Controls.Add(Me.rdoSetup_PO_NumberPrefix_LettersofContactName)
        Me.GroupBox4.Controls.Add(Me.rdoSetup_PO_NumberPrefix_None)
        Me.GroupBox4.Location = New System.Drawing.Point(24, 16)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(416, 120)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = " Use the Following PO Number Prefix "
        '
        'txtSetup_PO_NumberPrefix_Custom
        '
        Me.txtSetup_PO_NumberPrefix_Custom.Enabled = False
        Me.txtSetup_PO_NumberPrefix_Custom.Location = New System.Drawing.Point(93, 78)
        Me.txtSetup_PO_NumberPrefix_Custom.Name = "txtSetup_PO_NumberPrefix_Custom"
        Me.txtSetup_PO_NumberPrefix_Custom.Size = New System.Drawing.Size(56, 20)
        Me.txtSetup_PO_NumberPrefix_Custom.TabIndex = 4
        Me.txtSetup_PO_NumberPrefix_Custom.Text = "ABC"
        '
        'rdoSetup_PO_NumberPrefix_Custom
        '
        Me.rdoSetup_PO_NumberPrefix_Custom.Location = New System.Drawing.Point(32, 80)
        Me.rdoSetup_PO_NumberPrefix_Custom.Name = "rdoSetup_PO_NumberPrefix_Custom"
        Me.rdoSetup_PO_NumberPrefix_Custom.Size = New System.Drawing.Size(72, 16)
        Me.rdoSetup_PO_NumberPrefix_Custom.TabIndex = 3
        Me.rdoSetup_PO_NumberPrefix_Custom.Text = "Custom"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Enabled = False
        Me.NumericUpDown1.Location = New System.Drawing.Point(76, 50)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown1.TabIndex = 2
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown1.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'rdoSetup_PO_NumberPrefix_LettersofContactName
        '
        Me.rdoSetup_PO_NumberPrefix_LettersofContactName.Location = New System.Drawing.Point(32, 52)
        Me.rdoSetup_PO_NumberPrefix_LettersofContactName.Name = "rdoSetup_PO_NumberPrefix_LettersofContactName"
        Me.rdoSetup_PO_NumberPrefix_LettersofContactName.Size = New System.Drawing.Size(240, 16)
        Me.rdoSetup_PO_NumberPrefix_LettersofContactName.TabIndex = 1
        Me.rdoSetup_PO_NumberPrefix_LettersofContactName.Text = "First                  Letters of the Contact Name"
        '
        'rdoSetup_PO_NumberPrefix_None
        '
        Me.rdoSetup_PO_NumberPrefix_None.Checked = True
        Me.rdoSetup_PO_NumberPrefix_None.Location = New System.Drawing.Point(32, 24)
        Me.rdoSetup_PO_NumberPrefix_None.Name = "rdoSetup_PO_NumberPrefix_None"
        Me.rdoSetup_PO_NumberPrefix_None.Size = New System.Drawing.Size(56, 16)
        Me.rdoSetup_PO_NumberPrefix_None.TabIndex = 0
        Me.rdoSetup_PO_NumberPrefix_None.TabStop = True
        Me.rdoSetup_PO_NumberPrefix_None.Text = "None"
        '
        'pnSetup_AutoComplete
        '
        Me.pnSetup_AutoComplete.Location = New System.Drawing.Point(-12000, 8)
        Me.pnSetup_AutoComplete.Name = "pnSetup_AutoComplete"
        Me.pnSetup_AutoComplete.Size = New System.Drawing.Size(474, 368)
        Me.pnSetup_AutoComplete.TabIndex = 9
        '
        'pnSetup_ZipCodes
        '
        Me.pnSetup_ZipCodes.Location = New System.Drawing.Point(-12000, 8)
        Me.pnSetup_ZipCodes.Name = "pnSetup_ZipCodes"
        Me.pnSetup_ZipCodes.Size = New System.Drawing.Size(474, 368)
        Me.pnSetup_ZipCodes.TabIndex = 10
        '
        'pnSetup_UserDefined
        '
        Me.pnSetup_UserDefined.Location = New System.Drawing.Point(-12000, 8)
        Me.pnSetup_UserDefined.Name = "pnSetup_UserDefined"
        Me.pnSetup_UserDefined.Size = New System.Drawing.Size(474, 368)
        Me.pnSetup_UserDefined.TabIndex = 11
        '
        'pnSetup_UserDefinedFields
        '
        Me.pnSetup_UserDefinedFields.Location = New System.Drawing.Point(-12000, 8)
        Me.pnSetup_UserDefinedFields.Name = "pnSetup_UserDefinedFields"
        Me.pnSetup_UserDefinedFields.Size = New System.Drawing.Size(474, 368)
        Me.pnSetup_UserDefinedFields.TabIndex = 12
        '
        'pnSetup_ImportTranslation
        '
        Me.pnSetup_ImportTranslation.Location = New System.Drawing.Point(-12000, 8)
        Me.pnSetup_ImportTranslation.Name = "pnSetup_ImportTranslation"
        Me.pnSetup_ImportTranslation.Size = New System.Drawing.Size(474, 368)
        Me.pnSetup_ImportTranslation.TabIndex = 13
        '
        'pnSetup_Scheduling
        '
        Me.pnSetup_Scheduling.Location = New System.Drawing.Point(12000, 8)
        Me.pnSetup_Scheduling.Name = "pnSetup_Scheduling"
        Me.pnSetup_Scheduling.Size = New System.Drawing.Size(464, 368)
        Me.pnSetup_Scheduling.TabIndex = 14
        '
        'pnSetup_Settings
        '
        Me.pnSetup_Settings.Location = New System.Drawing.Point(-12000, 8)
        Me.pnSetup_Settings.Name = "pnSetup_Settings"
        Me.pnSetup_Settings.Size = New System.Drawing.Size(474, 368)
        Me.pnSetup_Settings.TabIndex = 15
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(12, 382)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(640, 8)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        '
        'AutoFocus_Setup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(664, 431)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.pnSetup_Settings)
        Me.Controls.Add(Me.pnSetup_Scheduling)
        Me.Controls.Add(Me.pnSetup_ImportTranslation)
        Me.Controls.Add(Me.pnSetup_UserDefinedFields)
        Me.Controls.Add(Me.pnSetup_UserDefined)
        Me.Controls.Add(Me.pnSetup_ZipCodes)
        Me.Controls.Add(Me.pnSetup_AutoComplete)
        Me.Controls.Add(Me.pnSetup_PurchaseOrder)
        Me.Controls.Add(Me.pnSetup_Departments)
        Me.Controls.Add(Me.pnSetup_Invoice)
        Me.Controls.Add(Me.pnSetup_FileLocations)
        Me.Controls.Add(Me.pnSetup_GeneralLedger)
        Me.Controls.Add(Me.pnSetup_Security)
        Me.Controls.Add(Me.cmdSaveSetups)
        Me.Controls.Add(Me.pnSetup_Selections)
        Me.Controls.Add(Me.pnSetup_CompanyInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AutoFocus_Setup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " AutoFocus Setup"
        Me.pnSetup_CompanyInfo.ResumeLayout(False)
        Me.tbcCompanyInfo.ResumeLayout(False)
        Me.tpSetup_CompanyInfo_General.ResumeLayout(False)
        Me.tbpSetup_CompanyInfo_PrimaryAddress.ResumeLayout(False)
        Me.tbpSetup_CompanyInfo_SecondayrAddress.ResumeLayout(False)
        Me.tbpSetup_CompanyInfo_Disclaimers.ResumeLayout(False)
        Me.pnSetup_Selections.ResumeLayout(False)
        Me.pnSetup_Security.ResumeLayout(False)
        Me.pnSetup_Invoice.ResumeLayout(False)
        Me.pnSetup_PurchaseOrder.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
