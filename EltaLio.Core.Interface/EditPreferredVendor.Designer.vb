<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditPreferredVendor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnOkay As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EditPreferredVendor))
		Me.gridVendors = New Janus.Windows.GridEX.GridEX
		Me.btnOkay = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnApply = New System.Windows.Forms.Button
		Me.cmdCleanPreferredVendorList = New System.Windows.Forms.Button
		Me.cmdNukeVehicleMake = New System.Windows.Forms.Button
		CType(Me.gridVendors, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'gridVendors
		'
		Me.gridVendors.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
		Me.gridVendors.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
		Me.gridVendors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""VehicleMake" & _
			"""><Caption>Vehicle Make</Caption><DataMember>VehicleMake</DataMember><Key>Vehicl" & _
			"eMake</Key><Position>0</Position><Selectable>False</Selectable><Width>139</Width>" & _
			"</Column0><Column1 ID=""Vendor""><Caption>Vendor</Caption><DataMember>Vendor</Dat" & _
			"aMember><Key>Vendor</Key><Position>1</Position><Selectable>False</Selectable><Wid" & _
			"th>266</Width></Column1></Columns><GroupCondition ID="""" /><Key>Preferred Vendor" & _
			"s</Key></RootTable></GridEXLayoutData>"
		Me.gridVendors.DesignTimeLayout = GridEXLayout1
		Me.gridVendors.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Flat
		Me.gridVendors.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.gridVendors.GroupByBoxVisible = False
		Me.gridVendors.Location = New System.Drawing.Point(8, 8)
		Me.gridVendors.Name = "gridVendors"
		Me.gridVendors.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
		Me.gridVendors.SelectedFormatStyle.BackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.Translucent
		Me.gridVendors.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Light
		Me.gridVendors.Size = New System.Drawing.Size(444, 348)
		Me.gridVendors.TabIndex = 4
		Me.gridVendors.ThemedAreas = Janus.Windows.GridEX.ThemedArea.None
		'
		'btnOkay
		'
		Me.btnOkay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnOkay.Location = New System.Drawing.Point(223, 364)
		Me.btnOkay.Name = "btnOkay"
		Me.btnOkay.TabIndex = 6
		Me.btnOkay.Text = "Okay"
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(300, 364)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.TabIndex = 5
		Me.btnCancel.Text = "Cancel"
		'
		'btnApply
		'
		Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnApply.Enabled = False
		Me.btnApply.Location = New System.Drawing.Point(377, 364)
		Me.btnApply.Name = "btnApply"
		Me.btnApply.TabIndex = 7
		Me.btnApply.Text = "Apply"
		'
		'cmdCleanPreferredVendorList
		'
		Me.cmdCleanPreferredVendorList.Location = New System.Drawing.Point(8, 364)
		Me.cmdCleanPreferredVendorList.Name = "cmdCleanPreferredVendorList"
		Me.cmdCleanPreferredVendorList.TabIndex = 8
		Me.cmdCleanPreferredVendorList.Text = "Clean"
		'
		'cmdNukeVehicleMake
		'
		Me.cmdNukeVehicleMake.Location = New System.Drawing.Point(85, 364)
		Me.cmdNukeVehicleMake.Name = "cmdNukeVehicleMake"
		Me.cmdNukeVehicleMake.Size = New System.Drawing.Size(136, 23)
		Me.cmdNukeVehicleMake.TabIndex = 9
		Me.cmdNukeVehicleMake.Text = "Remove Vehicle Make"
		Me.cmdNukeVehicleMake.Visible = False
		'
		'EditPreferredVendor
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(460, 394)
		Me.Controls.Add(Me.cmdNukeVehicleMake)
		Me.Controls.Add(Me.cmdCleanPreferredVendorList)
		Me.Controls.Add(Me.btnApply)
		Me.Controls.Add(Me.btnOkay)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.gridVendors)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "EditPreferredVendor"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Edit Preferred Vendor List"
		CType(Me.gridVendors, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents btnApply As System.Windows.Forms.Button
	Friend WithEvents gridVendors As Janus.Windows.GridEX.GridEX
	Friend WithEvents cmdCleanPreferredVendorList As System.Windows.Forms.Button
	Friend WithEvents cmdNukeVehicleMake As System.Windows.Forms.Button
End Class
