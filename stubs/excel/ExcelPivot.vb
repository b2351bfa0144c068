' Stand-in for Microsoft Excel: pivot tables and charts. A pivot table keeps its layout (which field is in
' the rows, columns, filter and values, in which order, with which settings); it is not rendered into
' cells and computes nothing. A chart keeps its type and the pivot table it was made from, and is not drawn.

Namespace Microsoft.Office.Interop.Excel

    Partial Public Class Workbook
        Public Function PivotCaches() As PivotCaches
            Return New PivotCaches(Me)
        End Function

        ' The chart of the selected chart shape.
        Public ReadOnly Property ActiveChart As Chart
            Get
                Dim selected As Shape = TryCast(SelectedObject, Shape)
                Return If(selected Is Nothing, Nothing, selected.Chart)
            End Get
        End Property
    End Class

    Partial Public Class Worksheet
        Friend ReadOnly PivotTableList As New List(Of PivotTable)
        Friend ReadOnly ShapeList As New List(Of Shape)

        Public Function PivotTables(Index As Integer) As PivotTable
            Return PivotTableList(Index - 1)
        End Function

        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes(Me)
            End Get
        End Property

        ' The pivot table laid out from a cell at or above and left of the given one.
        Friend Function PivotTableAt(cell As Range) As PivotTable
            Return PivotTableList.FindLast(Function(p) p.Destination.Row1 <= cell.Row1 AndAlso p.Destination.Col1 <= cell.Col1)
        End Function
    End Class

    Partial Public Class Range
        ' On a row label of a pivot table (the column the table starts in), whether its item is expanded:
        ' expanding it brings the table's InnerDetail field into the rows below the label's field. On a
        ' value cell, True drills down: the records behind the value go to a new sheet before the active
        ' one, which becomes active (the records themselves are Excel's to pick, so the sheet stays empty).
        Public Property ShowDetail As Object
            Get
                Dim table As PivotTable = Sheet.PivotTableAt(Me)
                If table Is Nothing Then Throw New COMException("Unable to get the ShowDetail property of the Range class", &H800A03EC)
                Return Not table.Collapsed.Contains(Address)
            End Get
            Set(value As Object)
                Dim table As PivotTable = Sheet.PivotTableAt(Me)
                If table Is Nothing OrElse Row1 = table.Destination.Row1 Then Throw New COMException("Unable to set the ShowDetail property of the Range class", &H800A03EC)
                If Col1 > table.Destination.Col1 Then
                    If CBool(value) Then Sheet.Book.Sheets.Add()
                    Return
                End If
                table.Collapsed.Remove(Address)
                If Not CBool(value) Then
                    table.Collapsed.Add(Address)
                ElseIf table.InnerDetail <> "" AndAlso table.PivotFields(table.InnerDetail).Orientation <> 1 Then
                    table.PivotFields(table.InnerDetail).Orientation = 1
                End If
            End Set
        End Property
    End Class

    Public Class PivotCaches
        Private ReadOnly _book As Workbook

        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        Public Function Create(SourceType As Integer, Optional SourceData As Object = Nothing, Optional Version As Object = Nothing) As PivotCache
            Return New PivotCache(_book, CStr(SourceData))
        End Function
    End Class

    Public Class PivotCache
        Private ReadOnly _book As Workbook

        Friend Sub New(book As Workbook, sourceData As String)
            _book = book
            Me.SourceData = sourceData
        End Sub

        Friend ReadOnly SourceData As String

        ' TableDestination is a range or a reference such as "Statistika!R3C1".
        Public Function CreatePivotTable(TableDestination As Object, Optional TableName As Object = Nothing, Optional DefaultVersion As Object = Nothing) As PivotTable
            Dim destination As Range = If(TryCast(TableDestination, Range), _book.ResolveReference(CStr(TableDestination)))
            Dim table As New PivotTable(destination, CStr(TableName), SourceData)
            destination.Sheet.PivotTableList.Add(table)
            Return table
        End Function
    End Class

    Public Class PivotTable
        Private ReadOnly _fields As New List(Of PivotField)
        Private _tableStyle2 As New TableStyle("PivotStyleLight16")
        ' The fields in the rows, columns, filter and values, in order of position.
        Friend ReadOnly Areas As New Dictionary(Of Integer, List(Of PivotField)) From {{1, New List(Of PivotField)}, {2, New List(Of PivotField)}, {3, New List(Of PivotField)}, {4, New List(Of PivotField)}}
        ' Row labels whose items are collapsed.
        Friend ReadOnly Collapsed As New HashSet(Of String)
        Friend ReadOnly Destination As Range

        Friend Sub New(destination As Range, name As String, sourceData As String)
            Me.Destination = destination
            Me.Name = name
            Me.SourceData = sourceData
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property SourceData As String
        Public Property InnerDetail As String = ""
        Public ReadOnly Property PivotColumnAxis As New PivotAxis

        ' A field of the source, by its header text; the source is not read, so any name is a field.
        Public Function PivotFields(Index As String) As PivotField
            Dim field As PivotField = _fields.Find(Function(f) String.Equals(f.SourceName, Index, StringComparison.OrdinalIgnoreCase))
            If field Is Nothing Then
                field = New PivotField(Me, Index)
                _fields.Add(field)
            End If
            Return field
        End Function

        Public ReadOnly Property RowFields As PivotFieldList
            Get
                Return New PivotFieldList(Areas(1))
            End Get
        End Property

        Public ReadOnly Property ColumnFields As PivotFieldList
            Get
                Return New PivotFieldList(Areas(2))
            End Get
        End Property

        Public ReadOnly Property PageFields As PivotFieldList
            Get
                Return New PivotFieldList(Areas(3))
            End Get
        End Property

        Public ReadOnly Property DataFields As PivotFieldList
            Get
                Return New PivotFieldList(Areas(4))
            End Get
        End Property

        ' A value field over a source field, a field of its own named by its caption.
        Public Function AddDataField(Field As PivotField, Optional Caption As Object = Nothing, Optional [Function] As Object = Nothing) As PivotField
            Dim made As New PivotField(Me, Field.SourceName) With {.Caption = CStr(If(Caption, Field.SourceName)), .Function = CInt(If([Function], -4157))}
            Areas(4).Add(made)
            Return made
        End Function

        ' Written as a style name, read as the style.
        Public Property TableStyle2 As Object
            Get
                Return _tableStyle2
            End Get
            Set(value As Object)
                _tableStyle2 = New TableStyle(CStr(value))
            End Set
        End Property

        Public Sub Update()
        End Sub

        Public Sub RefreshTable()
        End Sub
    End Class

    Public Class PivotFieldList
        Inherits ItemList(Of PivotField)

        Friend Sub New(items As List(Of PivotField))
            MyBase.New(items)
        End Sub
    End Class

    Public Class PivotField
        Private ReadOnly _table As PivotTable
        Private _currentPage As PivotItem

        Friend Sub New(table As PivotTable, sourceName As String)
            _table = table
            Me.SourceName = sourceName
            Caption = sourceName
        End Sub

        Public ReadOnly Property SourceName As String
        Public Property Caption As String
        Public Property [Function] As Integer = -4157

        Private ReadOnly Property Area As List(Of PivotField)
            Get
                Return _table.Areas.Values.FirstOrDefault(Function(a) a.Contains(Me))
            End Get
        End Property

        ' 0 hidden, 1 rows, 2 columns, 3 filter, 4 values; a field placed in an area goes last there.
        Public Property Orientation As Integer
            Get
                Return If(Area Is Nothing, 0, _table.Areas.First(Function(a) a.Value Is Area).Key)
            End Get
            Set(value As Integer)
                If value <> 0 AndAlso Not _table.Areas.ContainsKey(value) Then Throw New COMException("Unable to set the Orientation property of the PivotField class", &H800A03EC)
                If Area IsNot Nothing Then Area.Remove(Me)
                If value <> 0 Then _table.Areas(value).Add(Me)
            End Set
        End Property

        Public Property Position As Integer
            Get
                Return Area.IndexOf(Me) + 1
            End Get
            Set(value As Integer)
                Dim list As List(Of PivotField) = Area
                list.Remove(Me)
                list.Insert(value - 1, Me)
            End Set
        End Property

        ' The filter's chosen item: written as its name, read as the item.
        Public Property CurrentPage As Object
            Get
                Return _currentPage
            End Get
            Set(value As Object)
                _currentPage = New PivotItem(CStr(value))
            End Set
        End Property

        ' Sorting moves what Excel draws; the layout stays.
        Public Sub AutoSort(Order As Integer, Field As String, Optional PivotLine As Object = Nothing, Optional CustomSubtotal As Object = Nothing)
        End Sub
    End Class

    Public Class PivotItem
        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class

    ' The lines of an axis are what Excel draws from the data: any position gives a line, for AutoSort,
    ' which sorts nothing here.
    Public Class PivotAxis
        Public ReadOnly Property PivotLines As New PivotLines
    End Class

    Public Class PivotLines
        Default Public ReadOnly Property Item(Index As Integer) As PivotLine
            Get
                Return New PivotLine
            End Get
        End Property
    End Class

    Public Class PivotLine
    End Class

    Public Class Shapes
        Private ReadOnly _sheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            _sheet = sheet
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _sheet.ShapeList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As Shape
            Get
                Return _sheet.ShapeList(Index - 1)
            End Get
        End Property

        ' A chart made while the active cell is in a pivot table is a chart of that table.
        Public Function AddChart() As Shape
            Dim table As PivotTable = _sheet.PivotTableAt(_sheet.ActiveCell)
            Dim made As New Shape(_sheet, New Chart(If(table Is Nothing, Nothing, New PivotLayout(table))))
            _sheet.ShapeList.Add(made)
            Return made
        End Function
    End Class

    Public Class Shape
        Private ReadOnly _sheet As Worksheet

        Friend Sub New(sheet As Worksheet, chart As Chart)
            _sheet = sheet
            Me.Chart = chart
        End Sub

        Public ReadOnly Property Chart As Chart

        Public Sub [Select]()
            _sheet.Book.SelectedObject = Me
        End Sub
    End Class

    ' 51 is a clustered column chart, Excel's default.
    Public Class Chart
        Friend Sub New(layout As PivotLayout)
            PivotLayout = layout
        End Sub

        Public Property ChartType As Integer = 51
        Public ReadOnly Property PivotLayout As PivotLayout
    End Class

    Public Class PivotLayout
        Friend Sub New(table As PivotTable)
            PivotTable = table
        End Sub

        Public ReadOnly Property PivotTable As PivotTable
    End Class

End Namespace
