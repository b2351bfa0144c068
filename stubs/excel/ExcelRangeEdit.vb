' Stand-in for Microsoft Excel: what the code does to a range besides reading and writing it: copy and
' paste, merge, clear, comments, find and replace, names. The steps that Excel works out for itself
' (AutoFill, AutoFit, PasteSpecial, shifting cells on Insert and Delete) are accepted and change nothing.

Namespace Microsoft.Office.Interop.Excel

    Partial Public Class Range

        ' Copies contents and formats as they are onto the block that starts at target's top left cell.
        Friend Sub CopyTo(target As Range, withColumns As Boolean)
            Dim dr As Integer = target.Row1 - Row1, dc As Integer = target.Col1 - Col1
            Dim dest As Worksheet = target.Sheet
            Dim moved As New List(Of KeyValuePair(Of Long, Object))
            For Each cell As Range In StoredCells()
                moved.Add(New KeyValuePair(Of Long, Object)(Worksheet.Key(cell.Row1 + dr, cell.Col1 + dc), cell.ContentAt(cell.Row1, cell.Col1)))
            Next
            Dim block As New Range(dest, Row1 + dr, Col1 + dc, Math.Min(Row2 + dr, Worksheet.MaxRow), Math.Min(Col2 + dc, Worksheet.MaxCol))
            For Each cell As Range In block.StoredCells()
                dest.Contents.Remove(Worksheet.Key(cell.Row1, cell.Col1))
            Next
            For Each m As KeyValuePair(Of Long, Object) In moved
                dest.Contents(m.Key) = m.Value
            Next
            ' Formats: the layers over this block, cut to it and moved; the copied cells lose their own.
            Dim layers As New List(Of FormatLayer)
            For Each l As FormatLayer In _sheet.Layers
                If (Not withColumns AndAlso IsColumnProperty(l.Prop)) OrElse l.Row1 > Row2 OrElse l.Row2 < Row1 OrElse l.Col1 > Col2 OrElse l.Col2 < Col1 Then Continue For
                layers.Add(New FormatLayer With {.Prop = l.Prop, .Value = l.Value,
                    .Row1 = Math.Max(l.Row1, Row1) + dr, .Row2 = Math.Min(l.Row2, Row2) + dr,
                    .Col1 = Math.Max(l.Col1, Col1) + dc, .Col2 = Math.Min(l.Col2, Col2) + dc})
            Next
            dest.Layers.Add(New FormatLayer With {.Prop = "*", .Row1 = block.Row1, .Col1 = block.Col1, .Row2 = block.Row2, .Col2 = block.Col2})
            dest.Layers.AddRange(layers)
            ' Border lines, merged areas, comments and character formats go along.
            Dim edges As New List(Of KeyValuePair(Of String, BorderLine))
            For Each e As KeyValuePair(Of String, BorderLine) In _sheet.Edges
                If Not OnEdgeOf(e.Key) Then Continue For
                Dim p As String() = e.Key.Split("|"c)
                edges.Add(New KeyValuePair(Of String, BorderLine)(p(0) & "|" & (CInt(p(1)) + dr) & "|" & (CInt(p(2)) + dc), e.Value.Clone()))
            Next
            For Each k As String In dest.Edges.Keys.ToList()
                If block.OnEdgeOf(k) Then dest.Edges.Remove(k)
            Next
            For Each e As KeyValuePair(Of String, BorderLine) In edges
                dest.Edges(e.Key) = e.Value
            Next
            Dim merged As List(Of Range) = _sheet.MergeAreas.FindAll(Function(m) m.Row1 >= Row1 AndAlso m.Row2 <= Row2 AndAlso m.Col1 >= Col1 AndAlso m.Col2 <= Col2)
            dest.MergeAreas.RemoveAll(Function(m) m.Intersects(block))
            For Each m As Range In merged
                dest.MergeAreas.Add(New Range(dest, m.Row1 + dr, m.Col1 + dc, m.Row2 + dr, m.Col2 + dc))
            Next
            For Each k As Long In _sheet.Comments.Keys.ToList()
                Dim r As Integer = CInt(k \ (Worksheet.MaxCol + 1)), c As Integer = CInt(k Mod (Worksheet.MaxCol + 1))
                If Contains(r, c) Then dest.Comments(Worksheet.Key(r + dr, c + dc)) = _sheet.Comments(k).Clone()
            Next
            For Each k As Long In _sheet.CharacterRuns.Keys.ToList()
                Dim r As Integer = CInt(k \ (Worksheet.MaxCol + 1)), c As Integer = CInt(k Mod (Worksheet.MaxCol + 1))
                If Contains(r, c) Then dest.CharacterRuns(Worksheet.Key(r + dr, c + dc)) = New List(Of FormatLayer)(_sheet.CharacterRuns(k))
            Next
        End Sub

        ' Whether an edge key ("H|r|c", "V|r|c", "D5|r|c") is an edge of one of this block's cells.
        Friend Function OnEdgeOf(key As String) As Boolean
            Dim p As String() = key.Split("|"c)
            Dim r As Integer = CInt(p(1)), c As Integer = CInt(p(2))
            Select Case p(0)
                Case "H" : Return r >= Row1 AndAlso r <= Row2 + 1 AndAlso c >= Col1 AndAlso c <= Col2
                Case "V" : Return r >= Row1 AndAlso r <= Row2 AndAlso c >= Col1 AndAlso c <= Col2 + 1
                Case Else : Return Contains(r, c)
            End Select
        End Function

        ' ---- clipboard ----

        Public Sub Copy()
            _sheet.Book.Application.Clipboard = Me
        End Sub

        ' The cells move to the destination; the cells left behind are emptied, with their formats
        ' and comments.
        Public Sub Cut(Destination As Range)
            CopyTo(Destination, False)
            Dim block As New Range(Destination.Sheet, Destination.Row1, Destination.Col1, Destination.Row1 + Row2 - Row1, Destination.Col1 + Col2 - Col1)
            If Not block.Intersects(Me) Then
                Clear()
                Return
            End If
            For Each cell As Range In CellList()
                If Not block.Contains(cell.Row1, cell.Col1) Then cell.SetContent(cell.Row1, cell.Col1, Nothing)
            Next
        End Sub

        ' Excel's own work: accepted, and nothing changes.
        Public Sub PasteSpecial(Optional Paste As Object = Nothing, Optional Operation As Object = Nothing, Optional SkipBlanks As Object = Nothing, Optional Transpose As Object = Nothing)
        End Sub

        Public Sub AutoFill(Destination As Range, Optional Type As Object = Nothing)
        End Sub

        Public Sub AutoFit()
        End Sub

        Public Sub Insert(Optional Shift As Object = Nothing)
        End Sub

        Public Sub Delete(Optional Shift As Object = Nothing)
        End Sub

        ' ---- merged cells ----

        ' The cells become one area; only the top left cell keeps its content.
        Public Sub Merge()
            _sheet.MergeAreas.RemoveAll(Function(m) m.Intersects(Me))
            If IsSingleCell Then Return
            For Each cell As Range In StoredCells()
                If cell.Row1 <> Row1 OrElse cell.Col1 <> Col1 Then cell.SetContent(cell.Row1, cell.Col1, Nothing)
            Next
            _sheet.MergeAreas.Add(Me)
        End Sub

        Public Sub UnMerge()
            _sheet.MergeAreas.RemoveAll(Function(m) m.Intersects(Me))
        End Sub

        ' True when the range lies within one merged area, False when it touches none, else Null.
        Public ReadOnly Property MergeCells As Object
            Get
                Dim touched As List(Of Range) = _sheet.MergeAreas.FindAll(Function(m) m.Intersects(Me))
                If touched.Count = 0 Then Return False
                If touched.Count = 1 AndAlso MoreAreas.Count = 0 AndAlso touched(0).Row1 <= Row1 AndAlso touched(0).Row2 >= Row2 AndAlso touched(0).Col1 <= Col1 AndAlso touched(0).Col2 >= Col2 Then Return True
                Return DBNull.Value
            End Get
        End Property

        ' ---- clearing ----

        Public Sub ClearFormats()
            For Each a As Range In Areas
                _sheet.Layers.RemoveAll(Function(l) l.Prop <> "ColumnWidth" AndAlso l.Prop <> "Hidden" AndAlso l.Row1 >= a.Row1 AndAlso l.Row2 <= a.Row2 AndAlso l.Col1 >= a.Col1 AndAlso l.Col2 <= a.Col2)
                _sheet.Layers.Add(New FormatLayer With {.Prop = "*", .Row1 = a.Row1, .Col1 = a.Col1, .Row2 = a.Row2, .Col2 = a.Col2})
                For Each k As String In _sheet.Edges.Keys.ToList()
                    If a.OnEdgeOf(k) Then _sheet.Edges.Remove(k)
                Next
                For Each k As Long In _sheet.CharacterRuns.Keys.ToList()
                    If a.Contains(CInt(k \ (Worksheet.MaxCol + 1)), CInt(k Mod (Worksheet.MaxCol + 1))) Then _sheet.CharacterRuns.Remove(k)
                Next
                _sheet.MergeAreas.RemoveAll(Function(m) m.Intersects(a))
            Next
        End Sub

        ' Contents, formats and comments.
        Public Sub Clear()
            ClearFormats()
            WriteContent(Nothing)
            ClearComments()
        End Sub

        ' ---- comments ----

        Public Function AddComment() As Comment
            Dim k As Long = Worksheet.Key(Row1, Col1)
            If _sheet.Comments.ContainsKey(k) Then Throw New COMException("AddComment method of Range class failed", &H800A03EC)
            Dim made As New Comment
            _sheet.Comments(k) = made
            Return made
        End Function

        ' The comment of the range's top left cell, or Nothing.
        Public ReadOnly Property Comment As Comment
            Get
                Dim found As Comment = Nothing
                _sheet.Comments.TryGetValue(Worksheet.Key(Row1, Col1), found)
                Return found
            End Get
        End Property

        Public Sub ClearComments()
            For Each k As Long In _sheet.Comments.Keys.ToList()
                If Contains(CInt(k \ (Worksheet.MaxCol + 1)), CInt(k Mod (Worksheet.MaxCol + 1))) Then _sheet.Comments.Remove(k)
            Next
        End Sub

        ' ---- find, replace, special cells, names ----

        ' The text Find and Replace look in: the formula, or the constant as typed.
        Private Shared Function Matches(content As Object, what As String, whole As Boolean, matchCase As Boolean) As Boolean
            Dim text As String = CStr(FormulaText(content))
            Dim how As StringComparison = If(matchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            If whole Then Return String.Equals(text, what, how)
            Return text.IndexOf(what, how) >= 0
        End Function

        ' The first cell after the top left one that holds What in its text, going round by rows; or Nothing.
        Public Function Find(What As Object) As Range
            Dim cells As List(Of Range) = StoredCells()
            Dim startAt As Integer = cells.FindIndex(Function(c) c.Row1 = Row1 AndAlso c.Col1 = Col1)
            For i As Integer = 1 To cells.Count
                Dim cell As Range = cells((startAt + i + cells.Count) Mod cells.Count)
                If Matches(cell.ContentAt(cell.Row1, cell.Col1), CStr(What), False, False) Then Return cell
            Next
            Return Nothing
        End Function

        ' Replaces What by Replacement in the text of every cell (LookAt 1: whole cells only; 2: any part).
        Public Function Replace(What As Object, Replacement As Object, Optional LookAt As Object = Nothing, Optional SearchOrder As Object = Nothing, Optional MatchCase As Object = Nothing) As Boolean
            Dim whole As Boolean = LookAt IsNot Nothing AndAlso CInt(LookAt) = 1
            Dim exact As Boolean = MatchCase IsNot Nothing AndAlso CBool(MatchCase)
            For Each cell As Range In StoredCells()
                Dim content As Object = cell.ContentAt(cell.Row1, cell.Col1)
                If Not Matches(content, CStr(What), whole, exact) Then Continue For
                Dim text As String = CStr(FormulaText(content))
                Dim changed As String = If(whole, CStr(Replacement), Regex.Replace(text, Regex.Escape(CStr(What)), CStr(Replacement).Replace("$", "$$"), If(exact, RegexOptions.None, RegexOptions.IgnoreCase)))
                cell.SetContent(cell.Row1, cell.Col1, changed)
            Next
            Return True
        End Function

        ' Type -4123 (xlCellTypeFormulas): the cells holding a formula. Value picks result types, which
        ' are Excel's to compute, so it is not applied.
        Public Function SpecialCells(Type As Integer, Optional Value As Object = Nothing) As Range
            Dim found As New List(Of Range)
            If Type = -4123 Then
                For Each cell As Range In StoredCells()
                    Dim content As Object = cell.ContentAt(cell.Row1, cell.Col1)
                    If TypeOf content Is String AndAlso CStr(content).StartsWith("=") Then found.Add(cell)
                Next
            End If
            If found.Count = 0 Then Throw New COMException("No cells were found.", &H800A03EC)
            Dim result As Range = found(0)
            result.MoreAreas.AddRange(found.Skip(1))
            Return result
        End Function

        ' Names each column (Top, Bottom) or row (Left, Right) of the range after the text in its first
        ' or last cell; the name covers the rest of it.
        Public Function CreateNames(Optional Top As Object = Nothing, Optional Left As Object = Nothing, Optional Bottom As Object = Nothing, Optional Right As Object = Nothing) As Boolean
            Dim names As Names = _sheet.Book.Names
            If Top IsNot Nothing AndAlso CBool(Top) AndAlso Row2 > Row1 Then
                For c As Integer = Col1 To Col2
                    AddNameFrom(names, ContentAt(Row1, c), New Range(_sheet, Row1 + 1, c, Row2, c))
                Next
            End If
            If Bottom IsNot Nothing AndAlso CBool(Bottom) AndAlso Row2 > Row1 Then
                For c As Integer = Col1 To Col2
                    AddNameFrom(names, ContentAt(Row2, c), New Range(_sheet, Row1, c, Row2 - 1, c))
                Next
            End If
            If Left IsNot Nothing AndAlso CBool(Left) AndAlso Col2 > Col1 Then
                For r As Integer = Row1 To Row2
                    AddNameFrom(names, ContentAt(r, Col1), New Range(_sheet, r, Col1 + 1, r, Col2))
                Next
            End If
            If Right IsNot Nothing AndAlso CBool(Right) AndAlso Col2 > Col1 Then
                For r As Integer = Row1 To Row2
                    AddNameFrom(names, ContentAt(r, Col2), New Range(_sheet, r, Col1, r, Col2 - 1))
                Next
            End If
            Return True
        End Function

        ' A label becomes a name with its spaces as underscores; an empty label names nothing.
        Private Shared Sub AddNameFrom(names As Names, label As Object, target As Range)
            If label Is Nothing OrElse CStr(label).Trim() = "" Then Return
            names.AddName(CStr(label).Trim().Replace(" "c, "_"c), target)
        End Sub
    End Class

    ' A cell's comment; its shape gives the text as alternative text and a font through OLEFormat.Object.
    Partial Public Class Comment
        Private _text As String = ""
        Friend ReadOnly FontFormat As New Dictionary(Of String, Object)

        Public ReadOnly Property Shape As CommentShape
            Get
                Return New CommentShape(Me)
            End Get
        End Property

        Friend Function Clone() As Comment
            Dim copy As New Comment With {._text = _text}
            For Each f As KeyValuePair(Of String, Object) In FontFormat
                copy.FontFormat(f.Key) = f.Value
            Next
            Return copy
        End Function

        ' Text(text) sets the text, Text() reads it.
        Public Function Text(Optional NewText As Object = Nothing) As String
            If NewText IsNot Nothing Then _text = CStr(NewText)
            Return _text
        End Function
    End Class

    ' The shape that shows a comment (Excel's Shape object of a comment).
    Partial Public Class CommentShape
        Private ReadOnly _comment As Comment

        Friend Sub New(comment As Comment)
            _comment = comment
        End Sub

        Public ReadOnly Property AlternativeText As String
            Get
                Return _comment.Text()
            End Get
        End Property

        Public ReadOnly Property OLEFormat As OLEFormat
            Get
                Return New OLEFormat(_comment)
            End Get
        End Property
    End Class

    Partial Public Class OLEFormat
        Private ReadOnly _comment As Comment

        Friend Sub New(comment As Comment)
            _comment = comment
        End Sub

        ' The comment's text box.
        Public ReadOnly Property [Object] As CommentTextBox
            Get
                Return New CommentTextBox(_comment)
            End Get
        End Property
    End Class

    Partial Public Class CommentTextBox
        Private ReadOnly _comment As Comment

        Friend Sub New(comment As Comment)
            _comment = comment
        End Sub

        ' The comment's font; what is not set reads as Excel's comment default (Tahoma 9).
        Public ReadOnly Property Font As Font
            Get
                Return New Font(Function(p) If(_comment.FontFormat.ContainsKey(p), _comment.FontFormat(p), CommentDefault(p)), Sub(p, v) _comment.FontFormat(p) = v)
            End Get
        End Property

        Private Shared Function CommentDefault(prop As String) As Object
            Select Case prop
                Case "Name" : Return "Tahoma"
                Case "Size" : Return 9.0
                Case Else : Return Range.DefaultFormat("Font." & prop)
            End Select
        End Function
    End Class

End Namespace
