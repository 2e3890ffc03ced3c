' Stand-in for the ComponentOne C1FlexGrid control, written from the program's callers on plain WinForms:
' a self-painted, double-buffered grid with row-first cell indexing, fixed (header) rows and columns,
' shared cell styles, check boxes, text and drop-down editing, user column resizing and scroll bars.
Namespace Global.C1.Win.C1FlexGrid

    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _cols As ColumnCollection
        Private ReadOnly _rows As RowCollection
        Private ReadOnly _styles As New CellStyleCollection
        Private _row As Integer = -1
        Private _col As Integer = -1
        Private _redraw As Boolean = True
        Private _initializing As Boolean
        Private _extendLastCol As Boolean
        Private _columnInfo As String
        Private _scrollX, _scrollY As Integer
        Private ReadOnly _vsb As New VScrollBar
        Private ReadOnly _hsb As New HScrollBar
        Private _updatingBars As Boolean
        Private ReadOnly _textEditor As New TextBox
        Private ReadOnly _comboEditor As New ComboBox
        Private _editor As Control
        Private _editRow, _editCol As Integer
        Private _resizeCol As Integer = -1
        Private _resizeStartX, _resizeStartW As Integer
        ' Layout of the last ComputeLayout: cell positions in client pixels (hidden ones 0 wide / high).
        Private _xs(), _ws(), _ys(), _hs() As Integer
        Private _fixedW, _fixedH, _viewW, _viewH As Integer

        Public Event BeforeEdit As RowColEventHandler
        Public Event AfterEdit As RowColEventHandler
        Public Event AfterResizeColumn As RowColEventHandler
        Public Event GridError As GridErrorEventHandler

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer _
                     Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            _cols = New ColumnCollection(Me)
            _rows = New RowCollection(Me)
            _cols.Count = 10
            _rows.Count = 50
            _vsb.Visible = False
            _hsb.Visible = False
            AddHandler _vsb.ValueChanged, AddressOf OnScrollBar
            AddHandler _hsb.ValueChanged, AddressOf OnScrollBar
            _textEditor.Visible = False
            _textEditor.BorderStyle = BorderStyle.None
            _comboEditor.Visible = False
            AddHandler _textEditor.KeyDown, AddressOf OnEditorKeyDown
            AddHandler _comboEditor.KeyDown, AddressOf OnEditorKeyDown
            AddHandler _textEditor.Leave, AddressOf OnEditorLeave
            AddHandler _comboEditor.Leave, AddressOf OnEditorLeave
            AddHandler _comboEditor.SelectionChangeCommitted, AddressOf OnComboCommitted
            Controls.Add(_vsb)
            Controls.Add(_hsb)
            Controls.Add(_textEditor)
            Controls.Add(_comboEditor)
        End Sub

