' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid.C1FlexGrid): the grid's screen side --
' drawing with GDI+, scrolling, the cursor, sorting by header click, outline collapsing, and
' editing with a TextBox / ComboBox / check box, raising the events the program handles.
Imports System.Globalization
Imports GridRow = C1.Win.C1FlexGrid.Row

Namespace C1.Win.C1FlexGrid

    Partial Public Class C1FlexGrid

        Private _vbar As VScrollBar, _hbar As HScrollBar
        Private _display As New List(Of Integer)
        Private _layoutDirty As Boolean = True
        Private _editor As Control, _editRow As Integer, _editCol As Integer, _editStart As String
        Private _lastMouse As Point
        Private Const ButtonWidth As Integer = 18

        Private Sub InitView()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            TabStop = True
            BackColor = SystemColors.Window
            _vbar = New VScrollBar With {.Visible = False, .Minimum = 0}
            _hbar = New HScrollBar With {.Visible = False, .Minimum = 0}
            AddHandler _vbar.ValueChanged, AddressOf Scrolled
            AddHandler _hbar.ValueChanged, AddressOf Scrolled
            Controls.Add(_vbar)
            Controls.Add(_hbar)
        End Sub

        Private Sub Scrolled(sender As Object, e As EventArgs)
            CommitEditor()
            Invalidate()
        End Sub

        ' ---- layout ----

        Private ReadOnly Property RowHeight As Integer
            Get
                ' Every row gets Rows.DefaultSize as its height in this stub, so a row's own
                ' height plays no part in layout, painting or hit-testing, unlike C1FlexGrid,
                ' which lays rows out by their individual heights.
                Return Rows.DefaultSize
            End Get
        End Property

        Private Function FixedRowCount() As Integer
            Return Math.Min(Rows.Fixed, Rows.Count)
        End Function

        Private Function FixedColCount() As Integer
            Return Math.Min(Cols.Fixed, Cols.Count)
        End Function

        Private Function FixedWidth() As Integer
            Dim w As Integer = 0
            For c As Integer = 0 To FixedColCount() - 1
                w += Cols(c).WidthDisplay
            Next
            Return w
        End Function

        Private Function FixedHeight() As Integer
            Return FixedRowCount() * RowHeight
        End Function

        Private Function ScrollWidth() As Integer
            Dim w As Integer = 0
            For c As Integer = FixedColCount() To Cols.Count - 1
                w += Cols(c).WidthDisplay
            Next
            Return w
        End Function

        ''' <summary>The area for cells: the client area without the scroll bars.</summary>
        Private Function CellArea() As Rectangle
            Return New Rectangle(0, 0, ClientSize.Width - If(_vbar.Visible, _vbar.Width, 0), ClientSize.Height - If(_hbar.Visible, _hbar.Height, 0))
        End Function

        Private Function RowsFit() As Integer
            Return Math.Max(1, (CellArea().Height - FixedHeight()) \ RowHeight)
        End Function

        Private ReadOnly Property TopIndex As Integer
            Get
                Return If(_vbar.Visible, _vbar.Value, 0)
            End Get
        End Property

        Private ReadOnly Property HOffset As Integer
            Get
                Return If(_hbar.Visible, _hbar.Value, 0)
            End Get
        End Property

        ''' <summary>Works out which data rows show (collapsed nodes hide their rows) and sets the scroll bars.</summary>
        Private Sub EnsureLayout()
            If Not _layoutDirty Then Return
            _layoutDirty = False
            Dim n As Integer = Rows.Count, f As Integer = FixedRowCount()
            Dim hidden(Math.Max(0, n - 1)) As Boolean
            ' Nodes above their rows hide the rows after them; nodes below hide the rows before them.
            Dim active As Boolean = False, scope As Integer = 0
            For i As Integer = f To n - 1
                MarkHidden(Rows(i), True, active, scope, hidden, i)
            Next
            active = False
            For i As Integer = n - 1 To f Step -1
                MarkHidden(Rows(i), False, active, scope, hidden, i)
            Next
            _display.Clear()
            For i As Integer = f To n - 1
                If Not hidden(i) AndAlso Not Rows(i).Hidden Then _display.Add(i)
            Next
            For pass As Integer = 1 To 2
                Dim area As Rectangle = CellArea()
                Dim needV As Boolean = _display.Count > Math.Max(1, (area.Height - FixedHeight()) \ RowHeight)
                Dim needH As Boolean = ScrollWidth() > area.Width - FixedWidth()
                If _vbar.Visible <> needV Then _vbar.Visible = needV
                If _hbar.Visible <> needH Then _hbar.Visible = needH
            Next
            Dim a As Rectangle = CellArea()
            _vbar.SetBounds(ClientSize.Width - _vbar.Width, 0, _vbar.Width, a.Height)
            _hbar.SetBounds(0, ClientSize.Height - _hbar.Height, a.Width, _hbar.Height)
            Dim fit As Integer = RowsFit()
            _vbar.Maximum = Math.Max(0, _display.Count - 1)
            _vbar.LargeChange = fit
            _vbar.SmallChange = 1
            If _vbar.Value > Math.Max(0, _display.Count - fit) Then _vbar.Value = Math.Max(0, _display.Count - fit)
            Dim visW As Integer = Math.Max(1, a.Width - FixedWidth())
            _hbar.Maximum = Math.Max(0, ScrollWidth() - 1)
            _hbar.LargeChange = visW
            _hbar.SmallChange = 20
            If _hbar.Value > Math.Max(0, ScrollWidth() - visW) Then _hbar.Value = Math.Max(0, ScrollWidth() - visW)
        End Sub

        Private Shared Sub MarkHidden(r As GridRow, aboveNodes As Boolean, ByRef active As Boolean, ByRef scope As Integer, hidden As Boolean(), i As Integer)
            If active AndAlso r.IsNode AndAlso r.Level <= scope Then active = False
            If active Then
                hidden(i) = True
            ElseIf r.IsNode AndAlso r.NodeAbove = aboveNodes AndAlso r.Collapsed Then
                active = True : scope = r.Level
            End If
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            _layoutDirty = True
            Invalidate()
        End Sub

        Private Function ColLeft(col As Integer) As Integer
            Dim x As Integer = 0
            If col < FixedColCount() Then
                For c As Integer = 0 To col - 1
                    x += Cols(c).WidthDisplay
                Next
                Return x
            End If
            x = FixedWidth() - HOffset
            For c As Integer = FixedColCount() To col - 1
                x += Cols(c).WidthDisplay
            Next
            Return x
        End Function

        ''' <summary>The cell's rectangle in client coordinates; empty when its row is collapsed away.</summary>
        Public Function GetCellRect(row As Integer, col As Integer) As Rectangle
            EnsureLayout()
            Dim y As Integer
            If row < FixedRowCount() Then
                y = row * RowHeight
            Else
                Dim p As Integer = _display.IndexOf(row)
                If p < 0 Then Return Rectangle.Empty
                y = FixedHeight() + (p - TopIndex) * RowHeight
            End If
            Return New Rectangle(ColLeft(col), y, Cols(col).WidthDisplay, RowHeight)
        End Function

        Private Sub HitTest(pt As Point, ByRef row As Integer, ByRef col As Integer)
            EnsureLayout()
            row = -1 : col = -1
            Dim a As Rectangle = CellArea()
            If Not a.Contains(pt) Then Return
            If pt.Y < FixedHeight() Then
                row = pt.Y \ RowHeight
            Else
                Dim p As Integer = TopIndex + (pt.Y - FixedHeight()) \ RowHeight
                If p < _display.Count Then row = _display(p)
            End If
            For c As Integer = 0 To Cols.Count - 1
                If c >= FixedColCount() AndAlso pt.X < FixedWidth() Then Exit For
                Dim x As Integer = ColLeft(c), w As Integer = Cols(c).WidthDisplay
                If w > 0 AndAlso pt.X >= x AndAlso pt.X < x + w Then col = c : Exit For
            Next
            If col < 0 Then row = -1
        End Sub

        Private Sub EnsureVisible(row As Integer)
            EnsureLayout()
            Dim p As Integer = _display.IndexOf(row)
            If p < 0 OrElse Not _vbar.Visible Then Return
            Dim fit As Integer = RowsFit()
            If p < _vbar.Value Then
                _vbar.Value = p
            ElseIf p >= _vbar.Value + fit Then
                _vbar.Value = Math.Min(p - fit + 1, Math.Max(0, _display.Count - fit))
            End If
        End Sub

        ' ---- look of a cell ----

        Private Function IsCheckCell(row As Integer, col As Integer) As Boolean
            Return row >= Rows.Fixed AndAlso Cols(col).IsCheckColumn AndAlso Not Rows(row).IsNode
        End Function

        Private Function IsSelected(row As Integer, col As Integer) As Boolean
            If row <> _row OrElse row < Rows.Fixed OrElse col < Cols.Fixed Then Return False
            Return SelectionMode = SelectionModeEnum.Row OrElse col = _col
        End Function

        ''' <summary>The cell's resolved look: its own style, then row, node, column, then Fixed / Alternate / Normal.</summary>
        Friend Function ResolveStyle(row As Integer, col As Integer) As CellStyle
            Dim r As GridRow = Rows(row), c As Column = Cols(col)
            Dim isFixed As Boolean = row < Rows.Fixed OrElse col < Cols.Fixed
            Dim own As New List(Of CellStyle) From {r.GetCellStyle(c), r.Style}
            If r.IsNode Then own.Add(Styles(If(r.Level < 0, CellStyleEnum.GrandTotal, CType(CellStyleEnum.Subtotal0 + Math.Min(r.Level, 5), CellStyleEnum))))
            If row >= Rows.Fixed Then own.Add(c.StyleOrNothing)
            own.RemoveAll(Function(s) s Is Nothing)
            Dim bases As New List(Of CellStyle)
            If isFixed Then
                bases.Add(Styles(CellStyleEnum.Fixed))
            ElseIf (row - Rows.Fixed) Mod 2 = 1 Then
                bases.Add(Styles(CellStyleEnum.Alternate))
            End If
            bases.Add(Styles(CellStyleEnum.Normal))
            Dim all As List(Of CellStyle) = own.Concat(bases).ToList()
            Dim res As New CellStyle("", Nothing) With {.BackColor = BackColor, .ForeColor = ForeColor, .Font = Font}
            Dim backSet, foreSet, fontSet As Boolean
            For Each s As CellStyle In all
                If Not backSet AndAlso Not s.BackColor.IsEmpty Then res.BackColor = s.BackColor : backSet = True
                If Not foreSet AndAlso Not s.ForeColor.IsEmpty Then res.ForeColor = s.ForeColor : foreSet = True
                If Not fontSet AndAlso s.Font IsNot Nothing Then res.Font = s.Font : fontSet = True
            Next
            Dim fmt As String = own.Select(Function(s) s.Format).FirstOrDefault(Function(x) Not String.IsNullOrEmpty(x))
            If fmt Is Nothing AndAlso row >= Rows.Fixed Then fmt = c.Format
            If fmt Is Nothing Then fmt = bases.Select(Function(s) s.Format).FirstOrDefault(Function(x) Not String.IsNullOrEmpty(x))
            res.Format = fmt
            Dim al As TextAlignEnum? = own.Select(Function(s) s.Align).FirstOrDefault(Function(x) x.HasValue)
            If Not al.HasValue Then al = If(row < Rows.Fixed, c.AlignFixed, c.Align)
            If Not al.HasValue Then al = bases.Select(Function(s) s.Align).FirstOrDefault(Function(x) x.HasValue)
            If Not al.HasValue AndAlso row < Rows.Fixed Then al = TextAlignEnum.CenterCenter
            If al.HasValue Then res.TextAlign = al.Value
            If IsSelected(row, col) Then
                res.BackColor = Styles(CellStyleEnum.Highlight).BackColor
                res.ForeColor = Styles(CellStyleEnum.Highlight).ForeColor
            End If
            Return res
        End Function

        Private Function DisplayText(row As Integer, col As Integer, format As String) As String
            Dim v As Object = Me(row, col)
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            If IsCheckCell(row, col) AndAlso TypeOf v Is Boolean Then Return ""
            If Not String.IsNullOrEmpty(format) AndAlso (IsNumber(v) OrElse TypeOf v Is DateTime) Then
                Try
                    Return DirectCast(v, IFormattable).ToString(format, CultureInfo.CurrentCulture)
                Catch ex As FormatException
                End Try
            End If
            Return v.ToString()
        End Function

        Private Function TreeIndent(row As Integer) As Integer
            Return (Math.Max(Rows(row).Level, -1) + 1) * Math.Max(4, Tree.Indent \ 3)
        End Function

        ' ---- drawing ----

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            EnsureLayout()
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim a As Rectangle = CellArea()
            Dim fw As Integer = FixedWidth(), fh As Integer = FixedHeight()
            Dim fixedRows As New List(Of Integer), dataRows As New List(Of Integer)
            For i As Integer = 0 To FixedRowCount() - 1
                fixedRows.Add(i)
            Next
            For p As Integer = TopIndex To _display.Count - 1
                If fh + (p - TopIndex) * RowHeight > a.Bottom Then Exit For
                dataRows.Add(_display(p))
            Next
            Dim fixedCols As New List(Of Integer), dataCols As New List(Of Integer)
            For c As Integer = 0 To Cols.Count - 1
                If Cols(c).WidthDisplay = 0 Then Continue For
                If c < FixedColCount() Then
                    fixedCols.Add(c)
                Else
                    Dim x As Integer = ColLeft(c)
                    If x + Cols(c).WidthDisplay > fw AndAlso x < a.Right Then dataCols.Add(c)
                End If
            Next
            PaintSection(g, dataRows, dataCols, New Rectangle(fw, fh, a.Width - fw, a.Height - fh))
            PaintSection(g, fixedRows, dataCols, New Rectangle(fw, 0, a.Width - fw, fh))
            PaintSection(g, dataRows, fixedCols, New Rectangle(0, fh, fw, a.Height - fh))
            PaintSection(g, fixedRows, fixedCols, New Rectangle(0, 0, fw, fh))
            g.ResetClip()
            If BorderStyle = Util.BaseControls.BorderStyleEnum.FixedSingle Then
                g.DrawRectangle(SystemPens.ControlDark, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            End If
            MyBase.OnPaint(e)
        End Sub

        Private Sub PaintSection(g As Graphics, rowList As List(Of Integer), colList As List(Of Integer), clip As Rectangle)
            If clip.Width <= 0 OrElse clip.Height <= 0 Then Return
            For Each r As Integer In rowList
                For Each c As Integer In colList
                    Dim rect As Rectangle = GetCellRect(r, c)
                    If Not rect.IntersectsWith(clip) Then Continue For
                    g.SetClip(clip)
                    Dim style As CellStyle = ResolveStyle(r, c)
                    Dim text As String = DisplayText(r, c, style.Format)
                    Dim image As Image = Nothing
                    If DrawMode = DrawModeEnum.OwnerDraw Then
                        Dim ea As New OwnerDrawCellEventArgs(Me, g, r, c, rect, style, text)
                        RaiseEvent OwnerDrawCell(Me, ea)
                        If ea.Handled Then Continue For
                        style = ea.Style : text = ea.Text : image = ea.Image
                    End If
                    PaintCell(g, r, c, rect, style, text, image, DrawCellFlags.All)
                Next
            Next
        End Sub

        ''' <summary>Draws the given parts of one cell: background, grid lines, and content (tree
        ''' glyph, check box or text, image, "..." button).</summary>
        Friend Sub PaintCell(g As Graphics, row As Integer, col As Integer, rect As Rectangle, style As CellStyle, text As String, image As Image, flags As DrawCellFlags)
            Dim isFixed As Boolean = row < Rows.Fixed OrElse col < Cols.Fixed
            If (flags And DrawCellFlags.Background) <> 0 Then
                Using b As New SolidBrush(style.BackColor)
                    g.FillRectangle(b, rect)
                End Using
            End If
            If (flags And DrawCellFlags.Border) <> 0 Then
                Dim pen As Pen = If(isFixed, SystemPens.ControlDark, Pens.Gainsboro)
                g.DrawLine(pen, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
                g.DrawLine(pen, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
            End If
            If (flags And DrawCellFlags.Content) = 0 Then Return
            Dim inner As Rectangle = Rectangle.Inflate(rect, -2, 0)
            If col = Tree.Column AndAlso row >= Rows.Fixed AndAlso Rows(row).IsNode Then
                Dim bx As New Rectangle(inner.X + TreeIndent(row), rect.Y + (rect.Height - 9) \ 2, 9, 9)
                g.FillRectangle(Brushes.White, bx)
                Using p As New Pen(Tree.LineColor)
                    g.DrawRectangle(p, bx)
                    g.DrawLine(p, bx.X + 2, bx.Y + 4, bx.Right - 2, bx.Y + 4)
                    If Rows(row).Collapsed Then g.DrawLine(p, bx.X + 4, bx.Y + 2, bx.X + 4, bx.Bottom - 2)
                End Using
                inner.X = bx.Right + 3 : inner.Width = rect.Right - inner.X
            End If
            If IsCheckCell(row, col) AndAlso Not TypeOf Me(row, col) Is String Then
                Dim size As Integer = Math.Min(13, rect.Height - 2)
                Dim box As New Rectangle(rect.X + (rect.Width - size) \ 2, rect.Y + (rect.Height - size) \ 2, size, size)
                ControlPaint.DrawCheckBox(g, box, If(GetCellCheck(row, col) = CheckEnum.Checked, ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
                Return
            End If
            If HasButton(row, col) Then
                Dim btn As New Rectangle(rect.Right - ButtonWidth - 1, rect.Y + 1, ButtonWidth, rect.Height - 3)
                ControlPaint.DrawButton(g, btn, ButtonState.Normal)
                TextRenderer.DrawText(g, "...", Font, btn, SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                inner.Width -= ButtonWidth
            End If
            If image IsNot Nothing Then
                g.DrawImage(image, inner.X, rect.Y + (rect.Height - image.Height) \ 2)
                inner.X += image.Width + 2 : inner.Width -= image.Width + 2
            End If
            If String.IsNullOrEmpty(text) OrElse inner.Width <= 0 Then Return
            Using sf As New StringFormat(StringFormatFlags.NoWrap)
                sf.LineAlignment = StringAlignment.Center
                sf.Trimming = StringTrimming.EllipsisCharacter
                Select Case style.TextAlign
                    Case TextAlignEnum.CenterCenter : sf.Alignment = StringAlignment.Center
                    Case TextAlignEnum.RightCenter : sf.Alignment = StringAlignment.Far
                    Case TextAlignEnum.LeftCenter : sf.Alignment = StringAlignment.Near
                    Case Else : sf.Alignment = If(IsNumber(Me(row, col)), StringAlignment.Far, StringAlignment.Near)
                End Select
                Using b As New SolidBrush(style.ForeColor)
                    g.DrawString(text, If(style.Font, Font), b, inner, sf)
                End Using
            End Using
        End Sub

        ''' <summary>A "..." ComboList shows its button in the cursor cell.</summary>
        Private Function HasButton(row As Integer, col As Integer) As Boolean
            Return row = _row AndAlso col = _col AndAlso row >= Rows.Fixed AndAlso Not Rows(row).IsNode AndAlso
                If(Cols(col).ComboList, "").StartsWith("...")
        End Function

        ' ---- sizing ----

        Public Sub AutoSizeCols()
            AutoSizeCols(0, Cols.Count - 1, 0)
        End Sub

        ''' <summary>Sizes columns col1..col2 to their widest text, plus extraSpace pixels.</summary>
        Public Sub AutoSizeCols(col1 As Integer, col2 As Integer, extraSpace As Integer)
            For c As Integer = Math.Max(0, col1) To Math.Min(col2, Cols.Count - 1)
                SizeColumn(c, extraSpace)
            Next
        End Sub

        Public Sub AutoSizeCol(col As Integer)
            SizeColumn(col, 0)
        End Sub

        Private Sub SizeColumn(col As Integer, extra As Integer)
            Dim w As Integer = 16
            Dim seen As New HashSet(Of String)
            For r As Integer = 0 To Rows.Count - 1
                Dim s As CellStyle = ResolveStyle(r, col)
                Dim t As String = DisplayText(r, col, s.Format)
                Dim add As Integer = If(col = Tree.Column AndAlso Rows(r).IsNode, TreeIndent(r) + 14, 0)
                If IsCheckCell(r, col) Then w = Math.Max(w, 22)
                If t.Length = 0 OrElse Not seen.Add(add & "|" & s.Font.GetHashCode() & "|" & t) Then Continue For
                w = Math.Max(w, TextRenderer.MeasureText(t, s.Font).Width + 8 + add)
            Next
            If If(Cols(col).ComboList, "").StartsWith("...") Then w += ButtonWidth
            Cols(col).Width = w + extra
        End Sub

        ' ---- mouse and keys ----

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            ' A click here only moves the single cursor cell or sorts by a header; this stub has
            ' no range selection by Shift-click or dragging and no column resizing by dragging a
            ' header edge, unlike C1FlexGrid, which supports both.
            CommitEditor()
            If Not Focused Then Focus()
            _lastMouse = e.Location
            Dim r, c As Integer
            HitTest(e.Location, r, c)
            If r >= 0 Then
                If r < Rows.Fixed Then
                    If c >= Cols.Fixed AndAlso e.Button = MouseButtons.Left AndAlso AllowSorting <> AllowSortingEnum.None Then SortByColumn(c)
                Else
                    _row = r
                    If c >= Cols.Fixed Then _col = c
                    Invalidate()
                    If e.Button = MouseButtons.Left Then
                        Dim rect As Rectangle = GetCellRect(r, c)
                        If c = Tree.Column AndAlso Rows(r).IsNode AndAlso e.X < rect.X + TreeIndent(r) + 14 Then
                            Rows(r).Collapsed = Not Rows(r).Collapsed
                            LayoutChanged()
                        ElseIf c >= Cols.Fixed AndAlso HasButton(r, c) AndAlso e.X >= rect.Right - ButtonWidth - 1 Then
                            RaiseEvent CellButtonClick(Me, New RowColEventArgs(r, c))
                        ElseIf IsCheckCell(r, c) Then
                            StartEditing(r, c, Nothing)
                        End If
                    End If
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            Dim r, c As Integer
            HitTest(_lastMouse, r, c)
            If r >= Rows.Fixed AndAlso c >= Cols.Fixed AndAlso Not IsCheckCell(r, c) Then StartEditing(r, c, Nothing)
            MyBase.OnDoubleClick(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If _vbar.Visible Then
                Dim v As Integer = _vbar.Value - Math.Sign(e.Delta) * 3
                _vbar.Value = Math.Max(0, Math.Min(v, Math.Max(0, _display.Count - RowsFit())))
            End If
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse _editor IsNot Nothing Then Return
            EnsureLayout()
            Dim p As Integer = _display.IndexOf(_row)
            Select Case e.KeyCode
                Case Keys.Up : MoveTo(p - 1, _col)
                Case Keys.Down : MoveTo(p + 1, _col)
                Case Keys.PageUp : MoveTo(p - RowsFit(), _col)
                Case Keys.PageDown : MoveTo(p + RowsFit(), _col)
                Case Keys.Home : MoveTo(0, _col)
                Case Keys.End : MoveTo(_display.Count - 1, _col)
                Case Keys.Left : MoveTo(p, NextVisibleCol(_col, -1))
                Case Keys.Right : MoveTo(p, NextVisibleCol(_col, 1))
                Case Keys.F2 : If _row >= 0 AndAlso _col >= 0 Then StartEditing(_row, _col, Nothing)
                Case Keys.Space : If _row >= 0 AndAlso _col >= 0 AndAlso IsCheckCell(_row, _col) Then StartEditing(_row, _col, Nothing) : e.Handled = True
                Case Else : Return
            End Select
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse _editor IsNot Nothing OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = " "c Then Return
            If _row >= 0 AndAlso _col >= 0 AndAlso Not IsCheckCell(_row, _col) Then
                StartEditing(_row, _col, e.KeyChar.ToString())
                e.Handled = True
            End If
        End Sub

        Private Function NextVisibleCol(col As Integer, dir As Integer) As Integer
            Dim c As Integer = col + dir
            While c >= Cols.Fixed AndAlso c < Cols.Count
                If Cols(c).WidthDisplay > 0 Then Return c
                c += dir
            End While
            Return col
        End Function

        Private Sub MoveTo(displayIndex As Integer, col As Integer)
            If _display.Count = 0 Then Return
            _row = _display(Math.Max(0, Math.Min(displayIndex, _display.Count - 1)))
            _col = col
            ClampCursor()
            EnsureVisible(_row)
            Invalidate()
        End Sub

        ' ---- editing ----

        Private Function CanEdit(row As Integer, col As Integer) As Boolean
            Return AllowEditing AndAlso row >= Rows.Fixed AndAlso row < Rows.Count AndAlso col >= Cols.Fixed AndAlso col < Cols.Count AndAlso
                Cols(col).AllowEditing AndAlso Cols(col).WidthDisplay > 0 AndAlso Not Rows(row).IsNode
        End Function

        ''' <summary>BeforeEdit, then StartEdit (either may cancel); a check box cell then toggles and
        ''' raises AfterEdit, any other cell gets an editor whose value is stored when it closes.</summary>
        Private Sub StartEditing(row As Integer, col As Integer, typed As String)
            If Not CanEdit(row, col) Then Return
            Dim before As New RowColEventArgs(row, col)
            RaiseEvent BeforeEdit(Me, before)
            If before.Cancel Then Return
            Dim start As New RowColEventArgs(row, col)
            RaiseEvent StartEdit(Me, start)
            If start.Cancel Then Return
            If IsCheckCell(row, col) Then
                SetCell(row, col, GetCellCheck(row, col) <> CheckEnum.Checked, True)
                RaiseEvent AfterEdit(Me, New RowColEventArgs(row, col))
                Return
            End If
            EnsureVisible(row)
            Dim v As Object = Me(row, col)
            _editStart = If(v Is Nothing OrElse IsDBNull(v), "", v.ToString())
            Dim list As String = If(Cols(col).ComboList, "")
            Dim ed As Control
            If list.Contains("|") AndAlso Not list.StartsWith("...") Then
                Dim cb As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDown}
                cb.Items.AddRange(list.Split("|"c).Where(Function(s) s.Length > 0).ToArray())
                ed = cb
            Else
                ed = New TextBox With {.BorderStyle = Windows.Forms.BorderStyle.FixedSingle}
            End If
            ed.Font = If(ResolveStyle(row, col).Font, Font)
            Dim rect As Rectangle = GetCellRect(row, col)
            If HasButton(row, col) Then rect.Width -= ButtonWidth
            ed.Bounds = rect
            ed.Text = If(typed, _editStart)
            _editRow = row : _editCol = col
            AddHandler ed.KeyDown, AddressOf EditorKeyDown
            AddHandler ed.LostFocus, Sub(s, a) CommitEditor()
            _editor = ed
            Controls.Add(ed)
            ed.BringToFront()
            ed.Focus()
            Dim tb As TextBox = TryCast(ed, TextBox)
            If tb IsNot Nothing Then
                If typed Is Nothing Then tb.SelectAll() Else tb.SelectionStart = tb.Text.Length
            End If
        End Sub

        Private Sub EditorKeyDown(sender As Object, e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter
                    e.SuppressKeyPress = True : e.Handled = True
                    CommitEditor()
                Case Keys.Escape
                    e.SuppressKeyPress = True : e.Handled = True
                    CancelEditor()
                    Focus()
                Case Keys.Up, Keys.Down
                    If TypeOf sender Is TextBox Then
                        e.Handled = True
                        CommitEditor()
                        OnKeyDown(New KeyEventArgs(e.KeyData))
                    End If
            End Select
        End Sub

        ''' <summary>Stores the editor's text (converted to the column's DataType) and raises AfterEdit.</summary>
        Private Sub CommitEditor()
            If _editor Is Nothing Then Return
            Dim ed As Control = _editor
            _editor = Nothing
            Dim text As String = ed.Text
            Dim hadFocus As Boolean = ed.Focused
            Controls.Remove(ed)
            ed.Dispose()
            If _editRow >= Rows.Count OrElse _editCol >= Cols.Count Then Return
            If text <> _editStart Then SetCell(_editRow, _editCol, text, True)
            If hadFocus Then Focus()
            RaiseEvent AfterEdit(Me, New RowColEventArgs(_editRow, _editCol))
        End Sub

        Private Sub CancelEditor()
            If _editor Is Nothing Then Return
            Dim ed As Control = _editor
            _editor = Nothing
            Controls.Remove(ed)
            ed.Dispose()
        End Sub

    End Class

End Namespace
