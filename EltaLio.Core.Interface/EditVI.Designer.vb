Partial Class EditVI
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
  Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
  Friend WithEvents lblInvoiceNumber As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents gridLines As Janus.Windows.GridEX.GridEX
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents btnOkay As System.Windows.Forms.Button
  Friend WithEvents txtProfitPct As System.Windows.Forms.TextBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents lblInvoiceAmt As System.Windows.Forms.Label
  Friend WithEvents lblInvoiceQty As System.Windows.Forms.Label
  Friend WithEvents txtInvoiceNumber As System.Windows.Forms.TextBox
  Friend WithEvents formProvider As FormProvider
  Friend WithEvents dtpVInvoiceDate As Janus.Windows.CalendarCombo.CalendarCombo
  Friend WithEvents grpVendor As System.Windows.Forms.GroupBox
  Friend WithEvents lblVehicle As System.Windows.Forms.Label
  Friend WithEvents lblCustomer As System.Windows.Forms.Label
  Friend WithEvents lblWorkorder As System.Windows.Forms.Label
  Friend WithEvents lblVendor As System.Windows.Forms.Label
  Friend WithEvents lblVehicleValue As System.Windows.Forms.Label
  Friend WithEvents lblCustomerValue As System.Windows.Forms.Label
  Friend WithEvents lblWorkorderValue As System.Windows.Forms.Label
  Friend WithEvents lblVendorValue As System.Windows.Forms.Label
  Friend WithEvents chkIsDirty As System.Windows.Forms.CheckBox
  Friend WithEvents gridMiscCosts As Janus.Windows.GridEX.GridEX
  Friend WithEvents cmenuLIReturn As System.Windows.Forms.ContextMenu
  Friend WithEvents mitemLIReturnNotUsed As System.Windows.Forms.MenuItem
  Friend WithEvents mitemLIReturnDamaged As System.Windows.Forms.MenuItem
  Friend WithEvents mitemLIReturnNotNeeded As System.Windows.Forms.MenuItem
  Friend WithEvents mitemLIReturnNotOrdered As System.Windows.Forms.MenuItem
  Friend WithEvents mitemLIReturnCoreReturn As System.Windows.Forms.MenuItem
  Friend WithEvents mitemLIReturnIncorrectPart As System.Windows.Forms.MenuItem
  Friend WithEvents mitemLIReturnPoorQuality As System.Windows.Forms.MenuItem
  Friend WithEvents mitemLIReturnPoorFit As System.Windows.Forms.MenuItem
  Friend WithEvents ebarMain As Janus.Windows.ExplorerBar.ExplorerBar
  Friend WithEvents mitemLIReturnNotDelivered As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ExplorerBarGroup1 As Janus.Windows.ExplorerBar.ExplorerBarGroup = New Janus.Windows.ExplorerBar.ExplorerBarGroup
        Dim ExplorerBarItem7 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem8 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem9 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem10 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem11 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem12 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim ExplorerBarItem13 As Janus.Windows.ExplorerBar.ExplorerBarItem = New Janus.Windows.ExplorerBar.ExplorerBarItem
        Dim GridEXLayout7 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout9 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EditVI))
        Me.grpDetails = New System.Windows.Forms.GroupBox
        Me.dtpVInvoiceDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.lblInvoiceQty = New System.Windows.Forms.Label
        Me.lblInvoiceAmt = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtProfitPct = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtInvoiceNumber = New System.Windows.Forms.TextBox
        Me.lblInvoiceNumber = New System.Windows.Forms.Label
        Me.gridLines = New Janus.Windows.GridEX.GridEX
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOkay = New System.Windows.Forms.Button
        Me.formProvider = New FormProvider(Me.components)
        Me.grpVendor = New System.Windows.Forms.GroupBox
        Me.lblVehicle = New System.Windows.Forms.Label
        Me.lblCustomer = New System.Windows.Forms.Label
        Me.lblWorkorder = New System.Windows.Forms.Label
        Me.lblVendor = New System.Windows.Forms.Label
        Me.lblVehicleValue = New System.Windows.Forms.Label
        Me.lblCustomerValue = New System.Windows.Forms.Label
        Me.lblWorkorderValue = New System.Windows.Forms.Label
        Me.lblVendorValue = New System.Windows.Forms.Label
        Me.chkIsDirty = New System.Windows.Forms.CheckBox
        Me.gridMiscCosts = New Janus.Windows.GridEX.GridEX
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
        Me.ebarMain = New Janus.Windows.ExplorerBar.ExplorerBar
        Me.grpDetails.SuspendLayout()
        CType(Me.gridLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpVendor.SuspendLayout()
        CType(Me.gridMiscCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ebarMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.dtpVInvoiceDate)
        Me.grpDetails.Controls.Add(Me.lblInvoiceQty)
        Me.grpDetails.Controls.Add(Me.lblInvoiceAmt)
        Me.grpDetails.Controls.Add(Me.Label4)
        Me.grpDetails.Controls.Add(Me.Label3)
        Me.grpDetails.Controls.Add(Me.txtProfitPct)
        Me.grpDetails.Controls.Add(Me.Label2)
        Me.grpDetails.Controls.Add(Me.Label1)
        Me.grpDetails.Controls.Add(Me.txtInvoiceNumber)
        Me.grpDetails.Controls.Add(Me.lblInvoiceNumber)
        Me.grpDetails.Location = New System.Drawing.Point(8, 8)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(244, 116)
        Me.grpDetails.TabIndex = 0
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Vendor Invoice Information"
        '
        'dtpVInvoiceDate
        '
        Me.dtpVInvoiceDate.DropDownCalendar.FirstMonth = New Date(2008, 2, 1, 0, 0, 0, 0)
        Me.dtpVInvoiceDate.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.dtpVInvoiceDate.DropDownCalendar.Name = ""
        Me.dtpVInvoiceDate.DropDownCalendar.Size = New System.Drawing.Size(166, 169)
        Me.dtpVInvoiceDate.DropDownCalendar.TabIndex = 0
        Me.dtpVInvoiceDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.dtpVInvoiceDate.Location = New System.Drawing.Point(84, 40)
        Me.dtpVInvoiceDate.Name = "dtpVInvoiceDate"
        Me.dtpVInvoiceDate.Size = New System.Drawing.Size(112, 20)
        Me.dtpVInvoiceDate.TabIndex = 3
        Me.dtpVInvoiceDate.Value = New Date(2004, 6, 23, 0, 0, 0, 0)
        '
        'lblInvoiceQty
        '
        Me.lblInvoiceQty.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInvoiceQty.Location = New System.Drawing.Point(180, 88)
        Me.lblInvoiceQty.Name = "lblInvoiceQty"
        Me.lblInvoiceQty.Size = New System.Drawing.Size(40, 20)
        Me.lblInvoiceQty.TabIndex = 9
        Me.lblInvoiceQty.Text = "0.00"
        Me.lblInvoiceQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblInvoiceAmt
        '
        Me.lblInvoiceAmt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInvoiceAmt.Location = New System.Drawing.Point(84, 88)
        Me.lblInvoiceAmt.Name = "lblInvoiceAmt"
        Me.lblInvoiceAmt.Size = New System.Drawing.Size(56, 20)
        Me.lblInvoiceAmt.TabIndex = 7
        Me.lblInvoiceAmt.Text = "0.00"
        Me.lblInvoiceAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(148, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(22, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Qty"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Invoice Amt"
        '
        'txtProfitPct
        '
        Me.txtProfitPct.Location = New System.Drawing.Point(84, 64)
        Me.txtProfitPct.Name = "txtProfitPct"
        Me.txtProfitPct.Size = New System.Drawing.Size(36, 20)
        Me.txtProfitPct.TabIndex = 5
        Me.txtProfitPct.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Profit %"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Invoice Date"
        '
        'txtInvoiceNumber
        '
        Me.txtInvoiceNumber.Location = New System.Drawing.Point(84, 16)
        Me.txtInvoiceNumber.Name = "txtInvoiceNumber"
        Me.txtInvoiceNumber.Size = New System.Drawing.Size(144, 20)
        Me.txtInvoiceNumber.TabIndex = 1
        Me.txtInvoiceNumber.Text = ""
        '
        'lblInvoiceNumber
        '
        Me.lblInvoiceNumber.AutoSize = True
        Me.lblInvoiceNumber.Location = New System.Drawing.Point(16, 20)
        Me.lblInvoiceNumber.Name = "lblInvoiceNumber"
        Me.lblInvoiceNumber.Size = New System.Drawing.Size(49, 16)
        Me.lblInvoiceNumber.TabIndex = 0
        Me.lblInvoiceNumber.Text = "Invoice #"
        '
        'gridLines
        '
        Me.gridLines.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gridLines.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GridEXLayout7.LayoutString = "<GridEXLayoutData><RootTable><Caption>Received Lines</Caption><Columns Collectio" & _
        "n=""true""><Column0 ID=""LineNumber""><Caption>#</Caption><DataMember>LineNumber</D" & _
        "ataMember><Key>LineNumber</Key><Position>0</Position><Width>27</Width></Column0>" & _
        "<Column1 ID=""QtyReceived""><Caption>Qty</Caption><DataMember>QtyReceived</DataMem" & _
        "ber><HeaderAlignment>Far</HeaderAlignment><Key>QtyReceived</Key><Position>1</Posi" & _
        "tion><TextAlignment>Far</TextAlignment><Width>34</Width></Column1><Column2 ID=""L" & _
        "ist""><Caption>Ea. List</Caption><DataMember>List</DataMember><FormatString>0.00</" & _
        "FormatString><HeaderAlignment>Far</HeaderAlignment><Key>List</Key><Position>2</Po" & _
        "sition><TextAlignment>Far</TextAlignment><Width>47</Width></Column2><Column3 ID=""" & _
        "Cost""><Caption>Ea. Cost</Caption><DataMember>Cost</DataMember><FormatString>0.00<" & _
        "/FormatString><HeaderAlignment>Far</HeaderAlignment><Key>Cost</Key><Position>3</Po" & _
        "sition><TextAlignment>Far</TextAlignment><Width>52</Width></Column3><Column4 ID=""" & _
        "GLCode""><Caption>Code</Caption><DataMember>GLCode</DataMember><Key>GLCode</Key><P" & _
        "osition>4</Position><Selectable>False</Selectable><Width>35</Width></Column4><Col" & _
        "umn5 ID=""Description""><Caption>Description</Caption><DataMember>Description</Dat" & _
        "aMember><Key>Description</Key><Position>5</Position><Width>94</Width></Column5><C" & _
        "olumn6 ID=""PartNumber""><Caption>Part #</Caption><DataMember>PartNumber</DataMemb" & _
        "er><Key>PartNumber</Key><Position>6</Position><Width>77</Width></Column6><Column7" & _
        " ID=""LIAmount""><Caption>LI Amt</Caption><DataMember>LIAmount</DataMember><Format" & _
        "String>0.00</FormatString><HeaderAlignment>Far</HeaderAlignment><Key>LIAmount</Ke" & _
        "y><LineAlignment>Far</LineAlignment><Position>7</Position><Selectable>False</Sele" & _
        "ctable><TextAlignment>Far</TextAlignment><Width>42</Width></Column7><Column8 ID=""" & _
        "AdjPct""><Caption>Adj Pct%</Caption><DataMember>AdjustmentPercent</DataMember><For" & _
        "matString>0%</FormatString><Key>AdjPct</Key><LineAlignment>Far</LineAlignment><Pos" & _
        "ition>8</Position><Selectable>False</Selectable><TextAlignment>Far</TextAlignment>" & _
        "<Width>55</Width></Column8><Column9 ID=""ExtendedCost""><Caption>Ex. Cost</Captio" & _
        "n><DataMember>ExtendedCost</DataMember><FormatString>0.00</FormatString><HeaderAli" & _
        "gnment>Far</HeaderAlignment><Key>ExtendedCost</Key><LineAlignment>Far</LineAlignme" & _
        "nt><Position>9</Position><Selectable>False</Selectable><TextAlignment>Far</TextAli" & _
        "gnment><Width>52</Width></Column9><Column10 ID=""Profit""><Caption>Profit</Caption" & _
        "><CellToolTip>UseCellToolTipText</CellToolTip><CellToolTipText>Profit = ( Line Ite" & _
        "m Amount - Adjustment Percent ) - Extended Cost</CellToolTipText><DataMember>Profi" & _
        "t</DataMember><FormatString>0.00</FormatString><HeaderAlignment>Far</HeaderAlignme" & _
        "nt><Key>Profit</Key><Position>10</Position><Selectable>False</Selectable><TextAlig" & _
        "nment>Far</TextAlignment><Width>42</Width></Column10><Column11 ID=""ProfitPercent""" & _
        "><Caption>Profit %</Caption><CellToolTip>UseCellToolTipText</CellToolTip><CellTool" & _
        "TipText>Profit Percent = Profit / ( Line Item Amount - Adjustment Percent )</CellT" & _
        "oolTipText><DataMember>ProfitPercent</DataMember><FormatString>0%</FormatString><H" & _
        "eaderAlignment>Far</HeaderAlignment><Key>ProfitPercent</Key><Position>11</Positio" & _
        "n><Selectable>False</Selectable><TextAlignment>Far</TextAlignment><Width>48</Width" & _
        "></Column11><Column12 ID=""IsReturned""><Caption>Returned</Caption><DataMember>IsRe" & _
        "turned</DataMember><Key>IsReturned</Key><Position>12</Position><Selectable>False</" & _
        "Selectable><Width>56</Width></Column12></Columns><FormatConditions Collection=""tr" & _
        "ue""><Condition0 ID=""NoLIRecord""><FormatStyle><ForeColor>Firebrick</ForeColor></" & _
        "FormatStyle><Key>NoLIRecord</Key><FilterCondition><ColumnIndex>7</ColumnIndex><Va" & _
        "lue1>0</Value1></FilterCondition></Condition0><Condition1 ID=""IsReturned""><ColIn" & _
        "dex>12</ColIndex><FormatStyle><ForeColor>GrayText</ForeColor></FormatStyle><Value1" & _
        ">-1</Value1><Key>IsReturned</Key><FilterCondition><ColumnIndex>12</ColumnIndex><Va" & _
        "lue1>TRUE</Value1></FilterCondition></Condition1></FormatConditions><GroupConditi" & _
        "on ID="""" /><TableHeader>True</TableHeader></RootTable></GridEXLayoutData>"
        Me.gridLines.DesignTimeLayout = GridEXLayout7
        Me.gridLines.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gridLines.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gridLines.GroupByBoxVisible = False
        Me.gridLines.Location = New System.Drawing.Point(8, 128)
        Me.gridLines.Name = "gridLines"
        Me.gridLines.NewRowPosition = Janus.Windows.GridEX.NewRowPosition.BottomRow
        Me.gridLines.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gridLines.Size = New System.Drawing.Size(692, 172)
        Me.gridLines.TabIndex = 2
        Me.gridLines.TableHeaderFormatStyle.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gridLines.ThemedAreas = Janus.Windows.GridEX.ThemedArea.None
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(760, 414)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'btnOkay
        '
        Me.btnOkay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOkay.Location = New System.Drawing.Point(680, 414)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.TabIndex = 3
        Me.btnOkay.Text = "Okay"
        '
        'grpVendor
        '
        Me.grpVendor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpVendor.BackColor = System.Drawing.SystemColors.Control
        Me.grpVendor.Controls.Add(Me.lblVehicle)
        Me.grpVendor.Controls.Add(Me.lblCustomer)
        Me.grpVendor.Controls.Add(Me.lblWorkorder)
        Me.grpVendor.Controls.Add(Me.lblVendor)
        Me.grpVendor.Controls.Add(Me.lblVehicleValue)
        Me.grpVendor.Controls.Add(Me.lblCustomerValue)
        Me.grpVendor.Controls.Add(Me.lblWorkorderValue)
        Me.grpVendor.Controls.Add(Me.lblVendorValue)
        Me.grpVendor.Location = New System.Drawing.Point(260, 8)
        Me.grpVendor.Name = "grpVendor"
        Me.grpVendor.Size = New System.Drawing.Size(440, 116)
        Me.grpVendor.TabIndex = 6
        Me.grpVendor.TabStop = False
        Me.grpVendor.Text = "Workorder Information"
        '
        'lblVehicle
        '
        Me.lblVehicle.AutoSize = True
        Me.lblVehicle.Location = New System.Drawing.Point(12, 92)
        Me.lblVehicle.Name = "lblVehicle"
        Me.lblVehicle.Size = New System.Drawing.Size(45, 16)
        Me.lblVehicle.TabIndex = 6
        Me.lblVehicle.Text = "Vehicle:"
        '
        'lblCustomer
        '
        Me.lblCustomer.AutoSize = True
        Me.lblCustomer.Location = New System.Drawing.Point(12, 68)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(56, 16)
        Me.lblCustomer.TabIndex = 4
        Me.lblCustomer.Text = "Customer:"
        '
        'lblWorkorder
        '
        Me.lblWorkorder.AutoSize = True
        Me.lblWorkorder.Location = New System.Drawing.Point(12, 44)
        Me.lblWorkorder.Name = "lblWorkorder"
        Me.lblWorkorder.Size = New System.Drawing.Size(60, 16)
        Me.lblWorkorder.TabIndex = 2
        Me.lblWorkorder.Text = "Workorder:"
        '
        'lblVendor
        '
        Me.lblVendor.Location = New System.Drawing.Point(12, 20)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(60, 16)
        Me.lblVendor.TabIndex = 0
        Me.lblVendor.Text = "Vendor:"
        '
        'lblVehicleValue
        '
        Me.lblVehicleValue.AutoSize = True
        Me.lblVehicleValue.Location = New System.Drawing.Point(72, 92)
        Me.lblVehicleValue.Name = "lblVehicleValue"
        Me.lblVehicleValue.Size = New System.Drawing.Size(0, 16)
        Me.lblVehicleValue.TabIndex = 7
        '
        'lblCustomerValue
        '
        Me.lblCustomerValue.AutoSize = True
        Me.lblCustomerValue.Location = New System.Drawing.Point(72, 68)
        Me.lblCustomerValue.Name = "lblCustomerValue"
        Me.lblCustomerValue.Size = New System.Drawing.Size(0, 16)
        Me.lblCustomerValue.TabIndex = 5
        '
        'lblWorkorderValue
        '
        Me.lblWorkorderValue.AutoSize = True
        Me.lblWorkorderValue.Location = New System.Drawing.Point(72, 44)
        Me.lblWorkorderValue.Name = "lblWorkorderValue"
        Me.lblWorkorderValue.Size = New System.Drawing.Size(0, 16)
        Me.lblWorkorderValue.TabIndex = 3
        '
        'lblVendorValue
        '
        Me.lblVendorValue.AutoSize = True
        Me.lblVendorValue.Location = New System.Drawing.Point(72, 20)
        Me.lblVendorValue.Name = "lblVendorValue"
        Me.lblVendorValue.Size = New System.Drawing.Size(0, 16)
        Me.lblVendorValue.TabIndex = 1
        '
        'chkIsDirty
        '
        Me.chkIsDirty.Enabled = False
        Me.chkIsDirty.Location = New System.Drawing.Point(8, 372)
        Me.chkIsDirty.Name = "chkIsDirty"
        Me.chkIsDirty.Size = New System.Drawing.Size(0, 0)
        Me.chkIsDirty.TabIndex = 7
        Me.chkIsDirty.Text = "CheckBox1"
        '
        'gridMiscCosts
        '
        Me.gridMiscCosts.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gridMiscCosts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridMiscCosts.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gridMiscCosts.DelayEditionOnClick = True
        Me.gridMiscCosts.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gridMiscCosts.FilterRowFormatStyle.BackColor = System.Drawing.SystemColors.Control
        Me.gridMiscCosts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gridMiscCosts.GroupByBoxVisible = False
        Me.gridMiscCosts.Hierarchical = True
        GridEXLayout9.IsCurrentLayout = True
        GridEXLayout9.Key = "MiscCosts"
        GridEXLayout9.LayoutString = "<GridEXLayoutData><RootTable><Caption>Misc. Costs</Caption><Columns Collection=""" & _
        "true""><Column0 ID=""Date""><Caption>Date</Caption><DataMember>Date</DataMember><Ke" & _
        "y>Date</Key><Position>0</Position><Selectable>False</Selectable><Width>65</Width>" & _
        "</Column0><Column1 ID=""Description""><Caption>Description</Caption><DataMember>De" & _
        "scription</DataMember><Key>Description</Key><Position>1</Position><Selectable>Fal" & _
        "se</Selectable><Width>144</Width></Column1><Column2 ID=""PartNumber""><Caption>Par" & _
        "t #</Caption><DataMember>PartNumber</DataMember><Key>PartNumber</Key><Position>2<" & _
        "/Position><Selectable>False</Selectable><Width>103</Width></Column2><Column3 ID=""" & _
        "GLCode""><Caption>Code</Caption><DataMember>GLCode</DataMember><Key>GLCode</Key><P" & _
        "osition>3</Position><Selectable>False</Selectable><Width>35</Width></Column3><Col" & _
        "umn4 ID=""Qty""><Caption>Qty</Caption><DataMember>Qty</DataMember><FormatString>0." & _
        "00</FormatString><HeaderAlignment>Far</HeaderAlignment><Key>Qty</Key><Position>4<" & _
        "/Position><TextAlignment>Far</TextAlignment><Width>33</Width></Column4><Column5 I" & _
        "D=""Cost""><Caption>Ea. Cost</Caption><DataMember>Cost</DataMember><FormatString>0" & _
        ".00</FormatString><HeaderAlignment>Far</HeaderAlignment><Key>Cost</Key><Position>" & _
        "5</Position><TextAlignment>Far</TextAlignment><Width>51</Width></Column5><Column6" & _
        " ID=""List""><Caption>Ea. List</Caption><DataMember>List</DataMember><FormatString" & _
        ">0.00</FormatString><HeaderAlignment>Far</HeaderAlignment><Key>List</Key><Positio" & _
        "n>6</Position><TextAlignment>Far</TextAlignment><Width>47</Width></Column6><Colum" & _
        "n7 ID=""VendorName""><Caption>Vendor</Caption><DataMember>VendorName</DataMember><" & _
        "Key>VendorName</Key><Position>7</Position><Selectable>False</Selectable><Visible>" & _
        "False</Visible><Width>82</Width></Column7><Column8 ID=""InvoiceNumber""><Caption>I" & _
        "nvoice</Caption><DataMember>InvoiceNumber</DataMember><Key>InvoiceNumber</Key><Pos" & _
        "ition>8</Position><Selectable>False</Selectable><Width>72</Width></Column8><Colum" & _
        "n9 ID=""IsReturned""><Caption>Returned</Caption><DataMember>IsReturned</DataMember>" & _
        "<Key>IsReturned</Key><Position>9</Position><Selectable>False</Selectable><Width>5" & _
        "6</Width></Column9></Columns><DataMember>OtherCosts</DataMember><FormatConditions " & _
        "Collection=""true""><Condition0 ID=""IsReturned""><ColIndex>9</ColIndex><FormatStyle" & _
        "><ForeColor>GrayText</ForeColor></FormatStyle><Value1>-1</Value1><Key>IsReturned</" & _
        "Key><FilterCondition><ColumnIndex>9</ColumnIndex><Value1>TRUE</Value1></FilterCondi" & _
        "tion></Condition0></FormatConditions><GroupCondition ID="""" /><Key>OtherCosts</Key>" & _
        "<SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>8</ColIndex></SortK" & _
        "ey0></SortKeys><TableHeader>True</TableHeader><TableHeaderFormatStyle><BackColor>" & _
        "ControlDark</BackColor></TableHeaderFormatStyle></RootTable><RowWithErrorsFormatS" & _
        "tyle><PredefinedStyle>RowWithErrorsFormatStyle</PredefinedStyle></RowWithErrorsFo" & _
        "rmatStyle><LinkFormatStyle><PredefinedStyle>LinkFormatStyle</PredefinedStyle></Li" & _
        "nkFormatStyle><CardCaptionFormatStyle><PredefinedStyle>CardCaptionFormatStyle</Pr" & _
        "edefinedStyle></CardCaptionFormatStyle><FilterRowFormatStyle><BackColor>Control</" & _
        "BackColor><PredefinedStyle>FilterRowFormatStyle</PredefinedStyle></FilterRowFormat" & _
        "Style><GroupByBoxInfoFormatStyle><PredefinedStyle>GroupByBoxInfoFormatStyle</Prede" & _
        "finedStyle></GroupByBoxInfoFormatStyle><GroupRowFormatStyle><PredefinedStyle>Group" & _
        "RowFormatStyle</PredefinedStyle></GroupRowFormatStyle><HeaderFormatStyle><Predefin" & _
        "edStyle>HeaderFormatStyle</PredefinedStyle></HeaderFormatStyle><PreviewRowFormatSt" & _
        "yle><PredefinedStyle>PreviewRowFormatStyle</PredefinedStyle></PreviewRowFormatStyl" & _
        "e><RowFormatStyle><PredefinedStyle>RowFormatStyle</PredefinedStyle></RowFormatStyl" & _
        "e><SelectedFormatStyle><BackColorAlphaMode>Opaque</BackColorAlphaMode><Predefined" & _
        "Style>SelectedFormatStyle</PredefinedStyle><BackgroundGradientMode>Solid</Backgrou" & _
        "ndGradientMode></SelectedFormatStyle><SelectedInactiveFormatStyle><PredefinedStyle" & _
        ">SelectedInactiveFormatStyle</PredefinedStyle></SelectedInactiveFormatStyle><Total" & _
        "RowFormatStyle><BackColor>Control</BackColor><PredefinedStyle>TotalRowFormatStyle<" & _
        "/PredefinedStyle></TotalRowFormatStyle><WatermarkImage /><ThemedAreas>None</Theme" & _
        "dAreas><Font>Microsoft Sans Serif, 8.25pt</Font><VisualStyle>Standard</VisualStyle" & _
        "><AllowDelete>True</AllowDelete><GroupByBoxVisible>False</GroupByBoxVisible><Hiera" & _
        "rchical>True</Hierarchical><RowHeaders>True</RowHeaders><SelectionMode>MultipleSe" & _
        "lectionSameTable</SelectionMode><DelayEditionOnClick>True</DelayEditionOnClick></G" & _
        "ridEXLayoutData>"
        Me.gridMiscCosts.Layouts.AddRange(New Janus.Windows.GridEX.GridEXLayout() {GridEXLayout9})
        Me.gridMiscCosts.Location = New System.Drawing.Point(7, 308)
        Me.gridMiscCosts.Name = "gridMiscCosts"
        Me.gridMiscCosts.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gridMiscCosts.SelectedFormatStyle.BackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.Additive
        Me.gridMiscCosts.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical
        Me.gridMiscCosts.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelectionSameTable
        Me.gridMiscCosts.Size = New System.Drawing.Size(693, 100)
        Me.gridMiscCosts.TabIndex = 9
        Me.gridMiscCosts.ThemedAreas = Janus.Windows.GridEX.ThemedArea.None
        Me.gridMiscCosts.TotalRowFormatStyle.BackColor = System.Drawing.SystemColors.Control
        '
        'cmenuLIReturn
        '
        Me.cmenuLIReturn.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mitemLIReturnNotUsed, Me.mitemLIReturnDamaged, Me.mitemLIReturnNotNeeded, Me.mitemLIReturnNotOrdered, Me.mitemLIReturnCoreReturn, Me.mitemLIReturnIncorrectPart, Me.mitemLIReturnPoorQuality, Me.mitemLIReturnPoorFit, Me.mitemLIReturnNotDelivered})
        '
        'mitemLIReturnNotUsed
        '
        Me.mitemLIReturnNotUsed.Index = 0
        Me.mitemLIReturnNotUsed.Text = "Not Used"
        '
        'mitemLIReturnDamaged
        '
        Me.mitemLIReturnDamaged.Index = 1
        Me.mitemLIReturnDamaged.Text = "Damaged"
        '
        'mitemLIReturnNotNeeded
        '
        Me.mitemLIReturnNotNeeded.Index = 2
        Me.mitemLIReturnNotNeeded.Text = "Not Needed"
        '
        'mitemLIReturnNotOrdered
        '
        Me.mitemLIReturnNotOrdered.Index = 3
        Me.mitemLIReturnNotOrdered.Text = "Not Ordered"
        '
        'mitemLIReturnCoreReturn
        '
        Me.mitemLIReturnCoreReturn.Index = 4
        Me.mitemLIReturnCoreReturn.Text = "Core Return"
        '
        'mitemLIReturnIncorrectPart
        '
        Me.mitemLIReturnIncorrectPart.Index = 5
        Me.mitemLIReturnIncorrectPart.Text = "Incorrect Part"
        '
        'mitemLIReturnPoorQuality
        '
        Me.mitemLIReturnPoorQuality.Index = 6
        Me.mitemLIReturnPoorQuality.Text = "Poor Quality"
        '
        'mitemLIReturnPoorFit
        '
        Me.mitemLIReturnPoorFit.Index = 7
        Me.mitemLIReturnPoorFit.Text = "Poor Fit"
        '
        'mitemLIReturnNotDelivered
        '
        Me.mitemLIReturnNotDelivered.Index = 8
        Me.mitemLIReturnNotDelivered.Text = "Not Delivered"
        '
        'ebarMain
        '
        Me.ebarMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ebarMain.BackColor = System.Drawing.SystemColors.Control
        Me.ebarMain.BorderStyle = Janus.Windows.ExplorerBar.BorderStyle.Sunken
        ExplorerBarGroup1.Expandable = False
        ExplorerBarItem7.Key = "AddLine"
        ExplorerBarItem7.Text = "Add Line from WO"
        ExplorerBarItem8.Key = "AddNewLine"
        ExplorerBarItem8.Text = "Add New Line"
        ExplorerBarItem9.Key = "BackOrder"
        ExplorerBarItem9.Text = "Backorder Line"
        ExplorerBarItem10.Key = "Return"
        ExplorerBarItem10.Text = "Return Line"
        ExplorerBarItem11.Key = "AddOtherCost"
        ExplorerBarItem11.Text = "Add Other Cost"
        ExplorerBarItem12.Key = "ReturnOther"
        ExplorerBarItem12.Text = "Return Other Cost"
        ExplorerBarItem13.Key = "ConvertOther"
        ExplorerBarItem13.Text = "Convert Other Cost"
        ExplorerBarGroup1.Items.AddRange(New Janus.Windows.ExplorerBar.ExplorerBarItem() {ExplorerBarItem7, ExplorerBarItem8, ExplorerBarItem9, ExplorerBarItem10, ExplorerBarItem11, ExplorerBarItem12, ExplorerBarItem13})
        ExplorerBarGroup1.Key = "VendorInvoice"
        ExplorerBarGroup1.Text = "Vendor Invoice"
        Me.ebarMain.Groups.AddRange(New Janus.Windows.ExplorerBar.ExplorerBarGroup() {ExplorerBarGroup1})
        Me.ebarMain.GroupsFormatStyle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ebarMain.GroupsFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ebarMain.GroupsFormatStyle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ebarMain.HoverItemFormatStyle.FontUnderline = Janus.Windows.ExplorerBar.TriState.True
        Me.ebarMain.ItemsFormatStyle.BackColor = System.Drawing.SystemColors.Control
        Me.ebarMain.ItemsFormatStyle.Blend = 0.55!
        Me.ebarMain.ItemsFormatStyle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ebarMain.LeftMargin = 0
        Me.ebarMain.Location = New System.Drawing.Point(704, 12)
        Me.ebarMain.Name = "ebarMain"
        Me.ebarMain.RightMargin = 0
        Me.ebarMain.Size = New System.Drawing.Size(132, 396)
        Me.ebarMain.TabIndex = 16
        Me.ebarMain.Text = "ExplorerBar1"
        Me.ebarMain.ThemedAreas = Janus.Windows.ExplorerBar.ThemedArea.None
        Me.ebarMain.TopMargin = 0
        '
        'EditVI
        '
        Me.AcceptButton = Me.btnOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.formProvider.SetBusinessObject(Me, Nothing)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(842, 444)
        Me.Controls.Add(Me.ebarMain)
        Me.Controls.Add(Me.gridMiscCosts)
        Me.Controls.Add(Me.chkIsDirty)
        Me.Controls.Add(Me.grpVendor)
        Me.Controls.Add(Me.btnOkay)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.gridLines)
        Me.Controls.Add(Me.grpDetails)
        Me.formProvider.SetExtendControl(Me, False)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditVI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Vendor Invoice"
        Me.grpDetails.ResumeLayout(False)
        CType(Me.gridLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpVendor.ResumeLayout(False)
        CType(Me.gridMiscCosts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ebarMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
