Partial Public Class frmPreview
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
    Friend WithEvents imlToolbar As System.Windows.Forms.ImageList
    Friend WithEvents preview As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents dlgPrint As System.Windows.Forms.PrintDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPreview))
        Me.preview = New System.Windows.Forms.PrintPreviewControl()
        Me.imlToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.dlgPrint = New System.Windows.Forms.PrintDialog()
        Me.SuspendLayout()
        '
        'preview
        '
        Me.preview.AutoZoom = False
        Me.preview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.preview.Location = New System.Drawing.Point(0, 0)
        Me.preview.Name = "preview"
        Me.preview.Size = New System.Drawing.Size(616, 430)
        Me.preview.TabIndex = 0
        Me.preview.Zoom = 1
        '
        'imlToolbar
        '
        Me.imlToolbar.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlToolbar.ImageStream = CType(resources.GetObject("imlToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolbar.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmPreview
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(616, 430)
        Me.Controls.Add(Me.preview)
        Me.Name = "frmPreview"
        Me.Text = "Preview"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

End Class
