' Replacement for the Janus GridEX helper types (layouts, tables, columns, rows, filters, enums),
' written from this project's callers only. Layouts are read from the designers' LayoutString XML.
Imports System.Xml

Namespace Janus.Windows
    ''' <summary>List whose items are also found by key, ignoring case (Nothing when absent).</summary>
    Public MustInherit Class KeyedItems(Of T As Class)
        Inherits ObjectModel.Collection(Of T)
        Protected MustOverride Function KeyOf(ByVal item As T) As String
        Protected Overridable Sub Attach(ByVal item As T)
        End Sub
        Default Public Overloads ReadOnly Property Item(ByVal key As String) As T
            Get
                For Each x As T In Me
                    If String.Equals(KeyOf(x), key, StringComparison.OrdinalIgnoreCase) Then Return x
                Next
                Return Nothing
            End Get
        End Property
        Public Sub AddRange(ByVal items As T())
            For Each x As T In items
                Add(x)
            Next
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            Attach(item)
        End Sub
    End Class
End Namespace

Namespace Janus.Windows.GridEX
    Public Enum InheritableBoolean
        [Default]
        [True]
        [False]
    End Enum
    Public Enum HideSelection
        [Default]
        Highlight
    End Enum
    Public Enum SelectionMode
        SingleSelection
        MultipleSelection
        MultipleSelectionSameTable
    End Enum
    Public Enum ThemedArea
        None
    End Enum
    Public Enum ButtonAppearance
        Regular
        Flat
    End Enum
    Public Enum NewRowPosition
        BottomRow
    End Enum
    Public Enum AlphaMode
        Opaque
        UseAlpha
        Translucent
        Additive
    End Enum
    Public Enum BackgroundGradientMode
        Solid
        Vertical
        Light
    End Enum
    Public Enum FilterMode
        None
        Manual
    End Enum
    Public Enum FitColumnsMode
        Zooming
        SizingColumns
    End Enum
    Public Enum TextAlignment
        Near
        Center
        Far
    End Enum
    Public Enum SortOrder
        Ascending
        Descending
    End Enum
    ''' <summary>
    ''' This enum has only four operators, while the ConditionOperator enum in Janus GridEX also has
    ''' others, such as NotEqual and Contains, so conditions written with those will not compile
    ''' against this stub.
    ''' </summary>
    Public Enum ConditionOperator
        Equal
        IsEmpty
        NotIsEmpty
        LessThan
    End Enum

    Public Class GridEXFormatStyle
        Public Property BackColor As Color
        Public Property BackColorAlphaMode As AlphaMode
        Public Property BackgroundGradientMode As BackgroundGradientMode
    End Class

    Public Class GridEXControlStyle
        Public Property ButtonAppearance As ButtonAppearance
    End Class

    Public Class ColumnActionEventArgs
        Inherits EventArgs
        Public ReadOnly Property Column As GridEXColumn
        Public Sub New(ByVal column As GridEXColumn)
            Me.Column = column
        End Sub
    End Class

    ''' <summary>A named layout: the table and column structure parsed from LayoutString.</summary>
    Public Class GridEXLayout
        Private mXml As String = ""
        Friend Root As GridEXTable
        Friend Grid As GridEX
        Public Property Key As String = ""
        Public Property IsCurrentLayout As Boolean

        Public Property LayoutString As String
            Get
                Return mXml
            End Get
            Set(ByVal value As String)
                mXml = value
                Dim doc As New XmlDocument
                doc.LoadXml(value)
                Root = GridEXTable.Parse(doc.DocumentElement("RootTable"), Me, Nothing)
            End Set
        End Property

        ''' <summary>Copies the grid's column widths and order into this layout when it is shown.</summary>
        Public Sub Update()
            If Grid IsNot Nothing AndAlso Grid.CurrentLayout Is Me Then Grid.StoreColumnSettings()
        End Sub

        Friend Function AllTables() As List(Of GridEXTable)
            Dim l As New List(Of GridEXTable)
            If Root IsNot Nothing Then Root.Collect(l)
            Return l
        End Function
    End Class

    Public Class GridEXLayoutCollection
        Inherits KeyedItems(Of GridEXLayout)
        Private mGrid As GridEX
        Friend Sub New(ByVal grid As GridEX)
            mGrid = grid
        End Sub
        Protected Overrides Function KeyOf(ByVal item As GridEXLayout) As String
            Return item.Key
        End Function
        Protected Overrides Sub Attach(ByVal item As GridEXLayout)
            item.Grid = mGrid
        End Sub
    End Class

    ''' <summary>Tables of the grid's layouts by key; "" is a root table without a key.</summary>
    Public Class GridEXTableCollection
        Private mGrid As GridEX
        Friend Sub New(ByVal grid As GridEX)
            mGrid = grid
        End Sub
        Default Public ReadOnly Property Item(ByVal key As String) As GridEXTable
            Get
                For Each lay As GridEXLayout In mGrid.AllLayouts
                    For Each t As GridEXTable In lay.AllTables
                        If String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Return t
                    Next
                Next
                Return Nothing
            End Get
        End Property
    End Class

    Public Class GridEXTable
        Private mCaption As String = ""
        Private mFilter As GridEXFilterCondition
        Private mStored As New Dictionary(Of String, GridEXFilterCondition)(StringComparer.OrdinalIgnoreCase)
        Friend Layout As GridEXLayout
        Friend Parent As GridEXTable
        Friend DataMember As String = ""
        Friend AllowEdit, AllowDelete As InheritableBoolean
        Friend TableHeader As Boolean
        Friend ChildTables As New List(Of GridEXTable)
        Friend FormatConditions As New List(Of GridEXFormatCondition)
        Public ReadOnly Property Key As String = ""
        Public ReadOnly Property Columns As New GridEXColumnCollection
        Public ReadOnly Property SortKeys As New GridEXSortKeyCollection
        Public ReadOnly Property Groups As New GridEXGroupCollection

        Public Property Caption As String
            Get
                Return mCaption
            End Get
            Set(ByVal value As String)
                mCaption = value
                Changed(False)
            End Set
        End Property

        ''' <summary>Only rows that match stay visible; Nothing shows all rows.</summary>
        Public Property FilterCondition As GridEXFilterCondition
            Get
                Return mFilter
            End Get
            Set(ByVal value As GridEXFilterCondition)
                mFilter = value
                Changed(True)
            End Set
        End Property

        Public ReadOnly Property StoredFilters(ByVal key As String) As GridEXFilterCondition
            Get
                Dim f As GridEXFilterCondition = Nothing
                mStored.TryGetValue(key, f)
                Return f
            End Get
        End Property

        ''' <summary>Tells the grid showing this table to redraw its headers or rebuild its rows.</summary>
        Friend Sub Changed(ByVal rows As Boolean)
            If Layout IsNot Nothing AndAlso Layout.Grid IsNot Nothing AndAlso Layout.Grid.CurrentLayout Is Layout Then Layout.Grid.TableChanged(rows)
        End Sub

        Friend Sub Collect(ByVal l As List(Of GridEXTable))
            l.Add(Me)
            For Each c As GridEXTable In ChildTables
                c.Collect(l)
            Next
        End Sub

        ''' <summary>Visible columns in display order.</summary>
        Friend Function Shown() As List(Of GridEXColumn)
            Dim l As New List(Of GridEXColumn)
            For Each c As GridEXColumn In Columns
                If c.Visible Then l.Add(c)
            Next
            l.Sort(Function(a, b) If(a.Position = b.Position, Columns.IndexOf(a) - Columns.IndexOf(b), a.Position - b.Position))
            Return l
        End Function

        Friend Shared Function GetMember(ByVal obj As Object, ByVal name As String) As Object
            If obj Is Nothing OrElse String.IsNullOrEmpty(name) Then Return Nothing
            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(obj)(name)
            If pd Is Nothing Then Return Nothing
            Try
                Return pd.GetValue(obj)
            Catch
                Return Nothing
            End Try
        End Function

        ''' <summary>Display text of a cell: value list name, then FormatString, then ToString.</summary>
        Friend Function CellText(ByVal obj As Object, ByVal col As GridEXColumn) As String
            Dim v As Object = GetMember(obj, col.DataMember)
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            If col.HasValueList AndAlso col.ValueList.Names.ContainsKey(v.ToString) Then Return col.ValueList.Names(v.ToString)
            If col.FormatString <> "" AndAlso TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(col.FormatString, Nothing)
            Return v.ToString
        End Function

        Friend Shared Function Txt(ByVal e As XmlElement, ByVal name As String) As String
            If e Is Nothing OrElse e(name) Is Nothing Then Return ""
            Return e(name).InnerText
        End Function

        Friend Shared Function Kids(ByVal e As XmlElement, ByVal name As String) As List(Of XmlElement)
            Dim l As New List(Of XmlElement)
            If e IsNot Nothing AndAlso e(name) IsNot Nothing Then
                For Each n As XmlNode In e(name).ChildNodes
                    If TypeOf n Is XmlElement Then l.Add(CType(n, XmlElement))
                Next
            End If
            Return l
        End Function

        Private Shared Function Tri(ByVal s As String) As InheritableBoolean
            If s = "True" Then Return InheritableBoolean.True
            If s = "False" Then Return InheritableBoolean.False
            Return InheritableBoolean.Default
        End Function

        Friend Shared Function Parse(ByVal e As XmlElement, ByVal lay As GridEXLayout, ByVal parent As GridEXTable) As GridEXTable
            Dim t As New GridEXTable With {.Layout = lay, .Parent = parent, ._Key = Txt(e, "Key"), .mCaption = Txt(e, "Caption"),
                .DataMember = Txt(e, "DataMember"), .AllowEdit = Tri(Txt(e, "AllowEdit")), .AllowDelete = Tri(Txt(e, "AllowDelete")),
                .TableHeader = Txt(e, "TableHeader") = "True"}
            For Each c As XmlElement In Kids(e, "Columns")
                t.Columns.Add(GridEXColumn.Parse(c, t))
            Next
            For Each s As XmlElement In Kids(e, "SortKeys")
                t.SortKeys.Add(New GridEXSortKey(t.Columns(CInt(Txt(s, "ColIndex"))), If(Txt(s, "SortOrder") = "Descending", SortOrder.Descending, SortOrder.Ascending)))
            Next
            For Each f As XmlElement In Kids(e, "StoredFilters")
                t.mStored(Txt(f, "Key")) = GridEXFilterCondition.Parse(f("FilterCondition"))
            Next
            For Each f As XmlElement In Kids(e, "FormatConditions")
                t.FormatConditions.Add(GridEXFormatCondition.Parse(f))
            Next
            For Each c As XmlElement In Kids(e, "ChildTables")
                t.ChildTables.Add(Parse(c, lay, t))
            Next
            Return t
        End Function
    End Class

    Public Class GridEXColumnCollection
        Inherits KeyedItems(Of GridEXColumn)
        Protected Overrides Function KeyOf(ByVal item As GridEXColumn) As String
            Return item.Key
        End Function
    End Class

    Public Class GridEXColumn
        Private mCaption, mToolTip As String
        Private mVisible As Boolean = True
        Private mAlign As TextAlignment
        Friend Table As GridEXTable
        Friend Position, Width As Integer
        Friend Selectable As Boolean = True
        Friend FormatString, EditType, CellToolTipText As String
        Public ReadOnly Property Key As String
        Public ReadOnly Property DataMember As String
        Public Property HasValueList As Boolean
        Public ReadOnly Property ValueList As New GridEXValueListItemCollection

        Public Property Caption As String
            Get
                Return mCaption
            End Get
            Set(ByVal value As String)
                mCaption = value
                Table.Changed(False)
            End Set
        End Property
        Public Property HeaderToolTip As String
            Get
                Return mToolTip
            End Get
            Set(ByVal value As String)
                mToolTip = value
                Table.Changed(False)
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                Table.Changed(True)
            End Set
        End Property
        Public Property TextAlignment As TextAlignment
            Get
                Return mAlign
            End Get
            Set(ByVal value As TextAlignment)
                mAlign = value
                Table.Changed(True)
            End Set
        End Property

        ''' <summary>Fits the column's width to its contents.</summary>
        Public Sub AutoSize()
            If Table.Layout IsNot Nothing AndAlso Table.Layout.Grid IsNot Nothing Then Table.Layout.Grid.AutoSizeColumn(Me)
        End Sub

        Friend Shared Function Parse(ByVal e As XmlElement, ByVal t As GridEXTable) As GridEXColumn
            Dim T1 As Func(Of String, String) = Function(n) GridEXTable.Txt(e, n)
            Dim c As New GridEXColumn With {.Table = t, ._Key = T1("Key"), ._DataMember = T1("DataMember"), .mCaption = T1("Caption"),
                .mVisible = T1("Visible") <> "False", .Selectable = T1("Selectable") <> "False", .FormatString = T1("FormatString"),
                .EditType = T1("EditType"), .CellToolTipText = T1("CellToolTipText"), .mToolTip = T1("HeaderToolTip"),
                .Width = If(IsNumeric(T1("Width")), CInt(T1("Width")), 80), .Position = If(IsNumeric(T1("Position")), CInt(T1("Position")), t.Columns.Count)}
            c.ValueList.Column = c
            If T1("TextAlignment") = "Far" Then c.mAlign = TextAlignment.Far
            If T1("TextAlignment") = "Center" Then c.mAlign = TextAlignment.Center
            Return c
        End Function
    End Class

    ''' <summary>Maps cell values to the names shown for them.</summary>
    Public Class GridEXValueListItemCollection
        Friend Names As New Dictionary(Of String, String)
        Friend Column As GridEXColumn
        Public Sub PopulateValueList(ByVal list As IList, ByVal valueMember As String, ByVal displayMember As String)
            Names.Clear()
            For Each o As Object In list
                Dim v As Object = GridEXTable.GetMember(o, valueMember)
                If v IsNot Nothing Then Names(v.ToString) = CStr(GridEXTable.GetMember(o, displayMember))
            Next
            If Column IsNot Nothing Then Column.Table.Changed(True)
        End Sub
    End Class

    Public Class GridEXSortKey
        Public ReadOnly Property Column As GridEXColumn
        Public ReadOnly Property SortOrder As SortOrder
        Public Sub New(ByVal column As GridEXColumn, ByVal sortOrder As SortOrder)
            Me.Column = column
            Me.SortOrder = sortOrder
        End Sub
    End Class

    Public Class GridEXSortKeyCollection
        Inherits List(Of GridEXSortKey)
    End Class

    Public Class GridEXGroup
        Public ReadOnly Property Column As GridEXColumn
        Public Sub New(ByVal column As GridEXColumn)
            Me.Column = column
        End Sub
    End Class

    Public Class GridEXGroupCollection
        Inherits List(Of GridEXGroup)
    End Class

    ''' <summary>A test on one column, ANDed or ORed with nested conditions.</summary>
    Public Class GridEXFilterCondition
        Private mColumn As GridEXColumn
        Private mColIndex As Integer = -1
        Private mOp As ConditionOperator
        Private mValue As Object
        Private mOr As Boolean
        Private mNested As New List(Of GridEXFilterCondition)

        Public Sub New(ByVal column As GridEXColumn, ByVal conditionOperator As ConditionOperator, ByVal value1 As Object)
            mColumn = column
            mOp = conditionOperator
            mValue = value1
        End Sub

        Friend Shared Function Parse(ByVal e As XmlElement) As GridEXFilterCondition
            Dim op As ConditionOperator = ConditionOperator.Equal
            If GridEXTable.Txt(e, "ConditionOperator") <> "" Then op = CType([Enum].Parse(GetType(ConditionOperator), GridEXTable.Txt(e, "ConditionOperator")), ConditionOperator)
            Dim f As New GridEXFilterCondition(Nothing, op, GridEXTable.Txt(e, "Value1"))
            f.mColIndex = CInt(Val(GridEXTable.Txt(e, "ColumnIndex")))
            f.mOr = GridEXTable.Txt(e, "LogicalOperator") = "Or"
            For Each n As XmlElement In GridEXTable.Kids(e, "Conditions")
                f.mNested.Add(Parse(n))
            Next
            Return f
        End Function

        Friend Function Matches(ByVal obj As Object, ByVal t As GridEXTable) As Boolean
            Dim ok As Boolean = Test(obj, t)
            For Each n As GridEXFilterCondition In mNested
                ok = If(n.mOr, ok OrElse n.Matches(obj, t), ok AndAlso n.Matches(obj, t))
            Next
            Return ok
        End Function

        Private Function Test(ByVal obj As Object, ByVal t As GridEXTable) As Boolean
            Dim col As GridEXColumn = mColumn
            If col Is Nothing AndAlso mColIndex >= 0 AndAlso mColIndex < t.Columns.Count Then col = t.Columns(mColIndex)
            If col Is Nothing Then Return True
            Dim v As Object = GridEXTable.GetMember(obj, col.DataMember)
            Dim s As String = If(v Is Nothing OrElse IsDBNull(v), "", v.ToString)
            Dim s1 As String = If(mValue Is Nothing OrElse IsDBNull(mValue), "", mValue.ToString)
            Select Case mOp
                Case ConditionOperator.IsEmpty
                    Return s.Trim = ""
                Case ConditionOperator.NotIsEmpty
                    Return s.Trim <> ""
                Case ConditionOperator.LessThan
                    If s1 = "Now" Then s1 = Now.ToString
                    If IsDate(s) AndAlso IsDate(s1) Then Return CDate(s) < CDate(s1)
                    If IsNumeric(s) AndAlso IsNumeric(s1) Then Return CDbl(s) < CDbl(s1)
                    Return s <> "" AndAlso String.Compare(s, s1, StringComparison.CurrentCultureIgnoreCase) < 0
                Case Else
                    If IsNumeric(s) AndAlso IsNumeric(s1) Then Return CDbl(s) = CDbl(s1)
                    Return String.Equals(s, s1, StringComparison.OrdinalIgnoreCase)
            End Select
        End Function
    End Class

    ''' <summary>Colours a row (or one cell) whose values match a condition.</summary>
    Friend Class GridEXFormatCondition
        Friend Filter As GridEXFilterCondition
        Friend Target As Integer = -1
        Friend ForeColor, BackColor As Color

        Friend Shared Function Parse(ByVal e As XmlElement) As GridEXFormatCondition
            Dim c As New GridEXFormatCondition
            If e("FilterCondition") IsNot Nothing Then
                c.Filter = GridEXFilterCondition.Parse(e("FilterCondition"))
            Else
                Dim x As New XmlDocument
                x.LoadXml("<f><ColumnIndex>" & GridEXTable.Txt(e, "ColIndex") & "</ColumnIndex><Value1></Value1></f>")
                x.DocumentElement("Value1").InnerText = GridEXTable.Txt(e, "Value1")
                c.Filter = GridEXFilterCondition.Parse(x.DocumentElement)
            End If
            If IsNumeric(GridEXTable.Txt(e, "TargetColIndex")) Then c.Target = CInt(GridEXTable.Txt(e, "TargetColIndex"))
            Dim st As XmlElement = e("FormatStyle")
            If GridEXTable.Txt(st, "ForeColor") <> "" Then c.ForeColor = Color.FromName(GridEXTable.Txt(st, "ForeColor"))
            If GridEXTable.Txt(st, "BackColor") <> "" Then c.BackColor = Color.FromName(GridEXTable.Txt(st, "BackColor"))
            Return c
        End Function
    End Class

    ''' <summary>One shown row: the bound object, its table, its parent row and the list holding it.</summary>
    Public Class GridEXRow
        Friend List As IList
        Friend IsHeader As Boolean
        Public ReadOnly Property Table As GridEXTable
        Public ReadOnly Property DataRow As Object
        Public ReadOnly Property Parent As GridEXRow

        Friend Sub New(ByVal table As GridEXTable, ByVal obj As Object, ByVal parent As GridEXRow, ByVal list As IList)
            _Table = table
            _DataRow = obj
            _Parent = parent
            Me.List = list
        End Sub

        Public ReadOnly Property Cells(ByVal key As String) As GridEXCell
            Get
                Dim c As GridEXColumn = Table.Columns(key)
                If c Is Nothing Then
                    For Each x As GridEXColumn In Table.Columns
                        If String.Equals(x.DataMember, key, StringComparison.OrdinalIgnoreCase) Then c = x
                    Next
                End If
                Return New GridEXCell(Table.CellText(DataRow, c))
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal index As Integer) As GridEXCell
            Get
                Return New GridEXCell(Table.CellText(DataRow, Table.Columns(index)))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The cell here carries only the formatted display text that CellText produces, and each Cells
    ''' call builds a new one; the GridEXCell in Janus GridEX also exposes the cell's Value and its
    ''' Column.
    ''' </summary>
    Public Class GridEXCell
        Public ReadOnly Property Text As String
        Friend Sub New(ByVal text As String)
            Me.Text = text
        End Sub
    End Class

    Public Class GridEXSelectedItem
        Private mRow As GridEXRow
        Friend Sub New(ByVal row As GridEXRow)
            mRow = row
        End Sub
        Public Function GetRow() As GridEXRow
            Return mRow
        End Function
        Public ReadOnly Property Table As GridEXTable
            Get
                Return mRow.Table
            End Get
        End Property
    End Class

    Public Class GridEXSelectedItemCollection
        Inherits ObjectModel.ReadOnlyCollection(Of GridEXSelectedItem)
        Friend Sub New(ByVal items As IList(Of GridEXSelectedItem))
            MyBase.New(items)
        End Sub
    End Class

    ''' <summary>Print document for a grid. Only its settings are kept; pages print empty.</summary>
    Public Class GridEXPrintDocument
        Inherits System.Drawing.Printing.PrintDocument
        Public Property GridEX As GridEX
        Public Property FitColumns As FitColumnsMode
        Public Property PageHeaderLeft As String
        Public Property PageHeaderCenter As String
        Public Property PageHeaderRight As String
        Public Property PageFooterLeft As String
        Public Property PageFooterCenter As String
        Public Property PageFooterRight As String
        Public Property ExpandFarColumn As Boolean
        Public Property CardColumnsPerPage As Integer
        Public Property PrintBackgroundImage As Boolean
        Public Property PrintCollapsedRows As Boolean
        Public Property PrintHierarchical As Boolean
        Public ReadOnly Property Page As Integer = 1
        Public ReadOnly Property TotalPages As Integer = 1
    End Class
End Namespace