#Region "Data"

        ''' <summary>Cell value, row first. Empty cells are Nothing; indexes out of range throw.</summary>
        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Return _rows.List(row).Values(col)
            End Get
            Set(ByVal value As Object)
                _rows.List(row).Values(col) = value
                Repaint()
            End Set
        End Property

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

        Public Function GetCellRange(ByVal row As Integer, ByVal col As Integer) As CellRange
            Return New CellRange(Me, row, col, row, col)
        End Function

        Public Function GetCellRange(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer) As CellRange
            Return New CellRange(Me, row1, col1, row2, col2)
        End Function

        ''' <summary>Sorts the rows below the fixed rows on the values of col; whole rows (styles too) move.</summary>
        Public Sub Sort(ByVal flags As SortFlags, ByVal col As Integer)
            FinishEdit(True)
            Dim first As Integer = _rows.Fixed
            Dim n As Integer = _rows.List.Count - first
            If n < 2 Then Return
            Dim part As List(Of Row) = _rows.List.GetRange(first, n)
            Dim idx(n - 1) As Integer
            For i As Integer = 0 To n - 1
                idx(i) = i
            Next
            ' SortFlags is ignored here, so rows always end in ascending order, with ties kept in
            ' their old order. C1FlexGrid sorts in descending order when the flags ask for it.
            Array.Sort(idx, Function(a As Integer, b As Integer) As Integer
                                Dim d As Integer = CompareValues(part(a).Values(col), part(b).Values(col))
                                Return If(d <> 0, d, a.CompareTo(b))
                            End Function)
            For i As Integer = 0 To n - 1
                _rows.List(first + i) = part(idx(i))
            Next
            Repaint()
        End Sub

        Private Shared Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
            If a Is Nothing Then Return If(b Is Nothing, 0, -1)
            If b Is Nothing Then Return 1
            If IsNumber(a) AndAlso IsNumber(b) Then Return Convert.ToDouble(a).CompareTo(Convert.ToDouble(b))
            Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase)
        End Function

        Private Shared Function IsNumber(ByVal v As Object) As Boolean
            If v Is Nothing Then Return False
            Select Case Type.GetTypeCode(v.GetType())
                Case TypeCode.SByte, TypeCode.Byte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return True
            End Select
            Return False
        End Function

        ''' <summary>First row from rowStart whose text in col matches the value's text (all of it when fullMatch, else its start); -1 if none.</summary>
        Public Function FindRow(ByVal value As Object, ByVal rowStart As Integer, ByVal col As Integer, ByVal caseSensitive As Boolean,
                                ByVal fullMatch As Boolean, ByVal wrap As Boolean) As Integer
            Dim s As String = If(value Is Nothing, "", value.ToString())
            Dim cmp As StringComparison = If(caseSensitive, StringComparison.CurrentCulture, StringComparison.CurrentCultureIgnoreCase)
            Dim count As Integer = _rows.List.Count
            Dim last As Integer = If(wrap, count + rowStart - _rows.Fixed, count) - 1
            For i As Integer = rowStart To last
                Dim r As Integer = If(i < count, i, i - count + _rows.Fixed)
                Dim v As Object = _rows.List(r).Values(col)
                Dim t As String = If(v Is Nothing, "", v.ToString())
                If If(fullMatch, String.Equals(t, s, cmp), t.StartsWith(s, cmp)) Then Return r
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Reads a tab-separated text file, one line per row with the header row first, into the grid:
        ''' Rows.Count = number of lines, columns added when a line has more fields. Empty fields load as
        ''' Nothing, others as String. A missing or unreadable file raises GridError and leaves the grid as it was.
        ''' </summary>
        Public Sub LoadGrid(ByVal fileName As String)
            Try
                Dim lines() As String = System.IO.File.ReadAllLines(fileName)
                Dim width As Integer = 0
                For Each line As String In lines
                    width = Math.Max(width, line.Split(ControlChars.Tab).Length)
                Next
                FinishEdit(False)
                If width > _cols.Count Then _cols.Count = width
                _rows.Count = 0
                _rows.Count = Math.Max(lines.Length, _rows.Fixed)
                For r As Integer = 0 To lines.Length - 1
                    Dim fields() As String = lines(r).Split(ControlChars.Tab)
                    For c As Integer = 0 To fields.Length - 1
                        If fields(c).Length > 0 Then _rows.List(r).Values(c) = fields(c)
                    Next
                Next
                Repaint()
            Catch ex As Exception
                RaiseEvent GridError(Me, New GridErrorEventArgs(-1, -1, ex))
            End Try
        End Sub

        ''' <summary>Writes every row (header first) as one tab-separated line, in the format LoadGrid reads.</summary>
        Public Sub SaveGrid(ByVal fileName As String)
            Try
                Dim lines As New List(Of String)
                For Each r As Row In _rows.List
                    Dim fields(r.Values.Count - 1) As String
                    For c As Integer = 0 To r.Values.Count - 1
                        Dim v As Object = r.Values(c)
                        If v IsNot Nothing Then fields(c) = v.ToString().Replace(ControlChars.Tab, " "c).Replace(ControlChars.Cr, " "c).Replace(ControlChars.Lf, " "c)
                    Next
                    lines.Add(String.Join(ControlChars.Tab, fields))
                Next
                System.IO.File.WriteAllLines(fileName, lines)
            Catch ex As Exception
                RaiseEvent GridError(Me, New GridErrorEventArgs(-1, -1, ex))
            End Try
        End Sub

        ''' <summary>
        ''' Column layout: "count,fixedCols,...,Columns:" then, tab-separated, "index{Key:Value;...}" with the
        ''' keys Width, Name, Caption, AllowEditing and DataType (values may be in double quotes); other keys are ignored.
        ''' </summary>
        Public Property ColumnInfo As String
            Get
                Return _columnInfo
            End Get
            Set(ByVal value As String)
                _columnInfo = value
                If value Is Nothing Then Return
                Dim p As Integer = value.IndexOf("Columns:", StringComparison.Ordinal)
                Dim head() As String = If(p < 0, value, value.Substring(0, p)).Split(","c)
                _cols.Count = CInt(head(0))
                If head.Length > 1 AndAlso head(1).Trim().Length > 0 Then _cols.Fixed = CInt(head(1))
                If p < 0 Then Return
                For Each item As String In value.Substring(p + 8).Split(ControlChars.Tab)
                    Dim b As Integer = item.IndexOf("{"c)
                    If b < 1 Then Continue For
                    Dim col As Column = _cols(CInt(item.Substring(0, b).Trim()))
                    Dim i As Integer = b + 1
                    While i < item.Length AndAlso item(i) <> "}"c
                        Dim k As Integer = item.IndexOf(":"c, i)
                        If k < 0 Then Exit While
                        Dim key As String = item.Substring(i, k - i).Trim()
                        Dim v As String
                        If k + 1 < item.Length AndAlso item(k + 1) = """"c Then
                            Dim q As Integer = item.IndexOf(""""c, k + 2)
                            v = item.Substring(k + 2, q - k - 2)
                            i = q + 1
                        Else
                            Dim e As Integer = item.IndexOfAny(New Char() {";"c, "}"c}, k + 1)
                            If e < 0 Then e = item.Length
                            v = item.Substring(k + 1, e - k - 1)
                            i = e
                        End If
                        If i < item.Length AndAlso item(i) = ";"c Then i += 1
                        Select Case key
                            Case "Width" : col.Width = CInt(v)
                            Case "Name" : col.Name = v
                            Case "Caption" : col.Caption = v
                            Case "AllowEditing" : col.AllowEditing = CBool(v)
                            Case "DataType" : col.DataType = Type.GetType(v)
                        End Select
                    End While
                Next
            End Set
        End Property

        ''' <summary>Style layout from the designer; kept, not interpreted.</summary>
        Public Property StyleInfo As String

