' Replacement for the Janus GridEX control, written from this project's callers only. A DataGridView
' shows the rows of an IList of business objects; child tables (by DataMember, e.g. "Lines") are shown
' as indented rows under their parent, each group headed by a row with the child table's captions.
Imports System.Xml

Namespace Janus.Windows.GridEX
    Public Class GridEX
        Inherits Control
        Implements ISupportInitialize

        Private WithEvents mGrid As New DataGridView
        Private mHeader As New Label
        Private mDesign, mLayout As GridEXLayout
        Private mColsFor As GridEXLayout
        Private mLoading As Boolean
        Private mSource As Object
        Private mLists As New List(Of Object)
        Private mFilling, mInEvent, mLastCount As Integer
        Private mInit, mPending, mQuiet As Boolean
        Private mMode As SelectionMode
        Private mRowHeaders As InheritableBoolean
        Private mSelected As New List(Of GridEXRow)

        Public Event SelectionChanged As EventHandler
        Public Event RowCountChanged As EventHandler
        Public Event RecordsDeleted As EventHandler
        Public Event CurrentLayoutChanging As CancelEventHandler
        Public Event CellValueChanged(ByVal sender As Object, ByVal e As ColumnActionEventArgs)
        Public Event CellUpdated(ByVal sender As Object, ByVal e As ColumnActionEventArgs)

        Public Property AllowEdit As InheritableBoolean
        Public Property AllowDelete As InheritableBoolean
        ''' <summary>
        ''' HideSelection, ThemedAreas, NewRowPosition, DelayEditionOnClick, Hierarchical,
        ''' FilterMode and GroupByBoxVisible are stored but never read by this stub, so none of them
        ''' changes how it looks or behaves, whereas in the Janus grid they do. There is no filter
        ''' row, group-by box or new-record row here.
        ''' </summary>
        Public Property HideSelection As HideSelection
        Public Property ThemedAreas As ThemedArea
        Public Property NewRowPosition As NewRowPosition
        Public Property DelayEditionOnClick As Boolean
        Public Property Hierarchical As Boolean
        Public Property FilterMode As FilterMode
        Public Property GroupByBoxVisible As Boolean
        Public ReadOnly Property Layouts As GridEXLayoutCollection
        ''' <summary>
        ''' Of the style objects, the stub reads only TableHeaderFormatStyle.BackColor, for the
        ''' caption label above the grid. The others are kept but never applied, unlike in the Janus
        ''' grid, which formats with them.
        ''' </summary>
        Public ReadOnly Property EditorsControlStyle As New GridEXControlStyle
        Public ReadOnly Property ControlStyle As New GridEXControlStyle
        Public ReadOnly Property SelectedFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property FilterRowFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property TotalRowFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property TableHeaderFormatStyle As New GridEXFormatStyle

        Public Sub New()
            Layouts = New GridEXLayoutCollection(Me)
            mLastCount = -1
            With mGrid
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .AllowUserToOrderColumns = True
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False
                .RowHeadersWidth = 22
                .RowTemplate.Height = 18
                .BackgroundColor = SystemColors.Window
                .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            End With
            mHeader.Dock = DockStyle.Top
            mHeader.Height = 18
            mHeader.TextAlign = ContentAlignment.MiddleCenter
            mHeader.Visible = False
            Controls.Add(mGrid)
            Controls.Add(mHeader)
        End Sub

#Region " Settings "
        Public Property RowHeaders As InheritableBoolean
            Get
                Return mRowHeaders
            End Get
            Set(ByVal value As InheritableBoolean)
                mRowHeaders = value
                mGrid.RowHeadersVisible = value <> InheritableBoolean.False
            End Set
        End Property

        Public Property SelectionMode As SelectionMode
            Get
                Return mMode
            End Get
            Set(ByVal value As SelectionMode)
                mMode = value
                mGrid.MultiSelect = value <> SelectionMode.SingleSelection
            End Set
        End Property

        Public Property DesignTimeLayout As GridEXLayout
            Get
                Return mDesign
            End Get
            Set(ByVal value As GridEXLayout)
                mDesign = value
                If value IsNot Nothing Then value.Grid = Me
                If Not mInit Then SetLayout(Nothing)
            End Set
        End Property

        ''' <summary>Setting it raises CurrentLayoutChanging, then shows the new layout's tables.</summary>
        Public Property CurrentLayout As GridEXLayout
            Get
                Return mLayout
            End Get
            Set(ByVal value As GridEXLayout)
                ' The CancelEventArgs is created and dropped without its Cancel being read, so a
                ' handler that sets Cancel does not keep the old layout, as it would in the Janus
                ' grid.
                RaiseEvent CurrentLayoutChanging(Me, New CancelEventArgs)
                SetLayout(value)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInit = False
            SetLayout(Nothing)
        End Sub

        ''' <summary>Shows the given layout, or else the one marked current, the first, or the design-time one.</summary>
        Private Sub SetLayout(ByVal value As GridEXLayout)
            If value Is Nothing Then
                For Each l As GridEXLayout In Layouts
                    If l.IsCurrentLayout Then value = l
                Next
                If value Is Nothing AndAlso Layouts.Count > 0 Then value = Layouts(0)
                If value Is Nothing Then value = mDesign
            End If
            mLayout = value
            If mInit Then Return
            If value IsNot Nothing Then value.Grid = Me
            ' A layout switch alone raises no SelectionChanged: the rows may be the old list's until DataSource is set.
            mQuiet = True
            Rebuild(True)
            mQuiet = False
        End Sub

        Friend Function AllLayouts() As List(Of GridEXLayout)
            Dim l As New List(Of GridEXLayout)
            If mLayout IsNot Nothing Then l.Add(mLayout)
            For Each x As GridEXLayout In Layouts
                If Not l.Contains(x) Then l.Add(x)
            Next
            If mDesign IsNot Nothing AndAlso Not l.Contains(mDesign) Then l.Add(mDesign)
            Return l
        End Function

        Public ReadOnly Property Tables As GridEXTableCollection
            Get
                Return New GridEXTableCollection(Me)
            End Get
        End Property

        Public ReadOnly Property RootTable As GridEXTable
            Get
                If mLayout Is Nothing AndAlso (mDesign IsNot Nothing OrElse Layouts.Count > 0) Then SetLayout(Nothing)
                Return If(mLayout Is Nothing, Nothing, mLayout.Root)
            End Get
        End Property

        Public ReadOnly Property CurrentTable As GridEXTable
            Get
                Return RootTable
            End Get
        End Property

        Public Property DataSource As Object
            Get
                Return mSource
            End Get
            Set(ByVal value As Object)
                mSource = value
                Rebuild(True)
            End Set
        End Property

        ''' <summary>Number of shown rows of the root table.</summary>
        Public ReadOnly Property RowCount As Integer
            Get
                Dim n As Integer
                For Each r As DataGridViewRow In mGrid.Rows
                    Dim x As GridEXRow = CType(r.Tag, GridEXRow)
                    If Not x.IsHeader AndAlso x.Parent Is Nothing Then n += 1
                Next
                Return n
            End Get
        End Property

        ''' <summary>Selected rows in display order, without rows whose object has left its list.</summary>
        Public ReadOnly Property SelectedItems As GridEXSelectedItemCollection
            Get
                Dim l As New List(Of GridEXSelectedItem)
                For Each r As GridEXRow In CurrentSelection()
                    l.Add(New GridEXSelectedItem(r))
                Next
                Return New GridEXSelectedItemCollection(l)
            End Get
        End Property

        Private Function CurrentSelection() As List(Of GridEXRow)
            Dim l As New List(Of GridEXRow)
            For Each r As DataGridViewRow In mGrid.Rows
                Dim x As GridEXRow = CType(r.Tag, GridEXRow)
                If r.Selected AndAlso Not x.IsHeader AndAlso x.List.Contains(x.DataRow) Then l.Add(x)
            Next
            Return l
        End Function
#End Region

#Region " Rows "
        Public Overrides Sub Refresh()
            Rebuild(False)
            MyBase.Refresh()
        End Sub

        ''' <summary>Called by a table when captions (rows = False) or filter/columns (rows = True) change.</summary>
        Friend Sub TableChanged(ByVal rows As Boolean)
            If rows Then
                StoreColumnSettings()
                mColsFor = Nothing
                Rebuild(False)
            ElseIf mColsFor Is mLayout Then
                SetupColumns()
            End If
        End Sub

        ''' <summary>Re-reads the list(s) and all values, re-applying filters and sort keys, keeping the selection.</summary>
        Friend Sub Rebuild(ByVal newData As Boolean)
            If mInit Then Return
            If mInEvent > 0 OrElse mFilling > 0 Then
                If Not mPending AndAlso IsHandleCreated Then
                    mPending = True
                    BeginInvoke(New MethodInvoker(Sub()
                                                      mPending = False
                                                      Rebuild(False)
                                                  End Sub))
                End If
                Return
            End If
            If mGrid.IsCurrentCellInEditMode Then mGrid.EndEdit()
            mFilling += 1
            Try
                Dim keep As New List(Of Object), oldSel As List(Of GridEXRow) = mSelected
                Dim oldIndex As Integer = -1, top As Integer = -1
                If Not newData Then
                    For Each r As GridEXRow In oldSel
                        keep.Add(r.DataRow)
                    Next
                    If mGrid.SelectedRows.Count > 0 Then oldIndex = mGrid.SelectedRows(0).Index
                    top = mGrid.FirstDisplayedScrollingRowIndex
                End If
                For Each l As Object In mLists
                    Listen(l, False)
                Next
                mLists.Clear()
                Dim rows As New List(Of GridEXRow)
                If RootTable IsNot Nothing AndAlso TypeOf mSource Is IList Then AddRows(rows, RootTable, CType(mSource, IList), Nothing)
                SetupColumns()
                mGrid.Rows.Clear()
                Dim first As Integer = -1
                For Each r As GridEXRow In rows
                    Dim i As Integer = mGrid.Rows.Add()
                    mGrid.Rows(i).Tag = r
                    ShowRow(mGrid.Rows(i))
                    If first < 0 AndAlso Not r.IsHeader Then first = i
                Next
                mGrid.ClearSelection()
                For Each gr As DataGridViewRow In mGrid.Rows
                    Dim r As GridEXRow = CType(gr.Tag, GridEXRow)
                    If Not r.IsHeader AndAlso keep.Contains(r.DataRow) Then gr.Selected = True
                Next
                If mGrid.SelectedRows.Count = 0 AndAlso first >= 0 AndAlso (newData OrElse oldIndex >= 0) Then
                    Dim i As Integer = Math.Max(first, Math.Min(oldIndex, mGrid.Rows.Count - 1))
                    If CType(mGrid.Rows(i).Tag, GridEXRow).IsHeader Then i = first
                    mGrid.Rows(i).Selected = True
                End If
                For Each r As DataGridViewRow In mGrid.SelectedRows
                    SetCurrent(r.Index)
                    Exit For
                Next
                If top >= 0 AndAlso top < mGrid.Rows.Count Then
                    Try
                        mGrid.FirstDisplayedScrollingRowIndex = top
                    Catch
                    End Try
                End If
            Finally
                mFilling -= 1
            End Try
            Dim n As Integer = RowCount
            If n <> mLastCount Then
                mLastCount = n
                RaiseEvent RowCountChanged(Me, EventArgs.Empty)
            End If
            CheckSelection()
        End Sub

        Private Sub SetCurrent(ByVal index As Integer)
            Dim sel As New List(Of DataGridViewRow)
            For Each r As DataGridViewRow In mGrid.SelectedRows
                sel.Add(r)
            Next
            For Each c As DataGridViewCell In mGrid.Rows(index).Cells
                If c.Visible Then
                    Try
                        mGrid.CurrentCell = c
                    Catch
                    End Try
                    Exit For
                End If
            Next
            mGrid.ClearSelection()
            For Each r As DataGridViewRow In sel
                r.Selected = True
            Next
        End Sub

        Private Sub AddRows(ByVal rows As List(Of GridEXRow), ByVal t As GridEXTable, ByVal list As IList, ByVal parent As GridEXRow)
            Listen(list, True)
            Dim mine As New List(Of GridEXRow)
            For Each o As Object In list
                If t.FilterCondition Is Nothing OrElse t.FilterCondition.Matches(o, t) Then mine.Add(New GridEXRow(t, o, parent, list))
            Next
            If t.SortKeys.Count > 0 Then
                Dim order As New List(Of GridEXRow)(mine)
                mine.Sort(Function(a, b)
                              For Each k As GridEXSortKey In t.SortKeys
                                  Dim c As Integer = CompareValues(GridEXTable.GetMember(a.DataRow, k.Column.DataMember), GridEXTable.GetMember(b.DataRow, k.Column.DataMember))
                                  If c <> 0 Then Return If(k.SortOrder = SortOrder.Descending, -c, c)
                              Next
                              Return order.IndexOf(a) - order.IndexOf(b)
                          End Function)
            End If
            For Each r As GridEXRow In mine
                rows.Add(r)
                ' Child tables are always laid out fully expanded, whatever Hierarchical says.
                ' Unlike in the Janus grid, a parent's child rows cannot be collapsed or expanded.
                For Each ct As GridEXTable In t.ChildTables
                    Dim cl As IList = TryCast(GridEXTable.GetMember(r.DataRow, ct.DataMember), IList)
                    If cl IsNot Nothing AndAlso cl.Count > 0 Then
                        rows.Add(New GridEXRow(ct, Nothing, r, cl) With {.IsHeader = True})
                        AddRows(rows, ct, cl, r)
                    ElseIf cl IsNot Nothing Then
                        Listen(cl, True)
                    End If
                Next
            Next
        End Sub

        Private Shared Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
            If a Is Nothing OrElse b Is Nothing Then Return If(a Is Nothing, 0, 1) - If(b Is Nothing, 0, 1)
            Try
                Return Comparer.Default.Compare(a, b)
            Catch
                Return String.Compare(a.ToString, b.ToString, StringComparison.CurrentCultureIgnoreCase)
            End Try
        End Function

        ''' <summary>Makes one grid column per slot; slot i shows the i-th visible column of each row's table.</summary>
        Private Sub SetupColumns()
            Dim root As GridEXTable = RootTable
            mHeader.Visible = root IsNot Nothing AndAlso root.TableHeader
            If root Is Nothing Then Return
            mHeader.Text = root.Caption
            mHeader.BackColor = If(TableHeaderFormatStyle.BackColor.IsEmpty, SystemColors.ControlDark, TableHeaderFormatStyle.BackColor)
            Dim n As Integer = 0
            For Each t As GridEXTable In mLayout.AllTables
                n = Math.Max(n, t.Shown.Count)
            Next
            Dim shown As List(Of GridEXColumn) = root.Shown
            If mColsFor IsNot mLayout OrElse mGrid.Columns.Count <> n Then
                mFilling += 1
                mGrid.Rows.Clear()
                mGrid.Columns.Clear()
                For i As Integer = 0 To n - 1
                    Dim c As New DataGridViewTextBoxColumn With {.SortMode = DataGridViewColumnSortMode.NotSortable}
                    c.Width = If(i < shown.Count, Math.Max(shown(i).Width, 20), 80)
                    mGrid.Columns.Add(c)
                Next
                mColsFor = mLayout
                mFilling -= 1
            End If
            For i As Integer = 0 To n - 1
                If i < shown.Count Then
                    mGrid.Columns(i).HeaderText = shown(i).Caption
                    mGrid.Columns(i).ToolTipText = shown(i).HeaderToolTip
                    mGrid.Columns(i).HeaderCell.Style.Alignment = Align(shown(i).TextAlignment)
                End If
            Next
        End Sub

        Private Shared Function Align(ByVal a As TextAlignment) As DataGridViewContentAlignment
            If a = TextAlignment.Far Then Return DataGridViewContentAlignment.MiddleRight
            If a = TextAlignment.Center Then Return DataGridViewContentAlignment.MiddleCenter
            Return DataGridViewContentAlignment.MiddleLeft
        End Function

        ''' <summary>Writes a row's cell texts, alignment, tooltips and format-condition colours.</summary>
        Private Sub ShowRow(ByVal gr As DataGridViewRow)
            Dim r As GridEXRow = CType(gr.Tag, GridEXRow)
            Dim cols As List(Of GridEXColumn) = r.Table.Shown
            Dim level As Integer = 0
            Dim p As GridEXRow = r.Parent
            While p IsNot Nothing
                level += 1
                p = p.Parent
            End While
            mFilling += 1
            For i As Integer = 0 To gr.Cells.Count - 1
                Dim cell As DataGridViewCell = gr.Cells(i)
                If i >= cols.Count Then
                    cell.Value = ""
                ElseIf r.IsHeader Then
                    cell.Value = cols(i).Caption
                Else
                    cell.Value = r.Table.CellText(r.DataRow, cols(i))
                    cell.ToolTipText = cols(i).CellToolTipText
                    cell.Style.Alignment = Align(cols(i).TextAlignment)
                End If
            Next
            If level > 0 AndAlso gr.Cells.Count > 0 Then gr.Cells(0).Style.Padding = New Padding(12 * level, 0, 0, 0)
            If r.IsHeader Then
                gr.DefaultCellStyle.BackColor = SystemColors.ControlLight
                gr.DefaultCellStyle.Font = New Font(Font, FontStyle.Bold)
            ElseIf level > 0 Then
                gr.DefaultCellStyle.BackColor = Color.FromArgb(244, 246, 252)
            End If
            If Not r.IsHeader Then
                For Each fc As GridEXFormatCondition In r.Table.FormatConditions
                    If fc.Filter.Matches(r.DataRow, r.Table) Then
                        Dim st As DataGridViewCellStyle = gr.DefaultCellStyle
                        If fc.Target >= 0 Then
                            Dim k As Integer = cols.IndexOf(r.Table.Columns(fc.Target))
                            If k < 0 OrElse k >= gr.Cells.Count Then Continue For
                            st = gr.Cells(k).Style
                        End If
                        If Not fc.ForeColor.IsEmpty Then st.ForeColor = fc.ForeColor
                        If Not fc.BackColor.IsEmpty Then st.BackColor = fc.BackColor
                    End If
                Next
            End If
            mFilling -= 1
        End Sub

        ''' <summary>Follows the list's ListChanged notices (add, remove, change) to rebuild the rows.</summary>
        Private Sub Listen(ByVal list As Object, ByVal add As Boolean)
            If add AndAlso mLists.Contains(list) Then Return
            Dim ev As Reflection.EventInfo = list.GetType.GetEvent("ListChanged")
            If ev Is Nothing Then Return
            Try
                Dim h As [Delegate] = [Delegate].CreateDelegate(ev.EventHandlerType, Me, "OnListChanged")
                If add Then
                    ev.AddEventHandler(list, h)
                    mLists.Add(list)
                Else
                    ev.RemoveEventHandler(list, h)
                End If
            Catch
            End Try
        End Sub

        Private Sub OnListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            If mFilling > 0 Then Return
            Rebuild(False)
        End Sub

        ''' <summary>Removes the selected rows' objects from their lists (IList.Remove), then raises RecordsDeleted.</summary>
        Public Sub Delete()
            Dim sel As List(Of GridEXRow) = CurrentSelection()
            If sel.Count = 0 Then Return
            mFilling += 1
            Try
                For Each r As GridEXRow In sel
                    r.List.Remove(r.DataRow)
                Next
            Finally
                mFilling -= 1
            End Try
            Rebuild(False)
            RaiseEvent RecordsDeleted(Me, EventArgs.Empty)
        End Sub

        Private Sub CheckSelection()
            Dim now As List(Of GridEXRow) = CurrentSelection()
            Dim same As Boolean = now.Count = mSelected.Count
            For i As Integer = 0 To now.Count - 1
                If same AndAlso now(i).DataRow IsNot mSelected(i).DataRow Then same = False
            Next
            mSelected = now
            If Not same AndAlso Not mQuiet Then RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub
#End Region

#Region " Grid events "
        Private Sub mGrid_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mGrid.SelectionChanged
            If mFilling = 0 Then CheckSelection()
        End Sub

        ''' <summary>A cell shows what its bound object holds when the grid draws it.</summary>
        Private Sub mGrid_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles mGrid.CellFormatting
            If mFilling > 0 OrElse e.RowIndex < 0 Then Return
            Dim r As GridEXRow = Nothing
            Dim c As GridEXColumn = Target(e.RowIndex, e.ColumnIndex, r)
            If c Is Nothing Then Return
            e.Value = r.Table.CellText(r.DataRow, c)
            e.FormattingApplied = True
        End Sub

        Private Function Target(ByVal row As Integer, ByVal col As Integer, ByRef r As GridEXRow) As GridEXColumn
            If row < 0 OrElse col < 0 Then Return Nothing
            r = CType(mGrid.Rows(row).Tag, GridEXRow)
            Dim cols As List(Of GridEXColumn) = r.Table.Shown
            If r.IsHeader OrElse col >= cols.Count Then Return Nothing
            Return cols(col)
        End Function

        Private Function Allowed(ByVal table As InheritableBoolean, ByVal grid As InheritableBoolean, ByVal dflt As Boolean) As Boolean
            If table <> InheritableBoolean.Default Then Return table = InheritableBoolean.True
            If grid <> InheritableBoolean.Default Then Return grid = InheritableBoolean.True
            Return dflt
        End Function

        Private Sub mGrid_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles mGrid.CellBeginEdit
            Dim r As GridEXRow = Nothing
            Dim c As GridEXColumn = Target(e.RowIndex, e.ColumnIndex, r)
            Dim pd As PropertyDescriptor = Nothing
            If c IsNot Nothing Then pd = TypeDescriptor.GetProperties(r.DataRow)(c.DataMember)
            e.Cancel = c Is Nothing OrElse Not c.Selectable OrElse pd Is Nothing OrElse pd.IsReadOnly OrElse Not Allowed(r.Table.AllowEdit, AllowEdit, True)
        End Sub

        ''' <summary>Writes an edited cell to the object (text converted to the property's type), then raises CellUpdated.</summary>
        Private Sub mGrid_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles mGrid.CellValueChanged
            If mFilling > 0 Then Return
            Dim r As GridEXRow = Nothing
            Dim c As GridEXColumn = Target(e.RowIndex, e.ColumnIndex, r)
            If c Is Nothing Then Return
            mInEvent += 1
            Try
                Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(r.DataRow)(c.DataMember)
                Dim text As String = CStr(mGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value & "")
                Dim tp As Type = If(Nullable.GetUnderlyingType(pd.PropertyType), pd.PropertyType)
                If c.EditType.StartsWith("Calendar") AndAlso IsDate(text) Then text = CDate(text).ToShortDateString
                Try
                    If tp Is GetType(String) OrElse tp Is GetType(Object) Then
                        pd.SetValue(r.DataRow, text)
                    ElseIf text.Trim <> "" OrElse Not tp.IsValueType Then
                        pd.SetValue(r.DataRow, If(text.Trim = "", Nothing, Convert.ChangeType(text.Trim, tp)))
                    End If
                Catch ex As FormatException
                Catch ex As InvalidCastException
                Catch ex As OverflowException
                End Try
                ShowRow(mGrid.Rows(e.RowIndex))
                RaiseEvent CellUpdated(Me, New ColumnActionEventArgs(c))
            Finally
                mInEvent -= 1
            End Try
        End Sub

        Private Sub mGrid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mGrid.KeyDown
            If e.KeyCode = Keys.Delete AndAlso Not mGrid.IsCurrentCellInEditMode AndAlso RootTable IsNot Nothing AndAlso Allowed(RootTable.AllowDelete, AllowDelete, False) Then
                e.Handled = True
                Delete()
            End If
            OnKeyDown(e)
        End Sub

        Private Sub mGrid_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles mGrid.ColumnHeaderMouseClick
            Dim c As GridEXColumn = ColumnAt(e.ColumnIndex)
            If c Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
            Dim desc As Boolean = RootTable.SortKeys.Count > 0 AndAlso RootTable.SortKeys(0).Column Is c AndAlso RootTable.SortKeys(0).SortOrder = SortOrder.Ascending
            RootTable.SortKeys.Clear()
            RootTable.SortKeys.Add(New GridEXSortKey(c, If(desc, SortOrder.Descending, SortOrder.Ascending)))
            Rebuild(False)
        End Sub

        Private Sub mGrid_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mGrid.MouseDoubleClick
            Dim hit As DataGridView.HitTestInfo = mGrid.HitTest(e.X, e.Y)
            If hit.RowIndex >= 0 AndAlso Not CType(mGrid.Rows(hit.RowIndex).Tag, GridEXRow).IsHeader Then OnDoubleClick(e)
        End Sub

        Private Sub mGrid_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mGrid.MouseUp
            OnMouseUp(New MouseEventArgs(e.Button, e.Clicks, e.X + mGrid.Left, e.Y + mGrid.Top, e.Delta))
        End Sub

        Private Sub mGrid_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles mGrid.EditingControlShowing
            RemoveHandler e.Control.KeyDown, AddressOf EditorKeyDown
            AddHandler e.Control.KeyDown, AddressOf EditorKeyDown
            RemoveHandler e.Control.TextChanged, AddressOf EditorTextChanged
            AddHandler e.Control.TextChanged, AddressOf EditorTextChanged
        End Sub

        Private Sub EditorTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mFilling > 0 OrElse Not mGrid.IsCurrentCellInEditMode Then Return
            Dim r As GridEXRow = Nothing
            RaiseEvent CellValueChanged(Me, New ColumnActionEventArgs(Target(mGrid.CurrentCell.RowIndex, mGrid.CurrentCell.ColumnIndex, r)))
        End Sub

        ''' <summary>Enter ends a cell edit, writing the value.</summary>
        Private Sub EditorKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode <> Keys.Enter Then Return
            e.Handled = True
            mGrid.EndEdit()
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            mGrid.Focus()
        End Sub

        Private Sub mGrid_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles mGrid.Validating
            If mGrid.IsCurrentCellInEditMode Then mGrid.EndEdit()
        End Sub
