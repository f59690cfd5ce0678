Imports System.Reflection
Imports Janus.Windows.ExplorerBar
Imports Janus.Windows.GridEX

''' <summary>
''' Test helper: drives the windows as a user does (Explorer Bar items and the context menus they pop up,
''' the rows and cells of the Janus replacement's grids, keys, the F4 errors list, message boxes).
''' Call it on the UI thread, inside a Ui answer.
''' </summary>
Public Module Drive

  Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

  ''' <summary>Opens Parts Management on the work order and runs act in it (act closes the window).</summary>
  Public Sub InPartsManagement(ByVal h As IEltaLio, ByVal woid As Integer, ByVal act As Action(Of PartsManagement), Optional ByVal inUse As String = "")
    Ui.When(Of PartsManagement)(act)
    Ui.Run(Sub() h.ShowPartsManagement(woid, inUse))
  End Sub

  ''' <summary>Calls a control's protected On... method (what the control does for a user's input).</summary>
  Public Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
    Try
      c.GetType.GetMethod(name, Hidden, Nothing, {e.GetType}, Nothing).Invoke(c, {e})
    Catch ex As TargetInvocationException
      Throw ex.InnerException
    End Try
  End Sub

  Public Sub Press(ByVal c As Control, ByVal key As Keys)
    Raise(c, "OnKeyDown", New KeyEventArgs(key))
  End Sub

  ''' <summary>The item with this key in a visible group of the Explorer Bar.</summary>
  Public Function BarItem(ByVal bar As ExplorerBar, ByVal key As String) As ExplorerBarItem
    For Each g As ExplorerBarGroup In bar.Groups
      If g.Visible AndAlso g.Items(key) IsNot Nothing Then Return g.Items(key)
    Next
    Throw New ArgumentException("no visible item " & key)
  End Function

  ''' <summary>Whether a user can click the item: it and its group are enabled.</summary>
  Public Function Live(ByVal bar As ExplorerBar, ByVal key As String) As Boolean
    Return BarItem(bar, key).Enabled AndAlso BarItem(bar, key).Group.Enabled
  End Function

  ''' <summary>Clicks an Explorer Bar item where the mouse would, so the bar raises ItemClick.</summary>
  Public Sub ClickItem(ByVal bar As ExplorerBar, ByVal key As String)
    Assert.True(Live(bar, key), key & " is disabled")
    Dim b As Drawing.Rectangle = BarItem(bar, key).Bounds
    Raise(bar, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, b.X + 2, b.Y + 2, 0))
  End Sub

  ''' <summary>
  ''' Clicks the item, closes the context menu it pops up (the menu's loop blocks until then) and clicks the
  ''' entry at path under from (captions, submenu first), or from itself when it is an entry and no path is given.
  ''' </summary>
  Public Sub Choose(ByVal bar As ExplorerBar, ByVal key As String, ByVal from As Menu, ByVal ParamArray path() As String)
    Dim menu As ContextMenu = If(TryCast(from, ContextMenu), from.GetContextMenu), shown As Boolean
    Dim t As New Timer With {.Interval = 50}
    AddHandler t.Tick, Sub()
                         t.Dispose()
                         GetType(ContextMenu).GetMethod("Hide", Hidden).Invoke(menu, Nothing)
                       End Sub
    Dim popped As EventHandler = Sub(s, e)
                                   shown = True
                                   t.Start()
                                 End Sub
    AddHandler menu.Popup, popped
    Try
      ClickItem(bar, key)
    Finally
      RemoveHandler menu.Popup, popped
    End Try
    Assert.True(shown, key & " popped up no menu")
    Dim chosen As MenuItem = TryCast(MenuEntry(from, path), MenuItem)
    If chosen IsNot Nothing Then chosen.PerformClick()
  End Sub

  ''' <summary>The one entry under from at path (captions, submenu first).</summary>
  Public Function MenuEntry(ByVal from As Menu, ByVal ParamArray path() As String) As Menu
    For Each caption As String In path
      from = Assert.Single(from.MenuItems.Cast(Of MenuItem), Function(m) m.Text = caption)
    Next
    Return from
  End Function

  ''' <summary>The DataGridView that shows the grid's rows.</summary>
  Public Function View(ByVal grid As GridEX) As DataGridView
    Return grid.Controls.OfType(Of DataGridView).Single
  End Function

  ''' <summary>The business objects shown in the grid (parents and child rows), in display order.</summary>
  Public Function Shown(ByVal grid As GridEX) As List(Of Object)
    Dim l As New List(Of Object)
    For Each r As DataGridViewRow In View(grid).Rows
      If CType(r.Tag, GridEXRow).DataRow IsNot Nothing Then l.Add(CType(r.Tag, GridEXRow).DataRow)
    Next
    Return l
  End Function

  ''' <summary>Selects the rows whose object matches, as a user's clicks and Ctrl+clicks do; returns how many.</summary>
  Public Function Pick(ByVal grid As GridEX, ByVal match As Func(Of Object, Boolean)) As Integer
    Dim v As DataGridView = View(grid), n As Integer
    v.ClearSelection()
    For Each r As DataGridViewRow In v.Rows
      Dim o As Object = CType(r.Tag, GridEXRow).DataRow
      If o IsNot Nothing AndAlso match(o) Then
        r.Selected = True
        n += 1
      End If
    Next
    Return n
  End Function

  ''' <summary>Types text through the cell editor into the selected row's cell under the column with this key, then Enter.</summary>
  Public Sub TypeIn(ByVal grid As GridEX, ByVal key As String, ByVal text As String)
    Dim v As DataGridView = View(grid)
    Dim col As DataGridViewColumn = v.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.HeaderText = grid.RootTable.Columns(key).Caption)
    v.CurrentCell = v.SelectedRows(0).Cells(col.Index)
    Assert.True(v.BeginEdit(True), key & " cannot be edited")
    v.EditingControl.Text = text
    v.EndEdit()
  End Sub

  ''' <summary>Selects the row whose object matches and types text into its cell under the column with this key.</summary>
  Public Sub TypeIn(ByVal grid As GridEX, ByVal match As Func(Of Object, Boolean), ByVal key As String, ByVal text As String)
    Pick(grid, match)
    TypeIn(grid, key, text)
  End Sub

  ''' <summary>Presses F4 on the window and returns the problems its errors list shows, closing the list.</summary>
  Public Function F4(ByVal f As Form) As List(Of String)
    Dim listed As New List(Of String)
    Ui.When(Of ErrorsDisplay)(Sub(d)
                                For Each o As Object In d.lbErrors.Items
                                  listed.Add(d.lbErrors.GetItemText(o))
                                Next
                                d.btnClose.PerformClick()
                              End Sub)
    Press(f, Keys.F4)
    Return listed
  End Function

  ''' <summary>The text of a message box.</summary>
  Public Function Said(ByVal box As Form) As String
    Return CStr(box.GetType.GetField("msgbox_text", Hidden).GetValue(box))
  End Function

  ''' <summary>Expects the next message box without caption to start with this text, and answers OK.</summary>
  Public Sub ExpectMessage(ByVal text As String)
    Ui.Answer("", DialogResult.OK, Sub(m) Assert.StartsWith(text, Said(m)))
  End Sub

End Module
