' Stand-in for Microsoft Excel: tables (list objects) with their columns, sort settings and AutoFilter.
' A table is a block of cells with its own settings; sorting and filtering move no data.

Namespace Microsoft.Office.Interop.Excel

    Partial Public Class Worksheet
        Private _listObjects As ListObjects

        Public ReadOnly Property ListObjects As ListObjects
            Get
                If _listObjects Is Nothing Then _listObjects = New ListObjects(Me)
                Return _listObjects
            End Get
        End Property
    End Class

    Partial Public Class Range
        ' Filters a column of the table that holds the range: with Criteria1 the filter is on, without
        ' it the column shows every value again.
        Public Sub AutoFilter(Optional Field As Object = Nothing, Optional Criteria1 As Object = Nothing)
            Dim block As CellBlock = CellBlock.OfRange(Me)
            Dim table As ListObject = Sheet.ListObjects.Items.Find(Function(t) t.Block.Intersects(block))
            If table Is Nothing OrElse Field Is Nothing Then Return
            table.Columns(CInt(Field) - 1).Filter.Apply(Criteria1)
        End Sub
    End Class

    Public Class ListObjects
        Inherits ItemList(Of ListObject)

        Private ReadOnly _sheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            MyBase.New(New List(Of ListObject))
            _sheet = sheet
        End Sub

        ' SourceType 1 makes the table over the Source range, which has to be on this sheet and may not
        ' overlap another table. The first row is the header row.
        Public Function Add(Optional SourceType As Object = Nothing, Optional Source As Object = Nothing, Optional XlListObjectHasHeaders As Object = Nothing) As ListObject
            Dim area As Range = DirectCast(Source, Range)
            If area.Sheet IsNot _sheet OrElse Items.Exists(Function(t) t.Block.Intersects(CellBlock.OfRange(area))) Then
                Throw New COMException("A table cannot overlap a range that contains another table.", &H800A03EC)
            End If
            Dim table As New ListObject(_sheet, CellBlock.OfRange(area))
            Items.Add(table)
            Return table
        End Function
    End Class

    Public Class ListObject
        Private ReadOnly _sheet As Worksheet
        Private _showTotals As Boolean
        Private _tableStyle As New TableStyle("TableStyleMedium2")
        Friend Block As CellBlock
        Friend ReadOnly Columns As New List(Of ListColumn)

        Friend Sub New(sheet As Worksheet, block As CellBlock)
            _sheet = sheet
            Me.Block = block
            FitColumns()
        End Sub

        ' One column object for each column of the block, kept in place when the block narrows or widens
        ' at its right edge.
        Private Sub FitColumns()
            Dim width As Integer = Block.C2 - Block.C1 + 1
            While Columns.Count < width
                Columns.Add(New ListColumn(Me))
            End While
            If Columns.Count > width Then Columns.RemoveRange(width, Columns.Count - width)
        End Sub

        ' "" until the code names the table.
        Public Property Name As String = ""
        Public Property ShowTableStyleFirstColumn As Boolean
        Public Property ShowTableStyleLastColumn As Boolean
        Public ReadOnly Property Sort As New Sort

        Public ReadOnly Property Range As Range
            Get
                Return Block.ToRange(_sheet)
            End Get
        End Property

        ' The totals row is one more row of the table, below the data.
        Public Property ShowTotals As Boolean
            Get
                Return _showTotals
            End Get
            Set(value As Boolean)
                If value <> _showTotals Then Block.R2 += If(value, 1, -1)
                _showTotals = value
            End Set
        End Property

        ' Written as a style name, read as the style.
        Public Property TableStyle As Object
            Get
                Return _tableStyle
            End Get
            Set(value As Object)
                _tableStyle = New TableStyle(CStr(value))
            End Set
        End Property

        Public ReadOnly Property ListColumns As ListColumns
            Get
                Return New ListColumns(Me)
            End Get
        End Property

        Public ReadOnly Property AutoFilter As AutoFilter
            Get
                Return New AutoFilter(Me)
            End Get
        End Property

        Public Sub Resize(Range As Range)
            Block = CellBlock.OfRange(Range)
            FitColumns()
        End Sub

        ' The cells stay as they are; only the table is gone.
        Public Sub Unlist()
            _sheet.ListObjects.Items.Remove(Me)
        End Sub
    End Class

    Public Class TableStyle
        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class

    Public Class ListColumns
        Private ReadOnly _table As ListObject

        Friend Sub New(table As ListObject)
            _table = table
        End Sub

        ' By position, or by the column's header text.
        Default Public ReadOnly Property Item(Index As Object) As ListColumn
            Get
                If TypeOf Index Is String Then Return _table.Columns.First(Function(c) String.Equals(c.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return _table.Columns(CInt(Index) - 1)
            End Get
        End Property

        ' A new column at Position (or at the right end) widens the table by one column.
        Public Function Add(Optional Position As Object = Nothing) As ListColumn
            Dim made As New ListColumn(_table)
            _table.Columns.Insert(If(Position Is Nothing, _table.Columns.Count, CInt(Position) - 1), made)
            _table.Block.C2 += 1
            Return made
        End Function
    End Class

    Public Class ListColumn
        Private ReadOnly _table As ListObject
        Friend ReadOnly Filter As New Filter

        Friend Sub New(table As ListObject)
            _table = table
        End Sub

        Private ReadOnly Property Index As Integer
            Get
                Return _table.Columns.IndexOf(Me) + 1
            End Get
        End Property

        ' The column's name is the text of its header cell.
        Public Property Name As String
            Get
                Return CStr(_table.Range(1, Index).Value)
            End Get
            Set(value As String)
                _table.Range(1, Index).Value = value
            End Set
        End Property

        Public Property TotalsCalculation As Integer

        Public Sub Delete()
            _table.Columns.Remove(Me)
            _table.Block.C2 -= 1
        End Sub
    End Class

    Public Class AutoFilter
        Private ReadOnly _table As ListObject

        Friend Sub New(table As ListObject)
            _table = table
        End Sub

        Public ReadOnly Property Filters As Filters
            Get
                Return New Filters(_table.Columns.Select(Function(c) c.Filter).ToList())
            End Get
        End Property
    End Class

    Public Class Filters
        Inherits ItemList(Of Filter)

        Friend Sub New(items As List(Of Filter))
            MyBase.New(items)
        End Sub
    End Class

    ' A column's filter. Excel keeps a plain criterion as a comparison: "Prodej" reads back "=Prodej".
    Public Class Filter
        Private _criteria1 As String

        Friend Sub Apply(criteria1 As Object)
            _criteria1 = Nothing
            If criteria1 Is Nothing Then Return
            Dim text As String = CStr(criteria1)
            _criteria1 = If(text.StartsWith("=") OrElse text.StartsWith("<") OrElse text.StartsWith(">"), text, "=" & text)
        End Sub

        Public ReadOnly Property [On] As Boolean
            Get
                Return _criteria1 IsNot Nothing
            End Get
        End Property

        ' The number of criteria the filter holds.
        Public ReadOnly Property Count As Integer
            Get
                Return If([On], 1, 0)
            End Get
        End Property

        Public ReadOnly Property Criteria1 As Object
            Get
                If Not [On] Then Throw New COMException("Application-defined or object-defined error", &H800A03EC)
                Return _criteria1
            End Get
        End Property
    End Class

    ' A table's sort settings; Apply keeps them and moves no rows.
    Public Class Sort
        Public ReadOnly Property SortFields As New SortFields
        Public Property Header As Integer
        Public Property MatchCase As Boolean
        Public Property Orientation As Integer
        Public Property SortMethod As Integer

        Public Sub SetRange(Rng As Range)
        End Sub

        Public Sub Apply()
        End Sub
    End Class

    Public Class SortFields
        Inherits ItemList(Of SortField)

        Friend Sub New()
            MyBase.New(New List(Of SortField))
        End Sub

        Public Sub Clear()
            Items.Clear()
        End Sub

        Public Function Add(Key As Range, Optional SortOn As Object = 0, Optional Order As Object = 1, Optional DataOption As Object = 0) As SortField
            Dim made As New SortField With {.Key = Key, .SortOn = CInt(SortOn), .Order = CInt(Order)}
            Items.Add(made)
            Return made
        End Function
    End Class

    Public Class SortField
        Public Property Key As Range
        Public Property SortOn As Integer
        Public Property Order As Integer
    End Class

End Namespace
