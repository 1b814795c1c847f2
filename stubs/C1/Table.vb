' Stand-in for ComponentOne's document/preview component: tables.
Namespace C1.C1Preview

    ''' <summary>A table whose rows, columns and cells come into being as the code reaches them.</summary>
    Public Class RenderTable
        Inherits RenderObject

        Private ReadOnly _cellStyle As New Style
        Private ReadOnly _rows As New TableRowCollection
        Private ReadOnly _cols As New TableColCollection
        Private ReadOnly _cells As TableCellCollection
        Private ReadOnly _rowGroups As New TableVectorGroupCollection

        Public Property RowSizingMode As TableSizingModeEnum

        Public Sub New()
            _cells = New TableCellCollection(Me)
            _cellStyle.Outer = Style
        End Sub

        Public Sub New(ByVal rows As Integer, ByVal cols As Integer)
            Me.New()
            _rows.Insert(0, rows)
            _cols.Insert(0, cols)
        End Sub

        Public ReadOnly Property Cells As TableCellCollection
            Get
                Return _cells
            End Get
        End Property

        ''' <summary>The style every cell's style falls back on.</summary>
        Public ReadOnly Property CellStyle As Style
            Get
                Return _cellStyle
            End Get
        End Property

        Public ReadOnly Property Rows As TableRowCollection
            Get
                Return _rows
            End Get
        End Property

        Public ReadOnly Property Cols As TableColCollection
            Get
                Return _cols
            End Get
        End Property

        Public ReadOnly Property RowGroups As TableVectorGroupCollection
            Get
                Return _rowGroups
            End Get
        End Property
    End Class

    Public Class TableCellCollection
        Private ReadOnly _table As RenderTable

        Friend Sub New(ByVal table As RenderTable)
            _table = table
        End Sub

        ''' <summary>The cell at row, col; the table grows to hold it.</summary>
        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As TableCell
            Get
                Dim tableRow As TableRow = _table.Rows(row)
                Dim tableCol As TableCol = _table.Cols(col)
                Dim cell As TableCell = Nothing
                If Not tableRow.Cells.TryGetValue(tableCol, cell) Then
                    cell = New TableCell(_table, tableRow, tableCol)
                    tableRow.Cells.Add(tableCol, cell)
                End If
                Return cell
            End Get
        End Property
    End Class

    Public Class TableCell
        Private ReadOnly _table As RenderTable
        Private ReadOnly _row As TableRow
        Private ReadOnly _col As TableCol
        Private ReadOnly _style As New Style
        Private ReadOnly _cellStyle As New Style
        Private _renderObject As RenderObject

        Public Property Text As String
        Public Property SpanRows As Integer = 1
        Public Property SpanCols As Integer = 1

        Friend Sub New(ByVal table As RenderTable, ByVal row As TableRow, ByVal col As TableCol)
            _table = table
            _row = row
            _col = col
            _cellStyle.Outer = table.CellStyle
            _style.Outer = _cellStyle
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return _table.Rows.Items.IndexOf(_row)
            End Get
        End Property

        Public ReadOnly Property Col As Integer
            Get
                Return _table.Cols.Items.IndexOf(_col)
            End Get
        End Property

        Public ReadOnly Property RowSpan As Integer
            Get
                Return SpanRows
            End Get
        End Property

        Public ReadOnly Property Style As Style
            Get
                Return _style
            End Get
        End Property

        Public ReadOnly Property CellStyle As Style
            Get
                Return _cellStyle
            End Get
        End Property

        ''' <summary>The cell's content object, shown instead of Text when set.</summary>
        Public Property RenderObject As RenderObject
            Get
                Return _renderObject
            End Get
            Set(ByVal value As RenderObject)
                If _renderObject IsNot Nothing Then _renderObject.Attach(Nothing, Nothing, Nothing)
                _renderObject = value
                If value IsNot Nothing Then value.Attach(_table, Me, _style)
            End Set
        End Property
    End Class

    ''' <summary>A row or column.</summary>
    Public Class TableVector
        Private ReadOnly _style As New Style

        Public Property Width As Unit
        Public Property Height As Unit
        Public Property SizingMode As TableSizingModeEnum
        Public Property SplitBehavior As SplitBehaviorEnum

        Friend Sub New()
        End Sub

        Public ReadOnly Property Style As Style
            Get
                Return _style
            End Get
        End Property
    End Class

    Public Class TableRow
        Inherits TableVector

        Friend ReadOnly Cells As New Dictionary(Of TableCol, TableCell)

        Friend Sub New()
        End Sub
    End Class

    Public Class TableCol
        Inherits TableVector

        Friend Sub New()
        End Sub
    End Class

    Public MustInherit Class TableVectorCollection
        Friend ReadOnly Items As New List(Of TableVector)

        Friend Sub New()
        End Sub

        Friend MustOverride Function NewVector() As TableVector

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>Inserts count new rows or columns at index; those after it move on.</summary>
        Public Sub Insert(ByVal index As Integer, ByVal count As Integer)
            While Items.Count < index
                Items.Add(NewVector())
            End While
            For i As Integer = 1 To count
                Items.Insert(index, NewVector())
            Next
        End Sub

        Friend Function GetVector(ByVal index As Integer) As TableVector
            While Items.Count <= index
                Items.Add(NewVector())
            End While
            Return Items(index)
        End Function
    End Class

    Public Class TableRowCollection
        Inherits TableVectorCollection

        Friend Overrides Function NewVector() As TableVector
            Return New TableRow
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As TableRow
            Get
                Return DirectCast(GetVector(index), TableRow)
            End Get
        End Property
    End Class

    Public Class TableColCollection
        Inherits TableVectorCollection

        Friend Overrides Function NewVector() As TableVector
            Return New TableCol
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As TableCol
            Get
                Return DirectCast(GetVector(index), TableCol)
            End Get
        End Property
    End Class

    ''' <summary>A run of rows or columns.</summary>
    Public Class TableVectorGroup
        Private ReadOnly _style As New Style

        Public Property Header As TableHeaderEnum
        Public Property SplitBehavior As SplitBehaviorEnum
        Public Property CanSplit As Boolean

        Friend Sub New()
        End Sub

        Public ReadOnly Property Style As Style
            Get
                Return _style
            End Get
        End Property
    End Class

    Public Class TableVectorGroupCollection
        Private ReadOnly _groups As New Dictionary(Of KeyValuePair(Of Integer, Integer), TableVectorGroup)

        Friend Sub New()
        End Sub

        ''' <summary>The group of count vectors from start, made on first use.</summary>
        Default Public ReadOnly Property Item(ByVal start As Integer, ByVal count As Integer) As TableVectorGroup
            Get
                Dim key As New KeyValuePair(Of Integer, Integer)(start, count)
                Dim group As TableVectorGroup = Nothing
                If Not _groups.TryGetValue(key, group) Then
                    group = New TableVectorGroup
                    _groups.Add(key, group)
                End If
                Return group
            End Get
        End Property
    End Class

End Namespace
