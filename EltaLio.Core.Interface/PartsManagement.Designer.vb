Imports EltaLio.Fixed
Imports EltaLio.Core.Interface.Objects
Imports EltaLio.Financial.Reports

Partial Public Class PartsManagement
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Friend WithEvents mitemAddMiscNoVendor As System.Windows.Forms.MenuItem
    Friend WithEvents mitemAddMiscPrefVendor As System.Windows.Forms.MenuItem

    Friend WithEvents formProvider As FormProvider

    Friend WithEvents lblCustInfo As System.Windows.Forms.Label
    Friend WithEvents optViewReturns As System.Windows.Forms.RadioButton
    Friend WithEvents grpStatus As System.Windows.Forms.GroupBox
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents cboDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents cboProgress As System.Windows.Forms.ComboBox
    Friend WithEvents cmenuAddInvoice As System.Windows.Forms.ContextMenu
    Friend WithEvents mitemAddVendor As System.Windows.Forms.MenuItem
    Friend WithEvents mitemAddPrefVendor As System.Windows.Forms.MenuItem
    Friend WithEvents cmenuPOSent As System.Windows.Forms.ContextMenu
    Friend WithEvents mitemPOSentPhone As System.Windows.Forms.MenuItem
    Friend WithEvents mitemPOSentFax As System.Windows.Forms.MenuItem
    Friend WithEvents mitemPOSentEmail As System.Windows.Forms.MenuItem
    Friend WithEvents mitemPOSentOther As System.Windows.Forms.MenuItem
    Friend WithEvents mitemLIReturnNotDelivered As System.Windows.Forms.MenuItem

    Friend WithEvents gridLines As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblInUse As System.Windows.Forms.Label
    Friend WithEvents QuickAddVendor As System.Windows.Forms.MenuItem
    Friend WithEvents ttipInUse As System.Windows.Forms.ToolTip
    Friend WithEvents grpPartTypes As System.Windows.Forms.GroupBox
    Friend WithEvents optShowAllLines As System.Windows.Forms.RadioButton
    Friend WithEvents optShowParts_Sublet As System.Windows.Forms.RadioButton
    Friend WithEvents optShowParts As System.Windows.Forms.RadioButton
    Friend WithEvents chkShowParts As System.Windows.Forms.CheckBox
    Friend WithEvents cmenuAddVendor As System.Windows.Forms.ContextMenu
    Friend WithEvents AddVendor As System.Windows.Forms.MenuItem
