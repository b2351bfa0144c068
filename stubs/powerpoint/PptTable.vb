' Stand-in for Microsoft PowerPoint: tables (Shapes.AddTable, Shape.Table, rows, columns, cells
' with their shapes and borders, the table style). The table shape's size and each cell shape's
' size follow the column widths and row heights the code sets; text never resizes anything.
Namespace Microsoft.Office.Interop.PowerPoint

    Partial Public Class Shapes
        ' The columns share Width evenly; the rows start without height until the code sets it.
        Public Function AddTable(NumRows As Integer, NumColumns As Integer, Left As Single, Top As Single, Width As Single) As Shape
            Dim s = Pridej(19, "Table", Left, Top, Width, 0)
            s.TabulkaTvaru = New Table(s, NumRows, NumColumns)
            Return s
        End Function
    End Class

    Partial Public Class Shape
        Friend TabulkaTvaru As Table

        ' Only a table shape has a table.
        Public ReadOnly Property Table As Table
            Get
                If TabulkaTvaru Is Nothing Then Throw New InvalidOperationException("This shape is not a table.")
                Return TabulkaTvaru
            End Get
        End Property
    End Class

    Public Class Table
        Private ReadOnly tvar As Shape
        Friend ReadOnly Radky As New List(Of Row)
        Friend ReadOnly Sloupce As New List(Of Column)
        ' Bunky(r)(c) is the cell in row r + 1, column c + 1; merged cells share one shape.
        Friend ReadOnly Bunky As New List(Of List(Of Cell))

        Friend Sub New(tvar As Shape, pocetRadku As Integer, pocetSloupcu As Integer)
            Me.tvar = tvar
            For c = 1 To pocetSloupcu
                Sloupce.Add(New Column(Me) With {.sirka = tvar.Width / pocetSloupcu})
            Next
            For r = 1 To pocetRadku
                Radky.Add(New Row(Me))
                Dim radek As New List(Of Cell)
                For c = 1 To pocetSloupcu
                    radek.Add(New Cell(Me, New Shape(tvar.Kolekce)))
                Next
                Bunky.Add(radek)
            Next
            Rozmer()
        End Sub

        Public ReadOnly Property Rows As New Rows(Me)
        Public ReadOnly Property Columns As New Columns(Me)
        Public ReadOnly Property Style As New TableStyle

        Public Function Cell(Row As Integer, Column As Integer) As Cell
            Return Bunky(Row - 1)(Column - 1)
        End Function

        Public Sub ApplyStyle(StyleID As String)
            Style.Id = StyleID
        End Sub

        ' Sizes the table shape and every cell shape from the column widths and row heights.
        Friend Sub Rozmer()
            tvar.Width = Sloupce.Sum(Function(c) c.sirka)
            tvar.Height = Radky.Sum(Function(r) r.vyska)
            For Each s In Bunky.SelectMany(Function(r) r).Select(Function(b) b.Shape).Distinct().ToList()
                Dim tvarBunky = s
                s.Width = Sloupce.Where(Function(c, j) Bunky.Any(Function(r) r(j).Shape Is tvarBunky)).Sum(Function(c) c.sirka)
                s.Height = Radky.Where(Function(r, i) Bunky(i).Any(Function(b) b.Shape Is tvarBunky)).Sum(Function(r) r.vyska)
            Next
        End Sub
    End Class

    Public Class Rows
        Inherits Polozky(Of Row)

        Friend Sub New(tabulka As Table)
            MyBase.New(tabulka.Radky)
        End Sub
    End Class

    Public Class Row
        Private ReadOnly tabulka As Table
        Friend vyska As Single

        Friend Sub New(tabulka As Table)
            Me.tabulka = tabulka
        End Sub

        Public Property Height As Single
            Get
                Return vyska
            End Get
            Set(value As Single)
                vyska = value
                tabulka.Rozmer()
            End Set
        End Property

        Public ReadOnly Property Cells As CellRange
            Get
                Return New CellRange(tabulka.Bunky(tabulka.Radky.IndexOf(Me)))
            End Get
        End Property
    End Class

    Public Class Columns
        Inherits Polozky(Of Column)

        Friend Sub New(tabulka As Table)
            MyBase.New(tabulka.Sloupce)
        End Sub
    End Class

    Public Class Column
        Private ReadOnly tabulka As Table
        Friend sirka As Single

        Friend Sub New(tabulka As Table)
            Me.tabulka = tabulka
        End Sub

        Public Property Width As Single
            Get
                Return sirka
            End Get
            Set(value As Single)
                sirka = value
                tabulka.Rozmer()
            End Set
        End Property

        ' Removes the column with its cells.
        Public Sub Delete()
            Dim j = tabulka.Sloupce.IndexOf(Me)
            tabulka.Sloupce.RemoveAt(j)
            For Each radek In tabulka.Bunky
                radek.RemoveAt(j)
            Next
            tabulka.Rozmer()
        End Sub
    End Class

    ' The cells of one row.
    Public Class CellRange
        Inherits Polozky(Of Cell)

        Friend Sub New(bunky As List(Of Cell))
            MyBase.New(bunky)
        End Sub
    End Class

    Public Class Cell
        Private ReadOnly tabulka As Table

        ' The shape showing the cell, shared by merged cells.
        Friend Tvar As Shape

        Friend Sub New(tabulka As Table, tvar As Shape)
            Me.tabulka = tabulka
            Me.Tvar = tvar
        End Sub

        Public ReadOnly Property Shape As Shape
            Get
                Return Tvar
            End Get
        End Property
        Public ReadOnly Property Borders As New Borders

        ' Merges the rectangle of cells from this one to MergeTo into one cell: they all show this
        ' cell's shape, which takes over the texts of the others as further paragraphs.
        Public Sub Merge(MergeTo As Cell)
            Dim r1 = tabulka.Bunky.FindIndex(Function(r) r.Contains(Me)), c1 = tabulka.Bunky(r1).IndexOf(Me)
            Dim r2 = tabulka.Bunky.FindIndex(Function(r) r.Contains(MergeTo)), c2 = tabulka.Bunky(r2).IndexOf(MergeTo)
            For r = Math.Min(r1, r2) To Math.Max(r1, r2)
                For c = Math.Min(c1, c2) To Math.Max(c1, c2)
                    Dim b = tabulka.Bunky(r)(c)
                    If b.Shape IsNot Shape Then
                        Dim text As String = CObj(b.Shape).TextFrame.TextRange.Text
                        If text <> "" Then CObj(Shape).TextFrame.TextRange.Text &= vbCr & text
                        b.Tvar = Tvar
                    End If
                Next
            Next
            tabulka.Rozmer()
        End Sub
    End Class

    ' The borders of a cell by ppBorderType (top 1, left 2, bottom 3, right 4, diagonals 5 and 6).
    Public Class Borders
        Private ReadOnly cary As New List(Of LineFormat)

        Friend Sub New()
            For i = 1 To 6
                cary.Add(New LineFormat)
            Next
        End Sub

        Default Public ReadOnly Property Item(BorderType As Integer) As LineFormat
            Get
                Return cary(BorderType - 1)
            End Get
        End Property
    End Class

    Public Class TableStyle
        Public Property Id As String = ""
    End Class

End Namespace
