' Stand-in for Microsoft Excel: the formatting objects of a range (Font, Interior, Borders, Border,
' Characters). Each reads and writes the formats its range keeps on the sheet.

Namespace Microsoft.Office.Interop.Excel

    Partial Public Class Worksheet
        ' Formats of single characters in a cell's text, in the order written.
        Friend ReadOnly CharacterRuns As New Dictionary(Of Long, List(Of FormatLayer))
    End Class

    Partial Public Class Range
        ' A font property of the range: the cells' format, or Null when some characters differ from it.
        Friend Function ReadFont(prop As String) As Object
            Dim v As Object = ReadFormat("Font." & prop)
            If TypeOf v Is DBNull Then Return v
            For Each cell As KeyValuePair(Of Long, List(Of FormatLayer)) In _sheet.CharacterRuns
                Dim r As Integer = CInt(cell.Key \ (Worksheet.MaxCol + 1)), c As Integer = CInt(cell.Key Mod (Worksheet.MaxCol + 1))
                If Not Contains(r, c) Then Continue For
                Dim whole As New Characters(New Range(_sheet, r, c, r, c), 1, Nothing)
                If Not SameValue(whole.ReadFont(prop), v) Then Return DBNull.Value
            Next
            Return v
        End Function

        ' Writing a font property to cells sets it for all their characters.
        Friend Sub WriteFont(prop As String, value As Object)
            WriteFormat("Font." & prop, value)
            For Each k As Long In _sheet.CharacterRuns.Keys.ToList()
                Dim r As Integer = CInt(k \ (Worksheet.MaxCol + 1)), c As Integer = CInt(k Mod (Worksheet.MaxCol + 1))
                If Contains(r, c) Then _sheet.CharacterRuns(k).RemoveAll(Function(l) l.Prop = prop)
            Next
        End Sub

        Public ReadOnly Property Characters(Optional Start As Object = Nothing, Optional Length As Object = Nothing) As Characters
            Get
                Return New Characters(Me, If(Start Is Nothing, 1, CInt(Start)), If(Length Is Nothing, Nothing, CObj(CInt(Length))))
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property
    End Class

    ' A font of a range, of some characters or of a comment; it reads and writes through its owner.
    Partial Public Class Font
        Private ReadOnly _read As Func(Of String, Object)
        Private ReadOnly _write As Action(Of String, Object)

        Friend Sub New(read As Func(Of String, Object), write As Action(Of String, Object))
            _read = read
            _write = write
        End Sub

        Public Property Name As Object
            Get
                Return _read("Name")
            End Get
            Set(value As Object)
                _write("Name", value)
            End Set
        End Property

        Public Property Size As Object
            Get
                Return _read("Size")
            End Get
            Set(value As Object)
                _write("Size", value)
            End Set
        End Property

        Public Property Bold As Object
            Get
                Return _read("Bold")
            End Get
            Set(value As Object)
                _write("Bold", value)
            End Set
        End Property

        Public Property Italic As Object
            Get
                Return _read("Italic")
            End Get
            Set(value As Object)
                _write("Italic", value)
            End Set
        End Property

        Public Property Subscript As Object
            Get
                Return _read("Subscript")
            End Get
            Set(value As Object)
                _write("Subscript", value)
            End Set
        End Property

        Public Property ThemeColor As Object
            Get
                Return _read("ThemeColor")
            End Get
            Set(value As Object)
                _write("ThemeColor", value)
            End Set
        End Property

        ''' <summary>
        ''' Color can only be read here, while Excel also lets a font's Color be set.
        ''' </summary>
        Public ReadOnly Property Color As Object
            Get
                Return _read("Color")
            End Get
        End Property
    End Class

    Partial Public Class Interior
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Public Property ThemeColor As Object
            Get
                Return _range.ReadFormat("Interior.ThemeColor")
            End Get
            Set(value As Object)
                _range.WriteFormat("Interior.ThemeColor", value)
            End Set
        End Property

        Public Property TintAndShade As Object
            Get
                Return _range.ReadFormat("Interior.TintAndShade")
            End Get
            Set(value As Object)
                _range.WriteFormat("Interior.TintAndShade", value)
            End Set
        End Property

        Public Property ColorIndex As Object
            Get
                Return _range.ReadFormat("Interior.ColorIndex")
            End Get
            Set(value As Object)
                _range.WriteFormat("Interior.ColorIndex", value)
            End Set
        End Property

        Public Property Color As Object
            Get
                Return _range.ReadFormat("Interior.Color")
            End Get
            Set(value As Object)
                _range.WriteFormat("Interior.Color", value)
            End Set
        End Property

        Public Property Pattern As Object
            Get
                Return _range.ReadFormat("Interior.Pattern")
            End Get
            Set(value As Object)
                _range.WriteFormat("Interior.Pattern", value)
            End Set
        End Property
    End Class

    ' Some characters of a cell's text: Start is 1-based; Length Nothing means to the end.
    Partial Public Class Characters
        Private ReadOnly _range As Range
        Private ReadOnly _start As Integer
        Private ReadOnly _length As Object

        Friend Sub New(range As Range, start As Integer, length As Object)
            _range = range
            _start = start
            _length = length
        End Sub

        Private ReadOnly Property CellText As String
            Get
                Dim t As Object = _range.Text
                Return If(TypeOf t Is String, CStr(t), "")
            End Get
        End Property

        Private ReadOnly Property Span As Integer
            Get
                Dim rest As Integer = Math.Max(0, CellText.Length - _start + 1)
                If _length Is Nothing Then Return rest
                Return Math.Min(rest, CInt(_length))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Span
            End Get
        End Property

        ''' <summary>
        ''' Text can only be read here, while in Excel setting Characters.Text replaces those
        ''' characters in the cell.
        ''' </summary>
        Public ReadOnly Property Text As String
            Get
                If Span = 0 Then Return ""
                Return CellText.Substring(_start - 1, Span)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(AddressOf ReadFont, AddressOf WriteFont)
            End Get
        End Property

        ' Each character's font comes from the last run over it, else from its cell.
        Friend Function ReadFont(prop As String) As Object
            Dim cellValue As Object = _range.ReadFormat("Font." & prop)
            Dim runs As List(Of FormatLayer) = Nothing
            _range.Sheet.CharacterRuns.TryGetValue(Worksheet.Key(_range.Row1, _range.Col1), runs)
            Dim values As New List(Of Object)
            For i As Integer = _start To _start + Math.Max(Span, 1) - 1
                Dim v As Object = cellValue
                If runs IsNot Nothing Then
                    For j As Integer = runs.Count - 1 To 0 Step -1
                        If runs(j).Prop = prop AndAlso runs(j).Covers(1, i) Then v = runs(j).Value : Exit For
                    Next
                End If
                values.Add(v)
            Next
            Return Range.CommonValue(values)
        End Function

        Friend Sub WriteFont(prop As String, value As Object)
            Dim k As Long = Worksheet.Key(_range.Row1, _range.Col1)
            If Not _range.Sheet.CharacterRuns.ContainsKey(k) Then _range.Sheet.CharacterRuns(k) = New List(Of FormatLayer)
            _range.Sheet.CharacterRuns(k).Add(New FormatLayer With {.Row1 = 1, .Row2 = 1, .Col1 = _start, .Col2 = _start + Span - 1, .Prop = prop, .Value = value})
        End Sub
    End Class

    ' Borders(i) of a range: 7-10 its outer edges, 11 and 12 the lines inside it, 5 and 6 the diagonals.
    Partial Public Class Borders
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Border
            Get
                Dim i As Integer = CInt(Index)
                If i < 5 OrElse i > 12 Then Throw New COMException("Unable to get the Item property of the Borders class", &H800A03EC)
                Return New Border(_range, i)
            End Get
        End Property
    End Class

    Partial Public Class Border
        Private ReadOnly _range As Range
        Private ReadOnly _index As Integer

        Friend Sub New(range As Range, index As Integer)
            _range = range
            _index = index
        End Sub

        ' The keys of the edges this border is drawn on: "H|r|c" is the top edge of cell (r, c),
        ' "V|r|c" its left edge, "D5|r|c" / "D6|r|c" its diagonals.
        Private Function EdgeKeys() As List(Of String)
            Dim keys As New List(Of String)
            For Each a As Range In _range.Areas
                For r As Integer = a.Row1 To a.Row2
                    For c As Integer = a.Col1 To a.Col2
                        Select Case _index
                            Case 5, 6 : keys.Add("D" & _index & "|" & r & "|" & c)
                            Case 7 : If c = a.Col1 Then keys.Add("V|" & r & "|" & c)
                            Case 10 : If c = a.Col2 Then keys.Add("V|" & r & "|" & (c + 1))
                            Case 8 : If r = a.Row1 Then keys.Add("H|" & r & "|" & c)
                            Case 9 : If r = a.Row2 Then keys.Add("H|" & (r + 1) & "|" & c)
                            Case 11 : If c > a.Col1 Then keys.Add("V|" & r & "|" & c)
                            Case 12 : If r > a.Row1 Then keys.Add("H|" & r & "|" & c)
                        End Select
                    Next
                Next
            Next
            Return keys
        End Function

        Private Function Read(part As Func(Of BorderLine, Object)) As Object
            Dim values As New List(Of Object)
            For Each k As String In EdgeKeys()
                Dim line As BorderLine = Nothing
                If Not _range.Sheet.Edges.TryGetValue(k, line) Then line = New BorderLine
                values.Add(part(line))
            Next
            If values.Count = 0 Then Return part(New BorderLine)
            Return Range.CommonValue(values)
        End Function

        Private Sub Write(change As Action(Of BorderLine))
            For Each k As String In EdgeKeys()
                Dim line As BorderLine = Nothing
                If Not _range.Sheet.Edges.TryGetValue(k, line) Then
                    line = New BorderLine
                    _range.Sheet.Edges(k) = line
                End If
                change(line)
            Next
        End Sub

        Public Property LineStyle As Object
            Get
                Return Read(Function(l) l.LineStyle)
            End Get
            Set(value As Object)
                Write(Sub(l) l.LineStyle = value)
            End Set
        End Property

        Public Property Weight As Object
            Get
                Return Read(Function(l) l.Weight)
            End Get
            Set(value As Object)
                Write(Sub(l) l.Weight = value)
            End Set
        End Property

        Public Property ColorIndex As Object
            Get
                Return Read(Function(l) l.ColorIndex)
            End Get
            Set(value As Object)
                Write(Sub(l) l.ColorIndex = value)
            End Set
        End Property

        Public Property TintAndShade As Object
            Get
                Return Read(Function(l) l.TintAndShade)
            End Get
            Set(value As Object)
                Write(Sub(l) l.TintAndShade = value)
            End Set
        End Property
    End Class

End Namespace