#End Region

#Region "Behaviour properties"

        ''' <summary>Grid-wide edit switch (default True), combined with each column's AllowEditing.</summary>
        Public Property AllowEditing As Boolean = True
        ''' <summary>
        ''' AllowSorting, AllowDragging, KeyActionEnter, SelectionMode and ShowSort are only stored
        ''' in this stub and change nothing. In C1FlexGrid they control sorting on a header click,
        ''' dragging of rows or columns, what the Enter key does, what the user can select, and the
        ''' sort glyph in the header.
        ''' </summary>
        Public Property AllowSorting As AllowSortingEnum
        Public Property AllowDragging As AllowDraggingEnum
        Public Property KeyActionEnter As KeyActionEnum
        Public Property SelectionMode As SelectionModeEnum
        Public Property ShowSort As Boolean = True

        Public Property ExtendLastCol As Boolean
            Get
                Return _extendLastCol
            End Get
            Set(ByVal value As Boolean)
                _extendLastCol = value
                Repaint()
            End Set
        End Property

        ''' <summary>False suspends all painting until it is set True again.</summary>
        Public Property Redraw As Boolean
            Get
                Return _redraw
            End Get
            Set(ByVal value As Boolean)
                _redraw = value
                If value Then Relayout()
            End Set
        End Property

        ''' <summary>Row of the cursor cell (the one last clicked or selected).</summary>
        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(ByVal value As Integer)
                ' Moving the cursor through Row, Col, Select or a mouse click raises no event in
                ' this stub. C1FlexGrid raises RowColChange and its selection events when the
                ' cursor cell changes.
                FinishEdit(True)
                _row = value
                Repaint()
            End Set
        End Property

        ''' <summary>Column of the cursor cell.</summary>
        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(ByVal value As Integer)
                FinishEdit(True)
                _col = value
                Repaint()
            End Set
        End Property

        ''' <summary>Moves the cursor to (row, col); show scrolls it into view (a fixed row or column scrolls to the start).</summary>
        Public Overloads Sub [Select](ByVal row As Integer, ByVal col As Integer, ByVal show As Boolean)
            FinishEdit(True)
            _row = row
            _col = col
            If show Then
                _scrollY = ScrollTarget(_scrollY, row, _rows.Fixed, _viewH - _fixedH, True)
                _scrollX = ScrollTarget(_scrollX, col, _cols.Fixed, _viewW - _fixedW, False)
            End If
            Relayout()
        End Sub

        ''' <summary>Scrolls so that this row is the first one below the fixed rows.</summary>
        Public WriteOnly Property TopRow As Integer
            Set(ByVal value As Integer)
                ' TopRow is write-only in this stub, unlike C1FlexGrid, where it can also be read
                ' to learn which scrolling row is shown first.
                _scrollY = If(value < _rows.Fixed, 0, Offset(value, True))
                Relayout()
            End Set
        End Property

        ''' <summary>Scrolls so that this column is the first one right of the fixed columns.</summary>
        Public WriteOnly Property LeftCol As Integer
            Set(ByVal value As Integer)
                ' LeftCol is write-only here as well, while C1FlexGrid lets it be read back as the
                ' first scrolling column in view.
                _scrollX = If(value < _cols.Fixed, 0, Offset(value, False))
                Relayout()
            End Set
        End Property

        ''' <summary>Scroll offset as a point of negative pixel coordinates.</summary>
        Public Property ScrollPosition As Point
            Get
                Return New Point(-_scrollX, -_scrollY)
            End Get
            Set(ByVal value As Point)
                _scrollX = Math.Max(0, -value.X)
                _scrollY = Math.Max(0, -value.Y)
                Relayout()
            End Set
        End Property

        ' Pixel offset, within the scrolling part, of row (or column) index.
        Private Function Offset(ByVal index As Integer, ByVal rows As Boolean) As Integer
            Dim o As Integer = 0
            If rows Then
                For i As Integer = _rows.Fixed To Math.Min(index, _rows.List.Count) - 1
                    ' Every visible row counts as _rows.DefaultSize high, here and in
                    ' UpdateScrollBars and ComputeLayout. The stub has no per-row height, whereas
                    ' each C1FlexGrid row has its own Height.
                    If _rows.List(i).Visible Then o += _rows.DefaultSize
                Next
            Else
                For i As Integer = _cols.Fixed To Math.Min(index, _cols.List.Count) - 1
                    If _cols.List(i).Visible Then o += _cols.List(i).Width
                Next
            End If
            Return o
        End Function

        Private Function ScrollTarget(ByVal current As Integer, ByVal index As Integer, ByVal fixed As Integer, ByVal page As Integer, ByVal rows As Boolean) As Integer
            If index < fixed Then Return 0
            Dim o As Integer = Offset(index, rows)
            Dim size As Integer = If(rows, _rows.DefaultSize, If(index < _cols.List.Count, _cols.List(index).Width, 0))
            If o < current Then Return o
            If o + size > current + page Then Return o + size - page
            Return current
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Relayout()
        End Sub