#End Region

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout4 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout5 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim ExplorerBarGroup1 As Janus.Windows.ExplorerBar.ExplorerBarGroup = New Janus.Windows.ExplorerBar.ExplorerBarGroup
        Dim ExplorerBarGroup2 As Janus.Windows.ExplorerBar.ExplorerBarGroup = New Janus.Windows.ExplorerBar.ExplorerBarGroup
        Dim ExplorerBarGroup3 As Janus.Windows.ExplorerBar.ExplorerBarGroup = New Janus.Windows.ExplorerBar.ExplorerBarGroup
        Dim ExplorerBarGroup4 As Janus.Windows.ExplorerBar.ExplorerBarGroup = New Janus.Windows.ExplorerBar.ExplorerBarGroup
        Dim ExplorerBarGroup5 As Janus.Windows.ExplorerBar.ExplorerBarGroup = New Janus.Windows.ExplorerBar.ExplorerBarGroup
        Dim ExplorerBarItem1 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem2 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem3 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem4 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem5 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem6 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem7 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem8 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem9 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem10 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem11 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem12 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem13 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem14 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem15 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem16 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem17 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem18 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem19 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem20 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem21 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem22 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem23 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem24 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem25 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem26 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem27 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem28 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem29 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem30 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem31 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem32 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem33 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem34 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem35 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Me.formProvider = New FormProvider(Me.components)
        Me.ttipInUse = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblCustInfo = New System.Windows.Forms.Label
        Me.lblInUse = New System.Windows.Forms.Label
        Me.grpView = New System.Windows.Forms.GroupBox
        Me.optViewWOs = New System.Windows.Forms.RadioButton
        Me.optViewPOs = New System.Windows.Forms.RadioButton
        Me.optViewVIs = New System.Windows.Forms.RadioButton
        Me.optViewMiscs = New System.Windows.Forms.RadioButton
        Me.optViewReturns = New System.Windows.Forms.RadioButton
        Me.grpShow = New System.Windows.Forms.GroupBox
        Me.optShowAll = New System.Windows.Forms.RadioButton
        Me.optShowOrdered = New System.Windows.Forms.RadioButton
        Me.optShowReceived = New System.Windows.Forms.RadioButton
        Me.optShowNotOrdered = New System.Windows.Forms.RadioButton
        Me.chkShowParts = New System.Windows.Forms.CheckBox
        Me.grpPartTypes = New System.Windows.Forms.GroupBox
        Me.optShowParts = New System.Windows.Forms.RadioButton
        Me.optShowParts_Sublet = New System.Windows.Forms.RadioButton
        Me.optShowAllLines = New System.Windows.Forms.RadioButton
        Me.gridLines = New Janus.Windows.GridEX.GridEX
        Me.ebarMain = New Janus.Windows.ExplorerBar.ExplorerBar
        Me.grpStatus = New System.Windows.Forms.GroupBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.cboStatus = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboCategory = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboDepartment = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboProgress = New System.Windows.Forms.ComboBox
        Me.btnOkay = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnApply = New System.Windows.Forms.Button
        Me.cmenuLIOrder = New System.Windows.Forms.ContextMenu
        Me.mitemLIOrderNewPOPreferred = New System.Windows.Forms.MenuItem
        Me.mitemLIOrderNewPOAll = New System.Windows.Forms.MenuItem
        Me.mitemLIOrderAddToPO = New System.Windows.Forms.MenuItem
        Me.cmenuLIReturn = New System.Windows.Forms.ContextMenu
        Me.mitemLIReturnNotUsed = New System.Windows.Forms.MenuItem
        Me.mitemLIReturnDamaged = New System.Windows.Forms.MenuItem
        Me.mitemLIReturnNotNeeded = New System.Windows.Forms.MenuItem
        Me.mitemLIReturnNotOrdered = New System.Windows.Forms.MenuItem
        Me.mitemLIReturnCoreReturn = New System.Windows.Forms.MenuItem
        Me.mitemLIReturnIncorrectPart = New System.Windows.Forms.MenuItem
        Me.mitemLIReturnPoorQuality = New System.Windows.Forms.MenuItem
        Me.mitemLIReturnPoorFit = New System.Windows.Forms.MenuItem
        Me.mitemLIReturnNotDelivered = New System.Windows.Forms.MenuItem
        Me.cmenuLIReceive = New System.Windows.Forms.ContextMenu
        Me.mitemLIReceiveNewVIPreferred = New System.Windows.Forms.MenuItem
        Me.mitemLIReceiveNewVIAll = New System.Windows.Forms.MenuItem
        Me.cmenuAddInvoice = New System.Windows.Forms.ContextMenu
        Me.mitemAddVendor = New System.Windows.Forms.MenuItem
        Me.mitemAddPrefVendor = New System.Windows.Forms.MenuItem
        Me.cmenuAddMisc = New System.Windows.Forms.ContextMenu
        Me.mitemAddMiscNoVendor = New System.Windows.Forms.MenuItem
        Me.mitemAddMiscVendor = New System.Windows.Forms.MenuItem
        Me.mitemAddMiscPrefVendor = New System.Windows.Forms.MenuItem
        Me.cmenuPOSent = New System.Windows.Forms.ContextMenu
        Me.mitemPOSentPhone = New System.Windows.Forms.MenuItem
        Me.mitemPOSentFax = New System.Windows.Forms.MenuItem
        Me.mitemPOSentEmail = New System.Windows.Forms.MenuItem
        Me.mitemPOSentOther = New System.Windows.Forms.MenuItem
        Me.cmenuAddVendor = New System.Windows.Forms.ContextMenu
        Me.QuickAddVendor = New System.Windows.Forms.MenuItem
        Me.AddVendor = New System.Windows.Forms.MenuItem
        Me.grpView.SuspendLayout()
        Me.grpShow.SuspendLayout()
        Me.grpPartTypes.SuspendLayout()
        CType(Me.gridLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ebarMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCustInfo
        '
        Me.lblCustInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCustInfo.Location = New System.Drawing.Point(8, 8)
        Me.lblCustInfo.Name = "lblCustInfo"
        Me.lblCustInfo.Size = New System.Drawing.Size(900, 16)
        Me.lblCustInfo.TabIndex = 0
        '
        'lblInUse
        '
        Me.lblInUse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInUse.Location = New System.Drawing.Point(916, 8)
        Me.lblInUse.Name = "lblInUse"
        Me.lblInUse.Size = New System.Drawing.Size(76, 16)
        Me.lblInUse.TabIndex = 1
        Me.lblInUse.Text = "In Use"
        Me.lblInUse.Visible = False
        '
        'grpView
        '
        Me.grpView.Controls.Add(Me.optViewWOs)
        Me.grpView.Controls.Add(Me.optViewPOs)
        Me.grpView.Controls.Add(Me.optViewVIs)
        Me.grpView.Controls.Add(Me.optViewMiscs)
        Me.grpView.Controls.Add(Me.optViewReturns)
        Me.grpView.Location = New System.Drawing.Point(8, 28)
        Me.grpView.Name = "grpView"
        Me.grpView.Size = New System.Drawing.Size(540, 44)
        Me.grpView.TabIndex = 2
        Me.grpView.Text = "View"
        '
        'optViewWOs
        '
        Me.optViewWOs.Checked = True
        Me.optViewWOs.Location = New System.Drawing.Point(8, 16)
        Me.optViewWOs.Name = "optViewWOs"
        Me.optViewWOs.Size = New System.Drawing.Size(90, 20)
        Me.optViewWOs.TabIndex = 0
        Me.optViewWOs.Text = "Line Items"
        '
        'optViewPOs
        '
        Me.optViewPOs.Location = New System.Drawing.Point(102, 16)
        Me.optViewPOs.Name = "optViewPOs"
        Me.optViewPOs.Size = New System.Drawing.Size(124, 20)
        Me.optViewPOs.TabIndex = 1
        Me.optViewPOs.Text = "Purchase Orders"
        '
        'optViewVIs
        '
        Me.optViewVIs.Location = New System.Drawing.Point(230, 16)
        Me.optViewVIs.Name = "optViewVIs"
        Me.optViewVIs.Size = New System.Drawing.Size(122, 20)
        Me.optViewVIs.TabIndex = 2
        Me.optViewVIs.Text = "Vendor Invoices"
        '
        'optViewMiscs
        '
        Me.optViewMiscs.Location = New System.Drawing.Point(356, 16)
        Me.optViewMiscs.Name = "optViewMiscs"
        Me.optViewMiscs.Size = New System.Drawing.Size(94, 20)
        Me.optViewMiscs.TabIndex = 3
        Me.optViewMiscs.Text = "Misc. Costs"
        '
        'optViewReturns
        '
        Me.optViewReturns.Location = New System.Drawing.Point(454, 16)
        Me.optViewReturns.Name = "optViewReturns"
        Me.optViewReturns.Size = New System.Drawing.Size(76, 20)
        Me.optViewReturns.TabIndex = 4
        Me.optViewReturns.Text = "Returns"
        '
        'grpShow
        '
        Me.grpShow.Controls.Add(Me.optShowAll)
        Me.grpShow.Controls.Add(Me.optShowOrdered)
        Me.grpShow.Controls.Add(Me.optShowReceived)
        Me.grpShow.Controls.Add(Me.optShowNotOrdered)
        Me.grpShow.Controls.Add(Me.chkShowParts)
        Me.grpShow.Location = New System.Drawing.Point(556, 28)
        Me.grpShow.Name = "grpShow"
        Me.grpShow.Size = New System.Drawing.Size(436, 44)
        Me.grpShow.TabIndex = 3
        Me.grpShow.Text = "Show"
        '
        'optShowAll
        '
        Me.optShowAll.Checked = True
        Me.optShowAll.Location = New System.Drawing.Point(8, 16)
        Me.optShowAll.Name = "optShowAll"
        Me.optShowAll.Size = New System.Drawing.Size(48, 20)
        Me.optShowAll.TabIndex = 0
        Me.optShowAll.Text = "All"
        '
        'optShowOrdered
        '
        Me.optShowOrdered.Location = New System.Drawing.Point(60, 16)
        Me.optShowOrdered.Name = "optShowOrdered"
        Me.optShowOrdered.Size = New System.Drawing.Size(78, 20)
        Me.optShowOrdered.TabIndex = 1
        Me.optShowOrdered.Text = "Ordered"
        '
        'optShowReceived
        '
        Me.optShowReceived.Location = New System.Drawing.Point(142, 16)
        Me.optShowReceived.Name = "optShowReceived"
        Me.optShowReceived.Size = New System.Drawing.Size(84, 20)
        Me.optShowReceived.TabIndex = 2
        Me.optShowReceived.Text = "Received"
        '
        'optShowNotOrdered
        '
        Me.optShowNotOrdered.Location = New System.Drawing.Point(230, 16)
        Me.optShowNotOrdered.Name = "optShowNotOrdered"
        Me.optShowNotOrdered.Size = New System.Drawing.Size(100, 20)
        Me.optShowNotOrdered.TabIndex = 3
        Me.optShowNotOrdered.Text = "Not Ordered"
        '
        'chkShowParts
        '
        Me.chkShowParts.Location = New System.Drawing.Point(336, 16)
        Me.chkShowParts.Name = "chkShowParts"
        Me.chkShowParts.Size = New System.Drawing.Size(94, 20)
        Me.chkShowParts.TabIndex = 4
        Me.chkShowParts.Text = "Show Parts"
        '
        'grpPartTypes
        '
        Me.grpPartTypes.Controls.Add(Me.optShowParts)
        Me.grpPartTypes.Controls.Add(Me.optShowParts_Sublet)
        Me.grpPartTypes.Controls.Add(Me.optShowAllLines)
        Me.grpPartTypes.Location = New System.Drawing.Point(556, 28)
        Me.grpPartTypes.Name = "grpPartTypes"
        Me.grpPartTypes.Size = New System.Drawing.Size(436, 44)
        Me.grpPartTypes.TabIndex = 4
        Me.grpPartTypes.Text = "Part Types"
        Me.grpPartTypes.Visible = False
        '
        'optShowParts
        '
        Me.optShowParts.Location = New System.Drawing.Point(8, 16)
        Me.optShowParts.Name = "optShowParts"
        Me.optShowParts.Size = New System.Drawing.Size(62, 20)
        Me.optShowParts.TabIndex = 0
        Me.optShowParts.Text = "Parts"
        '
        'optShowParts_Sublet
        '
        Me.optShowParts_Sublet.Location = New System.Drawing.Point(74, 16)
        Me.optShowParts_Sublet.Name = "optShowParts_Sublet"
        Me.optShowParts_Sublet.Size = New System.Drawing.Size(124, 20)
        Me.optShowParts_Sublet.TabIndex = 1
        Me.optShowParts_Sublet.Text = "Parts and Sublet"
        '
        'optShowAllLines
        '
        Me.optShowAllLines.Location = New System.Drawing.Point(202, 16)
        Me.optShowAllLines.Name = "optShowAllLines"
        Me.optShowAllLines.Size = New System.Drawing.Size(80, 20)
        Me.optShowAllLines.TabIndex = 2
        Me.optShowAllLines.Text = "All Lines"
        '
        'gridLines
        '
        Me.gridLines.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridLines.GroupByBoxVisible = False
        Me.gridLines.Hierarchical = True
        GridEXLayout1.IsCurrentLayout = True
        GridEXLayout1.Key = "LineItems"
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Caption>Line Items</Caption><Columns Collection=""true""><Column0 ID=" & _
            """LineNumber""><Caption>Line #</Caption><DataMember>LineNumber</DataMember><Key>LineNumber</Key><Posi" & _
            "tion>0</Position><Selectable>False</Selectable><Width>40</Width></Column0><Column1 ID=""Description" & _
            """><Caption>Description</Caption><DataMember>Description</DataMember><Key>Description</Key><Position>" & _
            "1</Position><Selectable>False</Selectable><Width>150</Width></Column1><Column2 ID=""PartNumber""><Ca" & _
            "ption>Part #</Caption><DataMember>PartNumber</DataMember><Key>PartNumber</Key><Position>2</Position>" & _
            "<Width>90</Width></Column2><Column3 ID=""GLCode1""><Caption>Code</Caption><DataMember>GLCode1</DataM" & _
            "ember><Key>GLCode1</Key><Position>3</Position><Selectable>False</Selectable><Width>40</Width></Colum" & _
            "n3><Column4 ID=""Type""><Caption>Type</Caption><DataMember>Type</DataMember><Key>Type</Key><Position" & _
            ">4</Position><Selectable>False</Selectable><Width>60</Width></Column4><Column5 ID=""LineQty1""><Capt" & _
            "ion>Qty</Caption><DataMember>LineQty1</DataMember><HeaderAlignment>Far</HeaderAlignment><Key>LineQty" & _
            "1</Key><Position>5</Position><Selectable>False</Selectable><TextAlignment>Far</TextAlignment><Width>" & _
            "40</Width></Column5><Column6 ID=""LineEach1""><Caption>Each</Caption><DataMember>LineEach1</DataMemb" & _
            "er><FormatString>0.00</FormatString><HeaderAlignment>Far</HeaderAlignment><Key>LineEach1</Key><Posit" & _
            "ion>6</Position><Selectable>False</Selectable><TextAlignment>Far</TextAlignment><Width>55</Width></C" & _
            "olumn6><Column7 ID=""LineAmount1""><Caption>Amount</Caption><DataMember>LineAmount1</DataMember><For" & _
            "matString>0.00</FormatString><HeaderAlignment>Far</HeaderAlignment><Key>LineAmount1</Key><Position>7" & _
            "</Position><Selectable>False</Selectable><TextAlignment>Far</TextAlignment><Width>60</Width></Column" & _
            "7><Column8 ID=""Status""><Caption>Status</Caption><DataMember>Status</DataMember><Key>Status</Key><P" & _
            "osition>8</Position><Selectable>False</Selectable><Width>75</Width></Column8><Column9 ID=""VendorNam" & _
            "e""><Caption>Vendor</Caption><DataMember>VendorName</DataMember><Key>VendorName</Key><Position>9</Po" & _
            "sition><Selectable>False</Selectable><Width>110</Width></Column9><Column10 ID=""PONumber""><Caption>" & _
            "PO #</Caption><DataMember>PONumber</DataMember><Key>PONumber</Key><Position>10</Position><Selectable" & _
            ">False</Selectable><Width>60</Width></Column10><Column11 ID=""Due""><Caption>Due</Caption><DataMembe" & _
            "r>Due</DataMember><Key>Due</Key><Position>11</Position><Selectable>False</Selectable><Width>70</Widt" & _
            "h></Column11><Column12 ID=""InvoiceNumber""><Caption>Invoice #</Caption><DataMember>InvoiceNumber</D" & _
            "ataMember><Key>InvoiceNumber</Key><Position>12</Position><Selectable>False</Selectable><Width>70</Wi" & _
            "dth></Column12><Column13 ID=""Cost""><Caption>Cost</Caption><DataMember>Cost</DataMember><FormatStri" & _
            "ng>0.00</FormatString><HeaderAlignment>Far</HeaderAlignment><Key>Cost</Key><Position>13</Position><S" & _
            "electable>False</Selectable><TextAlignment>Far</TextAlignment><Width>55</Width></Column13><Column14 " & _
            "ID=""List""><Caption>List</Caption><DataMember>List</DataMember><FormatString>0.00</FormatString><He" & _
            "aderAlignment>Far</HeaderAlignment><Key>List</Key><Position>14</Position><Selectable>False</Selectab" & _
            "le><TextAlignment>Far</TextAlignment><Width>55</Width></Column14></Columns><DataMember>Lineitems</Da" & _
            "taMember><Key>LineItems</Key><StoredFilters Collection=""true""><StoredFilter0 ID=""AllParts""><Filt" & _
            "erCondition><ColumnIndex>2</ColumnIndex><ConditionOperator>NotIsEmpty</ConditionOperator></FilterCon" & _
            "dition><Key>AllParts</Key></StoredFilter0><StoredFilter1 ID=""OrderedLines""><FilterCondition><Colum" & _
            "nIndex>8</ColumnIndex><Value1>Ordered</Value1><Conditions Collection=""true""><FilterCondition0><Col" & _
            "umnIndex>8</ColumnIndex><LogicalOperator>Or</LogicalOperator><Value1>Back Ordered</Value1></FilterCo" & _
            "ndition0></Conditions></FilterCondition><Key>OrderedLines</Key></StoredFilter1><StoredFilter2 ID=""O" & _
            "rderedParts""><FilterCondition><ColumnIndex>8</ColumnIndex><Value1>Ordered</Value1><Conditions Colle" & _
            "ction=""true""><FilterCondition0><ColumnIndex>8</ColumnIndex><LogicalOperator>Or</LogicalOperator><V" & _
            "alue1>Back Ordered</Value1></FilterCondition0><FilterCondition1><ColumnIndex>2</ColumnIndex><Conditi" & _
            "onOperator>NotIsEmpty</ConditionOperator><LogicalOperator>And</LogicalOperator></FilterCondition1></" & _
            "Conditions></FilterCondition><Key>OrderedParts</Key></StoredFilter2><StoredFilter3 ID=""ReceivedLine" & _
            "s""><FilterCondition><ColumnIndex>8</ColumnIndex><Value1>Received</Value1></FilterCondition><Key>Rec" & _
            "eivedLines</Key></StoredFilter3><StoredFilter4 ID=""ReceivedParts""><FilterCondition><ColumnIndex>8<" & _
            "/ColumnIndex><Value1>Received</Value1><Conditions Collection=""true""><FilterCondition0><ColumnIndex" & _
            ">2</ColumnIndex><ConditionOperator>NotIsEmpty</ConditionOperator><LogicalOperator>And</LogicalOperat" & _
            "or></FilterCondition0></Conditions></FilterCondition><Key>ReceivedParts</Key></StoredFilter4><Stored" & _
            "Filter5 ID=""NotOrderedLines""><FilterCondition><ColumnIndex>8</ColumnIndex><ConditionOperator>IsEmp" & _
            "ty</ConditionOperator></FilterCondition><Key>NotOrderedLines</Key></StoredFilter5><StoredFilter6 ID=" & _
            """NotOrderedParts""><FilterCondition><ColumnIndex>8</ColumnIndex><ConditionOperator>IsEmpty</Conditi" & _
            "onOperator><Conditions Collection=""true""><FilterCondition0><ColumnIndex>2</ColumnIndex><ConditionO" & _
            "perator>NotIsEmpty</ConditionOperator><LogicalOperator>And</LogicalOperator></FilterCondition0></Con" & _
            "ditions></FilterCondition><Key>NotOrderedParts</Key></StoredFilter6></StoredFilters></RootTable></Gr" & _
            "idEXLayoutData>"
        GridEXLayout2.Key = "PurchaseOrders"
        GridEXLayout2.LayoutString = "<GridEXLayoutData><RootTable><AllowEdit>False</AllowEdit><Caption>Purchase Orders</Caption><Columns " & _
            "Collection=""true""><Column0 ID=""Number""><Caption>PO #</Caption><DataMember>Number</DataMember><Ke" & _
            "y>Number</Key><Position>0</Position><Width>80</Width></Column0><Column1 ID=""Date""><Caption>Date</C" & _
            "aption><DataMember>Date</DataMember><Key>Date</Key><Position>1</Position><Width>75</Width></Column1>" & _
            "<Column2 ID=""Due""><Caption>Due</Caption><DataMember>Due</DataMember><Key>Due</Key><Position>2</Pos" & _
            "ition><Width>75</Width></Column2><Column3 ID=""VendorName""><Caption>Vendor</Caption><DataMember>Ven" & _
            "dorName</DataMember><Key>VendorName</Key><Position>3</Position><Width>160</Width></Column3><Column4 " & _
            "ID=""Confirmation""><Caption>Sent</Caption><DataMember>Confirmation</DataMember><Key>Confirmation</K" & _
            "ey><Position>4</Position><Width>130</Width></Column4><Column5 ID=""Status""><Caption>Status</Caption" & _
            "><DataMember>Status</DataMember><Key>Status</Key><Position>5</Position><Width>60</Width></Column5></" & _
            "Columns><ChildTables Collection=""true""><ChildTable0 ID=""POLines""><AllowEdit>False</AllowEdit><Ca" & _
            "ption>Ordered Lines</Caption><Columns Collection=""true""><Column0 ID=""LineNumber""><Caption>#</Cap" & _
            "tion><DataMember>LineNumber</DataMember><Key>LineNumber</Key><Position>0</Position><Width>30</Width>" & _
            "</Column0><Column1 ID=""Description""><Caption>Description</Caption><DataMember>Description</DataMem" & _
            "ber><Key>Description</Key><Position>1</Position><Width>150</Width></Column1><Column2 ID=""PartNumber" & _
            """><Caption>Part #</Caption><DataMember>PartNumber</DataMember><Key>PartNumber</Key><Position>2</Pos" & _
            "ition><Width>90</Width></Column2><Column3 ID=""GLCode""><Caption>Code</Caption><DataMember>GLCode</D" & _
            "ataMember><Key>GLCode</Key><Position>3</Position><Width>40</Width></Column3><Column4 ID=""Type""><Ca" & _
            "ption>Type</Caption><DataMember>Type</DataMember><Key>Type</Key><Position>4</Position><Width>60</Wid" & _
            "th></Column4><Column5 ID=""QtyOrdered""><Caption>Qty</Caption><DataMember>QtyOrdered</DataMember><He" & _
            "aderAlignment>Far</HeaderAlignment><Key>QtyOrdered</Key><Position>5</Position><TextAlignment>Far</Te" & _
            "xtAlignment><Width>40</Width></Column5><Column6 ID=""Notes""><Caption>Notes</Caption><DataMember>Not" & _
            "es</DataMember><Key>Notes</Key><Position>6</Position><Width>120</Width></Column6><Column7 ID=""GetSt" & _
            "atus""><Caption>Status</Caption><DataMember>GetStatus</DataMember><Key>GetStatus</Key><Position>7</P" & _
            "osition><Width>80</Width></Column7></Columns><DataMember>Lines</DataMember><Key>POLines</Key></Child" & _
            "Table0></ChildTables><DataMember>PurchaseOrders</DataMember><Key>PurchaseOrders</Key></RootTable></G" & _
            "ridEXLayoutData>"
        GridEXLayout3.Key = "VendorInvoices"
        GridEXLayout3.LayoutString = "<GridEXLayoutData><RootTable><AllowEdit>False</AllowEdit><Caption>Vendor Invoices</Caption><Columns " & _
            "Collection=""true""><Column0 ID=""Number""><Caption>Invoice #</Caption><DataMember>Number</DataMembe" & _
            "r><Key>Number</Key><Position>0</Position><Width>80</Width></Column0><Column1 ID=""Date""><Caption>Da" & _
            "te</Caption><DataMember>Date</DataMember><Key>Date</Key><Position>1</Position><Width>75</Width></Col" & _
            "umn1><Column2 ID=""Name""><Caption>Vendor</Caption><DataMember>Name</DataMember><Key>Name</Key><Posi" & _
            "tion>2</Position><Width>160</Width></Column2><Column3 ID=""Qty""><Caption>Qty</Caption><DataMember>Q" & _
            "ty</DataMember><HeaderAlignment>Far</HeaderAlignment><Key>Qty</Key><Position>3</Position><TextAlignm" & _
            "ent>Far</TextAlignment><Width>40</Width></Column3><Column4 ID=""Amount""><Caption>Amount</Caption><D" & _
            "ataMember>Amount</DataMember><FormatString>0.00</FormatString><HeaderAlignment>Far</HeaderAlignment>" & _
            "<Key>Amount</Key><Position>4</Position><TextAlignment>Far</TextAlignment><Width>65</Width></Column4>" & _
            "<Column5 ID=""OtherCost""><Caption>Other</Caption><DataMember>OtherCost</DataMember><FormatString>0." & _
            "00</FormatString><HeaderAlignment>Far</HeaderAlignment><Key>OtherCost</Key><Position>5</Position><Te" & _
            "xtAlignment>Far</TextAlignment><Width>60</Width></Column5><Column6 ID=""GrandTotal""><Caption>Total<" & _
            "/Caption><DataMember>GrandTotal</DataMember><FormatString>0.00</FormatString><HeaderAlignment>Far</H" & _
            "eaderAlignment><Key>GrandTotal</Key><Position>6</Position><TextAlignment>Far</TextAlignment><Width>6" & _
            "5</Width></Column6><Column7 ID=""Posted""><Caption>Posted</Caption><DataMember>Posted</DataMember><K" & _
            "ey>Posted</Key><Position>7</Position><Width>75</Width></Column7></Columns><ChildTables Collection=""" & _
            "true""><ChildTable0 ID=""VILines""><AllowEdit>False</AllowEdit><Caption>Received Lines</Caption><Col" & _
            "umns Collection=""true""><Column0 ID=""LineNumber""><Caption>#</Caption><DataMember>LineNumber</Data" & _
            "Member><Key>LineNumber</Key><Position>0</Position><Width>30</Width></Column0><Column1 ID=""Descripti" & _
            "on""><Caption>Description</Caption><DataMember>Description</DataMember><Key>Description</Key><Positi" & _
            "on>1</Position><Width>150</Width></Column1><Column2 ID=""PartNumber""><Caption>Part #</Caption><Data" & _
            "Member>PartNumber</DataMember><Key>PartNumber</Key><Position>2</Position><Width>90</Width></Column2>" & _
            "<Column3 ID=""GLCode""><Caption>Code</Caption><DataMember>GLCode</DataMember><Key>GLCode</Key><Posit" & _
            "ion>3</Position><Width>40</Width></Column3><Column4 ID=""QtyReceived""><Caption>Qty</Caption><DataMe" & _
            "mber>QtyReceived</DataMember><HeaderAlignment>Far</HeaderAlignment><Key>QtyReceived</Key><Position>4" & _
            "</Position><TextAlignment>Far</TextAlignment><Width>40</Width></Column4><Column5 ID=""Cost""><Captio" & _
            "n>Ea. Cost</Caption><DataMember>Cost</DataMember><FormatString>0.00</FormatString><HeaderAlignment>F" & _
            "ar</HeaderAlignment><Key>Cost</Key><Position>5</Position><TextAlignment>Far</TextAlignment><Width>55" & _
            "</Width></Column5><Column6 ID=""List""><Caption>Ea. List</Caption><DataMember>List</DataMember><Form" & _
            "atString>0.00</FormatString><HeaderAlignment>Far</HeaderAlignment><Key>List</Key><Position>6</Positi" & _
            "on><TextAlignment>Far</TextAlignment><Width>55</Width></Column6><Column7 ID=""ExtendedCost""><Captio" & _
            "n>Ex. Cost</Caption><DataMember>ExtendedCost</DataMember><FormatString>0.00</FormatString><HeaderAli" & _
            "gnment>Far</HeaderAlignment><Key>ExtendedCost</Key><Position>7</Position><TextAlignment>Far</TextAli" & _
            "gnment><Width>60</Width></Column7><Column8 ID=""IsReturned""><Caption>Returned</Caption><DataMember>" & _
            "IsReturned</DataMember><Key>IsReturned</Key><Position>8</Position><Width>60</Width></Column8></Colum" & _
            "ns><DataMember>Lines</DataMember><Key>VILines</Key></ChildTable0></ChildTables><DataMember>VendorInv" & _
            "oices</DataMember><Key>VendorInvoices</Key></RootTable></GridEXLayoutData>"
        GridEXLayout4.Key = "MiscCosts"
        GridEXLayout4.LayoutString = "<GridEXLayoutData><RootTable><AllowEdit>False</AllowEdit><Caption>Misc. Costs</Caption><Columns Coll" & _
            "ection=""true""><Column0 ID=""Date""><Caption>Date</Caption><DataMember>Date</DataMember><Key>Date</" & _
            "Key><Position>0</Position><Width>75</Width></Column0><Column1 ID=""Description""><Caption>Descriptio" & _
            "n</Caption><DataMember>Description</DataMember><Key>Description</Key><Position>1</Position><Width>15" & _
            "0</Width></Column1><Column2 ID=""PartNumber""><Caption>Part #</Caption><DataMember>PartNumber</DataM" & _
            "ember><Key>PartNumber</Key><Position>2</Position><Width>90</Width></Column2><Column3 ID=""GLCode""><" & _
            "Caption>Code</Caption><DataMember>GLCode</DataMember><Key>GLCode</Key><Position>3</Position><Width>4" & _
            "0</Width></Column3><Column4 ID=""Qty""><Caption>Qty</Caption><DataMember>Qty</DataMember><FormatStri" & _
            "ng>0.00</FormatString><HeaderAlignment>Far</HeaderAlignment><Key>Qty</Key><Position>4</Position><Tex" & _
            "tAlignment>Far</TextAlignment><Width>40</Width></Column4><Column5 ID=""Cost""><Caption>Ea. Cost</Cap" & _
            "tion><DataMember>Cost</DataMember><FormatString>0.00</FormatString><HeaderAlignment>Far</HeaderAlign" & _
            "ment><Key>Cost</Key><Position>5</Position><TextAlignment>Far</TextAlignment><Width>55</Width></Colum" & _
            "n5><Column6 ID=""List""><Caption>Ea. List</Caption><DataMember>List</DataMember><FormatString>0.00</" & _
            "FormatString><HeaderAlignment>Far</HeaderAlignment><Key>List</Key><Position>6</Position><TextAlignme" & _
            "nt>Far</TextAlignment><Width>55</Width></Column6><Column7 ID=""VendorName""><Caption>Vendor</Caption" & _
            "><DataMember>VendorName</DataMember><Key>VendorName</Key><Position>7</Position><Width>120</Width></C" & _
            "olumn7><Column8 ID=""InvoiceNumber""><Caption>Invoice</Caption><DataMember>InvoiceNumber</DataMember" & _
            "><Key>InvoiceNumber</Key><Position>8</Position><Width>75</Width></Column8><Column9 ID=""IsReturned""" & _
            "><Caption>Returned</Caption><DataMember>IsReturned</DataMember><Key>IsReturned</Key><Position>9</Pos" & _
            "ition><Width>60</Width></Column9></Columns><DataMember>OtherCosts</DataMember><Key>OtherCosts</Key><" & _
            "/RootTable></GridEXLayoutData>"
        GridEXLayout5.Key = "Returns"
        GridEXLayout5.LayoutString = "<GridEXLayoutData><RootTable><Caption>Returns</Caption><Columns Collection=""true""><Column0 ID=""Li" & _
            "neNumber""><Caption>#</Caption><DataMember>LineNumber</DataMember><Key>LineNumber</Key><Position>0</" & _
            "Position><Selectable>False</Selectable><Width>30</Width></Column0><Column1 ID=""Description""><Capti" & _
            "on>Description</Caption><DataMember>Description</DataMember><Key>Description</Key><Position>1</Posit" & _
            "ion><Selectable>False</Selectable><Width>150</Width></Column1><Column2 ID=""PartNumber""><Caption>Pa" & _
            "rt #</Caption><DataMember>PartNumber</DataMember><Key>PartNumber</Key><Position>2</Position><Selecta" & _
            "ble>False</Selectable><Width>90</Width></Column2><Column3 ID=""Qty""><Caption>Qty</Caption><DataMemb" & _
            "er>Qty</DataMember><HeaderAlignment>Far</HeaderAlignment><Key>Qty</Key><Position>3</Position><Select" & _
            "able>False</Selectable><TextAlignment>Far</TextAlignment><Width>40</Width></Column3><Column4 ID=""Co" & _
            "st""><Caption>Cost</Caption><DataMember>Cost</DataMember><FormatString>0.00</FormatString><HeaderAli" & _
            "gnment>Far</HeaderAlignment><Key>Cost</Key><Position>4</Position><Selectable>False</Selectable><Text" & _
            "Alignment>Far</TextAlignment><Width>55</Width></Column4><Column5 ID=""List""><Caption>List</Caption>" & _
            "<DataMember>List</DataMember><FormatString>0.00</FormatString><HeaderAlignment>Far</HeaderAlignment>" & _
            "<Key>List</Key><Position>5</Position><Selectable>False</Selectable><TextAlignment>Far</TextAlignment" & _
            "><Width>55</Width></Column5><Column6 ID=""VendorName""><Caption>Vendor</Caption><DataMember>VendorNa" & _
            "me</DataMember><Key>VendorName</Key><Position>6</Position><Selectable>False</Selectable><Width>120</" & _
            "Width></Column6><Column7 ID=""InvoiceNumber""><Caption>Invoice #</Caption><DataMember>InvoiceNumber<" & _
            "/DataMember><Key>InvoiceNumber</Key><Position>7</Position><Selectable>False</Selectable><Width>75</W" & _
            "idth></Column7><Column8 ID=""Date""><Caption>Returned</Caption><DataMember>Date</DataMember><Key>Dat" & _
            "e</Key><Position>8</Position><Selectable>False</Selectable><Width>75</Width></Column8><Column9 ID=""" & _
            "CreditMemo""><Caption>Credit Memo</Caption><DataMember>CreditMemo</DataMember><Key>CreditMemo</Key><" & _
            "Position>9</Position><Width>90</Width></Column9><Column10 ID=""Credited""><Caption>Credited</Caption" & _
            "><DataMember>Credited</DataMember><Key>Credited</Key><Position>10</Position><Selectable>False</Selec" & _
            "table><Width>75</Width></Column10></Columns><DataMember>ReturnLines</DataMember><Key>Returns</Key></" & _
            "RootTable></GridEXLayoutData>"
        Me.gridLines.Layouts.AddRange(New Janus.Windows.GridEX.GridEXLayout() {GridEXLayout1, GridEXLayout2, GridEXLayout3, GridEXLayout4, GridEXLayout5})
        Me.gridLines.Location = New System.Drawing.Point(8, 80)
        Me.gridLines.Name = "gridLines"
        Me.gridLines.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gridLines.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelectionSameTable
        Me.gridLines.Size = New System.Drawing.Size(824, 396)
        Me.gridLines.TabIndex = 5
        '
        'ebarMain
        '
        Me.ebarMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ExplorerBarItem1.Key = "Order"
        ExplorerBarItem1.Text = "Order"
        ExplorerBarItem2.Key = "Receive"
        ExplorerBarItem2.Text = "Receive"
        ExplorerBarItem3.Key = "Backorder"
        ExplorerBarItem3.Text = "Backorder"
        ExplorerBarItem4.Key = "Return"
        ExplorerBarItem4.Text = "Return"
        ExplorerBarItem5.Key = "Remove"
        ExplorerBarItem5.Text = "Remove"
        ExplorerBarItem6.Key = "AddInvoice"
        ExplorerBarItem6.Text = "Add Invoice"
        ExplorerBarItem7.Key = "PrintPOs"
        ExplorerBarItem7.Text = "Print PO"
        ExplorerBarItem8.Key = "PartStatus"
        ExplorerBarItem8.Text = "Part Status"
        ExplorerBarItem9.Key = "PartsPriceVariance"
        ExplorerBarItem9.Text = "Parts Price Variance"
        ExplorerBarItem10.Key = "PartLabels"
        ExplorerBarItem10.Text = "Part Labels"
        ExplorerBarItem11.Key = "ShowDocuments"
        ExplorerBarItem11.Text = "Show Documents"
        ExplorerBarGroup1.Items.AddRange(New Janus.Windows.ExplorerBar.ExplorerBarItem() {ExplorerBarItem1, ExplorerBarItem2, ExplorerBarItem3, ExplorerBarItem4, ExplorerBarItem5, ExplorerBarItem6, ExplorerBarItem7, ExplorerBarItem8, ExplorerBarItem9, ExplorerBarItem10, ExplorerBarItem11})
        ExplorerBarGroup1.Key = "LineItems"
        ExplorerBarGroup1.Text = "Line Items"
        ExplorerBarItem12.Key = "ReceiveParts"
        ExplorerBarItem12.Text = "Receive Parts"
        ExplorerBarItem13.Key = "BackorderParts"
        ExplorerBarItem13.Text = "Backorder Parts"
        ExplorerBarItem14.Key = "ReturnParts"
        ExplorerBarItem14.Text = "Return Parts"
        ExplorerBarItem15.Key = "RemoveParts"
        ExplorerBarItem15.Text = "Remove Parts"
        ExplorerBarItem16.Key = "PrintPOs"
        ExplorerBarItem16.Text = "Print POs"
        ExplorerBarItem17.Key = "EmailPOs"
        ExplorerBarItem17.Text = "Email POs"
        ExplorerBarItem18.Key = "MarkPOSent"
        ExplorerBarItem18.Text = "Mark PO Sent"
        ExplorerBarItem19.Key = "DeletePOs"
        ExplorerBarItem19.Text = "Delete POs"
        ExplorerBarItem20.Key = "AddVendor"
        ExplorerBarItem20.Text = "Add Vendor"
        ExplorerBarGroup2.Items.AddRange(New Janus.Windows.ExplorerBar.ExplorerBarItem() {ExplorerBarItem12, ExplorerBarItem13, ExplorerBarItem14, ExplorerBarItem15, ExplorerBarItem16, ExplorerBarItem17, ExplorerBarItem18, ExplorerBarItem19, ExplorerBarItem20})
        ExplorerBarGroup2.Key = "PurchaseOrders"
        ExplorerBarGroup2.Text = "Purchase Orders"
        ExplorerBarItem21.Key = "AddVendorInvoice"
        ExplorerBarItem21.Text = "Add Vendor Invoice"
        ExplorerBarItem22.Key = "AddNewPart"
        ExplorerBarItem22.Text = "Add New Part"
        ExplorerBarItem23.Key = "ReturnParts"
        ExplorerBarItem23.Text = "Return Parts"
        ExplorerBarItem24.Key = "PartLabels"
        ExplorerBarItem24.Text = "Part Labels"
        ExplorerBarItem25.Key = "DeleteVendorInvoice"
        ExplorerBarItem25.Text = "Delete Vendor Invoice"
        ExplorerBarItem26.Key = "AddVendor"
        ExplorerBarItem26.Text = "Add Vendor"
        ExplorerBarGroup3.Items.AddRange(New Janus.Windows.ExplorerBar.ExplorerBarItem() {ExplorerBarItem21, ExplorerBarItem22, ExplorerBarItem23, ExplorerBarItem24, ExplorerBarItem25, ExplorerBarItem26})
        ExplorerBarGroup3.Key = "VendorInvoices"
        ExplorerBarGroup3.Text = "Vendor Invoices"
        ExplorerBarItem27.Key = "AddInvoice"
        ExplorerBarItem27.Text = "Add Invoice"
        ExplorerBarItem28.Key = "AddMiscCost"
        ExplorerBarItem28.Text = "Add Misc. Cost"
        ExplorerBarItem29.Key = "ReturnMiscCost"
        ExplorerBarItem29.Text = "Return Misc. Cost"
        ExplorerBarItem30.Key = "DeleteMiscCost"
        ExplorerBarItem30.Text = "Delete Misc. Cost"
        ExplorerBarGroup4.Items.AddRange(New Janus.Windows.ExplorerBar.ExplorerBarItem() {ExplorerBarItem27, ExplorerBarItem28, ExplorerBarItem29, ExplorerBarItem30})
        ExplorerBarGroup4.Key = "MiscCosts"
        ExplorerBarGroup4.Text = "Misc. Costs"
        ExplorerBarItem31.Key = "MarkReturned"
        ExplorerBarItem31.Text = "Mark Returned"
        ExplorerBarItem32.Key = "MarkCredited"
        ExplorerBarItem32.Text = "Mark Credited"
        ExplorerBarItem33.Key = "Add"
        ExplorerBarItem33.Text = "Add"
        ExplorerBarItem34.Key = "Delete"
        ExplorerBarItem34.Text = "Delete"
        ExplorerBarItem35.Key = "ReturnPartsToVendor"
        ExplorerBarItem35.Text = "Return Parts to Vendor"
        ExplorerBarGroup5.Items.AddRange(New Janus.Windows.ExplorerBar.ExplorerBarItem() {ExplorerBarItem31, ExplorerBarItem32, ExplorerBarItem33, ExplorerBarItem34, ExplorerBarItem35})
        ExplorerBarGroup5.Key = "Returns"
        ExplorerBarGroup5.Text = "Returns"
        Me.ebarMain.Groups.AddRange(New Janus.Windows.ExplorerBar.ExplorerBarGroup() {ExplorerBarGroup1, ExplorerBarGroup2, ExplorerBarGroup3, ExplorerBarGroup4, ExplorerBarGroup5})
        Me.ebarMain.Location = New System.Drawing.Point(840, 80)
        Me.ebarMain.Name = "ebarMain"
        Me.ebarMain.Size = New System.Drawing.Size(152, 396)
        Me.ebarMain.TabIndex = 6
        '
        'grpStatus
        '
        Me.grpStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpStatus.Controls.Add(Me.lblStatus)
        Me.grpStatus.Controls.Add(Me.cboStatus)
        Me.grpStatus.Controls.Add(Me.Label1)
        Me.grpStatus.Controls.Add(Me.cboCategory)
        Me.grpStatus.Controls.Add(Me.Label2)
        Me.grpStatus.Controls.Add(Me.cboDepartment)
        Me.grpStatus.Controls.Add(Me.Label3)
        Me.grpStatus.Controls.Add(Me.cboProgress)
        Me.grpStatus.Location = New System.Drawing.Point(8, 480)
        Me.grpStatus.Name = "grpStatus"
        Me.grpStatus.Size = New System.Drawing.Size(700, 48)
        Me.grpStatus.TabIndex = 7
        Me.grpStatus.Text = "Workorder"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(8, 20)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(48, 16)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Status"
        '
        'cboStatus
        '
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.Location = New System.Drawing.Point(58, 16)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(100, 21)
        Me.cboStatus.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(166, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Category"
        '
        'cboCategory
        '
        Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategory.Location = New System.Drawing.Point(232, 16)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(100, 21)
        Me.cboCategory.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(340, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Department"
        '
        'cboDepartment
        '
        Me.cboDepartment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDepartment.Location = New System.Drawing.Point(422, 16)
        Me.cboDepartment.Name = "cboDepartment"
        Me.cboDepartment.Size = New System.Drawing.Size(100, 21)
        Me.cboDepartment.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(530, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Progress"
        '
        'cboProgress
        '
        Me.cboProgress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProgress.Location = New System.Drawing.Point(592, 16)
        Me.cboProgress.Name = "cboProgress"
        Me.cboProgress.Size = New System.Drawing.Size(100, 21)
        Me.cboProgress.TabIndex = 7
        '
        'btnOkay
        '
        Me.btnOkay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOkay.Location = New System.Drawing.Point(752, 500)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.Size = New System.Drawing.Size(76, 24)
        Me.btnOkay.TabIndex = 8
        Me.btnOkay.Text = "Okay"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(834, 500)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(76, 24)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApply.Enabled = False
        Me.btnApply.Location = New System.Drawing.Point(916, 500)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(76, 24)
        Me.btnApply.TabIndex = 10
        Me.btnApply.Text = "Apply"
        '
        'cmenuLIOrder
        '
        Me.cmenuLIOrder.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mitemLIOrderNewPOPreferred, Me.mitemLIOrderNewPOAll, Me.mitemLIOrderAddToPO})
        Me.mitemLIOrderNewPOPreferred.Index = 0
        Me.mitemLIOrderNewPOPreferred.Text = "From a Preferred Vendor"
        Me.mitemLIOrderNewPOAll.Index = 1
        Me.mitemLIOrderNewPOAll.Text = "From Any Vendor"
        Me.mitemLIOrderAddToPO.Index = 2
        Me.mitemLIOrderAddToPO.Text = "On an Existing Purchase Order"
        '
        'cmenuLIReturn
        '
        Me.cmenuLIReturn.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mitemLIReturnNotUsed, Me.mitemLIReturnDamaged, Me.mitemLIReturnNotNeeded, Me.mitemLIReturnNotOrdered, Me.mitemLIReturnCoreReturn, Me.mitemLIReturnIncorrectPart, Me.mitemLIReturnPoorQuality, Me.mitemLIReturnPoorFit, Me.mitemLIReturnNotDelivered})
        Me.mitemLIReturnNotUsed.Index = 0
        Me.mitemLIReturnNotUsed.Text = "Not Used"
        Me.mitemLIReturnDamaged.Index = 1
        Me.mitemLIReturnDamaged.Text = "Damaged"
        Me.mitemLIReturnNotNeeded.Index = 2
        Me.mitemLIReturnNotNeeded.Text = "Not Needed"
        Me.mitemLIReturnNotOrdered.Index = 3
        Me.mitemLIReturnNotOrdered.Text = "Not Ordered"
        Me.mitemLIReturnCoreReturn.Index = 4
        Me.mitemLIReturnCoreReturn.Text = "Core Return"
        Me.mitemLIReturnIncorrectPart.Index = 5
        Me.mitemLIReturnIncorrectPart.Text = "Incorrect Part"
        Me.mitemLIReturnPoorQuality.Index = 6
        Me.mitemLIReturnPoorQuality.Text = "Poor Quality"
        Me.mitemLIReturnPoorFit.Index = 7
        Me.mitemLIReturnPoorFit.Text = "Poor Fit"
        Me.mitemLIReturnNotDelivered.Index = 8
        Me.mitemLIReturnNotDelivered.Text = "Not Delivered"
        '
        'cmenuLIReceive
        '
        Me.cmenuLIReceive.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mitemLIReceiveNewVIPreferred, Me.mitemLIReceiveNewVIAll})
        Me.mitemLIReceiveNewVIPreferred.Index = 0
        Me.mitemLIReceiveNewVIPreferred.Text = "From a Preferred Vendor"
        Me.mitemLIReceiveNewVIAll.Index = 1
        Me.mitemLIReceiveNewVIAll.Text = "From Any Vendor"
        '
        'cmenuAddInvoice
        '
        Me.cmenuAddInvoice.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mitemAddVendor, Me.mitemAddPrefVendor})
        Me.mitemAddVendor.Index = 0
        Me.mitemAddVendor.Text = "From Vendor"
        Me.mitemAddPrefVendor.Index = 1
        Me.mitemAddPrefVendor.Text = "From Preferred Vendor"
        '
        'cmenuAddMisc
        '
        Me.cmenuAddMisc.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mitemAddMiscNoVendor, Me.mitemAddMiscVendor, Me.mitemAddMiscPrefVendor})
        Me.mitemAddMiscNoVendor.Index = 0
        Me.mitemAddMiscNoVendor.Text = "No Vendor Specified"
        Me.mitemAddMiscVendor.Index = 1
        Me.mitemAddMiscVendor.Text = "From Vendor"
        Me.mitemAddMiscPrefVendor.Index = 2
        Me.mitemAddMiscPrefVendor.Text = "From Preferred Vendor"
        '
        'cmenuPOSent
        '
        Me.cmenuPOSent.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mitemPOSentPhone, Me.mitemPOSentFax, Me.mitemPOSentEmail, Me.mitemPOSentOther})
        Me.mitemPOSentPhone.Index = 0
        Me.mitemPOSentPhone.Text = "Phone"
        Me.mitemPOSentFax.Index = 1
        Me.mitemPOSentFax.Text = "Fax"
        Me.mitemPOSentEmail.Index = 2
        Me.mitemPOSentEmail.Text = "Email"
        Me.mitemPOSentOther.Index = 3
        Me.mitemPOSentOther.Text = "Other"
        '
        'cmenuAddVendor
        '
        Me.cmenuAddVendor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.QuickAddVendor, Me.AddVendor})
        Me.QuickAddVendor.Index = 0
        Me.QuickAddVendor.Text = "Quick Add Vendor"
        Me.AddVendor.Index = 1
        Me.AddVendor.Text = "Add Vendor"
        '
        'PartsManagement
        '
        Me.formProvider.SetBusinessObject(Me, Nothing)
        Me.ClientSize = New System.Drawing.Size(1000, 532)
        Me.Controls.Add(Me.lblCustInfo)
        Me.Controls.Add(Me.lblInUse)
        Me.Controls.Add(Me.grpView)
        Me.Controls.Add(Me.grpShow)
        Me.Controls.Add(Me.grpPartTypes)
        Me.Controls.Add(Me.gridLines)
        Me.Controls.Add(Me.ebarMain)
        Me.Controls.Add(Me.grpStatus)
        Me.Controls.Add(Me.btnOkay)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnApply)
        Me.formProvider.SetExtendControl(Me, False)
        Me.Location = New System.Drawing.Point(40, 40)
        Me.Name = "PartsManagement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Parts Management"
        Me.grpView.ResumeLayout(False)
        Me.grpShow.ResumeLayout(False)
        Me.grpPartTypes.ResumeLayout(False)
        CType(Me.gridLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ebarMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStatus.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
