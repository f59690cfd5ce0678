Partial Class AddPreferredVendors
    Inherits System.Windows.Forms.Form
    Friend WithEvents trvListVendors As System.Windows.Forms.TreeView
    Friend WithEvents cmdAddToVendor As System.Windows.Forms.Button
    Friend WithEvents vehicleMake As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdRemoveFromVendor As System.Windows.Forms.Button
    Friend WithEvents imgListForVendors As System.Windows.Forms.ImageList
    Friend WithEvents cmdRefreshMakeList As System.Windows.Forms.Button
    Friend WithEvents lvwListVehicleMake As System.Windows.Forms.ListView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    'Required method for Designer support - do not modify
    'the contents of this method with the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AddPreferredVendors))
        Me.imgListForVendors = New System.Windows.Forms.ImageList(Me.components)
        Me.lvwListVehicleMake = New System.Windows.Forms.ListView
        Me.vehicleMake = New System.Windows.Forms.ColumnHeader
        Me.trvListVendors = New System.Windows.Forms.TreeView
        Me.cmdRefreshMakeList = New System.Windows.Forms.Button
        Me.cmdAddToVendor = New System.Windows.Forms.Button
        Me.cmdRemoveFromVendor = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'imgListForVendors
        '
        Me.imgListForVendors.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgListForVendors.ImageStream = CType(resources.GetObject("imgListForVendors.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListForVendors.TransparentColor = System.Drawing.Color.White
        '
        'lvwListVehicleMake
        '
        Me.lvwListVehicleMake.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.vehicleMake})
        Me.lvwListVehicleMake.HideSelection = False
        Me.lvwListVehicleMake.Location = New System.Drawing.Point(298, 14)
        Me.lvwListVehicleMake.Name = "lvwListVehicleMake"
        Me.lvwListVehicleMake.Size = New System.Drawing.Size(159, 338)
        Me.lvwListVehicleMake.SmallImageList = Me.imgListForVendors
        Me.lvwListVehicleMake.TabIndex = 4
        Me.lvwListVehicleMake.View = System.Windows.Forms.View.Details
        '
        'vehicleMake
        '
        Me.vehicleMake.Text = "Available Makes"
        Me.vehicleMake.Width = 150
        '
        'trvListVendors
        '
        Me.trvListVendors.HideSelection = False
        Me.trvListVendors.ImageList = Me.imgListForVendors
        Me.trvListVendors.Location = New System.Drawing.Point(18, 14)
        Me.trvListVendors.Name = "trvListVendors"
        Me.trvListVendors.ShowPlusMinus = False
        Me.trvListVendors.ShowRootLines = False
        Me.trvListVendors.Size = New System.Drawing.Size(267, 338)
        Me.trvListVendors.Sorted = True
        Me.trvListVendors.TabIndex = 3
        '
        'cmdRefreshMakeList
        '
        Me.cmdRefreshMakeList.Location = New System.Drawing.Point(392, 359)
        Me.cmdRefreshMakeList.Name = "cmdRefreshMakeList"
        Me.cmdRefreshMakeList.Size = New System.Drawing.Size(65, 21)
        Me.cmdRefreshMakeList.TabIndex = 5
        Me.cmdRefreshMakeList.Text = "Refresh"
        '
        'cmdAddToVendor
        '
        Me.cmdAddToVendor.Enabled = False
        Me.cmdAddToVendor.Location = New System.Drawing.Point(298, 359)
        Me.cmdAddToVendor.Name = "cmdAddToVendor"
        Me.cmdAddToVendor.Size = New System.Drawing.Size(65, 21)
        Me.cmdAddToVendor.TabIndex = 6
        Me.cmdAddToVendor.Text = "Add"
        '
        'cmdRemoveFromVendor
        '
        Me.cmdRemoveFromVendor.Enabled = False
        Me.cmdRemoveFromVendor.Location = New System.Drawing.Point(18, 359)
        Me.cmdRemoveFromVendor.Name = "cmdRemoveFromVendor"
        Me.cmdRemoveFromVendor.Size = New System.Drawing.Size(65, 21)
        Me.cmdRemoveFromVendor.TabIndex = 7
        Me.cmdRemoveFromVendor.Text = "Remove"
        '
        'AddPreferredVendors
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(475, 389)
        Me.Controls.Add(Me.cmdRemoveFromVendor)
        Me.Controls.Add(Me.cmdAddToVendor)
        Me.Controls.Add(Me.cmdRefreshMakeList)
        Me.Controls.Add(Me.lvwListVehicleMake)
        Me.Controls.Add(Me.trvListVendors)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddPreferredVendors"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Add Vehicle Makes to Preferred Vendors"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
