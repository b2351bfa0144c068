' Stand-in for Microsoft Excel: a workbook with its window, sheets, defined names and page setup.
' A sheet that the code names comes into being when it is first reached.

Namespace Microsoft.Office.Interop.Excel

    Partial Public Class Workbook
        Private ReadOnly _app As Application
        Private ReadOnly _window As Window
        Private _closed As Boolean
        Friend ReadOnly SheetList As New List(Of Worksheet)
        Friend SheetGroup As New List(Of Worksheet)
        Friend ActiveSheetValue As Worksheet
        ' A selected object other than a range (a chart or a control), or Nothing.
        Friend SelectedObject As Object

        Friend Sub New(app As Application)
            _app = app
            _window = New Window(Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property

        Public ReadOnly Property Windows As Windows
            Get
                Return New Windows(If(_closed, New List(Of Window), New List(Of Window) From {_window}))
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(Me, SheetList)
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return ActiveSheetValue
            End Get
        End Property

        Public ReadOnly Property Names As New Names(Me)

        Public Sub Activate()
            _app.Workbooks.Active = Me
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            _closed = True
            _app.Workbooks.Remove(Me)
        End Sub

        ' The sheet of that name, made when it is first reached; the first sheet made is the active one.
        Friend Function SheetNamed(sheetName As String) As Worksheet
            For Each ws As Worksheet In SheetList
                If String.Equals(ws.Name, sheetName, StringComparison.OrdinalIgnoreCase) Then Return ws
            Next
            Dim made As New Worksheet(Me, sheetName)
            SheetList.Add(made)
            If ActiveSheetValue Is Nothing Then Activate(made, True)
            Return made
        End Function

        ' Makes a sheet the active one; a new group holds only it unless it is already in the group.
        Friend Sub Activate(ws As Worksheet, newGroup As Boolean)
            ActiveSheetValue = ws
            SelectedObject = Nothing
            If newGroup OrElse Not SheetGroup.Contains(ws) Then SheetGroup = New List(Of Worksheet) From {ws}
        End Sub

        ' A name for a new sheet as the user interface language gives it: List1, Hárok1, Sheet1...
        Friend Function NewSheetName() As String
            Dim stem As String
            Select Case _app.LanguageSettings.LanguageID(2)
                Case 1029 : stem = "List"
                Case 1051 : stem = "Hárok"
                Case Else : stem = "Sheet"
            End Select
            Dim n As Integer = 1
            While SheetList.Exists(Function(s) String.Equals(s.Name, stem & n, StringComparison.OrdinalIgnoreCase))
                n += 1
            End While
            Return stem & n
        End Function
    End Class

    ' The workbook's sheets, or a group of them (Window.SelectedSheets, Sheets(Array(...))).
    Partial Public Class Sheets
        Private ReadOnly _book As Workbook
        Friend ReadOnly Items As List(Of Worksheet)

        Friend Sub New(book As Workbook, items As List(Of Worksheet))
            _book = book
            Me.Items = items
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ' By position, by name, or by an array of names, which gives a group.
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then
                    If Items Is _book.SheetList Then Return _book.SheetNamed(CStr(Index))
                    Return Items.First(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                End If
                If TypeOf Index Is Array Then
                    Dim group As New List(Of Worksheet)
                    For Each n As Object In DirectCast(Index, Array)
                        group.Add(DirectCast(Item(n), Worksheet))
                    Next
                    Return New Sheets(_book, group)
                End If
                Dim i As Integer = CInt(Index)
                If i < 1 OrElse i > Items.Count Then Throw New COMException("Subscript out of range", &H8002000B)
                Return Items(i - 1)
            End Get
        End Property

        ' A new sheet after the given one, or before the active sheet; it becomes active.
        Public Function Add(Optional After As Worksheet = Nothing) As Worksheet
            Dim ws As New Worksheet(_book, _book.NewSheetName())
            Dim at As Integer
            If After IsNot Nothing Then
                at = _book.SheetList.IndexOf(After) + 1
            Else
                at = Math.Max(0, _book.SheetList.IndexOf(_book.ActiveSheetValue))
            End If
            _book.SheetList.Insert(at, ws)
            _book.Activate(ws, True)
            Return ws
        End Function

        ' Selecting several sheets groups them; the first becomes the active sheet.
        Public Sub [Select]()
            _book.ActiveSheetValue = Items(0)
            _book.SelectedObject = Nothing
            _book.SheetGroup = New List(Of Worksheet)(Items)
        End Sub
    End Class

    Partial Public Class Names
        Private ReadOnly _book As Workbook
        Friend ReadOnly Items As New List(Of Name)

        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Name
            Get
                If TypeOf Index Is String Then
                    Dim found As Name = Items.Find(Function(n) String.Equals(n.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If found Is Nothing Then Throw New COMException("Name not found", &H800A03EC)
                    Return found
                End If
                Return Items(CInt(Index) - 1)
            End Get
        End Property

        ' RefersToR1C1 holds a reference such as "=Sheet!R5C8".
        Public Function Add(Name As String, RefersToR1C1 As String) As Name
            Return AddName(Name, _book.ResolveReference(RefersToR1C1))
        End Function

        Friend Function AddName(text As String, target As Range) As Name
            Items.RemoveAll(Function(n) String.Equals(n.Name, text, StringComparison.OrdinalIgnoreCase))
            Dim made As New Name(Me, text, target)
            Items.Add(made)
            Return made
        End Function
    End Class

    Partial Public Class Name
        Private ReadOnly _names As Names

        Friend Sub New(names As Names, text As String, target As Range)
            _names = names
            Me.Name = text
            RefersToRange = target
        End Sub

        Public Property Name As String
        Public ReadOnly Property RefersToRange As Range

        Public Sub Delete()
            _names.Items.Remove(Me)
        End Sub
    End Class

    Partial Public Class Workbook
        ' "=Sheet!$H$5", "='Sheet name'!R5C8" or a bare address on the active sheet.
        Friend Function ResolveReference(reference As String) As Range
            Dim text As String = reference.Trim().TrimStart("="c)
            Dim bang As Integer = text.LastIndexOf("!"c)
            Dim ws As Worksheet = ActiveSheetValue
            If bang >= 0 Then
                ws = SheetNamed(text.Substring(0, bang).Trim("'"c))
                text = text.Substring(bang + 1)
            End If
            Return ws.Range(text)
        End Function
    End Class

    Partial Public Class PageSetup
        Public Property PrintArea As String = ""
        Public Property Orientation As Integer = 1
        Public Property LeftMargin As Double = 50.4
        Public Property RightMargin As Double = 50.4
        Public Property TopMargin As Double = 54
        Public Property BottomMargin As Double = 54
        Public Property Zoom As Object = 100
        Public Property CenterHorizontally As Boolean
        Public Property CenterVertically As Boolean
        Public Property CenterHeader As String = ""
        Public Property RightFooter As String = ""
        Public Property LeftFooter As String = ""
        Public Property PrintTitleRows As String = ""
        Public Property PrintTitleColumns As String = ""
    End Class

    ' Page breaks. Excel works them out from the page setup and the data; the stand-in makes none, so
    ' there is no break to move or drag off.
    Partial Public Class HPageBreaks
        Inherits ItemList(Of HPageBreak)

        Friend Sub New()
            MyBase.New(New List(Of HPageBreak))
        End Sub
    End Class

    Partial Public Class HPageBreak
        Public Property Location As Range
    End Class

    Partial Public Class VPageBreaks
        Inherits ItemList(Of VPageBreak)

        Friend Sub New()
            MyBase.New(New List(Of VPageBreak))
        End Sub
    End Class

    Partial Public Class VPageBreak
        Public Sub DragOff(Direction As Integer, RegionIndex As Integer)
        End Sub
    End Class

End Namespace
