' Stand-in for the ComponentOne C1FlexGrid helper types (row and column collections, cell styles, cell
' ranges, event arguments, enums), written from the program's callers on plain WinForms.
Namespace Global.C1.Win.C1FlexGrid

    Public Delegate Sub RowColEventHandler(ByVal sender As Object, ByVal e As RowColEventArgs)
    Public Delegate Sub GridErrorEventHandler(ByVal sender As Object, ByVal e As GridErrorEventArgs)

    Public Enum AllowDraggingEnum
        None
    End Enum

    Public Enum AllowSortingEnum
        None
        MultiColumn
    End Enum

    Public Enum KeyActionEnum
        None
    End Enum

    Public Enum SelectionModeEnum
        Cell
    End Enum

    Public Enum SortFlags
        Ascending = 1
    End Enum

    ''' <summary>GeneralCenter (the default) puts numbers right and other values left.</summary>
    Public Enum TextAlignEnum
        GeneralCenter
        LeftCenter
        CenterCenter
    End Enum

    Public Enum ImageAlignEnum
        CenterCenter
    End Enum

    ''' <summary>Arguments of BeforeEdit, AfterEdit and AfterResizeColumn. Cancel = True in BeforeEdit stops the edit.</summary>
    Public Class RowColEventArgs
        Inherits EventArgs

        Private ReadOnly _row, _col As Integer

        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            _row = row
            _col = col
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return _row
            End Get
        End Property

        Public ReadOnly Property Col As Integer
            Get
                Return _col
            End Get
        End Property

        Public Property Cancel As Boolean
    End Class

    Public Class GridErrorEventArgs
        Inherits EventArgs

        Private ReadOnly _row, _col As Integer
        Private ReadOnly _exception As Exception

        Public Sub New(ByVal row As Integer, ByVal col As Integer, ByVal exception As Exception)
            _row = row
            _col = col
            _exception = exception
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return _row
            End Get
        End Property

        Public ReadOnly Property Col As Integer
            Get
                Return _col
            End Get
        End Property

        Public ReadOnly Property Exception As Exception
            Get
                Return _exception
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A named style, shared by reference: changing it changes every cell that uses it. Unset members
    ''' (Color.Empty, Nothing, GeneralCenter, "") fall back to the column and then to the grid default.
    ''' </summary>
    Public Class CellStyle
        Private ReadOnly _name As String

        Friend Sub New(ByVal name As String)
            _name = name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        ''' <summary>Boolean shows a check box; another type overrides a Boolean column.</summary>
        Public Property DataType As Type
        Public Property ImageAlign As ImageAlignEnum
        Public Property TextAlign As TextAlignEnum
        ''' <summary>"|a|b" = editable drop-down, "a|b" = drop-down list.</summary>
        Public Property ComboList As String = ""
    End Class

    Public Class CellStyleCollection
        Private ReadOnly _styles As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New()
        End Sub

        ''' <summary>Returns the style of that name, creating it when it does not exist yet.</summary>
        Public Function Add(ByVal name As String) As CellStyle
            Dim s As CellStyle = Nothing
            If Not _styles.TryGetValue(name, s) Then
                s = New CellStyle(name)
                _styles.Add(name, s)
            End If
            Return s
        End Function
    End Class

    ''' <summary>A block of cells of one grid; setting Style sets it on every cell of the block.</summary>
    Public Class CellRange
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _r1, _c1, _r2, _c2 As Integer

        Friend Sub New(ByVal grid As C1FlexGrid, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
            _grid = grid
            _r1 = Math.Min(r1, r2)
            _r2 = Math.Max(r1, r2)
            _c1 = Math.Min(c1, c2)
            _c2 = Math.Max(c1, c2)
        End Sub

        Public Property Style As CellStyle
            Get
                Return _grid.Rows.List(_r1).Styles(_c1)
            End Get
            Set(ByVal value As CellStyle)
                For r As Integer = _r1 To _r2
                    For c As Integer = _c1 To _c2
                        _grid.Rows.List(r).Styles(c) = value
                    Next
                Next
                _grid.Repaint()
            End Set
        End Property
    End Class

    ''' <summary>One grid row: its cell values and cell styles, one per column.</summary>
    Public Class Row
        Private ReadOnly _grid As C1FlexGrid
        Private _visible As Boolean = True
        Friend ReadOnly Values As New List(Of Object)
        Friend ReadOnly Styles As New List(Of CellStyle)

        Friend Sub New(ByVal grid As C1FlexGrid, ByVal cols As Integer)
            _grid = grid
            For i As Integer = 1 To cols
                Values.Add(Nothing)
                Styles.Add(Nothing)
            Next
        End Sub

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                _grid.OnStructureChanged()
            End Set
        End Property
    End Class

    ''' <summary>The rows, header row(s) included: Count = fixed rows + data rows.</summary>
    Public Class RowCollection
        Private ReadOnly _grid As C1FlexGrid
        Private _fixed As Integer = 1
        Private _defaultSize As Integer = 17
        Friend ReadOnly List As New List(Of Row)

        Friend Sub New(ByVal grid As C1FlexGrid)
            _grid = grid
        End Sub

        ''' <summary>Growing appends empty rows, shrinking drops rows from the end.</summary>
        Public Property Count As Integer
            Get
                Return List.Count
            End Get
            Set(ByVal value As Integer)
                While List.Count < value
                    List.Add(New Row(_grid, _grid.Cols.Count))
                End While
                If List.Count > value Then List.RemoveRange(value, List.Count - value)
                _grid.OnStructureChanged()
            End Set
        End Property

        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(ByVal value As Integer)
                _fixed = value
                _grid.OnStructureChanged()
            End Set
        End Property

        ''' <summary>Row height in pixels.</summary>
        Public Property DefaultSize As Integer
            Get
                Return _defaultSize
            End Get
            Set(ByVal value As Integer)
                _defaultSize = value
                _grid.OnStructureChanged()
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return List(index)
            End Get
        End Property
    End Class

    ''' <summary>One grid column. Caption is the text of the column's cell in row 0.</summary>
    Public Class Column
        Private ReadOnly _grid As C1FlexGrid
        Private _width As Integer = 75
        Private _visible As Boolean = True

        Friend Sub New(ByVal grid As C1FlexGrid)
            _grid = grid
        End Sub

        Public Property Caption As String
            Get
                Dim v As Object = Nothing
                If _grid.Rows.Count > 0 Then v = _grid(0, _grid.Cols.List.IndexOf(Me))
                Return If(v Is Nothing, "", v.ToString())
            End Get
            Set(ByVal value As String)
                If _grid.Rows.Count > 0 Then _grid(0, _grid.Cols.List.IndexOf(Me)) = value
            End Set
        End Property

        Public Property Name As String = ""

        ''' <summary>Width in pixels.</summary>
        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(ByVal value As Integer)
                _width = value
                _grid.OnStructureChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                _grid.OnStructureChanged()
            End Set
        End Property

        ''' <summary>Combined with the grid's AllowEditing.</summary>
        Public Property AllowEditing As Boolean = True
        Public Property DataType As Type
        Public Property TextAlign As TextAlignEnum
        Public Property TextAlignFixed As TextAlignEnum
        Public Property ComboList As String = ""
        Public Property Style As CellStyle
    End Class

    Public Class ColumnCollection
        Private ReadOnly _grid As C1FlexGrid
        Private _fixed As Integer = 1
        Friend ReadOnly List As New List(Of Column)

        Friend Sub New(ByVal grid As C1FlexGrid)
            _grid = grid
        End Sub

        ''' <summary>Growing appends empty columns, shrinking drops columns from the end.</summary>
        Public Property Count As Integer
            Get
                Return List.Count
            End Get
            Set(ByVal value As Integer)
                While List.Count < value
                    Insert(List.Count)
                End While
                While List.Count > value
                    Remove(List.Count - 1)
                End While
            End Set
        End Property

        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(ByVal value As Integer)
                _fixed = value
                _grid.OnStructureChanged()
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return List(index)
            End Get
        End Property

        ''' <summary>Inserts an empty column at index; the columns from index on move one to the right.</summary>
        Public Function Insert(ByVal index As Integer) As Column
            Dim c As New Column(_grid)
            List.Insert(index, c)
            For Each r As Row In _grid.Rows.List
                r.Values.Insert(index, Nothing)
                r.Styles.Insert(index, Nothing)
            Next
            _grid.OnStructureChanged()
            Return c
        End Function

        ''' <summary>Removes the column at index with its cells.</summary>
        Public Sub Remove(ByVal index As Integer)
            List.RemoveAt(index)
            For Each r As Row In _grid.Rows.List
                r.Values.RemoveAt(index)
                r.Styles.RemoveAt(index)
            Next
            _grid.OnStructureChanged()
        End Sub
    End Class

End Namespace
