' Stand-in for Microsoft Excel: the Application object that CreateObject("Excel.Application") starts,
' with its workbooks, windows, language settings, AutoCorrect options and custom lists.

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application"), ComVisible(True)>
    Partial Public Class Application
        Private ReadOnly _workbooks As Workbooks
        Private ReadOnly _customLists As New List(Of Object())
        Private _quit As Boolean

        Public Sub New()
            _workbooks = New Workbooks(Me)
        End Sub

        Public Property Caption As String = "Microsoft Excel"
        Public Property Visible As Boolean
        Public Property DisplayStatusBar As Boolean = True
        Public Property DisplayFormulaBar As Boolean = True
        Public Property DisplayAlerts As Boolean = True
        Public Property ShowDevTools As Boolean
        Public Property GenerateTableRefs As Integer = 1
        Public ReadOnly Property AutoCorrect As New AutoCorrect
        Public ReadOnly Property LanguageSettings As New LanguageSettings

        ' What Copy put on the clipboard.
        Friend Clipboard As Range

        ' 1 (xlCopy) after Copy, False when nothing waits; setting False empties the clipboard.
        Public Property CutCopyMode As Object
            Get
                If Clipboard Is Nothing Then Return False
                Return 1
            End Get
            Set(value As Object)
                If Not CBool(value) Then Clipboard = Nothing
            End Set
        End Property

        Public ReadOnly Property Version As String
            Get
                Return "15.0"
            End Get
        End Property

        ' After Quit the instance is gone: like a released COM server, it answers nothing more.
        Private Sub Alive()
            If _quit Then Throw New COMException("The RPC server is unavailable.", &H800706BA)
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Alive()
                Return _workbooks
            End Get
        End Property

        Public ReadOnly Property Windows As Windows
            Get
                Alive()
                Dim all As New List(Of Window)
                For Each wb As Workbook In _workbooks.Items
                    all.AddRange(wb.Windows.Items)
                Next
                Return New Windows(all)
            End Get
        End Property

        Public Sub Quit()
            _quit = True
        End Sub

        Friend ReadOnly Property ActiveWorkbook As Workbook
            Get
                Alive()
                Return _workbooks.Active
            End Get
        End Property

        Friend ReadOnly Property ActiveSheet As Worksheet
            Get
                If ActiveWorkbook Is Nothing Then Return Nothing
                Return ActiveWorkbook.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                If ActiveSheet Is Nothing Then Return Nothing
                Return ActiveSheet.ActiveCell
            End Get
        End Property

        ' What the last Select left selected; on a sheet that is its selected range.
        Public ReadOnly Property Selection As Object
            Get
                If ActiveWorkbook Is Nothing Then Return Nothing
                If ActiveWorkbook.SelectedObject IsNot Nothing Then Return ActiveWorkbook.SelectedObject
                If ActiveSheet Is Nothing Then Return Nothing
                Return ActiveSheet.Selection
            End Get
        End Property

        ' Application.Range resolves the address against the active sheet.
        Public Function Range(Cell1 As String) As Range
            Return ActiveSheet.Range(Cell1)
        End Function

        Public Function InchesToPoints(Inches As Double) As Double
            Return Inches * 72
        End Function

        ' Custom lists are 1-based, as are the arrays they give back.
        Public ReadOnly Property CustomListCount As Integer
            Get
                Return _customLists.Count
            End Get
        End Property

        Public Function GetCustomListContents(ListNum As Integer) As Object
            If ListNum < 1 OrElse ListNum > _customLists.Count Then Throw New COMException("GetCustomListContents method of Application class failed")
            Dim items As Object() = _customLists(ListNum - 1)
            Dim result As Array = Array.CreateInstance(GetType(Object), New Integer() {items.Length}, New Integer() {1})
            For i As Integer = 0 To items.Length - 1
                result.SetValue(items(i), i + 1)
            Next
            Return result
        End Function

        Public Sub DeleteCustomList(ListNum As Integer)
            If ListNum < 1 OrElse ListNum > _customLists.Count Then Throw New COMException("DeleteCustomList method of Application class failed")
            _customLists.RemoveAt(ListNum - 1)
        End Sub

        ' The non-empty cells of the range give the items.
        Public Sub AddCustomList(ListArray As Range)
            Dim items As New List(Of Object)
            For Each cell As Range In ListArray.CellList()
                If cell.Value IsNot Nothing Then items.Add(CStr(cell.Value))
            Next
            _customLists.Add(items.ToArray())
        End Sub
    End Class

    Partial Public Class Workbooks
        Private ReadOnly _app As Application
        Friend ReadOnly Items As New List(Of Workbook)
        Friend Active As Workbook

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ' The lesson file has to exist; its content is not read, so the workbook opens empty.
        Public Function Open(Filename As String, Optional [ReadOnly] As Object = Nothing) As Workbook
            If Not IO.File.Exists(Filename) Then Throw New COMException("'" & Filename & "' could not be found.")
            Dim wb As New Workbook(_app)
            Items.Add(wb)
            Active = wb
            Return wb
        End Function

        Friend Sub Remove(wb As Workbook)
            Items.Remove(wb)
            If Active Is wb Then Active = If(Items.Count > 0, Items(Items.Count - 1), Nothing)
        End Sub
    End Class

    ' A collection as Office gives it: how many items it has, and each by its 1-based position.
    Public MustInherit Class ItemList(Of T)
        Friend ReadOnly Items As List(Of T)

        Friend Sub New(items As List(Of T))
            Me.Items = items
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As T
            Get
                Return Items(Index - 1)
            End Get
        End Property
    End Class

    Partial Public Class Windows
        Inherits ItemList(Of Window)

        Friend Sub New(items As List(Of Window))
            MyBase.New(items)
        End Sub
    End Class

    ' A workbook's window: it shows the workbook's active sheet, its selection and its sheet group.
    Partial Public Class Window
        Private ReadOnly _book As Workbook

        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        Public Property View As Integer = 1
        Public Property Zoom As Object = 100

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return _book.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property RangeSelection As Range
            Get
                Return _book.ActiveSheet.Selection
            End Get
        End Property

        Public ReadOnly Property SelectedSheets As Sheets
            Get
                Return New Sheets(_book, _book.SheetGroup)
            End Get
        End Property
    End Class

    Partial Public Class LanguageSettings
        ' The user interface language is that of the current UI culture.
        Public ReadOnly Property LanguageID(Id As Integer) As Integer
            Get
                Return Globalization.CultureInfo.CurrentUICulture.LCID
            End Get
        End Property
    End Class

    Partial Public Class AutoCorrect
        Public Property AutoExpandListRange As Boolean = True
        Public Property AutoFillFormulasInLists As Boolean = True
    End Class

End Namespace
