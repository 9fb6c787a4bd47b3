' Replacement for the outside grid control C1.Win.C1FlexGrid, which cannot be had here. A small
' working grid with only what BlueDolphin2 uses: rows and columns with their sizes, cell data,
' merged ranges, hit test, the current cell, and owner drawing of every cell (once per merged
' range) while it paints.
Namespace C1.Win.C1FlexGrid

    Public Enum AllowResizingEnum
        None
        Columns
        Rows
        Both
    End Enum

    Public Enum AllowDraggingEnum
        None
        Columns
        Rows
        Both
    End Enum

    Public Enum AllowSortingEnum
        None
        [Default]
    End Enum

    Public Enum AllowMergingEnum
        None
        Free
        Custom
    End Enum

    Public Enum SelectionModeEnum
        [Default]
        Cell
    End Enum

    Public Enum DrawModeEnum
        Normal
        OwnerDraw
    End Enum

    Namespace Util.BaseControls
        Public Enum BorderStyleEnum
            None
            FixedSingle
        End Enum
    End Namespace

    ''' <summary>A block of cells; r1, c1 is its top left corner. Invalid when r1 is below 0.</summary>
    Public Structure CellRange
        Public r1 As Integer
        Public c1 As Integer
        Public r2 As Integer
        Public c2 As Integer

        Public ReadOnly Property IsValid As Boolean
            Get
                Return r1 >= 0 AndAlso c1 >= 0
            End Get
        End Property

        Friend Function Contains(ByVal row As Integer, ByVal col As Integer) As Boolean
            Return row >= r1 AndAlso row <= r2 AndAlso col >= c1 AndAlso col <= c2
        End Function
    End Structure

    Public Class HitTestInfo
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        Friend Sub New(ByVal pRow As Integer, ByVal pColumn As Integer)
            Row = pRow
            Column = pColumn
        End Sub
    End Class

    Public Class OwnerDrawCellEventArgs
        Inherits EventArgs

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Measuring As Boolean
        Public Property Handled As Boolean

        Friend Sub New(ByVal pGraphics As Graphics, ByVal pRow As Integer, ByVal pCol As Integer, ByVal pBounds As Rectangle)
            Graphics = pGraphics
            Row = pRow
            Col = pCol
            Bounds = pBounds
        End Sub
    End Class

    Public Delegate Sub OwnerDrawCellEventHandler(ByVal sender As Object, ByVal e As OwnerDrawCellEventArgs)

    Public Class RowCol
        Friend Size As Integer
        Friend ReadOnly Owner As C1FlexGrid

        Friend Sub New(ByVal pOwner As C1FlexGrid, ByVal pSize As Integer)
            Owner = pOwner
            Size = pSize
        End Sub

        Protected Sub SetSize(ByVal value As Integer)
            Size = value
            Owner.Invalidate()
        End Sub
    End Class

    Public Class Row
        Inherits RowCol
        Friend Sub New(ByVal pOwner As C1FlexGrid)
            MyBase.New(pOwner, 18)
        End Sub
        Public Property Height As Integer
            Get
                Return Size
            End Get
            Set(value As Integer)
                SetSize(value)
            End Set
        End Property
    End Class

    Public Class Column
        Inherits RowCol
        Friend Sub New(ByVal pOwner As C1FlexGrid)
            MyBase.New(pOwner, 64)
        End Sub
        Public Property Width As Integer
            Get
                Return Size
            End Get
            Set(value As Integer)
                SetSize(value)
            End Set
        End Property
    End Class

    ''' <summary>Rows or columns of the grid; Count adds or drops items at the end.</summary>
    Public Class RowColCollection(Of T As RowCol)
        Friend ReadOnly Items As New List(Of T)
        Private ReadOnly factory As Func(Of T)

        Friend Sub New(ByVal pFactory As Func(Of T))
            factory = pFactory
        End Sub

        ''' <summary>
        ''' Fixed is only stored in this stub: fixed rows and columns paint and hit-test like any
        ''' others, with no header look. In the C1FlexGrid control they form headers that stay in
        ''' place while the grid scrolls.
        ''' </summary>
        Public Property Fixed As Integer

        Public Property Count As Integer
            Get
                Return Items.Count
            End Get
            Set(value As Integer)
                While Items.Count < value
                    Items.Add(factory())
                End While
                If Items.Count > value Then Items.RemoveRange(value, Items.Count - value)
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As T
            Get
                Return Items(index)
            End Get
        End Property

        ''' <summary>Start of the item in pixels, and the index of the item holding a pixel (-1 outside).</summary>
        Friend Function Offset(ByVal index As Integer) As Integer
            Dim pos As Integer = 0
            For i As Integer = 0 To index - 1
                pos += Items(i).Size
            Next
            Return pos
        End Function

        Friend Function IndexAt(ByVal pixel As Integer) As Integer
            If pixel < 0 Then Return -1
            Dim pos As Integer = 0
            For i As Integer = 0 To Items.Count - 1
                pos += Items(i).Size
                If pixel < pos Then Return i
            Next
            Return -1
        End Function
    End Class

    Public Class CellRangeCollection
        Friend ReadOnly Items As New List(Of CellRange)

        Public Function Add(ByVal range As CellRange) As Integer
            Items.Add(range)
            Return Items.Count - 1
        End Function
    End Class

    Public Class C1FlexGrid
        Inherits Control

        Private ReadOnly cells As New Dictionary(Of Point, Object)
        Private redrawOn As Boolean = True
        Private _row As Integer
        Private _col As Integer

        Public ReadOnly Property Rows As RowColCollection(Of Row)
        Public ReadOnly Property Cols As RowColCollection(Of Column)
        Public ReadOnly Property MergedRanges As New CellRangeCollection

        ''' <summary>
        ''' BorderStyle, ScrollBars, AllowEditing, AllowResizing, AllowDragging, AllowSorting and
        ''' SelectionMode are only stored here. This stub has no scrolling, editing, resizing,
        ''' dragging, sorting or selection modes, which the C1FlexGrid control provides.
        ''' </summary>
        Public Property BorderStyle As Util.BaseControls.BorderStyleEnum
        Public Property ScrollBars As ScrollBars
        Public Property AllowEditing As Boolean = True
        Public Property AllowResizing As AllowResizingEnum
        Public Property AllowDragging As AllowDraggingEnum
        Public Property AllowSorting As AllowSortingEnum
        Public Property AllowMerging As AllowMergingEnum
        Public Property SelectionMode As SelectionModeEnum
        Public Property DrawMode As DrawModeEnum

        Public Event OwnerDrawCell As OwnerDrawCellEventHandler

        ''' <summary>
        ''' Rows and Cols start with no items and none fixed in this stub. The C1FlexGrid control
        ''' starts with 50 rows and 10 columns, one of each fixed.
        ''' </summary>
        Public Sub New()
            Rows = New RowColCollection(Of Row)(Function() New Row(Me))
            Cols = New RowColCollection(Of Column)(Function() New Column(Me))
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.Selectable Or ControlStyles.ResizeRedraw, True)
        End Sub

        ''' <summary>While False, the grid does not paint.</summary>
        Public Property Redraw As Boolean
            Get
                Return redrawOn
            End Get
            Set(value As Boolean)
                redrawOn = value
                If value Then Invalidate()
            End Set
        End Property

        ''' <summary>The data of a cell.</summary>
        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Dim value As Object = Nothing
                cells.TryGetValue(New Point(col, row), value)
                Return value
            End Get
            Set(value As Object)
                cells(New Point(col, row)) = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The current cell.</summary>
        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(value As Integer)
                _row = value
                Invalidate()
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(value As Integer)
                _col = value
                Invalidate()
            End Set
        End Property

        Public Overloads Sub [Select](ByVal pRow As Integer, ByVal pCol As Integer)
            _row = pRow
            _col = pCol
            Invalidate()
        End Sub

        Public Function GetCellRange(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer) As CellRange
            Return New CellRange With {.r1 = Math.Min(r1, r2), .c1 = Math.Min(c1, c2), .r2 = Math.Max(r1, r2), .c2 = Math.Max(c1, c2)}
        End Function

        ''' <summary>The merged range that holds the cell, the cell alone when it is in none, invalid outside the grid.</summary>
        Public Function GetMergedRange(ByVal pRow As Integer, ByVal pCol As Integer) As CellRange
            If pRow < 0 OrElse pCol < 0 OrElse pRow >= Rows.Count OrElse pCol >= Cols.Count Then
                Return New CellRange With {.r1 = -1, .c1 = -1, .r2 = -1, .c2 = -1}
            End If
            ' Free merging uses the MergedRanges list here just as Custom does. In Free mode the
            ' C1FlexGrid control merges neighbouring cells by equal content instead.
            If AllowMerging <> AllowMergingEnum.None Then
                For Each m As CellRange In MergedRanges.Items
                    If m.Contains(pRow, pCol) Then Return m
                Next
            End If
            Return GetCellRange(pRow, pCol, pRow, pCol)
        End Function

        Public Function HitTest(ByVal x As Integer, ByVal y As Integer) As HitTestInfo
            Dim r As Integer = Rows.IndexAt(y)
            Dim c As Integer = Cols.IndexAt(x)
            If r < 0 OrElse c < 0 Then Return New HitTestInfo(-1, -1)
            Return New HitTestInfo(r, c)
        End Function

        Private Function RangeBounds(ByVal m As CellRange) As Rectangle
            Dim x As Integer = Cols.Offset(m.c1)
            Dim y As Integer = Rows.Offset(m.r1)
            Return New Rectangle(x, y, Cols.Offset(m.c2 + 1) - x, Rows.Offset(m.r2 + 1) - y)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Dim hti As HitTestInfo = HitTest(e.X, e.Y)
            If hti.Row >= 0 Then [Select](hti.Row, hti.Column)
            If CanFocus Then Focus()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If Not redrawOn Then Return
            e.Graphics.Clear(BackColor)
            Dim drawn As New HashSet(Of Point)
            For r As Integer = 0 To Rows.Count - 1
                For c As Integer = 0 To Cols.Count - 1
                    Dim m As CellRange = GetMergedRange(r, c)
                    If Not drawn.Add(New Point(m.c1, m.r1)) Then Continue For
                    Dim bounds As Rectangle = RangeBounds(m)
                    If Not bounds.IntersectsWith(e.ClipRectangle) Then Continue For
                    Dim args As New OwnerDrawCellEventArgs(e.Graphics, m.r1, m.c1, bounds)
                    If DrawMode = DrawModeEnum.OwnerDraw Then RaiseEvent OwnerDrawCell(Me, args)
                    If Not args.Handled AndAlso Me(m.r1, m.c1) IsNot Nothing Then
                        TextRenderer.DrawText(e.Graphics, Me(m.r1, m.c1).ToString(), Font, bounds, ForeColor)
                    End If
                Next
            Next
            If Focused AndAlso _row >= 0 AndAlso _col >= 0 AndAlso _row < Rows.Count AndAlso _col < Cols.Count Then
                Dim focusBounds As Rectangle = RangeBounds(GetMergedRange(_row, _col))
                focusBounds.Width -= 1
                focusBounds.Height -= 1
                ControlPaint.DrawFocusRectangle(e.Graphics, focusBounds)
            End If
            MyBase.OnPaint(e)
        End Sub

    End Class

End Namespace
