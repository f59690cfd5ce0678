Option Strict Off
Option Explicit On
Partial Class QuickAddVendor
#Region " Windows Form Designer generated code "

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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtVendorName As System.Windows.Forms.TextBox
    Friend WithEvents txtVendorPhone As System.Windows.Forms.TextBox
    Friend WithEvents cmdAddVendor As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(QuickAddVendor))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtVendorName = New System.Windows.Forms.TextBox()
        Me.txtVendorPhone = New System.Windows.Forms.TextBox()
        Me.cmdAddVendor = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Phone"
        Me.Label2.Visible = False
        '
        'txtVendorName
        '
        Me.txtVendorName.Location = New System.Drawing.Point(64, 16)
        Me.txtVendorName.Name = "txtVendorName"
        Me.txtVendorName.Size = New System.Drawing.Size(199, 20)
        Me.txtVendorName.TabIndex = 1
        Me.txtVendorName.Text = ""
        '
        'txtVendorPhone
        '
        Me.txtVendorPhone.Location = New System.Drawing.Point(64, 48)
        Me.txtVendorPhone.Name = "txtVendorPhone"
        Me.txtVendorPhone.Size = New System.Drawing.Size(111, 20)
        Me.txtVendorPhone.TabIndex = 2
        Me.txtVendorPhone.Text = ""
        Me.txtVendorPhone.Visible = False
        '
        'cmdAddVendor
        '
        Me.cmdAddVendor.Enabled = False
        Me.cmdAddVendor.Location = New System.Drawing.Point(189, 48)
        Me.cmdAddVendor.Name = "cmdAddVendor"
        Me.cmdAddVendor.Size = New System.Drawing.Size(74, 23)
        Me.cmdAddVendor.TabIndex = 3
        Me.cmdAddVendor.Text = "Add"
        '
        'QuickAddVendor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(280, 86)
        Me.Controls.Add(Me.cmdAddVendor)
        Me.Controls.Add(Me.txtVendorPhone)
        Me.Controls.Add(Me.txtVendorName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "QuickAddVendor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Quick Add Vendor "
        Me.ResumeLayout(False)

    End Sub


#End Region
End Class
