' Extender component that adds ReportName, RecordName and ExtendControl properties to GridEX grids
' and keeps each grid's values in a GridInfo held in a hashtable keyed by the grid. Setting
' ExtendControl to True hooks the grid's MouseUp. A right-click then shows a header, row or body
' context menu depending on where the click landed. Before that, GridMouseUp records the click
' point and the grid's report and record names in shared fields. Menu handlers, Popup handlers and
' print setup read those fields later, so they always reflect the grid that was right-clicked
' last. Header commands act on the column under the saved point, row commands print, preview or
' raise events, and body commands raise AddNew.
Imports EltaLio.Core.Languages
#Region " GridProvider"
<System.ComponentModel.ProvideProperty("ReportName", GetType(Janus.Windows.GridEX.GridEX)), _
 System.ComponentModel.ProvideProperty("ExtendControl", GetType(Janus.Windows.GridEX.GridEX)), _
 System.ComponentModel.ProvideProperty("RecordName", GetType(Janus.Windows.GridEX.GridEX))> _
Public Class GridProvider
    Inherits System.ComponentModel.Component
    Implements System.ComponentModel.IExtenderProvider


    ''' <summary>
    ''' Contract for a sub-form offering refresh, string-identified grid views and print or preview;
    ''' the IsRefreshable and IsPrintable properties let a caller check support before calling
    ''' RefreshData, Print or Preview.
    ''' </summary>
    Public Interface ISubForm
        ReadOnly Property IsRefreshable() As Boolean
        Sub RefreshData()
        ReadOnly Property GridViewObject() As String
        ReadOnly Property CurrentView() As String
        Sub SetView(ByVal strGridView As String)
        Function GetViewValue() As String
        ReadOnly Property IsPrintable() As Boolean
        Sub Print()
        Sub Preview()
    End Interface

    ''' <summary>
    ''' Per-grid extender state kept in m_Extendees; a new instance is unwired with empty names,
    ''' which matches what the getters report for a grid that has no entry yet.
    ''' </summary>
    Private Class GridInfo
        Public AreEventsWired As Boolean
        Public ReportName As String
        Public RecordName As String
        Public HasViewMenu As Boolean

        Public Sub New()
            AreEventsWired = False
            ReportName = ""
            RecordName = ""
            HasViewMenu = False
        End Sub

    End Class

    ''' <summary>
    ''' Each of these is raised with the grid that showed the menu as sender, not the menu item.
    ''' </summary>
    Public Delegate Sub AddNewEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub DeleteEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub DoubleClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Private WithEvents m_ContextHeader As ContextMenu
    Private WithEvents m_ContextRow As ContextMenu
    Private WithEvents m_ContextBody As ContextMenu
    Friend WithEvents grdPrint As Janus.Windows.GridEX.GridEXPrintDocument
    Friend WithEvents dlgPrint As System.Windows.Forms.PrintDialog

    ''' <summary>
    ''' Delete and DoubleClick come from the row menu's Delete and Open items, and AddNew from the
    ''' body menu's New item; this class performs no deletion or creation itself.
    ''' </summary>
    Public Event Delete As DeleteEventHandler
    Public Event DoubleClick As DoubleClickEventHandler
    Public Event AddNew As AddNewEventHandler

    ''' <summary>
    ''' Maps each GridEX to its GridInfo; entries are added lazily by any setter or event helper the
    ''' first time a grid is seen, and this class does not remove them.
    ''' </summary>
    Private m_Extendees As Hashtable
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' Designer constructor: adds the provider to the form's container so it is disposed along with
    ''' the form.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' The menus are built here so they exist before any grid is wired. Assigning them to
    ''' WithEvents fields also connects the Handles-declared Popup handlers. m_Extendees must exist
    ''' before the designer applies any extender property.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        m_Extendees = New Hashtable
        BuildHeaderMenu()
        BuildRowMenu()
        BuildBodyMenu()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdPrint = New Janus.Windows.GridEX.GridEXPrintDocument
        Me.dlgPrint = New System.Windows.Forms.PrintDialog
        '
        'grdPrint
        '
        Me.grdPrint.CardColumnsPerPage = 2
        Me.grdPrint.ExpandFarColumn = False
        Me.grdPrint.FitColumns = Janus.Windows.GridEX.FitColumnsMode.Zooming
        Me.grdPrint.GridEX = Nothing
        Me.grdPrint.PageFooterCenter = ""
        Me.grdPrint.PageFooterLeft = ""
        Me.grdPrint.PageFooterRight = ""
        Me.grdPrint.PageHeaderCenter = ""
        Me.grdPrint.PageHeaderLeft = ""
        Me.grdPrint.PageHeaderRight = ""
        Me.grdPrint.PrintBackgroundImage = False
        Me.grdPrint.PrintCollapsedRows = True
        Me.grdPrint.PrintHierarchical = False
        '
        'dlgPrint
        '
        Me.dlgPrint.Document = Me.grdPrint
    End Sub

#Region " Extender Methods and Functions"
    ''' <summary>
    ''' Only GridEX instances receive the provided properties, which is why every Get/Set method can
    ''' cast its control to GridEX without checking.
    ''' </summary>
    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements System.ComponentModel.IExtenderProvider.CanExtend
        If TypeOf extendee Is Janus.Windows.GridEX.GridEX Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Reports the stored wired flag, or False for a grid with no entry yet.
    ''' </summary>
    Public Function GetExtendControl(ByVal ctrl As Control) As Boolean

        Dim grid As Janus.Windows.GridEX.GridEX = CType(ctrl, Janus.Windows.GridEX.GridEX)
        If m_Extendees.ContainsKey(grid) Then
            Dim info As GridInfo = CType(m_Extendees(grid), GridInfo)
            Return info.AreEventsWired
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' True marks the grid wired and then attaches MouseUp. False leaves the flag alone here and
    ''' lets DetachEvents remove the handler and clear the flag.
    ''' </summary>
    Public Sub SetExtendControl(ByVal ctrl As Control, ByVal value As Boolean)

        Dim grid As Janus.Windows.GridEX.GridEX = CType(ctrl, Janus.Windows.GridEX.GridEX)
        Dim info As GridInfo

        If m_Extendees.ContainsKey(grid) Then
            info = CType(m_Extendees(grid), GridInfo)
        Else
            info = New GridInfo
        End If

        ' The flag must be set before AttachEvents runs, because AttachEvents hooks MouseUp only
        ' when the stored flag is already True.
        If value Then info.AreEventsWired = True

        ' The entry is stored before AttachEvents or DetachEvents runs so they fetch this same
        ' object; otherwise they would build a fresh unwired GridInfo and skip the handler.
        If Not m_Extendees.ContainsKey(grid) Then
            m_Extendees(grid) = info
        End If

        If value Then
            AttachEvents(ctrl)
        Else
            DetachEvents(ctrl)
        End If
    End Sub

    ''' <summary>
    ''' Returns "" for a grid that has no entry yet.
    ''' </summary>
    Public Function GetReportName(ByVal ctrl As Control) As String

        Dim grid As Janus.Windows.GridEX.GridEX = CType(ctrl, Janus.Windows.GridEX.GridEX)
        If m_Extendees.ContainsKey(grid) Then
            Dim info As GridInfo = CType(m_Extendees(grid), GridInfo)
            Return info.ReportName
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Creates the grid's entry on first use; later calls update the same GridInfo in place.
    ''' </summary>
    Public Sub SetReportName(ByVal ctrl As Control, ByVal value As String)

        Dim grid As Janus.Windows.GridEX.GridEX = CType(ctrl, Janus.Windows.GridEX.GridEX)
        Dim info As GridInfo

        If m_Extendees.ContainsKey(grid) Then
            info = CType(m_Extendees(grid), GridInfo)
        Else
            info = New GridInfo
        End If

        info.ReportName = value

        If Not m_Extendees.ContainsKey(grid) Then
            m_Extendees(grid) = info
        End If
    End Sub


    ''' <summary>
    ''' Returns "" for a grid that has no entry yet.
    ''' </summary>
    Public Function GetRecordName(ByVal ctrl As Control) As String

        Dim grid As Janus.Windows.GridEX.GridEX = CType(ctrl, Janus.Windows.GridEX.GridEX)
        If m_Extendees.ContainsKey(grid) Then
            Dim info As GridInfo = CType(m_Extendees(grid), GridInfo)
            Return info.RecordName
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Same create-or-update pattern as SetReportName; the value becomes the noun in the body
    ''' menu's New item text.
    ''' </summary>
    Public Sub SetRecordName(ByVal ctrl As Control, ByVal value As String)

        Dim grid As Janus.Windows.GridEX.GridEX = CType(ctrl, Janus.Windows.GridEX.GridEX)
        Dim info As GridInfo

        If m_Extendees.ContainsKey(grid) Then
            info = CType(m_Extendees(grid), GridInfo)
        Else
            info = New GridInfo
        End If

        info.RecordName = value

        If Not m_Extendees.ContainsKey(grid) Then
            m_Extendees(grid) = info
        End If
    End Sub

    ''' <summary>
    ''' Removes the MouseUp handler only for a grid marked wired, then clears the flag. A grid never
    ''' seen before is registered with an unwired entry.
    ''' </summary>
    Private Sub DetachEvents(ByVal control As Control)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(control, Janus.Windows.GridEX.GridEX)
        Dim info As GridInfo

        If m_Extendees.ContainsKey(grid) Then
            info = CType(m_Extendees(grid), GridInfo)
        Else
            info = New GridInfo
        End If

        If info.AreEventsWired Then

            RemoveHandler grid.MouseUp, AddressOf Me.GridMouseUp

            info.AreEventsWired = False


        End If

        If Not m_Extendees.ContainsKey(grid) Then
            m_Extendees(grid) = info
        End If
    End Sub
    ''' <summary>
    ''' Remove-then-Add leaves exactly one subscription even if ExtendControl is set to True several
    ''' times. Removing a handler that was never added does nothing in .NET.
    ''' </summary>
    Private Sub AttachEvents(ByVal control As Control)

        Dim grid As Janus.Windows.GridEX.GridEX = CType(control, Janus.Windows.GridEX.GridEX)

        Dim info As GridInfo

        If m_Extendees.ContainsKey(grid) Then
            info = CType(m_Extendees(grid), GridInfo)
        Else
            info = New GridInfo
        End If

        If info.AreEventsWired Then

            RemoveHandler grid.MouseUp, AddressOf Me.GridMouseUp
            AddHandler grid.MouseUp, AddressOf Me.GridMouseUp

        End If

        If Not m_Extendees.ContainsKey(grid) Then
            m_Extendees(grid) = info
        End If
    End Sub


    ''' <summary>
    ''' Runs on every mouse-up over an extended grid. Copying the grid's names into shared fields
    ''' first means the body menu text and printed titles follow whichever grid was clicked last,
    ''' even for non-right clicks.
    ''' </summary>
    Private Sub GridMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim grid As Janus.Windows.GridEX.GridEX = CType(sender, Janus.Windows.GridEX.GridEX)
        Dim info As GridInfo

        If m_Extendees.ContainsKey(grid) Then
            info = CType(m_Extendees(grid), GridInfo)
        Else
            info = New GridInfo
        End If


        m_strRecordName = info.RecordName
        m_strReportName = info.ReportName

        ' Only the right button opens a menu. The click point is saved so header commands later
        ' act on the column under the cursor at the moment of the right-click.
        If e.Button = MouseButtons.Right Then
            m_point = New Point(e.X, e.Y)
            Dim idx As Integer = grid.RowPositionFromPoint(e.X, e.Y)

            ' The position value -3 is treated as the column header and any index of 0 or more as
            ' a data row. Every other negative value falls through to the body menu.
            If idx = -3 Then
                'col header
                m_ContextHeader.Show(grid, New Point(e.X, e.Y))
            ElseIf idx >= 0 Then
                'a data row
                m_ContextRow.Show(grid, New Point(e.X, e.Y))
            Else
                m_ContextBody.Show(grid, New Point(e.X, e.Y))
            End If
        End If

    End Sub
