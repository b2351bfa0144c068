' Stand-in for Microsoft Excel: the form controls of a sheet (check boxes, spinners, drop-downs). A control
' keeps its place, size, link and settings; it is not drawn, and no click changes it.
Namespace Microsoft.Office.Interop.Excel

    Partial Public Class Worksheet
        Private _checkBoxes As CheckBoxes
        Private _spinners As Spinners
        Private _dropDowns As DropDowns

        Public ReadOnly Property CheckBoxes As CheckBoxes
            Get
                If _checkBoxes Is Nothing Then _checkBoxes = New CheckBoxes(Me)
                Return _checkBoxes
            End Get
        End Property

        Public ReadOnly Property Spinners As Spinners
            Get
                If _spinners Is Nothing Then _spinners = New Spinners(Me)
                Return _spinners
            End Get
        End Property

        Public ReadOnly Property DropDowns As DropDowns
            Get
                If _dropDowns Is Nothing Then _dropDowns = New DropDowns(Me)
                Return _dropDowns
            End Get
        End Property
    End Class

    ' The controls of one kind on a sheet. Assigning to an item, as in CheckBoxes(1) = 1, sets its value.
    Public MustInherit Class FormControls(Of T As {FormControl, New})
        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _items As New List(Of T)

        Friend Sub New(sheet As Worksheet)
            _sheet = sheet
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public Property Item(Index As Integer) As Object
            Get
                Return _items(Index - 1)
            End Get
            Set(value As Object)
                _items(Index - 1).Value = value
            End Set
        End Property

        Public Function Add(Left As Double, Top As Double, Width As Double, Height As Double) As T
            Dim made As New T With {.Left = Left, .Top = Top, .Width = Width, .Height = Height}
            made.Place(_sheet, Sub() _items.Remove(made))
            _items.Add(made)
            Return made
        End Function
    End Class

    Public MustInherit Class FormControl
        Private _sheet As Worksheet
        Private _remove As Action

        Friend Sub Place(sheet As Worksheet, remove As Action)
            _sheet = sheet
            _remove = remove
        End Sub

        Public Property Left As Double
        Public Property Top As Double
        Public Property Width As Double
        Public Property Height As Double
        Public Property LinkedCell As String = ""
        ''' <summary>
        ''' Setting Value leaves the cell named in LinkedCell unchanged, unlike Excel, where a
        ''' linked control's value is written into that cell.
        ''' </summary>
        Public Property Value As Object = 0

        Public Sub [Select]()
            _sheet.Book.SelectedObject = Me
        End Sub

        Public Sub Delete()
            _remove()
        End Sub
    End Class

    Public Class CheckBoxes
        Inherits FormControls(Of CheckBox)

        Friend Sub New(sheet As Worksheet)
            MyBase.New(sheet)
        End Sub
    End Class

    ' Value 1 is checked, -4146 unchecked.
    Public Class CheckBox
        Inherits FormControl

        Public Sub New()
            Value = -4146
        End Sub

        Public Property Caption As String = ""
    End Class

    Public Class Spinners
        Inherits FormControls(Of Spinner)

        Friend Sub New(sheet As Worksheet)
            MyBase.New(sheet)
        End Sub
    End Class

    Public Class Spinner
        Inherits FormControl

        Public Property SmallChange As Integer = 1
    End Class

    Public Class DropDowns
        Inherits FormControls(Of DropDown)

        Friend Sub New(sheet As Worksheet)
            MyBase.New(sheet)
        End Sub
    End Class

    ' Value is the position of the chosen item in the list, 0 when none is chosen.
    Public Class DropDown
        Inherits FormControl

        ''' <summary>
        ''' The cells named here are never read, so the drop-down gets no items from them, unlike
        ''' Excel, which fills the list from that range.
        ''' </summary>
        Public Property ListFillRange As String = ""
    End Class

End Namespace
