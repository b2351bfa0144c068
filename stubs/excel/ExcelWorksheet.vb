' Stand-in for Microsoft Excel: a worksheet and what it stores: cell contents, formats, border lines,
' merged areas, comments, the selection, protection and page setup.

Namespace Microsoft.Office.Interop.Excel

    Partial Public Class Worksheet
        Friend Const MaxRow As Integer = 1048576
        Friend Const MaxCol As Integer = 16384

        Private ReadOnly _book As Workbook
        ' Cell contents: a constant, or formula text starting with "=".
        Friend ReadOnly Contents As New Dictionary(Of Long, Object)
        ' Formats as written, in order: a later layer over a cell overrides an earlier one.
        Friend ReadOnly Layers As New List(Of FormatLayer)
        ' Border lines by edge: a cell's top edge is the bottom edge of the cell above.
        Friend ReadOnly Edges As New Dictionary(Of String, BorderLine)
        Friend ReadOnly MergeAreas As New List(Of Range)
        Friend ReadOnly Comments As New Dictionary(Of Long, Comment)
        Friend Selection As Range
        Friend ActiveCell As Range

        Friend Sub New(book As Workbook, sheetName As String)
            _book = book
            Name = sheetName
            Selection = Range("A1")
            ActiveCell = Selection
        End Sub

        Friend ReadOnly Property Book As Workbook
            Get
                Return _book
            End Get
        End Property

        Public Property Name As String

        Friend Shared Function Key(row As Integer, col As Integer) As Long
            Return CLng(row) * (MaxCol + 1) + col
        End Function

        ' "C4", "$B$4:$H$25", "C:C", "D:H", "3:3", "R5C8"; any case.
        Public Function Range(Cell1 As String) As Range
            Dim text As String = Cell1.Replace("$", "").Trim().ToUpperInvariant()
            Dim parts As String() = text.Split(":"c)
            If parts.Length > 2 Then Throw New COMException("Method 'Range' of object '_Worksheet' failed", &H800A03EC)
            Dim r1, c1, r2, c2 As Integer
            ParsePart(parts(0), r1, c1, r2, c2)
            If parts.Length = 2 Then
                Dim ra, ca, rb, cb As Integer
                ParsePart(parts(1), ra, ca, rb, cb)
                r1 = Math.Min(r1, ra) : c1 = Math.Min(c1, ca) : r2 = Math.Max(r2, rb) : c2 = Math.Max(c2, cb)
            End If
            Return New Range(Me, r1, c1, r2, c2)
        End Function

        ' One side of an address: a cell, a column or a row, as the rows and columns it spans.
        Private Shared Sub ParsePart(part As String, ByRef r1 As Integer, ByRef c1 As Integer, ByRef r2 As Integer, ByRef c2 As Integer)
            Dim m As Match = Regex.Match(part, "^R(\d+)C(\d+)$")
            If m.Success Then
                r1 = CInt(m.Groups(1).Value) : c1 = CInt(m.Groups(2).Value) : r2 = r1 : c2 = c1
                Return
            End If
            m = Regex.Match(part, "^([A-Z]{0,3})(\d*)$")
            If Not m.Success OrElse part = "" Then Throw New COMException("Method 'Range' of object '_Worksheet' failed", &H800A03EC)
            If m.Groups(1).Value = "" Then
                c1 = 1 : c2 = MaxCol
            Else
                c1 = ColumnNumber(m.Groups(1).Value) : c2 = c1
            End If
            If m.Groups(2).Value = "" Then
                r1 = 1 : r2 = MaxRow
            Else
                r1 = CInt(m.Groups(2).Value) : r2 = r1
            End If
            If c1 > MaxCol OrElse r1 < 1 OrElse r1 > MaxRow Then Throw New COMException("Method 'Range' of object '_Worksheet' failed", &H800A03EC)
        End Sub

        Friend Shared Function ColumnNumber(letters As String) As Integer
            Dim n As Integer = 0
            For Each ch As Char In letters.ToUpperInvariant()
                n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Return n
        End Function

        Friend Shared Function ColumnLetters(col As Integer) As String
            Dim s As String = ""
            While col > 0
                Dim d As Integer = (col - 1) Mod 26
                s = ChrW(AscW("A"c) + d) & s
                col = (col - 1) \ 26
            End While
            Return s
        End Function

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, MaxRow, MaxCol)
            End Get
        End Property

        ' Columns("C"), Columns("D:H"), Columns(8).
        Public ReadOnly Property Columns(Index As Object) As Range
            Get
                If TypeOf Index Is String Then
                    Dim text As String = CStr(Index)
                    If Not text.Contains(":") Then text = text & ":" & text
                    Return Range(text)
                End If
                Dim c As Integer = CInt(Index)
                Return New Range(Me, 1, c, MaxRow, c)
            End Get
        End Property

        ' Rows("17:17").
        Public ReadOnly Property Rows(Index As String) As Range
            Get
                Return Range(Index)
            End Get
        End Property

        ' Selecting a sheet makes it active, alone in the group.
        Public Sub [Select]()
            _book.Activate(Me, True)
        End Sub

        Public Sub Delete()
            _book.SheetList.Remove(Me)
            _book.SheetGroup.Remove(Me)
            If _book.ActiveSheetValue Is Me Then
                If _book.SheetList.Count > 0 Then _book.Activate(_book.SheetList(0), True) Else _book.ActiveSheetValue = Nothing
            End If
        End Sub

        Public Sub Move(Before As Worksheet)
            _book.SheetList.Remove(Me)
            _book.SheetList.Insert(_book.SheetList.IndexOf(Before), Me)
        End Sub

        ' A copy of the sheet, named "Name (2)", after the given sheet; it becomes active.
        Public Sub Copy(After As Worksheet)
            Dim n As Integer = 2
            While _book.SheetList.Exists(Function(s) String.Equals(s.Name, Name & " (" & n & ")", StringComparison.OrdinalIgnoreCase))
                n += 1
            End While
            Dim made As New Worksheet(_book, Name & " (" & n & ")")
            Cells.CopyTo(made.Cells, True)
            _book.SheetList.Insert(_book.SheetList.IndexOf(After) + 1, made)
            _book.Activate(made, True)
        End Sub

        ' Pastes what was copied at the selection, contents and formats as they are; a copy of whole
        ' columns brings their widths.
        Public Sub Paste()
            Dim source As Range = _book.Application.Clipboard
            If source Is Nothing Then Throw New COMException("Paste method of Worksheet class failed", &H800A03EC)
            source.CopyTo(Selection, source.Row1 = 1 AndAlso source.Row2 = MaxRow)
        End Sub

        Public ReadOnly Property ProtectContents As Boolean
        Public ReadOnly Property ProtectDrawingObjects As Boolean

        Public Sub Protect(Optional DrawingObjects As Object = True, Optional Contents As Object = True, Optional Scenarios As Object = True)
            _ProtectDrawingObjects = CBool(DrawingObjects)
            _ProtectContents = CBool(Contents)
        End Sub

        Public Sub Unprotect()
            _ProtectDrawingObjects = False
            _ProtectContents = False
        End Sub

        Public ReadOnly Property PageSetup As New PageSetup
        Public ReadOnly Property HPageBreaks As New HPageBreaks
        Public ReadOnly Property VPageBreaks As New VPageBreaks
    End Class

    ' A format written over a block of cells: a property path such as "Font.Name" and its value.
    Friend Class FormatLayer
        Friend Row1, Col1, Row2, Col2 As Integer
        Friend Prop As String
        Friend Value As Object

        Friend Function Covers(row As Integer, col As Integer) As Boolean
            Return row >= Row1 AndAlso row <= Row2 AndAlso col >= Col1 AndAlso col <= Col2
        End Function
    End Class

    ' One edge's line.
    Friend Class BorderLine
        Friend LineStyle As Object = -4142
        Friend Weight As Object = 2
        Friend ColorIndex As Object = -4105
        Friend TintAndShade As Object = 0

        Friend Function Clone() As BorderLine
            Return DirectCast(MemberwiseClone(), BorderLine)
        End Function
    End Class

End Namespace