#End Region

#Region " Print Setup"

    ''' <summary>
    ''' Builds a fresh print document on each call. Because grdPrint is WithEvents, the assignment
    ''' moves the PrintPage handler to the new instance. The title and centre header come from
    ''' m_strReportName, so that field must be set first. The left footer is the date and time at
    ''' configuration.
    ''' </summary>
    Private Sub ConfigurePrintSettings()
        Me.grdPrint = New Janus.Windows.GridEX.GridEXPrintDocument

        ' The title is the ReportName of the grid being printed.
        grdPrint.DocumentName = m_strReportName
        grdPrint.PageHeaderCenter = m_strReportName
        grdPrint.ExpandFarColumn = False
        grdPrint.OriginAtMargins = False
        grdPrint.PageFooterLeft = Now.ToString
        grdPrint.FitColumns = Janus.Windows.GridEX.FitColumnsMode.SizingColumns


    End Sub

    ''' <summary>
    ''' Rewrites the right header before each page, e.g. page 2 of 5 prints "Page 2 of 5".
    ''' </summary>
    Private Sub grdPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles grdPrint.PrintPage

        With grdPrint
            .PageHeaderRight = "Page " & .Page & " of " & .TotalPages
        End With

    End Sub

    ''' <summary>
    ''' Public print entry point. Nothing happens unless the user confirms the print dialog. The
    ''' report name is read straight from this grid instead of relying on the last right-click. The
    ''' grid is attached only for the print and then detached again.
    ''' </summary>
    Public Sub Print(ByVal grid As Janus.Windows.GridEX.GridEX)
        Dim objForm As System.Windows.Forms.Form
        objForm = GetParentForm(grid)
        If dlgPrint.ShowDialog(objForm) = DialogResult.OK Then
            m_strReportName = GetReportName(grid)
            ConfigurePrintSettings()
            grdPrint.PrinterSettings = dlgPrint.PrinterSettings
            grdPrint.GridEX = grid
            grdPrint.Print()
            grdPrint.GridEX = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same setup as Print but without a dialog; the preview form is modal and is disposed once it
    ''' closes.
    ''' </summary>
    Public Sub Preview(ByVal grid As Janus.Windows.GridEX.GridEX)
        Dim frmPreview As New EltaLio.Core.Reports.frmPreview

        m_strReportName = GetReportName(grid)
        ConfigurePrintSettings()
        grdPrint.GridEX = grid
        frmPreview.Document = grdPrint
        frmPreview.ShowDialog()
        frmPreview.Dispose()
    End Sub