#End Region

#Region " Columns and layouts "
        Private Function ColumnAt(ByVal slot As Integer) As GridEXColumn
            If RootTable Is Nothing OrElse slot < 0 Then Return Nothing
            Dim shown As List(Of GridEXColumn) = RootTable.Shown
            Return If(slot < shown.Count, shown(slot), Nothing)
        End Function

        Public Function ColumnFromPoint(ByVal x As Integer, ByVal y As Integer) As GridEXColumn
            Return ColumnAt(mGrid.HitTest(x - mGrid.Left, y - mGrid.Top).ColumnIndex)
        End Function

        ''' <summary>-3 on the column headers, the row position on a row, otherwise -1.</summary>
        Public Function RowPositionFromPoint(ByVal x As Integer, ByVal y As Integer) As Integer
            Dim hit As DataGridView.HitTestInfo = mGrid.HitTest(x - mGrid.Left, y - mGrid.Top)
            If hit.Type = DataGridViewHitTestType.ColumnHeader Then Return -3
            Return If(hit.RowIndex >= 0, hit.RowIndex, -1)
        End Function

        Friend Sub AutoSizeColumn(ByVal c As GridEXColumn)
            If c.Table IsNot RootTable Then Return
            Dim i As Integer = RootTable.Shown.IndexOf(c)
            If i < 0 OrElse i >= mGrid.Columns.Count Then Return
            mGrid.AutoResizeColumn(i, DataGridViewAutoSizeColumnMode.AllCells)
            c.Width = mGrid.Columns(i).Width
        End Sub

        ''' <summary>Lets the user tick which columns of the root table are shown.</summary>
        Public Sub ShowFieldChooser(ByVal owner As Form)
            If RootTable Is Nothing Then Return
            Dim f As New Form With {.Text = "Fields", .Size = New Size(220, 300), .FormBorderStyle = FormBorderStyle.SizableToolWindow}
            Dim lb As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
            For Each c As GridEXColumn In RootTable.Columns
                lb.Items.Add(c.Caption, c.Visible)
            Next
            AddHandler lb.ItemCheck, Sub(s, e) RootTable.Columns(e.Index).Visible = e.NewValue = CheckState.Checked
            f.Controls.Add(lb)
            f.Show(owner)
        End Sub

        ''' <summary>Copies the shown widths and column order into the current layout's root table.</summary>
        Friend Sub StoreColumnSettings()
            If mLoading OrElse mColsFor IsNot mLayout OrElse RootTable Is Nothing Then Return
            Dim shown As List(Of GridEXColumn) = RootTable.Shown
            For i As Integer = 0 To Math.Min(shown.Count, mGrid.Columns.Count) - 1
                shown(i).Width = mGrid.Columns(i).Width
                shown(i).Position = mGrid.Columns(i).DisplayIndex
            Next
        End Sub

        ''' <summary>Writes every layout's column widths, order, visibility and sort keys as XML text; the stream stays open.</summary>
        Public Sub SaveLayoutFile(ByVal stream As IO.Stream)
            StoreColumnSettings()
            Dim doc As New XmlDocument
            Dim top As XmlElement = doc.CreateElement("GridEXLayouts")
            doc.AppendChild(top)
            For Each lay As GridEXLayout In AllLayouts()
                Dim le As XmlElement = doc.CreateElement("Layout")
                le.SetAttribute("Key", lay.Key)
                top.AppendChild(le)
                For Each t As GridEXTable In lay.AllTables
                    Dim te As XmlElement = doc.CreateElement("Table")
                    te.SetAttribute("Key", t.Key)
                    le.AppendChild(te)
                    For Each c As GridEXColumn In t.Columns
                        Dim ce As XmlElement = doc.CreateElement("Column")
                        ce.SetAttribute("Key", c.Key)
                        ce.SetAttribute("Width", c.Width.ToString)
                        ce.SetAttribute("Position", c.Position.ToString)
                        ce.SetAttribute("Visible", c.Visible.ToString)
                        te.AppendChild(ce)
                    Next
                    For Each k As GridEXSortKey In t.SortKeys
                        Dim se As XmlElement = doc.CreateElement("Sort")
                        se.SetAttribute("Column", k.Column.Key)
                        se.SetAttribute("Order", k.SortOrder.ToString)
                        te.AppendChild(se)
                    Next
                Next
            Next
            Using w As XmlWriter = XmlWriter.Create(stream, New XmlWriterSettings With {.CloseOutput = False, .Encoding = New Text.UTF8Encoding(False)})
                doc.Save(w)
            End Using
        End Sub

        ''' <summary>Applies settings written by SaveLayoutFile to the layouts of the same keys; other content is ignored.</summary>
        Public Sub LoadLayoutFile(ByVal stream As IO.Stream)
            ' The grid's own columns are not copied back over what is loaded.
            mLoading = True
            Try
                Dim doc As New XmlDocument
                doc.LoadXml(New IO.StreamReader(stream).ReadToEnd)
                If doc.DocumentElement.Name <> "GridEXLayouts" Then Return
                For Each le As XmlElement In doc.DocumentElement.SelectNodes("Layout")
                    For Each lay As GridEXLayout In AllLayouts()
                        If lay.Key <> le.GetAttribute("Key") Then Continue For
                        For Each te As XmlElement In le.SelectNodes("Table")
                            For Each t As GridEXTable In lay.AllTables
                                If t.Key <> te.GetAttribute("Key") Then Continue For
                                For Each ce As XmlElement In te.SelectNodes("Column")
                                    Dim c As GridEXColumn = t.Columns(ce.GetAttribute("Key"))
                                    If c Is Nothing Then Continue For
                                    c.Width = CInt(ce.GetAttribute("Width"))
                                    c.Position = CInt(ce.GetAttribute("Position"))
                                    c.Visible = CBool(ce.GetAttribute("Visible"))
                                Next
                                t.SortKeys.Clear()
                                For Each se As XmlElement In te.SelectNodes("Sort")
                                    Dim c As GridEXColumn = t.Columns(se.GetAttribute("Column"))
                                    If c IsNot Nothing Then t.SortKeys.Add(New GridEXSortKey(c, CType([Enum].Parse(GetType(SortOrder), se.GetAttribute("Order")), SortOrder)))
                                Next
                            Next
                        Next
                    Next
                Next
            Catch ex As Exception
            End Try
            mLoading = False
            mColsFor = Nothing
            Rebuild(False)
        End Sub
#End Region
    End Class
End Namespace
