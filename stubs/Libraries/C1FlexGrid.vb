' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid.C1FlexGrid): the grid's data side --
' cells, columns, rows, binding a DataTable, styles, subtotals. Drawing and editing are in
' C1FlexGridView.vb. Written from how the program calls it; only the members it uses are here.
Imports System.ComponentModel
Imports System.Globalization
Imports GridRow = C1.Win.C1FlexGrid.Row

Namespace C1.Win.C1FlexGrid

    Partial Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _rows As RowCollection
        Private ReadOnly _cols As ColumnCollection
        Private ReadOnly _styles As CellStyleCollection
        Private ReadOnly _tree As GridTree
        Private _row As Integer = -1, _col As Integer = -1
        Private _dataSource As Object
        Private _columnInfo As String = ""
        Private _quiet As Integer

        Public Event AfterEdit As RowColEventHandler
        Public Event BeforeEdit As RowColEventHandler
        Public Event StartEdit As RowColEventHandler
        Public Event CellChanged As RowColEventHandler
        Public Event CellButtonClick As RowColEventHandler
        Public Event OwnerDrawCell As OwnerDrawCellEventHandler

        Public Sub New()
            _rows = New RowCollection(Me)
            _cols = New ColumnCollection(Me)
            _styles = New CellStyleCollection(Me)
            _tree = New GridTree(Me)
            InitView()
            _cols.Count = 10
            _rows.Count = 50
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            LayoutChanged()
        End Sub

        Public ReadOnly Property Rows As RowCollection
            Get
                Return _rows
            End Get
        End Property

        Public ReadOnly Property Cols As ColumnCollection
            Get
                Return _cols
            End Get
        End Property

        Public ReadOnly Property Styles As CellStyleCollection
            Get
                Return _styles
            End Get
        End Property

        Public ReadOnly Property Tree As GridTree
            Get
                Return _tree
            End Get
        End Property

        Public Property AllowEditing As Boolean = True
        Public Property AllowSorting As AllowSortingEnum = AllowSortingEnum.SingleColumn
        Public Property AllowDragging As AllowDraggingEnum = AllowDraggingEnum.None
        Public Property AllowMerging As AllowMergingEnum = AllowMergingEnum.None
        Public Property AllowResizing As AllowResizingEnum = AllowResizingEnum.Columns
        Public Property SubtotalPosition As SubtotalPositionEnum = SubtotalPositionEnum.BelowData
        Public Property VisualStyle As VisualStyle = VisualStyle.Custom
        ''' <summary>Designer style text; kept, not applied.</summary>
        Public Property StyleInfo As String = ""

        Private _selectionMode As SelectionModeEnum = SelectionModeEnum.Default
        Public Property SelectionMode As SelectionModeEnum
            Get
                Return _selectionMode
            End Get
            Set(value As SelectionModeEnum)
                _selectionMode = value : Invalidate()
            End Set
        End Property

        Private _drawMode As DrawModeEnum = DrawModeEnum.Normal
        Public Property DrawMode As DrawModeEnum
            Get
                Return _drawMode
            End Get
            Set(value As DrawModeEnum)
                _drawMode = value : Invalidate()
            End Set
        End Property

        Private _borderStyle As Util.BaseControls.BorderStyleEnum = Util.BaseControls.BorderStyleEnum.FixedSingle
        Public Property BorderStyle As Util.BaseControls.BorderStyleEnum
            Get
                Return _borderStyle
            End Get
            Set(value As Util.BaseControls.BorderStyleEnum)
                _borderStyle = value : Invalidate()
            End Set
        End Property

        ''' <summary>Designer column text "count,fixed,...": sets Cols.Count and Cols.Fixed; the rest is kept only.</summary>
        Public Property ColumnInfo As String
            Get
                Return _columnInfo
            End Get
            Set(value As String)
                _columnInfo = If(value, "")
                Dim parts As String() = _columnInfo.Split(","c)
                Dim n As Integer
                If parts.Length > 1 AndAlso Integer.TryParse(parts(0), n) Then
                    _cols.Count = n
                    If Integer.TryParse(parts(1), n) Then _cols.Fixed = n
                End If
            End Set
        End Property

        ''' <summary>The cursor row (-1 when there is no data row).</summary>
        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(value As Integer)
                _row = value : ClampCursor() : Invalidate()
            End Set
        End Property

        ''' <summary>The cursor column (-1 when there is no data column).</summary>
        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(value As Integer)
                _col = value : ClampCursor() : Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Whenever data rows or columns exist, every value, -1 included, is pulled into the data
        ''' range here. Setting Row or Col to -1 therefore puts the cursor on the first data row or
        ''' column, while the C1FlexGrid library takes -1 as no cursor.
        ''' </summary>
        Private Sub ClampCursor()
            If _rows.Count > _rows.Fixed Then
                _row = Math.Min(Math.Max(_row, _rows.Fixed), _rows.Count - 1)
            Else
                _row = -1
            End If
            If _cols.Count > _cols.Fixed Then
                _col = Math.Min(Math.Max(_col, _cols.Fixed), _cols.Count - 1)
            Else
                _col = -1
            End If
        End Sub

        ''' <summary>Called when rows, columns or sizes change: keeps the cursor in range and redraws.</summary>
        Friend Sub LayoutChanged()
            ClampCursor()
            _layoutDirty = True
            Invalidate()
        End Sub

        ' ---- cells ----

        Default Public Property Item(row As Integer, col As Integer) As Object
            Get
                Return _rows(row).GetValue(_cols(col))
            End Get
            Set(value As Object)
                SetCell(row, col, value, True)
            End Set
        End Property

        Default Public Property Item(row As Integer, colName As String) As Object
            Get
                Return Me(row, ColIndex(colName))
            End Get
            Set(value As Object)
                Me(row, ColIndex(colName)) = value
            End Set
        End Property

        Private Function ColIndex(name As String) As Integer
            Return _cols(name).Index
        End Function

        ''' <summary>Stores a value, converted to the column's DataType when it converts; raises CellChanged when it differs.</summary>
        Friend Sub SetCell(row As Integer, col As Integer, value As Object, raise As Boolean)
            Dim c As Column = _cols(col)
            Dim r As GridRow = _rows(row)
            If c.DataType IsNot Nothing AndAlso row >= _rows.Fixed AndAlso value IsNot Nothing AndAlso Not IsDBNull(value) _
               AndAlso Not c.DataType.IsInstanceOfType(value) Then
                Try
                    value = Convert.ChangeType(value, c.DataType, CultureInfo.CurrentCulture)
                Catch ex As Exception
                    ' Not convertible (e.g. text typed into a number column): kept as given.
                End Try
            End If
            Dim old As Object = r.GetValue(c)
            r.SetValue(c, value)
            Invalidate()
            If raise AndAlso _quiet = 0 AndAlso Not Object.Equals(old, value) Then
                RaiseEvent CellChanged(Me, New RowColEventArgs(row, col))
            End If
        End Sub

        Public Sub SetCellStyle(row As Integer, col As Integer, style As CellStyle)
            _rows(row).SetCellStyle(_cols(col), style)
            Invalidate()
        End Sub

        ''' <summary>Gives the cell the named style; an unknown name leaves the cell with no style of its own.</summary>
        Public Sub SetCellStyle(row As Integer, col As Integer, styleName As String)
            SetCellStyle(row, col, _styles(styleName))
        End Sub

        ''' <summary>Checked / Unchecked for Boolean cells, None for others.</summary>
        Public Function GetCellCheck(row As Integer, col As Integer) As CheckEnum
            Dim v As Object = Me(row, col)
            If TypeOf v Is Boolean Then Return If(CBool(v), CheckEnum.Checked, CheckEnum.Unchecked)
            If _cols(col).IsCheckColumn Then Return CheckEnum.Unchecked
            Return CheckEnum.None
        End Function

        ''' <summary>Empties the cells and cell styles of the data rows; the header rows keep their text.</summary>
        Public Sub Clear()
            CancelEditor()
            For i As Integer = _rows.Fixed To _rows.Count - 1
                _rows(i).ClearCells()
                _rows(i).Style = Nothing
            Next
            Invalidate()
        End Sub

        Public Sub RemoveItem(row As Integer)
            CancelEditor()
            _rows.Remove(row)
        End Sub

        ' ---- binding ----

        ''' <summary>A DataTable: one column per DataColumn (after the fixed columns, named and captioned
        ''' after it), one row per DataRow, copied in. Nothing: unbinds and leaves only the header rows.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                CancelEditor()
                _dataSource = value
                Dim dt As DataTable = TryCast(value, DataTable)
                ' A DataView becomes a new table here, so its current sort and filter are taken
                ' once and later changes to the view never show. The library binds to the view
                ' itself.
                If dt Is Nothing AndAlso TypeOf value Is DataView Then dt = DirectCast(value, DataView).ToTable()
                If dt Is Nothing Then
                    _rows.Count = _rows.Fixed
                    Return
                End If
                _quiet += 1
                Try
                    Dim f As Integer = _cols.Fixed
                    _cols.ReplaceFrom(f, dt.Columns.Count)
                    _rows.Count = _rows.Fixed
                    _rows.Count = _rows.Fixed + dt.Rows.Count
                    For j As Integer = 0 To dt.Columns.Count - 1
                        Dim c As Column = _cols(f + j)
                        c.Name = dt.Columns(j).ColumnName
                        c.Caption = dt.Columns(j).ColumnName
                        c.DataType = dt.Columns(j).DataType
                    Next
                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim r As GridRow = _rows(_rows.Fixed + i)
                        For j As Integer = 0 To dt.Columns.Count - 1
                            ' Values are copied into the grid's rows. Edits made in the grid stay
                            ' in the grid, and later changes to the table don't appear. The
                            ' library's bound grid reads from and writes to the data source
                            ' itself.
                            r.SetValue(_cols(f + j), dt.Rows(i)(j))
                        Next
                    Next
                Finally
                    _quiet -= 1
                End Try
                LayoutChanged()
            End Set
        End Property

        ' ---- subtotals ----

        ''' <summary>AggregateEnum.Clear removes all node rows.</summary>
        Public Sub Subtotal(aggregate As AggregateEnum)
            If aggregate = AggregateEnum.Clear Then
                CancelEditor()
                _rows.RemoveWhere(Function(r) r.IsNode)
            End If
        End Sub

        Public Sub Subtotal(aggregate As AggregateEnum, level As Integer, groupOn As String, totalOn As String, caption As String)
            Subtotal(aggregate, level, If(String.IsNullOrEmpty(groupOn), -1, ColIndex(groupOn)), ColIndex(totalOn), caption)
        End Sub

        ''' <summary>
        ''' Adds node rows holding the sum of column totalOn. Level -1 is one grand total over all data rows;
        ''' level 0, 1, ... make one node per run of consecutive data rows with equal values in column groupOn,
        ''' not crossing a node of a lower level. Calling again for the same level (another total column)
        ''' fills the nodes already there. The node goes below or above its rows as SubtotalPosition says,
        ''' its caption (String.Format with the group value as {0}) goes in the tree column (or else the
        ''' group column, or else the first data column), and it is drawn with style GrandTotal or Subtotal{level}.
        ''' </summary>
        Public Sub Subtotal(aggregate As AggregateEnum, level As Integer, groupOn As Integer, totalOn As Integer, caption As String)
            If aggregate = AggregateEnum.Clear Then Subtotal(aggregate) : Return
            If _cols.Count = 0 Then Return
            CancelEditor()
            If level < 0 Then groupOn = -1
            Dim above As Boolean = SubtotalPosition = SubtotalPositionEnum.AboveData
            Dim capCol As Integer = If(_tree.Column >= 0 AndAlso _tree.Column < _cols.Count, _tree.Column, If(groupOn >= 0, groupOn, Math.Min(_cols.Fixed, _cols.Count - 1)))
            Dim isBoundary As Func(Of GridRow, Boolean) = Function(r) r.IsNode AndAlso r.Level <= level
            _quiet += 1
            Try
                Dim i As Integer = _rows.Fixed
                While i < _rows.Count
                    If isBoundary(_rows(i)) Then i += 1 : Continue While
                    ' A run: from i over data rows with the same group value and deeper nodes.
                    Dim runStart As Integer = i, firstData As Integer = -1, lastData As Integer = -1
                    Dim key As Object = Nothing, sum As Double = 0
                    Dim j As Integer = i
                    While j < _rows.Count
                        Dim r As GridRow = _rows(j)
                        If r.IsNode Then
                            If r.Level <= level Then Exit While
                        Else
                            Dim k As Object = If(groupOn >= 0, r.GetValue(_cols(groupOn)), Nothing)
                            If firstData < 0 Then
                                firstData = j : key = k
                            ElseIf groupOn >= 0 AndAlso Not SameKey(k, key) Then
                                Exit While
                            End If
                            lastData = j
                            sum += ToNumber(r.GetValue(_cols(totalOn)))
                        End If
                        j += 1
                    End While
                    If firstData < 0 Then i = j : Continue While
                    Dim node As GridRow = Nothing, at As Integer
                    If above Then
                        If runStart > _rows.Fixed AndAlso _rows(runStart - 1).IsNode AndAlso _rows(runStart - 1).Level = level Then
                            node = _rows(runStart - 1)
                        End If
                        at = runStart
                        i = lastData + 1
                    Else
                        at = lastData + 1
                        While at < _rows.Count AndAlso _rows(at).IsNode AndAlso _rows(at).Level > level
                            at += 1
                        End While
                        If at < _rows.Count AndAlso _rows(at).IsNode AndAlso _rows(at).Level = level Then node = _rows(at)
                        i = at + 1
                    End If
                    If node Is Nothing Then
                        node = New GridRow(Me) With {.IsNode = True, .Level = level, .NodeAbove = above}
                        _rows.Insert(at, node)
                        If Not above Then i = at + 1 Else i += 1
                        Dim text As String
                        Try
                            text = String.Format(If(caption, ""), If(key Is Nothing OrElse IsDBNull(key), "", key))
                        Catch ex As FormatException
                            text = caption
                        End Try
                        node.SetValue(_cols(capCol), text)
                    End If
                    node.SetValue(_cols(totalOn), sum)
                End While
            Finally
                _quiet -= 1
            End Try
            LayoutChanged()
        End Sub

        Private Shared Function SameKey(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse IsDBNull(a) Then Return b Is Nothing OrElse IsDBNull(b)
            Return Object.Equals(a, b) OrElse (b IsNot Nothing AndAlso a.ToString() = b.ToString())
        End Function

        ''' <summary>Number in a cell: numbers as they are, text such as "1,234" parsed; anything else 0.</summary>
        Friend Shared Function ToNumber(v As Object) As Double
            If v Is Nothing OrElse IsDBNull(v) OrElse TypeOf v Is Boolean Then Return 0
            If TypeOf v Is IConvertible AndAlso Not TypeOf v Is String AndAlso Not TypeOf v Is DateTime Then
                Try
                    Return Convert.ToDouble(v, CultureInfo.CurrentCulture)
                Catch ex As Exception
                    Return 0
                End Try
            End If
            Dim d As Double
            If Double.TryParse(v.ToString(), NumberStyles.Any, CultureInfo.CurrentCulture, d) Then Return d
            Return 0
        End Function

        ' ---- sorting ----

        ''' <summary>Sorts the data rows by one column (header click); not done while node rows exist.</summary>
        Friend Sub SortByColumn(col As Integer)
            If _rows.Count - _rows.Fixed < 2 Then Return
            For i As Integer = _rows.Fixed To _rows.Count - 1
                If _rows(i).IsNode Then Return
            Next
            CancelEditor()
            Dim c As Column = _cols(col)
            c.SortAscending = Not c.SortAscending
            Dim list As New List(Of GridRow)
            For i As Integer = _rows.Fixed To _rows.Count - 1
                list.Add(_rows(i))
            Next
            Dim cursor As GridRow = If(_row >= 0, _rows(_row), Nothing)
            Dim sorted As List(Of GridRow) = If(c.SortAscending,
                list.OrderBy(Function(r) r.GetValue(c), ValueComparer.Instance),
                list.OrderByDescending(Function(r) r.GetValue(c), ValueComparer.Instance)).ToList()
            _rows.Reorder(_rows.Fixed, sorted)
            If cursor IsNot Nothing Then _row = _rows.IndexOf(cursor)
        End Sub

        Private Class ValueComparer
            Implements IComparer(Of Object)
            Public Shared ReadOnly Instance As New ValueComparer()
            Public Function Compare(a As Object, b As Object) As Integer Implements IComparer(Of Object).Compare
                Dim an As Boolean = a Is Nothing OrElse IsDBNull(a), bn As Boolean = b Is Nothing OrElse IsDBNull(b)
                If an OrElse bn Then Return If(an, 0, 1) - If(bn, 0, 1)
                If IsNumber(a) AndAlso IsNumber(b) Then Return ToNumber(a).CompareTo(ToNumber(b))
                If TypeOf a Is DateTime AndAlso TypeOf b Is DateTime Then Return DirectCast(a, DateTime).CompareTo(DirectCast(b, DateTime))
                Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture)
            End Function
        End Class

        Friend Shared Function IsNumber(v As Object) As Boolean
            Return TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Short OrElse TypeOf v Is Byte OrElse
                TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single
        End Function

    End Class

End Namespace