#End Region

#Region " Body Menu"
    ''' <summary>
    ''' The New item is kept in a field so the Popup handler can rename it each time the menu opens.
    ''' </summary>
    Private m_mitemAddNew As MenuItem

    Public ReadOnly Property BodyMenu() As ContextMenu
        Get
            Return m_ContextBody
        End Get
    End Property
    ''' <summary>
    ''' Menu for right-clicks that hit neither the column header nor a data row.
    ''' </summary>
    Private Sub BuildBodyMenu()
        m_ContextBody = New ContextMenu


        With m_ContextBody.MenuItems

            m_mitemAddNew = New MenuItem("&New ", New EventHandler(AddressOf MenuNew_Click))
            .Add(m_mitemAddNew)
            .Add("-")
            .Add("Field &Chooser...", New EventHandler(AddressOf MenuFieldChooser_Click))

        End With
    End Sub

    ''' <summary>
    ''' A context menu's SourceControl is the grid it was shown over; that is how the shared menu
    ''' knows which grid to report.
    ''' </summary>
    Private Sub MenuNew_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        RaiseEvent AddNew(grid, e)
    End Sub


    ''' <summary>
    ''' Builds the text from the record name of the last right-clicked grid, e.g. RecordName
    ''' "Customer" gives "&amp;New Customer..." and an empty name gives "&amp;New ...".
    ''' </summary>
    Private Sub m_ContextBody_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ContextBody.Popup

        m_mitemAddNew.Text = "&New " & m_strRecordName & "..."

    End Sub
