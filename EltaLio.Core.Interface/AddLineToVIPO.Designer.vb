<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddLineToVIPO
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents gridLines As Janus.Windows.GridEX.GridEX

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridEX_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AddLineToVIPO))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.gridLines = New Janus.Windows.GridEX.GridEX
        CType(Me.gridLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(486, 362)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(402, 362)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Add"
        '
        'gridLines
        '
        Me.gridLines.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.gridLines.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GridEX_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""LineNumber""><Caption>Line #</Caption><DataMember>LineNumber</DataMember><Key>LineNumber</Key><Position>0</Position><Width>39</Width></Column0><Column1 ID=""Description""><Caption>Description</Caption><DataMember>Description</DataMember><Key>Description</Key><Position>1</Position><Width>104</Width></Column1><Column2 ID=""PartNumber""><Caption>Part Number</Caption><DataMember>PartNumber</DataMember><Key>PartNumber</Key><Position>2</Position><Width>92</Width></Column2><Column3 ID=""GLCode""><Caption>Code</Caption><DataMember>GLCode1</DataMember><Key>GLCode</Key><Position>3</Position><Width>37</Width></Column3><Column4 ID=""Type""><Caption>Type</Caption><DataMember>Type</DataMember><Key>Type</Key><Position>4</Position><Width>68</Width></Column4><Column5 ID=""LineQty1""><Caption>Qty</Caption><DataMember>LineQty1</DataMember><FormatString>0.00</FormatString><HeaderAlignment>Far</HeaderAlignment><Key>LineQty1</Key><Position>5</Position><TextAlignment>Far</TextAlignment><Width>40</Width></Column5><Column6 ID=""LineEach1""><Caption>Each</Caption><DataMember>LineEach1</DataMember><FormatString>0.00</FormatString><HeaderAlignment>Far</HeaderAlignment><Key>LineEach1</Key><Position>6</Position><TextAlignment>Far</TextAlignment><Width>46</Width></Column6><Column7 ID=""Operation""><Caption>Operation</Caption><DataMember>Operation</DataMember><Key>Operation</Key><Position>7</Position><Width>87</Width></Column7><Column8 ID=""InvoiceNumber""><Caption>Inv #</Caption><DataMember>InvoiceNumber</DataMember><Key>InvoiceNumber</Key><Position>8</Position><Visible>False</Visible></Column8></Columns><DataMember>Lineitems</DataMember><GroupCondition ID="""" /></RootTable></GridEXLayoutData>"
        Me.gridLines.DesignTimeLayout = GridEX_DesignTimeLayout
        Me.gridLines.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gridLines.FilterMode = Janus.Windows.GridEX.FilterMode.Manual
        Me.gridLines.FilterRowFormatStyle.BackColor = System.Drawing.SystemColors.Control
        Me.gridLines.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridLines.GroupByBoxVisible = False
        Me.gridLines.Location = New System.Drawing.Point(8, 8)
        Me.gridLines.Name = "gridLines"
        Me.gridLines.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.gridLines.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.gridLines.Size = New System.Drawing.Size(552, 348)
        Me.gridLines.TabIndex = 2
        Me.gridLines.ThemedAreas = Janus.Windows.GridEX.ThemedArea.None
        '
        'AddLineToVIPO
        '
        Me.AcceptButton = Me.btnAdd
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(570, 392)
        Me.Controls.Add(Me.gridLines)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AddLineToVIPO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Lines to Vendor Invoice"
        CType(Me.gridLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
