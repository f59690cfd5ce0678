' Replacement for the Janus ExplorerBar control, written from this project's callers only: a panel
' that draws groups of link-like items and raises ItemClick for enabled items.
Namespace Janus.Windows.ExplorerBar
    Public Enum BorderStyle
        None
        Sunken
    End Enum
    Public Enum TriState
        [Default]
        [False]
        [True]
    End Enum
    Public Enum ThemedArea
        None
    End Enum

    ''' <summary>
    ''' The stub draws with only some of these settings: the group BackColor, ForeColor and Font,
    ''' the item ForeColor and the hover FontUnderline. Blend and every other setting, like
    ''' ThemedAreas on the bar, are stored and never read, whereas the Janus control renders with
    ''' its format styles.
    ''' </summary>
    Public Class ExplorerBarFormatStyle
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
        Public Property FontUnderline As TriState
        Public Property Blend As Single
    End Class

    Public Class ItemEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As ExplorerBarItem
        Public Sub New(ByVal item As ExplorerBarItem)
            Me.Item = item
        End Sub
    End Class

    Public Class ExplorerBarItem
        Private mText As String = ""
        Private mEnabled As Boolean = True
        Friend mGroup As ExplorerBarGroup
        Friend mBounds As Rectangle
        Public Property Key As String = ""

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = value
                Redraw()
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(ByVal value As Boolean)
                mEnabled = value
                Redraw()
            End Set
        End Property
        Public ReadOnly Property Group As ExplorerBarGroup
            Get
                Return mGroup
            End Get
        End Property
        ''' <summary>The item's rectangle in the ExplorerBar's client coordinates.</summary>
        Public ReadOnly Property Bounds As Rectangle
            Get
                If mGroup IsNot Nothing AndAlso mGroup.mBar IsNot Nothing Then mGroup.mBar.Arrange()
                Return mBounds
            End Get
        End Property
        Private Sub Redraw()
            If mGroup IsNot Nothing AndAlso mGroup.mBar IsNot Nothing Then mGroup.mBar.Invalidate()
        End Sub
    End Class

    Public Class ExplorerBarItemCollection
        Inherits KeyedItems(Of ExplorerBarItem)
        Private mGroup As ExplorerBarGroup
        Friend Sub New(ByVal group As ExplorerBarGroup)
            mGroup = group
        End Sub
        Protected Overrides Function KeyOf(ByVal item As ExplorerBarItem) As String
            Return item.Key
        End Function
        Protected Overrides Sub Attach(ByVal item As ExplorerBarItem)
            item.mGroup = mGroup
        End Sub
    End Class

    Public Class ExplorerBarGroup
        Private mText As String = ""
        Private mVisible As Boolean = True
        Private mEnabled As Boolean = True
        Friend mBar As ExplorerBar
        Friend mBounds As Rectangle
        Public Property Key As String = ""
        ''' <summary>
        ''' Expandable is only stored. This stub draws no expand button, never collapses a group,
        ''' and ignores a click on a group header, while Janus ExplorerBar groups can be collapsed
        ''' and expanded.
        ''' </summary>
        Public Property Expandable As Boolean = True
        Public ReadOnly Property Items As ExplorerBarItemCollection

        Public Sub New()
            Items = New ExplorerBarItemCollection(Me)
        End Sub
        Public Property Text As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = value
                If mBar IsNot Nothing Then mBar.Invalidate()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                If mBar IsNot Nothing Then mBar.Invalidate()
            End Set
        End Property
        ''' <summary>A disabled group greys out and disables all its items.</summary>
        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(ByVal value As Boolean)
                mEnabled = value
                If mBar IsNot Nothing Then mBar.Invalidate()
            End Set
        End Property
    End Class

    Public Class ExplorerBarGroupCollection
        Inherits KeyedItems(Of ExplorerBarGroup)
        Private mBar As ExplorerBar
        Friend Sub New(ByVal bar As ExplorerBar)
            mBar = bar
        End Sub
        Protected Overrides Function KeyOf(ByVal item As ExplorerBarGroup) As String
            Return item.Key
        End Function
        Protected Overrides Sub Attach(ByVal item As ExplorerBarGroup)
            item.mBar = mBar
            mBar.Invalidate()
        End Sub
    End Class

    Public Class ExplorerBar
        Inherits Control
        Implements ISupportInitialize

        Private Const GroupHeight As Integer = 22, ItemHeight As Integer = 18
        Private mHover As ExplorerBarItem
        Public Event ItemClick(ByVal sender As Object, ByVal e As ItemEventArgs)
        Public ReadOnly Property Groups As ExplorerBarGroupCollection
        Public ReadOnly Property GroupsFormatStyle As New ExplorerBarFormatStyle
        Public ReadOnly Property ItemsFormatStyle As New ExplorerBarFormatStyle
        Public ReadOnly Property HoverItemFormatStyle As New ExplorerBarFormatStyle
        Public Property BorderStyle As Global.Janus.Windows.ExplorerBar.BorderStyle
        Public Property ThemedAreas As ThemedArea
        Public Property LeftMargin As Integer = 6
        Public Property RightMargin As Integer = 6
        Public Property TopMargin As Integer = 6

        Public Sub New()
            Groups = New ExplorerBarGroupCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        ''' <summary>Places the visible groups one under the other, each followed by its items.</summary>
        Friend Sub Arrange()
            Dim y As Integer = TopMargin + 2
            Dim w As Integer = Math.Max(ClientSize.Width - LeftMargin - RightMargin - 4, 10)
            For Each g As ExplorerBarGroup In Groups
                If Not g.Visible Then Continue For
                g.mBounds = New Rectangle(LeftMargin + 2, y, w, GroupHeight)
                y += GroupHeight + 4
                For Each it As ExplorerBarItem In g.Items
                    it.mBounds = New Rectangle(LeftMargin + 10, y, w - 12, ItemHeight)
                    y += ItemHeight
                Next
                y += 10
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Arrange()
            Dim gfx As Graphics = e.Graphics
            gfx.Clear(BackColor)
            Dim gf As Font = If(GroupsFormatStyle.Font, New Font(Font, FontStyle.Bold))
            For Each g As ExplorerBarGroup In Groups
                If Not g.Visible Then Continue For
                Using b As New SolidBrush(If(GroupsFormatStyle.BackColor.IsEmpty, SystemColors.ActiveCaption, GroupsFormatStyle.BackColor))
                    gfx.FillRectangle(b, g.mBounds)
                End Using
                TextRenderer.DrawText(gfx, g.Text, gf, g.mBounds, If(GroupsFormatStyle.ForeColor.IsEmpty, SystemColors.ActiveCaptionText, GroupsFormatStyle.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
                For Each it As ExplorerBarItem In g.Items
                    Dim live As Boolean = it.Enabled AndAlso g.Enabled AndAlso Enabled
                    Dim f As Font = Font
                    If live AndAlso it Is mHover AndAlso HoverItemFormatStyle.FontUnderline = TriState.True Then f = New Font(Font, FontStyle.Underline)
                    TextRenderer.DrawText(gfx, it.Text, f, it.mBounds, If(Not live, SystemColors.GrayText, If(ItemsFormatStyle.ForeColor.IsEmpty, SystemColors.HotTrack, ItemsFormatStyle.ForeColor)), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
                Next
            Next
            If BorderStyle = Global.Janus.Windows.ExplorerBar.BorderStyle.Sunken Then ControlPaint.DrawBorder3D(gfx, ClientRectangle, Border3DStyle.Sunken)
        End Sub

        ''' <summary>The enabled item under the point, in a visible and enabled group, or Nothing.</summary>
        Private Function ItemAt(ByVal p As Point) As ExplorerBarItem
            Arrange()
            For Each g As ExplorerBarGroup In Groups
                If Not g.Visible OrElse Not g.Enabled Then Continue For
                For Each it As ExplorerBarItem In g.Items
                    If it.Enabled AndAlso it.mBounds.Contains(p) Then Return it
                Next
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim it As ExplorerBarItem = ItemAt(e.Location)
            Cursor = If(it Is Nothing, Cursors.Default, Cursors.Hand)
            If it IsNot mHover Then
                mHover = it
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            mHover = Nothing
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim it As ExplorerBarItem = ItemAt(e.Location)
            If e.Button = MouseButtons.Left AndAlso it IsNot Nothing Then RaiseEvent ItemClick(Me, New ItemEventArgs(it))
        End Sub
    End Class
End Namespace