#End Region

#Region " Row Menu"
    Private m_mitemPrint As MenuItem
    Private m_mitemPreview As MenuItem


    Public ReadOnly Property RowMenu() As ContextMenu
        Get
            Return m_ContextRow
        End Get
    End Property
    ''' <summary>
    ''' Menu shown over data rows; Print and Preview output the whole grid through grdPrint.
    ''' </summary>
    Private Sub BuildRowMenu()
        m_ContextRow = New ContextMenu


        With m_ContextRow.MenuItems
            .Add("&Open", New EventHandler(AddressOf MenuOpen_Click))
            m_mitemPrint = New MenuItem("&Print...", New EventHandler(AddressOf MenuPrint_Click))
            .Add(m_mitemPrint)
            m_mitemPreview = New MenuItem("Pre&view", New EventHandler(AddressOf MenuPreview_Click))
            .Add(m_mitemPreview)
            .Add("-")
            .Add("&Delete", New EventHandler(AddressOf MenuDelete_Click))


        End With
    End Sub

    ''' <summary>
    ''' Open is reported to listeners through the DoubleClick event rather than an event of its own.
    ''' </summary>
    Private Sub MenuOpen_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        RaiseEvent DoubleClick(grid, e)
    End Sub

    ''' <summary>
    ''' Unlike Print(grid), the title comes from m_strReportName as GridMouseUp left it for the
    ''' right-click that opened this menu.
    ''' </summary>
    Private Sub MenuPrint_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim objForm As System.Windows.Forms.Form
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        objForm = GetParentForm(miItem.GetContextMenu.SourceControl)
        If dlgPrint.ShowDialog(objForm) = DialogResult.OK Then
            ConfigurePrintSettings()
            grdPrint.PrinterSettings = dlgPrint.PrinterSettings
            grdPrint.GridEX = grid
            grdPrint.Print()
            grdPrint.GridEX = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Like MenuPrint_Click, the preview title relies on m_strReportName from the right-click that
    ''' opened this menu.
    ''' </summary>
    Private Sub MenuPreview_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        Dim frmPreview As New EltaLio.Core.Reports.frmPreview

        ConfigurePrintSettings()
        grdPrint.GridEX = grid
        frmPreview.Document = grdPrint
        frmPreview.ShowDialog()
        frmPreview.Dispose()

    End Sub

    ''' <summary>
    ''' Only raises Delete; listeners decide what to remove and whether to confirm.
    ''' </summary>
    Private Sub MenuDelete_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        RaiseEvent Delete(grid, e)
    End Sub


#End Region

#Region " Header Menu"

    ' The point where the menu was displayed. This gets used 
    ' to size the columns and sort.
    Private m_point As Point
    ''' <summary>
    ''' Kept so the Popup handler can set its checkmark from the grid's current state.
    ''' </summary>
    Private m_mitemGroupByBox As MenuItem
    ''' <summary>
    ''' Set by GridMouseUp, Print and Preview, and read by ConfigurePrintSettings.
    ''' </summary>
    Private m_strReportName As String = ""
    ''' <summary>
    ''' Set by GridMouseUp and read when the body menu pops up.
    ''' </summary>
    Private m_strRecordName As String = ""


    Public ReadOnly Property HeaderMenu() As ContextMenu
        Get
            Return m_ContextHeader
        End Get
    End Property
    ''' <summary>
    ''' Menu for right-clicks on the column header; most items act on the column found at m_point.
    ''' </summary>
    Private Sub BuildHeaderMenu()
        m_ContextHeader = New ContextMenu

        Dim mnuAlign As MenuItem
        With m_ContextHeader.MenuItems
            .Add("Sort &Ascending", New EventHandler(AddressOf MenuSortAscending_Click))
            .Add("Sort &Descending", New EventHandler(AddressOf MenuSortDescending_Click))
            .Add("-")
            .Add("&Group By This Field", New EventHandler(AddressOf MenuGroupByThisField_Click))
            m_mitemGroupByBox = New MenuItem("Group By &Box", New EventHandler(AddressOf MenuShowGroupBox_Click))
            .Add(m_mitemGroupByBox)
            .Add("-")
            .Add("&Remove Column", New EventHandler(AddressOf MenuRemoveColumn_Click))
            .Add("Field &Chooser...", New EventHandler(AddressOf MenuFieldChooser_Click))
            .Add("-")
            mnuAlign = New MenuItem("A&lignment")
            mnuAlign.MenuItems.Add("Align &Left", New EventHandler(AddressOf MenuAlignLeft_Click))
            mnuAlign.MenuItems.Add("Align &Right", New EventHandler(AddressOf MenuAlignRight_Click))
            mnuAlign.MenuItems.Add("Align &Center", New EventHandler(AddressOf MenuAlignCenter_Click))
            .Add(mnuAlign)
            .Add("&Best Fit", New EventHandler(AddressOf MenuBestFit_Click))
        End With
    End Sub

    ''' <summary>
    ''' Replaces every existing sort key with a single ascending key on the clicked column. The
    ''' command does nothing when no column lies at m_point.
    ''' </summary>
    Private Sub MenuSortAscending_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        If Not grid.ColumnFromPoint(m_point.X, m_point.Y) Is Nothing Then
            Dim key As New Janus.Windows.GridEX.GridEXSortKey(grid.ColumnFromPoint(m_point.X, m_point.Y), Janus.Windows.GridEX.SortOrder.Ascending)

            grid.RootTable.SortKeys.Clear()
            grid.RootTable.SortKeys.Add(key)
        End If
    End Sub

    ''' <summary>
    ''' Same as ascending but descending; earlier sort keys are also discarded.
    ''' </summary>
    Private Sub MenuSortDescending_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        If Not grid.ColumnFromPoint(m_point.X, m_point.Y) Is Nothing Then
            Dim key As New Janus.Windows.GridEX.GridEXSortKey(grid.ColumnFromPoint(m_point.X, m_point.Y), Janus.Windows.GridEX.SortOrder.Descending)

            grid.RootTable.SortKeys.Clear()
            grid.RootTable.SortKeys.Add(key)
        End If
    End Sub

    ''' <summary>
    ''' Replaces any existing grouping with this single column and makes the group-by box visible so
    ''' the grouping can be seen.
    ''' </summary>
    Private Sub MenuGroupByThisField_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        If Not grid.ColumnFromPoint(m_point.X, m_point.Y) Is Nothing Then
            Dim group As New Janus.Windows.GridEX.GridEXGroup(grid.ColumnFromPoint(m_point.X, m_point.Y))

            grid.RootTable.Groups.Clear()
            grid.RootTable.Groups.Add(group)

            If Not grid.GroupByBoxVisible Then
                grid.GroupByBoxVisible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The item's checkmark is flipped and then copied to the grid. Since one item serves all
    ''' grids, the header Popup handler resyncs the checkmark from the grid before each showing.
    ''' </summary>
    Private Sub MenuShowGroupBox_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)

        ' Toggle group by box visibility.
        miItem.Checked = Not miItem.Checked
        grid.GroupByBoxVisible = miItem.Checked

    End Sub

    ''' <summary>
    ''' Hides the clicked column; it remains in the table's column set.
    ''' </summary>
    Private Sub MenuRemoveColumn_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        If Not grid.ColumnFromPoint(m_point.X, m_point.Y) Is Nothing Then
            grid.ColumnFromPoint(m_point.X, m_point.Y).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shared by the header and body menus; the field chooser is shown with the grid's parent form
    ''' as owner.
    ''' </summary>
    Private Sub MenuFieldChooser_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim objForm As System.Windows.Forms.Form
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        objForm = GetParentForm(miItem.GetContextMenu.SourceControl)
        grid.ShowFieldChooser(objForm)
    End Sub

    ''' <summary>
    ''' The alignment commands set the clicked column's text alignment to Near, Far or Center;
    ''' nothing changes if no column lies at m_point.
    ''' </summary>
    Private Sub MenuAlignLeft_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        If Not grid.ColumnFromPoint(m_point.X, m_point.Y) Is Nothing Then
            grid.ColumnFromPoint(m_point.X, m_point.Y).TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        End If
    End Sub

    Private Sub MenuAlignRight_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        If Not grid.ColumnFromPoint(m_point.X, m_point.Y) Is Nothing Then
            grid.ColumnFromPoint(m_point.X, m_point.Y).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        End If
    End Sub

    Private Sub MenuAlignCenter_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        If Not grid.ColumnFromPoint(m_point.X, m_point.Y) Is Nothing Then
            grid.ColumnFromPoint(m_point.X, m_point.Y).TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        End If
    End Sub

    ''' <summary>
    ''' Sizes the clicked column to fit its contents.
    ''' </summary>
    Private Sub MenuBestFit_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim miItem As MenuItem = CType(sender, MenuItem)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(miItem.GetContextMenu.SourceControl, Janus.Windows.GridEX.GridEX)
        If Not grid.ColumnFromPoint(m_point.X, m_point.Y) Is Nothing Then
            grid.ColumnFromPoint(m_point.X, m_point.Y).AutoSize()
        End If
    End Sub

    ''' <summary>
    ''' Sets the Group By Box checkmark from this grid's state, so a checkmark toggled on another
    ''' grid does not carry over.
    ''' </summary>
    Private Sub m_ContextHeader_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ContextHeader.Popup
        Dim cmenu As ContextMenu = CType(sender, ContextMenu)
        Dim grid As Janus.Windows.GridEX.GridEX = CType(cmenu.SourceControl, Janus.Windows.GridEX.GridEX)

        If grid.GroupByBoxVisible Then
            m_mitemGroupByBox.Checked = True
        Else
            m_mitemGroupByBox.Checked = False
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Walks up the Parent chain, starting at the control's parent, and returns the first Form
    ''' found. It returns Nothing when the chain ends without one, and the control itself is never
    ''' returned.
    ''' </summary>
    Private Function GetParentForm(ByVal control As Object) As System.Windows.Forms.Form
        Dim tmpctl As Object = control
        Do
            tmpctl = CType(tmpctl, System.Windows.Forms.Control).Parent
        Loop Until (tmpctl Is Nothing) OrElse (TypeOf tmpctl Is System.Windows.Forms.Form)

        Return CType(tmpctl, System.Windows.Forms.Form)
    End Function
End Class

#End Region
