' Print preview window. The Document property binds one PrintDocument to both the preview control
' and the print dialog. Load builds a docked command bar whose buttons all call HandleMenu, and
' HandleMenu acts on the clicked button's caption: paging, zoom layouts, page setup, printing or
' closing. Document must be set before Page Setup or Print is used.
Partial Public Class frmPreview

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Created with the form, but the toolbar only gets its buttons and is docked when the form
    ''' loads.
    ''' </summary>
    Dim cbarManager As New Controls.CommandBarManager
    Dim toolBar As New Controls.CommandBar(Core.Controls.CommandBarStyle.Docked)

    ''' <summary>
    ''' Setting Document puts the same PrintDocument in the preview and the dialog, so changes made
    ''' in the dialog apply to what is previewed.
    ''' </summary>
    Public Property Document() As System.Drawing.Printing.PrintDocument
        Get
            Return Me.preview.Document
        End Get
        Set(ByVal Value As System.Drawing.Printing.PrintDocument)
            Me.preview.Document = Value
            Me.dlgPrint.Document = Value
        End Set
    End Property

    Private Sub frmPreview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Image indexes do not follow button order: Print, added seventh, uses image 0, so the
        ' image list must keep this layout.
        Me.toolBar.Items.AddButton(Me.imlToolbar.Images(1), _
                             "Previous", _
                             New EventHandler(AddressOf HandleMenu))
        Me.toolBar.Items.AddButton(Me.imlToolbar.Images(2), _
                             "Next", _
                             New EventHandler(AddressOf HandleMenu))
        Me.toolBar.Items.AddSeparator()
        Me.toolBar.Items.AddButton(Me.imlToolbar.Images(3), _
                             "Actual Size", _
                             New EventHandler(AddressOf HandleMenu))
        Me.toolBar.Items.AddButton(Me.imlToolbar.Images(4), _
                             "Single Page", _
                             New EventHandler(AddressOf HandleMenu))
        Me.toolBar.Items.AddButton(Me.imlToolbar.Images(5), _
                             "Multi-Page", _
                             New EventHandler(AddressOf HandleMenu))
        Me.toolBar.Items.AddSeparator()
        Me.toolBar.Items.AddButton(Me.imlToolbar.Images(6), _
                             "Page Setup", _
                             New EventHandler(AddressOf HandleMenu))
        Me.toolBar.Items.AddButton(Me.imlToolbar.Images(0), _
                             "Print", _
                             New EventHandler(AddressOf HandleMenu))
        Me.toolBar.Items.AddSeparator()
        Me.toolBar.Items.AddButton(Me.imlToolbar.Images(7), _
                             "Close", _
                             New EventHandler(AddressOf HandleMenu))
        Me.cbarManager.Dock = DockStyle.Top
        Me.cbarManager.CommandBars.Add(Me.toolBar)
        Me.Controls.Add(Me.cbarManager)
    End Sub

    ''' <summary>
    ''' Buttons are told apart only by caption, so renaming one in frmPreview_Load needs the same
    ''' change in its Case; unmatched captions do nothing.
    ''' </summary>
    Private Sub HandleMenu(ByVal sender As Object, _
                           ByVal e As EventArgs)
        Dim Btn As Controls.CommandBarButton = CType(sender, Controls.CommandBarButton)
        Select Case Btn.Text
            Case "Previous"
                Try
                    ' On the first page this would set StartPage to -1, which PrintPreviewControl
                    ' rejects by throwing; the exception is swallowed, so the button simply does
                    ' nothing.
                    Me.preview.StartPage -= 1
                Catch ex As Exception
                End Try

            Case "Next"
                Try
                    ' Any exception from moving forward is ignored in the same way.
                    Me.preview.StartPage += 1
                Catch ex As Exception
                End Try

            Case "Actual Size"
                ' Zoom 1 is 100% size on a single page; AutoZoom is switched off so the control
                ' does not refit the page to the window.
                Me.preview.Columns = 1
                Me.preview.Rows = 1
                Me.preview.AutoZoom = False
                Me.preview.Zoom = 1

            Case "Single Page"
                Me.preview.AutoZoom = True
                Me.preview.Columns = 1
                Me.preview.Rows = 1

            Case "Multi-Page"
                ' Shows a 2-by-2 grid, four pages at once, scaled to fit; Previous and Next still
                ' move by one page.
                Me.preview.AutoZoom = True
                Me.preview.Columns = 2
                Me.preview.Rows = 2

            Case "Page Setup"
                ' The document is assigned again and the preview redrawn with the settings chosen
                ' in the dialog.
                If Me.dlgPrint.ShowDialog(Me) = DialogResult.OK Then
                    Me.preview.Document = Me.dlgPrint.Document
                    Me.preview.InvalidatePreview()
                End If

            Case "Print"
                ' Prints with the document's current settings and shows no print dialog. The preview
                ' may have left its own print controller on the document (Mono does), so the
                ' printer's is set first.
                Me.preview.Document.PrintController = New System.Drawing.Printing.StandardPrintController
                ' Print regenerates every page through the document's PrintPage handlers rather
                ' than reusing the preview images.
                Me.preview.Document.Print()

            Case "Close"
                Me.Close()
        End Select
    End Sub
End Class
