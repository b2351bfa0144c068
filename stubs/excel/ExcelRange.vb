' Stand-in for Microsoft Excel: a range of cells on a sheet. It keeps what the code writes and gives it
' back, cell by cell, through any range over those cells; a read over several cells gives their common
' value, or Null (DBNull.Value) when they differ. Nothing is computed: formulas stay text.

Namespace Microsoft.Office.Interop.Excel

    Partial Public Class Range
        Private ReadOnly _sheet As Worksheet
        Friend ReadOnly Row1, Col1, Row2, Col2 As Integer
        ' Further areas of a range that is not one block (SpecialCells gives such ranges).
        Friend ReadOnly MoreAreas As New List(Of Range)

        Friend Sub New(sheet As Worksheet, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
            _sheet = sheet
            Me.Row1 = row1 : Me.Col1 = col1 : Me.Row2 = row2 : Me.Col2 = col2
        End Sub

        Friend ReadOnly Property Sheet As Worksheet
            Get
                Return _sheet
            End Get
        End Property

        Friend ReadOnly Property Areas As List(Of Range)
            Get
                Dim all As New List(Of Range) From {Me}
                all.AddRange(MoreAreas)
                Return all
            End Get
        End Property

        Friend ReadOnly Property IsSingleCell As Boolean
            Get
                Return Row1 = Row2 AndAlso Col1 = Col2 AndAlso MoreAreas.Count = 0
            End Get
        End Property

        Friend Function Intersects(other As Range) As Boolean
            Return other IsNot Nothing AndAlso other.Sheet Is _sheet AndAlso Row1 <= other.Row2 AndAlso other.Row1 <= Row2 AndAlso Col1 <= other.Col2 AndAlso other.Col1 <= Col2
        End Function

        Friend Function Contains(row As Integer, col As Integer) As Boolean
            For Each a As Range In Areas
                If row >= a.Row1 AndAlso row <= a.Row2 AndAlso col >= a.Col1 AndAlso col <= a.Col2 Then Return True
            Next
            Return False
        End Function

        ' The single cells of the range, row by row; for a whole column only the cells that hold something.
        Friend Function CellList() As List(Of Range)
            Dim list As New List(Of Range)
            For Each a As Range In Areas
                If CLng(a.Row2 - a.Row1 + 1) * (a.Col2 - a.Col1 + 1) <= 100000 Then
                    For r As Integer = a.Row1 To a.Row2
                        For c As Integer = a.Col1 To a.Col2
                            list.Add(New Range(_sheet, r, c, r, c))
                        Next
                    Next
                Else
                    For Each cell As Range In a.StoredCells()
                        list.Add(cell)
                    Next
                End If
            Next
            Return list
        End Function

        ' The cells of this block that hold content, row by row.
        Friend Function StoredCells() As List(Of Range)
            Dim list As New List(Of Range)
            For Each k As Long In _sheet.Contents.Keys
                Dim r As Integer = CInt(k \ (Worksheet.MaxCol + 1)), c As Integer = CInt(k Mod (Worksheet.MaxCol + 1))
                If Contains(r, c) Then list.Add(New Range(_sheet, r, c, r, c))
            Next
            list.Sort(Function(a, b) If(a.Row1 <> b.Row1, a.Row1.CompareTo(b.Row1), a.Col1.CompareTo(b.Col1)))
            Return list
        End Function

        Public ReadOnly Property Count As Long
            Get
                Dim n As Long = 0
                For Each a As Range In Areas
                    n += CLng(a.Row2 - a.Row1 + 1) * (a.Col2 - a.Col1 + 1)
                Next
                Return n
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        ' Item(row, column) counts from the range's top left cell; Item(n) goes row by row.
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
            Get
                Dim r, c As Integer
                If ColumnIndex Is Nothing Then
                    Dim n As Integer = CInt(RowIndex) - 1, width As Integer = Col2 - Col1 + 1
                    r = Row1 + n \ width : c = Col1 + n Mod width
                Else
                    r = Row1 + CInt(RowIndex) - 1 : c = Col1 + CInt(ColumnIndex) - 1
                End If
                Return New Range(_sheet, r, c, r, c)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(_sheet, 1, Col1, Worksheet.MaxRow, Col2)
            End Get
        End Property

        ' "$C$4", "$B$4:$H$25", "$C:$C", "$3:$3"; areas joined by commas.
        Public ReadOnly Property Address As String
            Get
                Return String.Join(",", Areas.Select(Function(a) a.BlockAddress()))
            End Get
        End Property

        Private Function BlockAddress() As String
            If Col1 = 1 AndAlso Col2 = Worksheet.MaxCol Then Return "$" & Row1 & ":$" & Row2
            If Row1 = 1 AndAlso Row2 = Worksheet.MaxRow Then Return "$" & Worksheet.ColumnLetters(Col1) & ":$" & Worksheet.ColumnLetters(Col2)
            Dim first As String = "$" & Worksheet.ColumnLetters(Col1) & "$" & Row1
            If Row1 = Row2 AndAlso Col1 = Col2 Then Return first
            Return first & ":$" & Worksheet.ColumnLetters(Col2) & "$" & Row2
        End Function

        ' ---- contents ----

        Friend Function ContentAt(row As Integer, col As Integer) As Object
            Dim v As Object = Nothing
            _sheet.Contents.TryGetValue(Worksheet.Key(row, col), v)
            Return v
        End Function

        ' Writing "" or Nothing empties a cell; a leading apostrophe only marks the rest as text. New
        ' content drops the cell's per-character formats.
        Friend Sub SetContent(row As Integer, col As Integer, value As Object)
            Dim k As Long = Worksheet.Key(row, col)
            _sheet.CharacterRuns.Remove(k)
            If TypeOf value Is String AndAlso CStr(value).StartsWith("'") Then value = CStr(value).Substring(1)
            If value Is Nothing OrElse TypeOf value Is DBNull OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                _sheet.Contents.Remove(k)
            Else
                _sheet.Contents(k) = value
            End If
        End Sub

        Private Sub WriteContent(value As Object)
            For Each a As Range In Areas
                If CLng(a.Row2 - a.Row1 + 1) * (a.Col2 - a.Col1 + 1) > 100000 Then
                    ' A whole column or sheet: only emptying it is kept.
                    If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                        For Each cell As Range In a.StoredCells()
                            SetContent(cell.Row1, cell.Col1, Nothing)
                        Next
                    End If
                    Continue For
                End If
                For r As Integer = a.Row1 To a.Row2
                    For c As Integer = a.Col1 To a.Col2
                        SetContent(r, c, value)
                    Next
                Next
            Next
        End Sub

        ' The common value of the cells, or Null when they differ.
        Private Function ReadContent(convert As Func(Of Object, Object)) As Object
            Dim stored As List(Of Range) = StoredCells()
            Dim values As IEnumerable(Of Object) = stored.Select(Function(cell) convert(cell.ContentAt(cell.Row1, cell.Col1)))
            If stored.Count < Count Then values = {convert(Nothing)}.Concat(values)
            Return CommonValue(values)
        End Function

        ' The value all of them have, Null when they differ, Nothing when there is none.
        Friend Shared Function CommonValue(values As IEnumerable(Of Object)) As Object
            Dim first As Object = Nothing, seen As Boolean = False
            For Each v As Object In values
                If Not seen Then
                    first = v : seen = True
                ElseIf Not SameValue(first, v) Then
                    Return DBNull.Value
                End If
            Next
            Return first
        End Function

        Friend Shared Function SameValue(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is Nothing AndAlso b Is Nothing
            If IsNumericValue(a) AndAlso IsNumericValue(b) Then Return CDbl(a) = CDbl(b)
            Return a.Equals(b)
        End Function

        Private Shared Function IsNumericValue(v As Object) As Boolean
            Return TypeOf v Is Double OrElse TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal OrElse TypeOf v Is Short OrElse TypeOf v Is Byte
        End Function

        ' An empty cell's Value is Nothing (Excel's Empty).
        Public Property Value As Object
            Get
                ' Over several cells this gives their common value or Null, unlike Excel, which
                ' returns a two-dimensional array of the cells' values.
                Return ReadContent(Function(v) v)
            End Get
            Set(value As Object)
                WriteContent(value)
            End Set
        End Property

        ' Formula text as written; a constant gives its text as typed in English, an empty cell "".
        Public Property Formula As Object
            Get
                Return ReadContent(AddressOf FormulaText)
            End Get
            Set(value As Object)
                ' The same text goes into every cell, unlike Excel, which shifts the formula's
                ' relative references for each cell of the range it is written to.
                WriteContent(value)
            End Set
        End Property

        Friend Shared Function FormulaText(v As Object) As Object
            If v Is Nothing Then Return ""
            If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
            If TypeOf v Is Date Then Return CDate(v).ToOADate().ToString(CultureInfo.InvariantCulture)
            Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Function

        ' The formula with its cell references written relative to each cell (R1C1 notation).
        Public Property FormulaR1C1 As Object
            Get
                Return CommonValue(CellList().Select(Function(cell) ToR1C1(CStr(FormulaText(ContentAt(cell.Row1, cell.Col1))), cell.Row1, cell.Col1)))
            End Get
            Set(value As Object)
                For Each a As Range In Areas
                    For r As Integer = a.Row1 To a.Row2
                        For c As Integer = a.Col1 To a.Col2
                            ' The R1C1 text is stored as written, so Formula reads it back in R1C1
                            ' form, unlike Excel, which gives it in A1 form.
                            SetContent(r, c, value)
                        Next
                    Next
                Next
            End Set
        End Property

        ' What the cell shows: the content as text; an empty cell shows "".
        Public ReadOnly Property Text As Object
            Get
                ' The cell's NumberFormat is not applied here, unlike Excel, where Text shows the
                ' value as formatted, such as a date or a rounded number.
                Return ReadContent(AddressOf DisplayText)
            End Get
        End Property

        Friend Shared Function DisplayText(v As Object) As Object
            If v Is Nothing Then Return ""
            If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
            Return Convert.ToString(v, CultureInfo.CurrentCulture)
        End Function

        Private Shared ReadOnly CellReference As New Regex("(?<![A-Za-z0-9_.\]])(\$?)([A-Za-z]{1,3})(\$?)(\d{1,7})(?![A-Za-z0-9_(!])")

        ' Applies a rewrite to the parts of a formula outside its quoted strings.
        Private Shared Function OutsideStrings(formula As String, rewrite As Func(Of String, String)) As String
            Dim parts As String() = formula.Split(""""c)
            For i As Integer = 0 To parts.Length - 1 Step 2
                parts(i) = rewrite(parts(i))
            Next
            Return String.Join("""", parts)
        End Function

        Friend Shared Function ToR1C1(formula As String, row As Integer, col As Integer) As String
            If Not formula.StartsWith("=") Then Return formula
            Return OutsideStrings(formula, Function(part) CellReference.Replace(part,
                Function(m)
                    Dim c As Integer = Worksheet.ColumnNumber(m.Groups(2).Value), r As Integer = CInt(m.Groups(4).Value)
                    If c > Worksheet.MaxCol Then Return m.Value
                    Dim rowText As String = If(m.Groups(3).Value = "$", CStr(r), If(r = row, "", "[" & (r - row) & "]"))
                    Dim colText As String = If(m.Groups(1).Value = "$", CStr(c), If(c = col, "", "[" & (c - col) & "]"))
                    Return "R" & rowText & "C" & colText
                End Function))
        End Function

        ' ---- formats ----

        Friend Shared Function DefaultFormat(prop As String) As Object
            Select Case prop
                Case "NumberFormat" : Return "General"
                Case "Font.Name" : Return "Calibri"
                Case "Font.Size" : Return 11.0
                Case "Font.Bold", "Font.Italic", "Font.Subscript", "WrapText", "Hidden" : Return False
                Case "Font.ThemeColor" : Return 2
                Case "Interior.ColorIndex", "Interior.Pattern" : Return -4142
                Case "Interior.TintAndShade" : Return 0.0
                Case "Interior.Color" : Return 16777215
                Case "Font.Color" : Return 0
                Case "HorizontalAlignment" : Return 1
                Case "VerticalAlignment" : Return -4107
                Case "Orientation" : Return -4128
                Case "Locked" : Return True
                Case "Style" : Return "Normal"
                Case "ColumnWidth" : Return 8.43
                Case Else : Return Nothing
            End Select
        End Function

        ' Properties of the column, which clearing a cell's formats leaves alone.
        Private Shared Function IsColumnProperty(prop As String) As Boolean
            Return prop = "ColumnWidth" OrElse prop = "Hidden"
        End Function

        Friend Function FormatAt(row As Integer, col As Integer, prop As String) As Object
            For i As Integer = _sheet.Layers.Count - 1 To 0 Step -1
                Dim l As FormatLayer = _sheet.Layers(i)
                If (l.Prop = prop OrElse (l.Prop = "*" AndAlso Not IsColumnProperty(prop))) AndAlso l.Covers(row, col) Then
                    Return If(l.Prop = "*", DefaultFormat(prop), l.Value)
                End If
            Next
            Return DefaultFormat(prop)
        End Function

        ' The common format of the cells, or Null. The cells fall into blocks that the same layers
        ' cover; one cell of each block stands for the block.
        Friend Function ReadFormat(prop As String) As Object
            Dim values As New List(Of Object)
            For Each a As Range In Areas
                Dim rows As New SortedSet(Of Integer) From {a.Row1}
                Dim cols As New SortedSet(Of Integer) From {a.Col1}
                For Each l As FormatLayer In _sheet.Layers
                    If l.Prop <> prop AndAlso l.Prop <> "*" Then Continue For
                    If l.Row1 > a.Row1 AndAlso l.Row1 <= a.Row2 Then rows.Add(l.Row1)
                    If l.Row2 >= a.Row1 AndAlso l.Row2 < a.Row2 Then rows.Add(l.Row2 + 1)
                    If l.Col1 > a.Col1 AndAlso l.Col1 <= a.Col2 Then cols.Add(l.Col1)
                    If l.Col2 >= a.Col1 AndAlso l.Col2 < a.Col2 Then cols.Add(l.Col2 + 1)
                Next
                For Each r As Integer In rows
                    values.AddRange(cols.Select(Function(c) FormatAt(r, c, prop)))
                Next
            Next
            Return CommonValue(values)
        End Function

        Friend Sub WriteFormat(prop As String, value As Object)
            For Each a As Range In Areas
                ' A layer now hidden under the new one is dropped.
                _sheet.Layers.RemoveAll(Function(l) l.Prop = prop AndAlso l.Row1 >= a.Row1 AndAlso l.Row2 <= a.Row2 AndAlso l.Col1 >= a.Col1 AndAlso l.Col2 <= a.Col2)
                _sheet.Layers.Add(New FormatLayer With {.Row1 = a.Row1, .Col1 = a.Col1, .Row2 = a.Row2, .Col2 = a.Col2, .Prop = prop, .Value = value})
            Next
        End Sub

        Public Property NumberFormat As Object
            Get
                Return ReadFormat("NumberFormat")
            End Get
            Set(value As Object)
                WriteFormat("NumberFormat", value)
            End Set
        End Property

        ' The format in the user interface language; the stand-in keeps one text for both.
        Public Property NumberFormatLocal As Object
            Get
                Return ReadFormat("NumberFormat")
            End Get
            Set(value As Object)
                WriteFormat("NumberFormat", value)
            End Set
        End Property

        Public Property HorizontalAlignment As Object
            Get
                Return ReadFormat("HorizontalAlignment")
            End Get
            Set(value As Object)
                WriteFormat("HorizontalAlignment", value)
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                Return ReadFormat("VerticalAlignment")
            End Get
            Set(value As Object)
                WriteFormat("VerticalAlignment", value)
            End Set
        End Property

        Public Property Orientation As Object
            Get
                Return ReadFormat("Orientation")
            End Get
            Set(value As Object)
                WriteFormat("Orientation", value)
            End Set
        End Property

        Public Property WrapText As Object
            Get
                Return ReadFormat("WrapText")
            End Get
            Set(value As Object)
                WriteFormat("WrapText", value)
            End Set
        End Property

        Public Property Locked As Object
            Get
                Return ReadFormat("Locked")
            End Get
            Set(value As Object)
                WriteFormat("Locked", value)
            End Set
        End Property

        ' Written as a style name, read back as the style (or Null when the cells differ).
        Public Property Style As Object
            Get
                Dim v As Object = ReadFormat("Style")
                If TypeOf v Is DBNull Then Return v
                Return New Style(CStr(v))
            End Get
            Set(value As Object)
                WriteFormat("Style", If(TypeOf value Is Style, DirectCast(value, Style).Name, CStr(value)))
            End Set
        End Property

        Public Property ColumnWidth As Object
            Get
                Return EntireColumn.ReadFormat("ColumnWidth")
            End Get
            Set(value As Object)
                EntireColumn.WriteFormat("ColumnWidth", CDbl(value))
            End Set
        End Property

        Public Property Hidden As Object
            Get
                Return EntireColumn.ReadFormat("Hidden")
            End Get
            Set(value As Object)
                ' Any range hides or shows its whole columns in this stub, unlike Excel, which
                ' requires the range to be entire rows or entire columns and hides rows when it is
                ' rows.
                EntireColumn.WriteFormat("Hidden", CBool(value))
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Function(p) ReadFont(p), Sub(p, v) WriteFont(p, v))
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        ' ---- position on the sheet, in points ----

        Friend Function ColumnPoints(col As Integer) As Double
            If CBool(FormatAt(1, col, "Hidden")) Then Return 0
            Return Math.Round((CDbl(FormatAt(1, col, "ColumnWidth")) * 7 + 5) * 0.75, 2)
        End Function

        Public ReadOnly Property Left As Double
            Get
                Dim x As Double = 0
                For c As Integer = 1 To Col1 - 1
                    x += ColumnPoints(c)
                Next
                Return x
            End Get
        End Property

        Public ReadOnly Property Top As Double
            Get
                ' Every row counts as 15 points high in this stub, whereas Excel uses each row's
                ' own height.
                Return (Row1 - 1) * 15.0
            End Get
        End Property

        Public ReadOnly Property Width As Double
            Get
                Dim x As Double = 0
                For c As Integer = Col1 To Col2
                    x += ColumnPoints(c)
                Next
                Return x
            End Get
        End Property

        Public ReadOnly Property Height As Double
            Get
                Return (Row2 - Row1 + 1) * 15.0
            End Get
        End Property

        ' ---- selection ----

        ' Selecting needs the range's sheet to be the active one; the sheet group stays as it is.
        Public Sub [Select]()
            If _sheet.Book.ActiveSheetValue IsNot _sheet Then Throw New COMException("Select method of Range class failed", &H800A03EC)
            _sheet.Selection = Me
            _sheet.ActiveCell = New Range(_sheet, Row1, Col1, Row1, Col1)
            _sheet.Book.SelectedObject = Nothing
        End Sub

        ' Activating a cell inside the selection moves only the active cell.
        Public Sub Activate()
            If _sheet.Book.ActiveSheetValue IsNot _sheet Then Throw New COMException("Activate method of Range class failed", &H800A03EC)
            If Not _sheet.Selection.Contains(Row1, Col1) Then [Select]()
            _sheet.ActiveCell = New Range(_sheet, Row1, Col1, Row1, Col1)
        End Sub

    End Class

    Partial Public Class Style
        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class

End Namespace
