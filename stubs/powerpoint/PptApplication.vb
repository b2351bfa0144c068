' Stand-in for Microsoft PowerPoint: the application behind CreateObject("PowerPoint.Application"),
' its presentations, language settings and command bars. It has no screen: windows, captions and
' commands are kept, not shown.
Namespace Microsoft.Office.Interop.PowerPoint

    <System.Runtime.InteropServices.ProgId("PowerPoint.Application")>
    Partial Public Class Application
        Private ukoncena As Boolean

        Public Sub New()
            Presentations = New Presentations(Me)
        End Sub

        Public Property Caption As String = "PowerPoint"
        Public Property Visible As Integer
        Public Property DisplayGridLines As Integer
        Public ReadOnly Property Presentations As Presentations
        Public ReadOnly Property LanguageSettings As New LanguageSettings
        Public ReadOnly Property CommandBars As New Microsoft.Office.Core.CommandBars

        ' PowerPoint 2013.
        Public ReadOnly Property Version As String
            Get
                Return "15.0"
            End Get
        End Property

        ' The windows of the open presentations; after Quit the application answers nothing more.
        Public ReadOnly Property Windows As DocumentWindows
            Get
                If ukoncena Then Throw New InvalidOperationException("The application has quit.")
                Return New DocumentWindows(Presentations.Seznam.Select(Function(p) p.Okno))
            End Get
        End Property

        Public Sub Quit()
            For Each p In Presentations.Seznam.ToList()
                p.Close()
            Next
            ukoncena = True
        End Sub
    End Class

    Partial Public Class Presentations
        Private ReadOnly aplikace As Application
        Friend ReadOnly Seznam As New List(Of Presentation)

        Friend Sub New(aplikace As Application)
            Me.aplikace = aplikace
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Seznam.Count
            End Get
        End Property

        ' The file must exist; the presentation opens empty, with one window.
        Public Function Open(FileName As String, Optional [ReadOnly] As Integer = 0) As Presentation
            If Not IO.File.Exists(FileName) Then Throw New IO.FileNotFoundException("The presentation was not found.", FileName)
            Dim p As New Presentation(aplikace, IO.Path.GetFileName(FileName.Replace("\"c, "/"c)))
            Seznam.Add(p)
            Return p
        End Function
    End Class

    Partial Public Class LanguageSettings
        ' Id: msoLanguageIDUI is 2. Every language is that of the user interface, the current UI
        ' culture.
        Public ReadOnly Property LanguageID(Id As Integer) As Integer
            Get
                Return Globalization.CultureInfo.CurrentUICulture.LCID
            End Get
        End Property
    End Class

End Namespace

Namespace Microsoft.Office.Core

    ' The command bars by name, and the controls found by ID. Executing a control toggles its
    ' state; what the command does on the screen is not done.
    Partial Public Class CommandBars
        Private ReadOnly listy As New Dictionary(Of String, CommandBar)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly ovladace As New Dictionary(Of Integer, CommandBarControl)

        Default Public ReadOnly Property Item(Index As Object) As CommandBar
            Get
                Dim nazev = CStr(Index)
                If Not listy.ContainsKey(nazev) Then listy(nazev) = New CommandBar
                Return listy(nazev)
            End Get
        End Property

        Public Function FindControl(Id As Integer) As CommandBarControl
            If Not ovladace.ContainsKey(Id) Then ovladace(Id) = New CommandBarControl
            Return ovladace(Id)
        End Function

        Public Sub ExecuteMso(idMso As String)
        End Sub
    End Class

    Partial Public Class CommandBar
        Public Property Visible As Integer
    End Class

    Partial Public Class CommandBarControl
        ' msoButtonUp (0) until executed, then msoButtonDown (-1), and back.
        Public Property State As Integer
        Public Property ListIndex As Integer

        Public Sub Execute()
            State = If(State = 0, -1, 0)
        End Sub
    End Class

End Namespace
