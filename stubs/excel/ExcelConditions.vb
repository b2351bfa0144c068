' Stand-in for Microsoft Excel: conditional formatting. A sheet keeps its rules in priority order, each
' over the cells it applies to; Range.FormatConditions lists the rules that touch the range. The rules
' are kept as written; nothing is evaluated against the cell values.

Namespace Microsoft.Office.Interop.Excel

    ' A rectangle of cells, 1-based and inclusive.
    Friend Structure CellBlock
        Friend R1, C1, R2, C2 As Integer

        Friend Sub New(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2
        End Sub

        Friend Shared Function OfRange(r As Range) As CellBlock
            Return New CellBlock(r.Row1, r.Col1, r.Row2, r.Col2)
        End Function

        Friend Function Intersects(o As CellBlock) As Boolean
            Return R1 <= o.R2 AndAlso o.R1 <= R2 AndAlso C1 <= o.C2 AndAlso o.C1 <= C2
        End Function

        ' What is left of this block without the cells of o: up to four blocks.
        Friend Function Without(o As CellBlock) As List(Of CellBlock)
            Dim rest As New List(Of CellBlock)
            If Not Intersects(o) Then rest.Add(Me) : Return rest
            If R1 < o.R1 Then rest.Add(New CellBlock(R1, C1, o.R1 - 1, C2))
            If o.R2 < R2 Then rest.Add(New CellBlock(o.R2 + 1, C1, R2, C2))
            Dim top As Integer = Math.Max(R1, o.R1), bottom As Integer = Math.Min(R2, o.R2)
            If C1 < o.C1 Then rest.Add(New CellBlock(top, C1, bottom, o.C1 - 1))
            If o.C2 < C2 Then rest.Add(New CellBlock(top, o.C2 + 1, bottom, C2))
            Return rest
        End Function

        Friend Function ToRange(sheet As Worksheet) As Range
            Return New Range(sheet, R1, C1, R2, C2)
        End Function
    End Structure

    Partial Public Class Worksheet
        ' The sheet's conditional formatting rules, highest priority first.
        Friend ReadOnly FormatRules As New List(Of ConditionRule)
    End Class

    Partial Public Class Range
        Public ReadOnly Property FormatConditions As FormatConditions
            Get
                Return New FormatConditions(Me)
            End Get
        End Property
    End Class

    Partial Public Class Workbook
        Public ReadOnly Property IconSets As New IconSets
    End Class

    ' The rules that touch one range, in the sheet's priority order.
    Public Class FormatConditions
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Friend ReadOnly Property Rules As List(Of ConditionRule)
            Get
                Dim block As CellBlock = CellBlock.OfRange(_range)
                Return _range.Sheet.FormatRules.FindAll(Function(r) r.Touches(block))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Rules.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As Object
            Get
                Return Rules(Index - 1)
            End Get
        End Property

        ' Takes the range's cells out of every rule; a rule left with no cells is gone.
        Public Sub Delete()
            Dim block As CellBlock = CellBlock.OfRange(_range)
            For Each rule As ConditionRule In Rules
                rule.Remove(block)
            Next
        End Sub

        ' A new rule goes last, at the lowest priority.
        Private Function Added(Of T As ConditionRule)(rule As T) As T
            rule.Place(_range)
            _range.Sheet.FormatRules.Add(rule)
            Return rule
        End Function

        ' Type 1 compares the cell value (Operator, Formula1), 9 looks for text (String, TextOperator),
        ' 11 tests a date period (DateOperator). Formula1 is kept as formula text: "0" becomes "=0".
        Public Function Add([Type] As Integer, Optional [Operator] As Object = Nothing, Optional Formula1 As Object = Nothing, Optional [String] As Object = Nothing, Optional TextOperator As Object = Nothing, Optional DateOperator As Object = Nothing) As FormatCondition
            Dim rule As New FormatCondition With {.Operator = [Operator], .TextOperator = TextOperator, .DateOperator = DateOperator, .Text = [String]}
            If Formula1 IsNot Nothing Then rule.Formula1 = If(CStr(Formula1).StartsWith("="), CStr(Formula1), "=" & CStr(Formula1))
            Return Added(rule)
        End Function

        Public Function AddIconSetCondition() As IconSetCondition
            Return Added(New IconSetCondition)
        End Function

        Public Function AddDatabar() As Databar
            Return Added(New Databar)
        End Function

        Public Function AddColorScale(ColorScaleType As Integer) As ColorScale
            Return Added(New ColorScale(ColorScaleType))
        End Function

        Public Function AddUniqueValues() As UniqueValues
            Return Added(New UniqueValues)
        End Function

        Public Function AddAboveAverage() As AboveAverage
            Return Added(New AboveAverage)
        End Function

        Public Function AddTop10() As Top10
            Return Added(New Top10)
        End Function
    End Class

    ' What every kind of rule shares: the sheet and the cells it applies to, and its place in the order.
    Public MustInherit Class ConditionRule
        Private _sheet As Worksheet
        Private _blocks As New List(Of CellBlock)

        Friend Sub Place(range As Range)
            _sheet = range.Sheet
            _blocks.Add(CellBlock.OfRange(range))
        End Sub

        Friend Function Touches(block As CellBlock) As Boolean
            Return _blocks.Exists(Function(b) b.Intersects(block))
        End Function

        Friend Sub Remove(block As CellBlock)
            _blocks = _blocks.SelectMany(Function(b) b.Without(block)).ToList()
            If _blocks.Count = 0 Then _sheet.FormatRules.Remove(Me)
        End Sub

        Public ReadOnly Property AppliesTo As Range
            Get
                Dim all As Range = _blocks(0).ToRange(_sheet)
                all.MoreAreas.AddRange(_blocks.Skip(1).Select(Function(b) b.ToRange(_sheet)))
                Return all
            End Get
        End Property

        Public Sub SetFirstPriority()
            _sheet.FormatRules.Remove(Me)
            _sheet.FormatRules.Insert(0, Me)
        End Sub

        Public Sub Delete()
            _sheet.FormatRules.Remove(Me)
        End Sub
    End Class

    ' The rules that colour the font and the fill of the cells they match.
    Public MustInherit Class FormattingRule
        Inherits ConditionRule

        Public ReadOnly Property Font As New ConditionFont
        Public ReadOnly Property Interior As New ConditionInterior
        Public Property StopIfTrue As Boolean
    End Class

    Public Class FormatCondition
        Inherits FormattingRule

        Public Property [Operator] As Object
        Public Property Formula1 As Object
        Public Property TextOperator As Object
        Public Property DateOperator As Object
        Public Property Text As Object
    End Class

    Public Class UniqueValues
        Inherits FormattingRule

        ' 0 marks unique values, 1 duplicates.
        Public Property DupeUnique As Integer
    End Class

    Public Class AboveAverage
        Inherits FormattingRule

        Public Property AboveBelow As Integer
    End Class

    Public Class Top10
        Inherits FormattingRule

        Public Property TopBottom As Integer = 1
        Public Property Rank As Integer = 10
        Public Property Percent As Boolean
    End Class

    ' The font and fill of a rule: unset parts read as Null, as in Excel.
    Public Class ConditionFont
        Public Property Color As Object = DBNull.Value
        Public Property TintAndShade As Object = DBNull.Value
    End Class

    Public Class ConditionInterior
        Public Property Color As Object = DBNull.Value
        Public Property TintAndShade As Object = DBNull.Value

        ' Excel gives the palette index nearest to the fill colour; only "no fill" (Null) is kept here.
        Public ReadOnly Property ColorIndex As Object
            Get
                If IsDBNull(Color) Then Return DBNull.Value
                Throw New NotSupportedException("The palette index of a fill colour is not kept.")
            End Get
        End Property
    End Class

    Public Class Databar
        Inherits ConditionRule

        Public Property ShowValue As Boolean = True
        ' 6 and 7: the automatic minimum and maximum.
        Public ReadOnly Property MinPoint As New ConditionValue(6)
        Public ReadOnly Property MaxPoint As New ConditionValue(7)
        Public ReadOnly Property BarColor As New FormatColor
    End Class

    Public Class ConditionValue
        Friend Sub New(type As Integer)
            Me.Type = type
        End Sub

        Public ReadOnly Property [Type] As Integer

        Public Sub Modify(NewType As Integer)
            _Type = NewType
        End Sub
    End Class

    Public Class FormatColor
        Public Property Color As Integer
        Public Property ThemeColor As Object
        Public Property TintAndShade As Double
    End Class

    Public Class ColorScale
        Inherits ConditionRule

        Private ReadOnly _criteria As New List(Of ColorScaleCriterion)

        ' A two-colour scale runs from the lowest (1) to the highest value (2); a three-colour one has
        ' the 50th percentile (5) between them.
        Friend Sub New(colors As Integer)
            _criteria.Add(New ColorScaleCriterion With {.Type = 1})
            If colors = 3 Then _criteria.Add(New ColorScaleCriterion With {.Type = 5, .Value = 50})
            _criteria.Add(New ColorScaleCriterion With {.Type = 2})
        End Sub

        Public ReadOnly Property ColorScaleCriteria As ColorScaleCriteria
            Get
                Return New ColorScaleCriteria(_criteria)
            End Get
        End Property
    End Class

    Public Class ColorScaleCriteria
        Inherits ItemList(Of ColorScaleCriterion)

        Friend Sub New(items As List(Of ColorScaleCriterion))
            MyBase.New(items)
        End Sub
    End Class

    Public Class ColorScaleCriterion
        Public Property [Type] As Integer
        Public Property Value As Object
        Public ReadOnly Property FormatColor As New FormatColor
    End Class

    ' An icon set rule: a new one shows three traffic lights (icon set 4) split at 33 and 67 percent.
    Partial Public Class IconSetCondition
        Inherits ConditionRule

        Private _criteria As New List(Of IconCriterion)

        Friend Sub New()
            _IconSet = New IconSet With {.ID = 4}
        End Sub

        Public Property ReverseOrder As Boolean
        Public Property ShowIconOnly As Boolean

        Public ReadOnly Property IconCriteria As IconCriteria
            Get
                Dim icons As Integer = IconSet.Count
                While _criteria.Count < icons
                    _criteria.Add(New IconCriterion With {.Type = 3, .Value = CInt(Math.Round(100 * _criteria.Count / icons)), .Operator = 7})
                End While
                If _criteria.Count > icons Then _criteria.RemoveRange(icons, _criteria.Count - icons)
                Return New IconCriteria(_criteria)
            End Get
        End Property
    End Class

    Public Class IconCriteria
        Inherits ItemList(Of IconCriterion)

        Friend Sub New(items As List(Of IconCriterion))
            MyBase.New(items)
        End Sub
    End Class

    Public Class IconCriterion
        Public Property [Type] As Integer
        Public Property Value As Object
        Public Property [Operator] As Integer
    End Class

    ' The workbook's built-in icon sets, by their XlIconSet number 1 to 20.
    Public Class IconSets
        Default Public ReadOnly Property Item(Index As Integer) As IconSet
            Get
                If Index < 1 OrElse Index > 20 Then Throw New COMException("The index into the specified collection is out of bounds.", &H8002000B)
                Return New IconSet With {.ID = Index}
            End Get
        End Property
    End Class

    Partial Public Class IconSet
        ' How many icons the set has: 9 to 13 are four-icon sets, 14 to 17 and 20 five-icon sets.
        Friend ReadOnly Property Count As Integer
            Get
                Select Case ID
                    Case 9 To 13 : Return 4
                    Case 14 To 17, 20 : Return 5
                    Case Else : Return 3
                End Select
            End Get
        End Property
    End Class

End Namespace
