' Stand-in for ComponentOne C1FlexGrid (namespace C1.Win.C1FlexGrid): the enums, event
' arguments, styles, columns, rows and tree settings that the program's grids use.
' Written from how the program calls them; only the members it uses are here.
Imports System.ComponentModel

Namespace C1.Win.C1FlexGrid

    Public Enum AggregateEnum
        Clear
        Sum
    End Enum

    Public Enum AllowDraggingEnum
        None
        Rows
    End Enum

    Public Enum AllowMergingEnum
        None
        Nodes
    End Enum

    Public Enum AllowResizingEnum
        None
        Columns
    End Enum

    Public Enum AllowSortingEnum
        None
        SingleColumn
    End Enum

    Public Enum CellStyleEnum
        Normal
        Alternate
        Fixed
        Highlight
        GrandTotal
        Subtotal0
        Subtotal1
        Subtotal2
        Subtotal3
        Subtotal4
        Subtotal5
    End Enum

    Public Enum CheckEnum
        None
        Checked
        Unchecked
    End Enum

    <Flags>
    Public Enum DrawCellFlags
        Background = 1
        Border = 2
        Content = 4
        All = 7
    End Enum

    Public Enum DrawModeEnum
        Normal
        OwnerDraw
    End Enum

    Public Enum SelectionModeEnum
        [Default]
        Cell
        Row
    End Enum

    Public Enum SubtotalPositionEnum
        AboveData
        BelowData
    End Enum

    ''' <summary>
    ''' Only four of the library's alignments are here, numbered 0 to 3. In the library LeftTop
    ''' comes first, so these names carry other numbers than the library's and only the names match.
    ''' </summary>
    Public Enum TextAlignEnum
        LeftCenter
        CenterCenter
        RightCenter
        GeneralCenter
    End Enum

    <Flags>
    Public Enum TreeStyleFlags
        Complete = 1
        CompleteLeaf = 2
    End Enum

    ' The designer writes the value 6 numerically; that value is this name.
    Public Enum VisualStyle
        Custom = 0
        Office2010Silver = 6
    End Enum

    Public Delegate Sub RowColEventHandler(sender As Object, e As RowColEventArgs)
    Public Delegate Sub OwnerDrawCellEventHandler(sender As Object, e As OwnerDrawCellEventArgs)

    Public Class RowColEventArgs
        Inherits EventArgs
        Public Sub New(row As Integer, col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Property Cancel As Boolean
    End Class

    Public Class OwnerDrawCellEventArgs
        Inherits EventArgs
        Private ReadOnly _grid As C1FlexGrid
        Friend Sub New(grid As C1FlexGrid, g As Graphics, row As Integer, col As Integer, bounds As Rectangle, style As CellStyle, text As String)
            _grid = grid
            Graphics = g
            Me.Row = row
            Me.Col = col
            Me.Bounds = bounds
            Me.Style = style
            Me.Text = text
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public ReadOnly Property Bounds As Rectangle
        Public Property Style As CellStyle
        Public Property Text As String
        Public Property Image As Image
        ''' <summary>True when the handler drew the cell; DrawCell sets it.</summary>
        Public Property Handled As Boolean

        ''' <summary>Draws the given parts of the cell the normal way, e.g. the text over a bar the handler drew.</summary>
        Public Sub DrawCell(flags As DrawCellFlags)
            _grid.PaintCell(Graphics, Row, Col, Bounds, Style, Text, Image, flags)
            Handled = True
        End Sub
    End Class

    ''' <summary>Look of a cell. Unset values (empty colour, Nothing) fall through to the next style.</summary>
    Public Class CellStyle
        Friend Grid As C1FlexGrid
        Private _back As Color = Color.Empty, _fore As Color = Color.Empty
        Private _font As Font, _format As String
        Friend Align As TextAlignEnum?

        Friend Sub New(name As String, grid As C1FlexGrid)
            Me.Name = name
            Me.Grid = grid
        End Sub

        Public ReadOnly Property Name As String

        Public Property BackColor As Color
            Get
                Return _back
            End Get
            Set(value As Color)
                _back = value : Changed()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _fore
            End Get
            Set(value As Color)
                _fore = value : Changed()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value : Changed()
            End Set
        End Property

        Public Property Format As String
            Get
                Return _format
            End Get
            Set(value As String)
                _format = value : Changed()
            End Set
        End Property

        Public Property TextAlign As TextAlignEnum
            Get
                Return If(Align, TextAlignEnum.GeneralCenter)
            End Get
            Set(value As TextAlignEnum)
                Align = value : Changed()
            End Set
        End Property

        Private Sub Changed()
            If Grid IsNot Nothing Then Grid.Invalidate()
        End Sub
    End Class

    ''' <summary>The grid's named styles: the built-in ones (CellStyleEnum names) and those added by name.</summary>
    Public Class CellStyleCollection
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _styles As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(grid As C1FlexGrid)
            _grid = grid
            For Each n As CellStyleEnum In [Enum].GetValues(GetType(CellStyleEnum))
                _styles(n.ToString()) = New CellStyle(n.ToString(), grid)
            Next
            Me(CellStyleEnum.Fixed).BackColor = SystemColors.Control
            Me(CellStyleEnum.Highlight).BackColor = SystemColors.Highlight
            Me(CellStyleEnum.Highlight).ForeColor = SystemColors.HighlightText
            Me(CellStyleEnum.GrandTotal).BackColor = Color.Black
            Me(CellStyleEnum.GrandTotal).ForeColor = Color.White
            For i As Integer = 0 To 5
                Dim s As CellStyle = Me(CType(CellStyleEnum.Subtotal0 + i, CellStyleEnum))
                s.BackColor = If(i = 0, Color.DarkGray, Color.LightGray)
                s.ForeColor = If(i = 0, Color.White, Color.Black)
            Next
        End Sub

        ''' <summary>The style of that name, or Nothing.</summary>
        Default Public ReadOnly Property Item(name As String) As CellStyle
            Get
                Dim s As CellStyle = Nothing
                _styles.TryGetValue(If(name, ""), s)
                Return s
            End Get
        End Property

        Default Public ReadOnly Property Item(style As CellStyleEnum) As CellStyle
            Get
                Return _styles(style.ToString())
            End Get
        End Property

        Public ReadOnly Property Alternate As CellStyle
            Get
                Return Me(CellStyleEnum.Alternate)
            End Get
        End Property

        ''' <summary>Adds a style; a name that exists already gives the existing style.</summary>
        Public Function Add(name As String) As CellStyle
            Dim s As CellStyle = Me(name)
            If s Is Nothing Then
                s = New CellStyle(name, _grid)
                _styles(name) = s
            End If
            Return s
        End Function

        ''' <summary>Removes the added styles; the built-in ones stay.</summary>
        Public Sub Clear()
            Dim builtIn As String() = [Enum].GetNames(GetType(CellStyleEnum))
            For Each k As String In _styles.Keys.ToList()
                If Array.IndexOf(builtIn, k) < 0 Then _styles.Remove(k)
            Next
        End Sub
    End Class

    Public Class Column
        Friend ReadOnly Grid As C1FlexGrid
        Private _name As String = "", _caption As String = ""
        Private _width As Integer = -1
        Private _visible As Boolean = True
        Private _format As String
        Private _style As CellStyle
        Friend Align As TextAlignEnum?, AlignFixed As TextAlignEnum?
        Friend SortAscending As Boolean

        Friend Sub New(grid As C1FlexGrid)
            Me.Grid = grid
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return Grid.Cols.IndexOf(Me)
            End Get
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = If(value, "")
            End Set
        End Property

        ''' <summary>The text of this column in header row 0.</summary>
        Public Property Caption As String
            Get
                If Grid.Rows.Fixed > 0 AndAlso Grid.Rows.Count > 0 Then
                    Dim v As Object = Grid.Rows(0).GetValue(Me)
                    Return If(v Is Nothing OrElse IsDBNull(v), "", v.ToString())
                End If
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                If Grid.Rows.Fixed > 0 AndAlso Grid.Rows.Count > 0 Then Grid.Rows(0).SetValue(Me, _caption)
                Grid.Invalidate()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return If(_width < 0, Grid.Cols.DefaultSize, _width)
            End Get
            Set(value As Integer)
                ' A negative width becomes 0 here, a column with no width. In the library -1
                ' returns the column to the default width; in this stub only the starting -1 in
                ' _width gives Cols.DefaultSize.
                _width = Math.Max(0, value) : Grid.LayoutChanged()
            End Set
        End Property

        ''' <summary>The width the column takes on screen (0 when hidden).</summary>
        Public ReadOnly Property WidthDisplay As Integer
            Get
                Return If(_visible, Width, 0)
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : Grid.LayoutChanged()
            End Set
        End Property

        Public Property DataType As Type
        Public Property AllowEditing As Boolean = True
        ''' <summary>"a|b|c" edits with a drop-down list; "..." shows a button that raises CellButtonClick.</summary>
        Public Property ComboList As String = ""

        Public Property Format As String
            Get
                Return _format
            End Get
            Set(value As String)
                _format = value : Grid.Invalidate()
            End Set
        End Property

        Public Property TextAlign As TextAlignEnum
            Get
                Return If(Align, TextAlignEnum.GeneralCenter)
            End Get
            Set(value As TextAlignEnum)
                Align = value : Grid.Invalidate()
            End Set
        End Property

        Public Property TextAlignFixed As TextAlignEnum
            Get
                Return If(AlignFixed, TextAlignEnum.GeneralCenter)
            End Get
            Set(value As TextAlignEnum)
                AlignFixed = value : Grid.Invalidate()
            End Set
        End Property

        ''' <summary>The column's own style, made on first use.</summary>
        Public Property Style As CellStyle
            Get
                ' Reading Style makes an empty style here, so it never gives Nothing. In the
                ' library Style stays Nothing until one is set, and StyleNew is what makes one.
                If _style Is Nothing Then _style = New CellStyle("", Grid)
                Return _style
            End Get
            Set(value As CellStyle)
                _style = value : Grid.Invalidate()
            End Set
        End Property

        Friend ReadOnly Property StyleOrNothing As CellStyle
            Get
                Return _style
            End Get
        End Property

        Friend ReadOnly Property IsCheckColumn As Boolean
            Get
                Return DataType Is GetType(Boolean)
            End Get
        End Property
    End Class

    Public Class ColumnCollection
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _cols As New List(Of Column)
        Private _fixed As Integer = 1

        Friend Sub New(grid As C1FlexGrid)
            _grid = grid
        End Sub

        ''' <summary>Width of a column that has none of its own.</summary>
        Public Property DefaultSize As Integer = 75

        Public Property Count As Integer
            Get
                Return _cols.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                While _cols.Count < value
                    _cols.Add(New Column(_grid))
                End While
                If _cols.Count > value Then _cols.RemoveRange(value, _cols.Count - value)
                _grid.LayoutChanged()
            End Set
        End Property

        ''' <summary>The number of fixed (header) columns at the left; data columns start here.</summary>
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(value As Integer)
                _fixed = Math.Max(0, value)
                If Count < _fixed Then Count = _fixed
                _grid.LayoutChanged()
            End Set
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return _cols(index)
            End Get
        End Property

        ''' <summary>The column of that name (case-insensitive); an unknown name throws.</summary>
        Default Public ReadOnly Property Item(name As String) As Column
            Get
                Dim i As Integer = IndexOf(name)
                If i < 0 Then Throw New ArgumentException("Column '" & name & "' not found.")
                Return _cols(i)
            End Get
        End Property

        Friend Function IndexOf(col As Column) As Integer
            Return _cols.IndexOf(col)
        End Function

        Friend Function IndexOf(name As String) As Integer
            For i As Integer = 0 To _cols.Count - 1
                If String.Equals(_cols(i).Name, name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Friend Sub ReplaceFrom(start As Integer, count As Integer)
            If _cols.Count > start Then _cols.RemoveRange(start, _cols.Count - start)
            Me.Count = start + count
        End Sub
    End Class

    ''' <summary>A grid row: holds its cells' values and styles. Node rows are subtotal or group rows.</summary>
    Public Class Row
        Friend ReadOnly Grid As C1FlexGrid
        Private ReadOnly _values As New Dictionary(Of Column, Object)
        Private _cellStyles As Dictionary(Of Column, CellStyle)
        Private _style As CellStyle
        Friend Level As Integer
        Friend NodeAbove As Boolean
        Friend Collapsed As Boolean
        Friend Hidden As Boolean

        Friend Sub New(grid As C1FlexGrid)
            Me.Grid = grid
        End Sub

        ''' <summary>True for rows made by Subtotal or Rows.InsertNode.</summary>
        Public Property IsNode As Boolean
            Get
                Return _isNode
            End Get
            Friend Set(value As Boolean)
                _isNode = value
            End Set
        End Property
        Private _isNode As Boolean

        Public Property Style As CellStyle
            Get
                Return _style
            End Get
            Set(value As CellStyle)
                _style = value : Grid.Invalidate()
            End Set
        End Property

        Friend Function GetValue(col As Column) As Object
            Dim v As Object = Nothing
            _values.TryGetValue(col, v)
            Return v
        End Function

        Friend Sub SetValue(col As Column, value As Object)
            _values(col) = value
        End Sub

        Friend Function GetCellStyle(col As Column) As CellStyle
            Dim s As CellStyle = Nothing
            If _cellStyles IsNot Nothing Then _cellStyles.TryGetValue(col, s)
            Return s
        End Function

        Friend Sub SetCellStyle(col As Column, s As CellStyle)
            If _cellStyles Is Nothing Then _cellStyles = New Dictionary(Of Column, CellStyle)
            If s Is Nothing Then _cellStyles.Remove(col) Else _cellStyles(col) = s
        End Sub

        Friend Sub ClearCells()
            _values.Clear()
            _cellStyles = Nothing
        End Sub
    End Class

    Public Class RowCollection
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _rows As New List(Of Row)
        Private _fixed As Integer = 1
        Private _defaultSize As Integer = 20

        Friend Sub New(grid As C1FlexGrid)
            _grid = grid
        End Sub

        Public Property DefaultSize As Integer
            Get
                Return _defaultSize
            End Get
            Set(value As Integer)
                _defaultSize = Math.Max(1, value) : _grid.LayoutChanged()
            End Set
        End Property

        ''' <summary>All rows, the fixed header rows included.</summary>
        Public Property Count As Integer
            Get
                Return _rows.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                While _rows.Count < value
                    _rows.Add(New Row(_grid))
                End While
                If _rows.Count > value Then _rows.RemoveRange(value, _rows.Count - value)
                _grid.LayoutChanged()
            End Set
        End Property

        ''' <summary>The number of fixed (header) rows; data starts at this index.</summary>
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(value As Integer)
                _fixed = Math.Max(0, value)
                If Count < _fixed Then Count = _fixed
                _grid.LayoutChanged()
            End Set
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return _rows(index)
            End Get
        End Property

        Public Function Add() As Row
            Dim r As New Row(_grid)
            _rows.Add(r)
            _grid.LayoutChanged()
            Return r
        End Function

        Public Sub Remove(index As Integer)
            _rows.RemoveAt(index)
            _grid.LayoutChanged()
        End Sub

        ''' <summary>Inserts a node (group) row of the given level at index.</summary>
        Public Function InsertNode(index As Integer, level As Integer) As Row
            Dim r As New Row(_grid) With {.IsNode = True, .Level = level, .NodeAbove = True}
            Insert(index, r)
            Return r
        End Function

        Friend Sub Insert(index As Integer, r As Row)
            _rows.Insert(index, r)
            _grid.LayoutChanged()
        End Sub

        Friend Function IndexOf(r As Row) As Integer
            Return _rows.IndexOf(r)
        End Function

        Friend Sub RemoveWhere(match As Predicate(Of Row))
            _rows.RemoveAll(match)
            _grid.LayoutChanged()
        End Sub

        Friend Sub Reorder(start As Integer, ordered As List(Of Row))
            For i As Integer = 0 To ordered.Count - 1
                _rows(start + i) = ordered(i)
            Next
            _grid.LayoutChanged()
        End Sub
    End Class

    ''' <summary>Outline settings: the column that shows the tree, and collapsing of node rows.</summary>
    Public Class GridTree
        Private ReadOnly _grid As C1FlexGrid
        Friend Sub New(grid As C1FlexGrid)
            _grid = grid
        End Sub
        Public Property Column As Integer = -1
        Public Property Style As TreeStyleFlags = TreeStyleFlags.Complete
        Public Property LineColor As Color = Color.DarkGray
        Public Property Indent As Integer = 15

        ''' <summary>Expands nodes above the level and collapses the nodes at and below it.</summary>
        Public Sub Show(level As Integer)
            For i As Integer = 0 To _grid.Rows.Count - 1
                Dim r As Row = _grid.Rows(i)
                If r.IsNode Then r.Collapsed = r.Level >= level
            Next
            _grid.LayoutChanged()
        End Sub
    End Class

End Namespace

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    Public Enum BorderStyleEnum
        None
        FixedSingle
    End Enum
End Namespace