#End Region

#Region "Layout and painting"

        Friend Sub Repaint()
            If _redraw AndAlso Not _initializing Then Invalidate()
        End Sub

        Friend Sub OnStructureChanged()
            If _row >= _rows.List.Count Then _row = _rows.List.Count - 1
            If _col >= _cols.List.Count Then _col = _cols.List.Count - 1
            Relayout()
        End Sub

        Private Sub Relayout()
            If Not _redraw OrElse _initializing Then Return
            UpdateScrollBars()
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            If Not _initializing Then UpdateScrollBars()
        End Sub

        Private Sub UpdateScrollBars()
            Dim totalW, totalH As Integer
            Dim fixedW As Integer = 0, fixedH As Integer = 0
            For c As Integer = 0 To _cols.List.Count - 1
                If _cols.List(c).Visible Then totalW += _cols.List(c).Width
                If c = _cols.Fixed - 1 Then fixedW = totalW
            Next
            For r As Integer = 0 To _rows.List.Count - 1
                If _rows.List(r).Visible Then totalH += _rows.DefaultSize
                If r = _rows.Fixed - 1 Then fixedH = totalH
            Next
            Dim sbw As Integer = SystemInformation.VerticalScrollBarWidth
            Dim sbh As Integer = SystemInformation.HorizontalScrollBarHeight
            Dim viewW As Integer = ClientSize.Width, viewH As Integer = ClientSize.Height
            Dim needV As Boolean = totalH > viewH
            Dim needH As Boolean = totalW > viewW - If(needV, sbw, 0)
            If needH AndAlso Not needV Then needV = totalH > viewH - sbh
            If needV Then viewW -= sbw
            If needH Then viewH -= sbh
            _scrollX = Math.Max(0, Math.Min(_scrollX, totalW - viewW))
            _scrollY = Math.Max(0, Math.Min(_scrollY, totalH - viewH))
            _updatingBars = True
            _vsb.Bounds = New Rectangle(ClientSize.Width - sbw, 0, sbw, Math.Max(0, viewH))
            _hsb.Bounds = New Rectangle(0, ClientSize.Height - sbh, Math.Max(0, viewW), sbh)
            SetBar(_vsb, needV, totalH - viewH, viewH - fixedH, _scrollY, _rows.DefaultSize)
            SetBar(_hsb, needH, totalW - viewW, viewW - fixedW, _scrollX, 20)
            _updatingBars = False
        End Sub

        Private Shared Sub SetBar(ByVal sb As ScrollBar, ByVal show As Boolean, ByVal max As Integer, ByVal page As Integer, ByVal value As Integer, ByVal small As Integer)
            sb.Visible = show
            If Not show Then Return
            page = Math.Max(1, page)
            sb.Minimum = 0
            sb.Maximum = max + page - 1
            sb.LargeChange = page
            sb.SmallChange = small
            sb.Value = value
        End Sub

        Private Sub OnScrollBar(ByVal sender As Object, ByVal e As EventArgs)
            If _updatingBars Then Return
            FinishEdit(True)
            _scrollX = If(_hsb.Visible, _hsb.Value, 0)
            _scrollY = If(_vsb.Visible, _vsb.Value, 0)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Not _vsb.Visible Then Return
            Dim v As Integer = _vsb.Value - Math.Sign(e.Delta) * 3 * _rows.DefaultSize
            _vsb.Value = Math.Max(0, Math.Min(v, _vsb.Maximum - _vsb.LargeChange + 1))
        End Sub

        Private Sub ComputeLayout()
            Dim nc As Integer = _cols.List.Count, nr As Integer = _rows.List.Count
            ReDim _xs(nc - 1), _ws(nc - 1), _ys(nr - 1), _hs(nr - 1)
            _viewW = ClientSize.Width - If(_vsb.Visible, _vsb.Width, 0)
            _viewH = ClientSize.Height - If(_hsb.Visible, _hsb.Height, 0)
            Dim x As Integer = 0, lastVisible As Integer = -1
            _fixedW = -1
            For c As Integer = 0 To nc - 1
                If c = _cols.Fixed Then
                    _fixedW = x
                    x -= _scrollX
                End If
                _xs(c) = x
                _ws(c) = If(_cols.List(c).Visible, _cols.List(c).Width, 0)
                x += _ws(c)
                If _ws(c) > 0 Then lastVisible = c
            Next
            If _fixedW < 0 Then _fixedW = x
            If _extendLastCol AndAlso lastVisible >= 0 AndAlso _xs(lastVisible) + _ws(lastVisible) < _viewW Then
                _ws(lastVisible) = _viewW - _xs(lastVisible)
            End If
            Dim y As Integer = 0
            _fixedH = -1
            For r As Integer = 0 To nr - 1
                If r = _rows.Fixed Then
                    _fixedH = y
                    y -= _scrollY
                End If
                _ys(r) = y
                _hs(r) = If(_rows.List(r).Visible, _rows.DefaultSize, 0)
                y += _hs(r)
            Next
            If _fixedH < 0 Then _fixedH = y
            _fixedW = Math.Min(_fixedW, _viewW)
            _fixedH = Math.Min(_fixedH, _viewH)
        End Sub

        ' The part of the view where cell (r, c) may show: fixed cells do not scroll, the others stay out of the fixed part.
        Private Function AreaOf(ByVal r As Integer, ByVal c As Integer) As Rectangle
            Dim x As Integer = If(c < _cols.Fixed, 0, _fixedW)
            Dim w As Integer = If(c < _cols.Fixed, _fixedW, _viewW - _fixedW)
            Dim y As Integer = If(r < _rows.Fixed, 0, _fixedH)
            Dim h As Integer = If(r < _rows.Fixed, _fixedH, _viewH - _fixedH)
            Return New Rectangle(x, y, w, h)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(SystemColors.AppWorkspace)
            ComputeLayout()
            Using gridPen As New Pen(Color.LightGray), fixedPen As New Pen(SystemColors.ControlDark)
                For r As Integer = 0 To _rows.List.Count - 1
                    If _hs(r) = 0 OrElse _ys(r) >= _viewH OrElse _ys(r) + _hs(r) <= 0 Then Continue For
                    For c As Integer = 0 To _cols.List.Count - 1
                        If _ws(c) = 0 OrElse _xs(c) >= _viewW OrElse _xs(c) + _ws(c) <= 0 Then Continue For
                        Dim area As Rectangle = AreaOf(r, c)
                        Dim rc As New Rectangle(_xs(c), _ys(r), _ws(c), _hs(r))
                        If Not rc.IntersectsWith(area) Then Continue For
                        g.SetClip(area)
                        PaintCell(g, r, c, rc, If(r < _rows.Fixed OrElse c < _cols.Fixed, fixedPen, gridPen))
                    Next
                Next
            End Using
            If _row >= _rows.Fixed AndAlso _col >= _cols.Fixed AndAlso _row < _rows.List.Count AndAlso _col < _cols.List.Count _
               AndAlso _hs(_row) > 0 AndAlso _ws(_col) > 0 Then
                g.SetClip(AreaOf(_row, _col))
                Using p As New Pen(SystemColors.Highlight, 2)
                    g.DrawRectangle(p, _xs(_col) + 1, _ys(_row) + 1, _ws(_col) - 3, _hs(_row) - 3)
                End Using
            End If
            g.ResetClip()
            MyBase.OnPaint(e)
        End Sub

        Private Sub PaintCell(ByVal g As Graphics, ByVal r As Integer, ByVal c As Integer, ByVal rc As Rectangle, ByVal linePen As Pen)
            Dim fixedCell As Boolean = r < _rows.Fixed OrElse c < _cols.Fixed
            Dim st As CellStyle = _rows.List(r).Styles(c)
            Dim colStyle As CellStyle = _cols.List(c).Style
            ' The base colours come from SystemColors, not from the grid's Styles collection as in
            ' C1FlexGrid. Of the column and cell styles, only BackColor, ForeColor and TextAlign
            ' are applied, and text is drawn in the control's Font. A C1FlexGrid style also sets
            ' font, borders, margins and display format.
            Dim back As Color = If(fixedCell, SystemColors.Control, SystemColors.Window)
            Dim fore As Color = If(fixedCell, SystemColors.ControlText, SystemColors.WindowText)
            Dim align As TextAlignEnum = If(fixedCell, _cols.List(c).TextAlignFixed, _cols.List(c).TextAlign)
            For Each s As CellStyle In New CellStyle() {colStyle, st}
                If s Is Nothing Then Continue For
                If Not s.BackColor.IsEmpty Then back = s.BackColor
                If Not s.ForeColor.IsEmpty Then fore = s.ForeColor
                If s.TextAlign <> TextAlignEnum.GeneralCenter Then align = s.TextAlign
            Next
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rc)
            End Using
            g.DrawLine(linePen, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
            g.DrawLine(linePen, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            If r = _editRow AndAlso c = _editCol AndAlso _editor IsNot Nothing Then Return
            Dim v As Object = _rows.List(r).Values(c)
            If Not fixedCell AndAlso IsBooleanCell(r, c) Then
                Dim box As New Rectangle(rc.Left + (rc.Width - 13) \ 2, rc.Top + (rc.Height - 13) \ 2, 13, 13)
                ControlPaint.DrawCheckBox(g, box, If(ToBool(v), ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
                Return
            End If
            If v Is Nothing Then Return
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix _
                                           Or TextFormatFlags.EndEllipsis
            Select Case align
                Case TextAlignEnum.LeftCenter : flags = flags Or TextFormatFlags.Left
                Case TextAlignEnum.CenterCenter : flags = flags Or TextFormatFlags.HorizontalCenter
                Case Else : flags = flags Or If(IsNumber(v), TextFormatFlags.Right, TextFormatFlags.Left)
            End Select
            Dim textRect As New Rectangle(rc.Left + 2, rc.Top, rc.Width - 5, rc.Height - 1)
            TextRenderer.DrawText(g, v.ToString(), Font, textRect, fore, flags)
        End Sub

        ' Cell (row, col) under point p, False if none.
        Private Function HitTest(ByVal p As Point, ByRef row As Integer, ByRef col As Integer) As Boolean
            ComputeLayout()
            If p.X >= _viewW OrElse p.Y >= _viewH Then Return False
            row = -1
            col = -1
            For r As Integer = 0 To _rows.List.Count - 1
                If (r < _rows.Fixed OrElse p.Y >= _fixedH) AndAlso p.Y >= _ys(r) AndAlso p.Y < _ys(r) + _hs(r) Then row = r : Exit For
            Next
            For c As Integer = 0 To _cols.List.Count - 1
                If (c < _cols.Fixed OrElse p.X >= _fixedW) AndAlso p.X >= _xs(c) AndAlso p.X < _xs(c) + _ws(c) Then col = c : Exit For
            Next
            Return row >= 0 AndAlso col >= 0
        End Function

        ' Column whose right border in the fixed rows is under point p (user resizing), -1 if none.
        Private Function ResizeColAt(ByVal p As Point) As Integer
            ComputeLayout()
            If p.Y >= _fixedH OrElse p.X >= _viewW Then Return -1
            For c As Integer = _cols.List.Count - 1 To 0 Step -1
                If _ws(c) > 0 AndAlso Math.Abs(p.X - (_xs(c) + _ws(c))) <= 3 AndAlso (c < _cols.Fixed OrElse p.X >= _fixedW) Then Return c
            Next
            Return -1
        End Function

#End Region

#Region "Mouse and editing"

        ''' <summary>
        ''' Editing starts only from the mouse: a click on a check box cell, or a second click on
        ''' the cursor cell. The stub handles no keys on the grid itself, so arrow keys do not move
        ''' the cursor and typing opens no editor. C1FlexGrid supports both.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            FinishEdit(True)
            If Not Focused Then Focus()
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left Then
                Dim rc As Integer = ResizeColAt(e.Location)
                If rc >= 0 Then
                    _resizeCol = rc
                    _resizeStartX = e.X
                    _resizeStartW = _cols.List(rc).Width
                    Return
                End If
            End If
            Dim r, c As Integer
            If Not HitTest(e.Location, r, c) Then Return
            Dim wasCurrent As Boolean = r = _row AndAlso c = _col
            _row = r
            _col = c
            Repaint()
            If e.Button <> MouseButtons.Left OrElse Not CanEdit(r, c) Then Return
            If IsBooleanCell(r, c) OrElse wasCurrent Then StartEdit(r, c)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _resizeCol >= 0 Then
                _cols.List(_resizeCol).Width = Math.Max(1, _resizeStartW + e.X - _resizeStartX)
            ElseIf e.Button = MouseButtons.None Then
                Dim want As Cursor = If(ResizeColAt(e.Location) >= 0, Cursors.VSplit, Cursors.Default)
                If Cursor IsNot want Then Cursor = want
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If _resizeCol < 0 Then Return
            Dim c As Integer = _resizeCol
            _resizeCol = -1
            RaiseEvent AfterResizeColumn(Me, New RowColEventArgs(-1, c))
        End Sub

        Private Function CanEdit(ByVal r As Integer, ByVal c As Integer) As Boolean
            Return AllowEditing AndAlso _cols.List(c).AllowEditing AndAlso r >= _rows.Fixed AndAlso c >= _cols.Fixed
        End Function

        ' Cell style DataType wins over the column style's, which wins over the column's.
        Private Function IsBooleanCell(ByVal r As Integer, ByVal c As Integer) As Boolean
            Dim t As Type = _cols.List(c).DataType
            Dim cs As CellStyle = _cols.List(c).Style
            If cs IsNot Nothing AndAlso cs.DataType IsNot Nothing Then t = cs.DataType
            Dim st As CellStyle = _rows.List(r).Styles(c)
            If st IsNot Nothing AndAlso st.DataType IsNot Nothing Then t = st.DataType
            Return t Is GetType(Boolean)
        End Function

        Private Function EditType(ByVal r As Integer, ByVal c As Integer) As Type
            Dim st As CellStyle = _rows.List(r).Styles(c)
            If st IsNot Nothing AndAlso st.DataType IsNot Nothing Then Return st.DataType
            Dim cs As CellStyle = _cols.List(c).Style
            If cs IsNot Nothing AndAlso cs.DataType IsNot Nothing Then Return cs.DataType
            Return _cols.List(c).DataType
        End Function

        Private Function ComboListOf(ByVal r As Integer, ByVal c As Integer) As String
            Dim st As CellStyle = _rows.List(r).Styles(c)
            If st IsNot Nothing AndAlso Not String.IsNullOrEmpty(st.ComboList) Then Return st.ComboList
            Dim cs As CellStyle = _cols.List(c).Style
            If cs IsNot Nothing AndAlso Not String.IsNullOrEmpty(cs.ComboList) Then Return cs.ComboList
            Return _cols.List(c).ComboList
        End Function

        Private Shared Function ToBool(ByVal v As Object) As Boolean
            If TypeOf v Is Boolean Then Return CBool(v)
            Dim b As Boolean
            Return v IsNot Nothing AndAlso Boolean.TryParse(v.ToString(), b) AndAlso b
        End Function

        ' BeforeEdit (cancellable; the edit is dropped too when the handler moved the cursor), then a check
        ' box toggles at once, any other cell opens the text box or the drop-down over the cell.
        Private Sub StartEdit(ByVal r As Integer, ByVal c As Integer)
            Dim ea As New RowColEventArgs(r, c)
            RaiseEvent BeforeEdit(Me, ea)
            If ea.Cancel OrElse r <> _row OrElse c <> _col OrElse r >= _rows.List.Count OrElse c >= _cols.List.Count Then Return
            If IsBooleanCell(r, c) Then
                Me(r, c) = Not ToBool(Me(r, c))
                RaiseEvent AfterEdit(Me, New RowColEventArgs(r, c))
                Return
            End If
            Dim v As Object = Me(r, c)
            Dim text As String = If(v Is Nothing, "", v.ToString())
            Dim list As String = ComboListOf(r, c)
            If Not String.IsNullOrEmpty(list) Then
                Dim editable As Boolean = list.StartsWith("|")
                _comboEditor.Items.Clear()
                _comboEditor.DropDownStyle = If(editable, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
                _comboEditor.Items.AddRange(If(editable, list.Substring(1), list).Split("|"c))
                If editable Then
                    _comboEditor.Text = text
                Else
                    _comboEditor.SelectedIndex = _comboEditor.Items.IndexOf(text)
                End If
                _editor = _comboEditor
            Else
                _textEditor.Text = text
                _editor = _textEditor
            End If
            _editRow = r
            _editCol = c
            ComputeLayout()
            _editor.Bounds = Rectangle.Intersect(New Rectangle(_xs(c), _ys(r), _ws(c) - 1, _hs(r) - 1), AreaOf(r, c))
            _editor.Visible = True
            _editor.BringToFront()
            _editor.Focus()
            If _editor Is _textEditor Then
                _textEditor.SelectAll()
            Else
                _comboEditor.DroppedDown = True
            End If
            Invalidate()
        End Sub

        ' Closes the open editor; commit stores its text (converted to the cell's DataType) and raises AfterEdit.
        Private Sub FinishEdit(ByVal commit As Boolean)
            If _editor Is Nothing Then Return
            Dim ed As Control = _editor
            _editor = Nothing
            Dim text As String = ed.Text
            Dim hadFocus As Boolean = ed.ContainsFocus
            ed.Visible = False
            If hadFocus Then Focus()
            Invalidate()
            If Not commit OrElse _editRow >= _rows.List.Count OrElse _editCol >= _cols.List.Count Then Return
            Dim value As Object = text
            Dim t As Type = EditType(_editRow, _editCol)
            If t IsNot Nothing AndAlso t IsNot GetType(String) AndAlso t IsNot GetType(Object) Then
                Try
                    value = Convert.ChangeType(text, t)
                Catch ex As Exception
                    RaiseEvent GridError(Me, New GridErrorEventArgs(_editRow, _editCol, ex))
                    Return
                End Try
            End If
            Me(_editRow, _editCol) = value
            RaiseEvent AfterEdit(Me, New RowColEventArgs(_editRow, _editCol))
        End Sub

        Private Sub OnEditorKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Escape Then
                e.Handled = True
                e.SuppressKeyPress = True
                FinishEdit(e.KeyCode = Keys.Enter)
            End If
        End Sub

        Private Sub OnEditorLeave(ByVal sender As Object, ByVal e As EventArgs)
            If sender Is _editor Then FinishEdit(True)
        End Sub

        Private Sub OnComboCommitted(ByVal sender As Object, ByVal e As EventArgs)
            BeginInvoke(New MethodInvoker(Sub() If _editor Is _comboEditor Then FinishEdit(True)))
        End Sub

#End Region

    End Class

End Namespace
