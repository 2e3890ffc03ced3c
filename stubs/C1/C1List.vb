' Stand-in for the ComponentOne C1List control (namespace C1.Win.C1List), written from the
' program's callers and the vendor's public documentation, on plain WinForms. It holds only
' the members the program calls: an AddItem-mode list of text rows split on AddItemSeparator,
' painted row by row (only the visible rows), with column titles, user-resizable columns
' (ColResize), value-item pictures and FetchRowStyle.

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.C1.Win.C1List

    Public Enum DataModeEnum
        Normal = 0
        AddItem = 1
    End Enum

    Public Enum LineStyleEnum
        None = 0
        [Single] = 1
    End Enum

    Public Class Style
        Public Property Font As Font
        Public Property ForeColor As Color
    End Class

    Public Class GridLines
        Public Property Style As LineStyleEnum = LineStyleEnum.[Single]
        Public Property Color As Color = Color.DarkGray
    End Class

    Public Class ValueItem
        Public Property Value As Object
        Public Property DisplayValue As Object
    End Class

    Public Class ValueItemCollection
        Private ReadOnly items As New List(Of ValueItem)

        Public Sub Add(ByVal item As ValueItem)
            items.Add(item)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        ' First item whose Value has the given text, or Nothing.
        Friend Function Find(ByVal text As String) As ValueItem
            For Each vi As ValueItem In items
                If vi.Value IsNot Nothing AndAlso vi.Value.ToString() = text Then Return vi
            Next
            Return Nothing
        End Function
    End Class

    Public Class ValueItems
        Public ReadOnly Property Values As New ValueItemCollection
        ' Translate: a cell whose text equals an item's Value shows its DisplayValue.
        ' AnnotatePicture: a picture is shown followed by the cell text.
        Public Property Translate As Boolean
        Public Property AnnotatePicture As Boolean
    End Class

    Public Class C1DataColumn
        Private ReadOnly owner As C1List
        Friend ReadOnly Index As Integer
        Friend ReadOnly Display As C1DisplayColumn

        Friend Sub New(ByVal owner As C1List, ByVal index As Integer, ByVal caption As String)
            Me.owner = owner
            Me.Index = index
            Me.Caption = caption
            Display = New C1DisplayColumn(owner, owner.ColumnWidth)
        End Sub

        Public Property Caption As String
        Public ReadOnly Property ValueItems As New ValueItems

        Public Function CellValue(ByVal row As Integer) As Object
            Return owner.GetItemText(row, Index)
        End Function
    End Class

    Public Class C1DisplayColumn
        Private ReadOnly owner As C1List
        Private w As Integer

        Friend Sub New(ByVal owner As C1List, ByVal width As Integer)
            Me.owner = owner
            w = width
        End Sub

        Public Property Width As Integer
            Get
                Return w
            End Get
            Set(ByVal value As Integer)
                w = Math.Max(0, value)
                owner.LayoutChanged()
            End Set
        End Property
    End Class

    Public Class C1DataColumnCollection
        Private ReadOnly owner As C1List

        Friend Sub New(ByVal owner As C1List)
            Me.owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1DataColumn
            Get
                Return owner.cols(index)
            End Get
        End Property

        ' Looked up by caption, ignoring case; Nothing if there is no such column.
        Default Public ReadOnly Property Item(ByVal name As String) As C1DataColumn
            Get
                For Each c As C1DataColumn In owner.cols
                    If String.Equals(c.Caption, name, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return owner.cols.Count
            End Get
        End Property
    End Class

    Public Class C1DisplayColumnCollection
        Private ReadOnly owner As C1List

        Friend Sub New(ByVal owner As C1List)
            Me.owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1DisplayColumn
            Get
                Return owner.cols(index).Display
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return owner.cols.Count
            End Get
        End Property
    End Class

    Public Class ListSplit
        Public ReadOnly Property DisplayColumns As C1DisplayColumnCollection

        Friend Sub New(ByVal owner As C1List)
            DisplayColumns = New C1DisplayColumnCollection(owner)
        End Sub
    End Class

    Public Class SplitCollection
        Private ReadOnly theSplit As ListSplit

        Friend Sub New(ByVal owner As C1List)
            theSplit = New ListSplit(owner)
        End Sub

        ' There is one split only.
        Default Public ReadOnly Property Item(ByVal index As Integer) As ListSplit
            Get
                If index <> 0 Then Throw New ArgumentOutOfRangeException("index")
                Return theSplit
            End Get
        End Property
    End Class

    Public Class ColResizeEventArgs
        Inherits EventArgs
        Public ReadOnly Property ColIndex As Integer

        Public Sub New(ByVal colIndex As Integer)
            Me.ColIndex = colIndex
        End Sub
    End Class

    Public Class FetchRowStyleEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property CellStyle As Style

        Public Sub New(ByVal row As Integer, ByVal cellStyle As Style)
            Me.Row = row
            Me.CellStyle = cellStyle
        End Sub
    End Class

    Public Class C1List
        Inherits Control
        Implements ISupportInitialize

        Friend ReadOnly cols As New List(Of C1DataColumn)
        Private ReadOnly rows As New List(Of String())
        Private shownCount As Integer          ' rows on display (frozen by SuspendBinding)
        Private suspended As Boolean
        Private ReadOnly vs As New VScrollBar
        Private ReadOnly hs As New HScrollBar
        Private dragCol As Integer = -1
        Private dragX As Integer
        Private dragWidth As Integer
        Private ReadOnly fmt As New StringFormat(StringFormatFlags.NoWrap)

        Public Event ColResize(ByVal sender As Object, ByVal e As ColResizeEventArgs)
        Public Event FetchRowStyle(ByVal sender As Object, ByVal e As FetchRowStyleEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = SystemColors.Window
            Columns = New C1DataColumnCollection(Me)
            Splits = New SplitCollection(Me)
            fmt.LineAlignment = StringAlignment.Center
            fmt.Trimming = StringTrimming.EllipsisCharacter
            vs.Visible = False
            hs.Visible = False
            AddHandler vs.ValueChanged, Sub() Invalidate()
            AddHandler hs.ValueChanged, Sub() Invalidate()
            Controls.Add(vs)
            Controls.Add(hs)
        End Sub

#Region "Designer properties"
        Public Property AddItemSeparator As Char = ";"c
        ''' <summary>
        ''' Stored only, and nothing here lets a column be dragged to a new place; in C1List,
        ''' setting it lets the user reorder columns by dragging their headers.
        ''' </summary>
        Public Property AllowColMove As Boolean
        ''' <summary>
        ''' Caption and CaptionHeight are stored only, and OnPaint draws no caption bar; C1List
        ''' shows this text in a caption area above the column headers.
        ''' </summary>
        Public Property Caption As String = ""
        Public Property CaptionHeight As Integer = 17
        Public Property ColumnFooterHeight As Integer = 17
        Public Property ColumnWidth As Integer = 100       ' width of columns made by AddItemTitles
        ''' <summary>
        ''' The value has no effect here, because rows come only from AddItem whatever it is set to;
        ''' in C1List, Normal mode takes the rows from a bound data source.
        ''' </summary>
        Public Property DataMode As DataModeEnum = DataModeEnum.AddItem
        ''' <summary>
        ''' Stored only, since this stub never matches typed text against rows; C1List uses this
        ''' timeout for its incremental search as the user types.
        ''' </summary>
        Public Property MatchEntryTimeout As Long = 2000
        Public Property RowSubDividerColor As Color = Color.DarkGray
        Public ReadOnly Property RowDivider As New GridLines
        Public ReadOnly Property Images As New List(Of Image)
        Public Property PropBag As String                  ' layout blob: accepted and ignored
        ''' <summary>
        ''' These styles are stored only, and painting uses the control's Font, ForeColor and
        ''' BackColor plus what a FetchRowStyle handler sets; C1List applies each style to its own
        ''' part of the list, such as headings, even and odd rows, and the selected row.
        ''' </summary>
        Public Property CaptionStyle As Style
        Public Property EvenRowStyle As Style
        Public Property FooterStyle As Style
        Public Property HeadingStyle As Style
        Public Property HighLightRowStyle As Style
        Public Property OddRowStyle As Style
        Public Property SelectedStyle As Style
        Public Property Style As Style
        Public Property FetchRowStyles As Boolean

        Private itemH As Integer = 15
        Public Property ItemHeight As Integer
            Get
                Return itemH
            End Get
            Set(ByVal value As Integer)
                itemH = Math.Max(1, value)
                LayoutChanged()
            End Set
        End Property

        Private headH As Integer = 17
        Public Property ColumnCaptionHeight As Integer
            Get
                Return headH
            End Get
            Set(ByVal value As Integer)
                headH = Math.Max(0, value)
                LayoutChanged()
            End Set
        End Property

        Private extendRight As Boolean
        Public Property ExtendRightColumn As Boolean
            Get
                Return extendRight
            End Get
            Set(ByVal value As Boolean)
                extendRight = value
                LayoutChanged()
            End Set
        End Property

        Private deadColor As Color = SystemColors.ControlDark
        Public Property DeadAreaBackColor As Color
            Get
                Return deadColor
            End Get
            Set(ByVal value As Color)
                deadColor = value
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            LayoutChanged()
        End Sub
#End Region

#Region "Items"
        Public ReadOnly Property Columns As C1DataColumnCollection
        Public ReadOnly Property Splits As SplitCollection

        ' Sets the column captions from a separated list; missing columns are created.
        Public Sub AddItemTitles(ByVal titles As String)
            Dim t() As String = titles.Split(AddItemSeparator)
            For i As Integer = 0 To t.Length - 1
                If i < cols.Count Then
                    cols(i).Caption = t(i)
                Else
                    cols.Add(New C1DataColumn(Me, i, t(i)))
                End If
            Next
            LayoutChanged()
        End Sub

        ' Appends one row; its fields are the text split on AddItemSeparator.
        Public Sub AddItem(ByVal item As String)
            rows.Add(If(item, "").Split(AddItemSeparator))
            If Not suspended Then
                shownCount = rows.Count
                LayoutChanged()
            End If
        End Sub

        ' Removes all rows; the columns stay.
        Public Sub ClearItems()
            rows.Clear()
            shownCount = 0
            LayoutChanged()
        End Sub

        Public ReadOnly Property ListCount As Integer
            Get
                Return rows.Count
            End Get
        End Property

        ' Raw text of a cell ("" for a field the row does not have).
        Public Function GetItemText(ByVal row As Integer, ByVal col As Integer) As String
            Dim r() As String = rows(row)
            If col < r.Length Then Return r(col)
            Return ""
        End Function

        ' First displayed row. Setting it scrolls, clamped so the last page stays full; while
        ' binding is suspended the view does not move.
        Public Property TopIndex As Integer
            Get
                Return vs.Value
            End Get
            Set(ByVal value As Integer)
                If suspended Then Return
                LayoutChanged()
                vs.Value = Math.Max(0, Math.Min(value, MaxTop()))
            End Set
        End Property

        ' Freezes the display: rows are still added but not shown until ResumeBinding.
        Public Sub SuspendBinding()
            suspended = True
        End Sub

        Public Sub ResumeBinding()
            suspended = False
            shownCount = rows.Count
            LayoutChanged()
        End Sub
#End Region

#Region "Layout and painting"
        Private Function RowsPerPage() As Integer
            Dim h As Integer = ClientSize.Height - headH - If(hs.Visible, hs.Height, 0)
            Return Math.Max(1, h \ itemH)
        End Function

        Private Function MaxTop() As Integer
            Return Math.Max(0, shownCount - RowsPerPage())
        End Function

        Private Function TotalWidth() As Integer
            Dim w As Integer = 0
            For Each c As C1DataColumn In cols
                w += c.Display.Width
            Next
            Return w
        End Function

        ' Shows the scroll bars that are needed and sets their ranges.
        Friend Sub LayoutChanged()
            Dim cw As Integer = ClientSize.Width, ch As Integer = ClientSize.Height
            Dim totalW As Integer = TotalWidth()
            Dim needV As Boolean = False, needH As Boolean = False
            For pass As Integer = 1 To 2
                needH = totalW > cw - If(needV, vs.Width, 0)
                needV = shownCount * itemH > ch - headH - If(needH, hs.Height, 0)
            Next
            vs.Visible = needV
            hs.Visible = needH
            If needV Then
                vs.SetBounds(cw - vs.Width, 0, vs.Width, ch - If(needH, hs.Height, 0))
                vs.LargeChange = RowsPerPage()
                vs.Maximum = Math.Max(0, shownCount - 1)
                If vs.Value > MaxTop() Then vs.Value = MaxTop()
            ElseIf vs.Value <> 0 Then
                vs.Value = 0
            End If
            If needH Then
                Dim viewW As Integer = Math.Max(1, cw - If(needV, vs.Width, 0))
                hs.SetBounds(0, ch - hs.Height, viewW, hs.Height)
                hs.LargeChange = viewW
                hs.SmallChange = 20
                hs.Maximum = Math.Max(0, totalW - 1)
                If hs.Value > totalW - viewW Then hs.Value = Math.Max(0, totalW - viewW)
            ElseIf hs.Value <> 0 Then
                hs.Value = 0
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            LayoutChanged()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            Invalidate()
        End Sub

        ' Left edge (in client coordinates) and width of every column as painted.
        Private Sub ColumnBounds(ByVal lefts() As Integer, ByVal widths() As Integer)
            Dim viewW As Integer = ClientSize.Width - If(vs.Visible, vs.Width, 0)
            Dim x As Integer = -hs.Value
            For i As Integer = 0 To cols.Count - 1
                lefts(i) = x
                widths(i) = cols(i).Display.Width
                If extendRight AndAlso i = cols.Count - 1 AndAlso x + widths(i) < viewW Then widths(i) = viewW - x
                x += widths(i)
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim viewW As Integer = ClientSize.Width - If(vs.Visible, vs.Width, 0)
            Dim viewH As Integer = ClientSize.Height - If(hs.Visible, hs.Height, 0)
            Dim n As Integer = cols.Count
            Dim lefts(n - 1) As Integer, widths(n - 1) As Integer
            ColumnBounds(lefts, widths)
            Dim rightEdge As Integer = If(n > 0, lefts(n - 1) + widths(n - 1), 0)

            ' dead area right of the columns and below the rows
            Using b As New SolidBrush(deadColor)
                g.FillRectangle(b, 0, 0, ClientSize.Width, ClientSize.Height)
            End Using

            ' column headers
            Using hb As New SolidBrush(SystemColors.Control), tb As New SolidBrush(SystemColors.ControlText),
                  dark As New Pen(SystemColors.ControlDark), light As New Pen(SystemColors.ControlLightLight)
                For i As Integer = 0 To n - 1
                    Dim r As New Rectangle(lefts(i), 0, widths(i), headH)
                    If r.Right < 0 OrElse r.Left > viewW Then Continue For
                    g.FillRectangle(hb, r)
                    g.DrawLine(light, r.Left, 0, r.Left, headH - 1)
                    g.DrawLine(dark, r.Right - 1, 0, r.Right - 1, headH - 1)
                    g.DrawLine(dark, r.Left, headH - 1, r.Right - 1, headH - 1)
                    g.DrawString(cols(i).Caption, Font, tb, New RectangleF(r.Left + 2, 0, r.Width - 4, headH), fmt)
                Next
            End Using

            ' rows
            Dim top As Integer = vs.Value
            Dim last As Integer = Math.Min(shownCount, rows.Count) - 1
            Dim y As Integer = headH
            g.SetClip(New Rectangle(0, headH, viewW, Math.Max(0, viewH - headH)))
            Using back As New SolidBrush(BackColor), divPen As New Pen(RowDivider.Color), colPen As New Pen(Color.LightGray)
                For r As Integer = top To last
                    If y >= viewH Then Exit For
                    ' Only Font and ForeColor can be changed by a FetchRowStyle handler here,
                    ' because this stub's Style has no other members; C1List's Style also carries
                    ' a BackColor, so a handler there can also color a row's background.
                    Dim st As New Style With {.Font = Font, .ForeColor = ForeColor}
                    If FetchRowStyles Then RaiseEvent FetchRowStyle(Me, New FetchRowStyleEventArgs(r, st))
                    g.FillRectangle(back, 0, y, rightEdge, itemH)
                    Using fb As New SolidBrush(st.ForeColor)
                        For c As Integer = 0 To n - 1
                            If lefts(c) + widths(c) < 0 OrElse lefts(c) > viewW Then Continue For
                            DrawCell(g, cols(c), GetItemText(r, c), New Rectangle(lefts(c), y, widths(c), itemH), st.Font, fb)
                            g.DrawLine(colPen, lefts(c) + widths(c) - 1, y, lefts(c) + widths(c) - 1, y + itemH - 1)
                        Next
                    End Using
                    If RowDivider.Style <> LineStyleEnum.None Then g.DrawLine(divPen, 0, y + itemH - 1, rightEdge - 1, y + itemH - 1)
                    y += itemH
                Next
            End Using
            g.ResetClip()
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawCell(ByVal g As Graphics, ByVal col As C1DataColumn, ByVal text As String, ByVal r As Rectangle, ByVal f As Font, ByVal fb As Brush)
            Dim x As Integer = r.Left + 2
            If col.ValueItems.Translate Then
                Dim vi As ValueItem = col.ValueItems.Values.Find(text)
                If vi IsNot Nothing Then
                    Dim img As Image = TryCast(vi.DisplayValue, Image)
                    If img IsNot Nothing Then
                        Dim sz As Integer = Math.Min(Math.Min(img.Height, itemH - 1), r.Width - 2)
                        g.DrawImage(img, New Rectangle(r.Left + 1, r.Top + (itemH - sz) \ 2, sz, sz))
                        If Not col.ValueItems.AnnotatePicture Then Return
                        x = r.Left + sz + 4
                    ElseIf vi.DisplayValue IsNot Nothing Then
                        text = vi.DisplayValue.ToString()
                    End If
                End If
            End If
            Dim w As Integer = r.Right - 2 - x
            If w > 0 Then g.DrawString(text, f, fb, New RectangleF(x, r.Top, w, itemH), fmt)
        End Sub
#End Region

#Region "Mouse: scrolling and column resizing"
        ' Index of the column whose right edge in the header is under x, or -1.
        Private Function EdgeAt(ByVal x As Integer, ByVal y As Integer) As Integer
            If y < 0 OrElse y >= headH Then Return -1
            Dim n As Integer = cols.Count
            Dim lefts(n - 1) As Integer, widths(n - 1) As Integer
            ColumnBounds(lefts, widths)
            For i As Integer = n - 1 To 0 Step -1
                If i = n - 1 AndAlso widths(i) <> cols(i).Display.Width Then Continue For ' extended last column
                If Math.Abs(x - (lefts(i) + widths(i))) <= 3 Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then
                dragCol = EdgeAt(e.X, e.Y)
                If dragCol >= 0 Then
                    dragX = e.X
                    dragWidth = cols(dragCol).Display.Width
                    Capture = True
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If dragCol >= 0 Then
                cols(dragCol).Display.Width = Math.Max(4, dragWidth + e.X - dragX)
            Else
                Cursor = If(EdgeAt(e.X, e.Y) >= 0, Cursors.VSplit, Cursors.Default)
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If dragCol >= 0 Then
                Dim c As Integer = dragCol
                dragCol = -1
                Capture = False
                If cols(c).Display.Width <> dragWidth Then RaiseEvent ColResize(Me, New ColResizeEventArgs(c))
            End If
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If vs.Visible Then vs.Value = Math.Max(0, Math.Min(MaxTop(), vs.Value - (e.Delta \ 120) * 3))
            MyBase.OnMouseWheel(e)
        End Sub
#End Region

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then fmt.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
