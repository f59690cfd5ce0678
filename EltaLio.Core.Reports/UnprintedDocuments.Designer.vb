Partial Public Class UnprintedDocuments
    Inherits Base

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents cbTemplate As EltaLio.Core.Controls.ComboBox
    Friend WithEvents Label1 As EltaLio.Core.Controls.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New EltaLio.Core.Controls.Label
        Me.cbTemplate = New EltaLio.Core.Controls.ComboBox
        Me.pnlParameters.SuspendLayout()
        CType(Me.dtFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlParameters
        '
        Me.pnlParameters.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbTemplate, Me.Label1})
        Me.pnlParameters.Location = New System.Drawing.Point(0, 0)
        Me.pnlParameters.TabIndex = 0
        '
        'btnSearch
        '
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Templates"
        '
        'cbTemplate
        '
        Me.cbTemplate.Location = New System.Drawing.Point(120, 16)
        Me.cbTemplate.Name = "cbTemplate"
        Me.cbTemplate.Size = New System.Drawing.Size(192, 21)
        Me.cbTemplate.TabIndex = 6
        '
        'UnprintedDocuments
        '
        Me.AllowClose = True
        Me.btnSearch.Visible = False
        Me.Name = "UnprintedDocuments"
        Me.pnlParameters.ResumeLayout(False)
        CType(Me.dtFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
