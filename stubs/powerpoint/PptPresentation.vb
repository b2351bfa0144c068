' Stand-in for Microsoft PowerPoint: a presentation with its slides, window, slide show, master,
' layouts and color schemes, as the code reaches them late-bound. A presentation opens empty (the
' file's content is not read); it keeps what the code writes and gives it back.
Namespace Microsoft.Office.Interop.PowerPoint

    Partial Public Class Presentation
        Private ReadOnly _application As Application
        Private zavrena As Boolean
        ' The running slide show, if any.
        Friend Prehravani As SlideShowWindow
        Friend ReadOnly Okno As DocumentWindow
        Private Shared posledniSlideId As Integer = 255

        Friend Sub New(application As Application, nazev As String)
            _application = application
            Me.Nazev = nazev
            Slides = New Slides(Me)
            Okno = New DocumentWindow(Me)
            Designs = New Designs(Me)
            SlideShowSettings = New SlideShowSettings(Me)
        End Sub

        Friend Shared Function NoveSlideId() As Integer
            Return Threading.Interlocked.Increment(posledniSlideId)
        End Function

        ' A closed presentation answers nothing more, as a released COM object.
        Public ReadOnly Property Application As Application
            Get
                If zavrena Then Throw New InvalidOperationException("The presentation has been closed.")
                Return _application
            End Get
        End Property

        ' The file's name, as the window's title bar shows it.
        Friend ReadOnly Nazev As String
        Public ReadOnly Property Slides As Slides
        Public ReadOnly Property Designs As Designs
        Public ReadOnly Property PageSetup As New PageSetup
        Public ReadOnly Property SlideShowSettings As SlideShowSettings
        Public ReadOnly Property ColorSchemes As New ColorSchemes
        Public Property TemplateName As String = ""
        Public Property DisplayComments As Integer = -1
        Public Property SnapToGrid As Integer
        Public Property GridDistance As Single
        ' PowerPoint 2013 masters have no separate title master.
        Public ReadOnly Property HasTitleMaster As Integer

        Public ReadOnly Property Windows As DocumentWindows
            Get
                If zavrena Then Throw New InvalidOperationException("The presentation has been closed.")
                Return New DocumentWindows({Okno})
            End Get
        End Property

        Public ReadOnly Property SlideMaster As Master
            Get
                Return Designs(1).SlideMaster
            End Get
        End Property

        Public ReadOnly Property TitleMaster As Master
            Get
                Throw New InvalidOperationException("The presentation has no title master.")
            End Get
        End Property

        ' Fails while no slide show runs.
        Public ReadOnly Property SlideShowWindow As SlideShowWindow
            Get
                If Prehravani Is Nothing Then Throw New InvalidOperationException("No slide show is running.")
                Return Prehravani
            End Get
        End Property

        ' The template's name is its file's name; its content is not read.
        Public Sub ApplyTemplate(FileName As String)
            If Not IO.File.Exists(FileName) Then Throw New IO.FileNotFoundException("The template file was not found.", FileName)
            TemplateName = IO.Path.GetFileNameWithoutExtension(FileName.Replace("\"c, "/"c))
        End Sub

        Public Sub Close()
            Prehravani = Nothing
            zavrena = True
            _application.Presentations.Seznam.Remove(Me)
        End Sub
    End Class

    Partial Public Class PageSetup
        ' A new PowerPoint 2013 presentation: 16:9, 960 x 540 points, reported as custom (7).
        Public Property SlideWidth As Single = 960
        Public Property SlideHeight As Single = 540
        Public Property SlideSize As Integer = 7
    End Class

    Partial Public Class Slides
        Friend ReadOnly Parent As Presentation
        Friend ReadOnly Seznam As New List(Of Slide)

        Friend Sub New(parent As Presentation)
            Me.Parent = parent
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Seznam.Count
            End Get
        End Property

        ' Slide index; a slide the code reaches beyond the last one comes into being, with the
        ' title layout of a new presentation's first slide, as do those before it.
        Friend Function Snimek(index As Object) As Slide
            Dim i = CInt(index)
            If i < 1 Then Throw New ArgumentOutOfRangeException(NameOf(index))
            While Seznam.Count < i
                Seznam.Add(New Slide(Parent) With {.Layout = 1})
            End While
            Return Seznam(i - 1)
        End Function

        Public Function Add(Index As Integer, Layout As Integer) As Slide
            Dim s As New Slide(Parent) With {.Layout = Layout}
            Seznam.Insert(Index - 1, s)
            Return s
        End Function

        ' The file must exist; its slides are not read, so none is inserted.
        Public Function InsertFromFile(FileName As String, Index As Integer) As Integer
            If Not IO.File.Exists(FileName) Then Throw New IO.FileNotFoundException("The file was not found.", FileName)
            Return 0
        End Function

        ' All the slides.
        Public Function Range() As SlideRange
            Return New SlideRange(Seznam)
        End Function
    End Class

    Partial Public Class Slide
        Friend Parent As Presentation
        Public ReadOnly Property Shapes As Shapes

        Friend Sub New(parent As Presentation)
            Me.Parent = parent
            Shapes = New Shapes(Me)
            SlideID = Presentation.NoveSlideId()
        End Sub

        Friend ReadOnly Property SlideIndex As Integer
            Get
                Return Parent.Slides.Seznam.IndexOf(Me) + 1
            End Get
        End Property

        Public ReadOnly Property SlideID As Integer
        Public Property Layout As Integer
        Private _headersFooters As New HeadersFooters
        Private _colorScheme As New ColorScheme
        Public ReadOnly Property Comments As New Comments

        Public ReadOnly Property HeadersFooters As HeadersFooters
            Get
                Return _headersFooters
            End Get
        End Property

        Public ReadOnly Property ColorScheme As ColorScheme
            Get
                Return _colorScheme
            End Get
        End Property

        ' The copy comes right after the slide, with copies of its shapes (same IDs), animations
        ' and transition.
        Public Function Duplicate() As SlideRange
            Dim kopie As New Slide(Parent) With {.Layout = Layout, .CustomLayout = CustomLayout}
            kopie._headersFooters = Kopirovani.Zkopiruj(HeadersFooters)
            kopie._colorScheme = Kopirovani.Zkopiruj(ColorScheme)
            For Each s In Shapes.Seznam
                kopie.Shapes.Vloz(Kopirovani.Zkopiruj(s))
            Next
            kopie.KopirujDoplnkyZ(Me)
            Parent.Slides.Seznam.Insert(SlideIndex, kopie)
            Return New SlideRange({kopie})
        End Function

        Public Sub MoveTo(toPos As Integer)
            Dim seznam = Parent.Slides.Seznam
            If toPos < 1 OrElse toPos > seznam.Count Then Throw New ArgumentOutOfRangeException(NameOf(toPos))
            seznam.Remove(Me)
            seznam.Insert(toPos - 1, Me)
        End Sub

        Public Sub Delete()
            Parent.Slides.Seznam.Remove(Me)
        End Sub
    End Class

    ' Some slides, e.g. the selected one or all of them.
    Partial Public Class SlideRange
        Friend ReadOnly Seznam As List(Of Slide)

        Friend Sub New(snimky As IEnumerable(Of Slide))
            Seznam = snimky.ToList()
        End Sub

        ' The index of the first slide of the range.
        Public ReadOnly Property SlideIndex As Integer
            Get
                Return Seznam(0).SlideIndex
            End Get
        End Property
    End Class

    ' The count and the items, counted from 1, of a collection: its own list or one it shows.
    Public MustInherit Class Polozky(Of T)
        Friend ReadOnly Seznam As List(Of T)

        Friend Sub New(Optional seznam As List(Of T) = Nothing)
            Me.Seznam = If(seznam, New List(Of T))
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Seznam.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As T
            Get
                Return Seznam(Index - 1)
            End Get
        End Property
    End Class

    ' Comments are only counted; none is ever added.
    Partial Public Class Comments
        Inherits Polozky(Of Object)
    End Class

    Partial Public Class HeadersFooters
        Public ReadOnly Property DateAndTime As New HeaderFooter
        Public ReadOnly Property SlideNumber As New HeaderFooter
        Public ReadOnly Property Footer As New HeaderFooter
    End Class

    Partial Public Class HeaderFooter
        Public Property Visible As Integer
        Public Property Text As String = ""
        Public Property UseFormat As Integer
    End Class

    Partial Public Class Designs
        Inherits Polozky(Of Design)

        Friend Sub New(prezentace As Presentation)
            Seznam.Add(New Design(prezentace))
        End Sub
    End Class

    Partial Public Class Design
        Friend Sub New(prezentace As Presentation)
            SlideMaster = New Master(prezentace)
        End Sub

        Public ReadOnly Property SlideMaster As Master
    End Class

    ' A slide master: its shapes and layouts are those the code adds.
    Partial Public Class Master
        Friend ReadOnly Prezentace As Presentation

        Friend Sub New(prezentace As Presentation)
            Me.Prezentace = prezentace
            Shapes = New Shapes(Me)
            CustomLayouts = New CustomLayouts(Me)
        End Sub

        Public ReadOnly Property Shapes As Shapes
        Public ReadOnly Property CustomLayouts As CustomLayouts
        Public ReadOnly Property HeadersFooters As New HeadersFooters
        Public ReadOnly Property ColorScheme As New ColorScheme

        ' The master has the size of the slides.
        Public ReadOnly Property Width As Single
            Get
                Return Prezentace.PageSetup.SlideWidth
            End Get
        End Property

        Public ReadOnly Property Height As Single
            Get
                Return Prezentace.PageSetup.SlideHeight
            End Get
        End Property
    End Class

    Partial Public Class CustomLayouts
        Inherits Polozky(Of CustomLayout)
        Friend ReadOnly Master As Master

        Friend Sub New(master As Master)
            Me.Master = master
        End Sub

        ' A new layout holds no shapes.
        Public Function Add(Index As Integer) As CustomLayout
            Dim rozlozeni As New CustomLayout(Master)
            Seznam.Insert(Index - 1, rozlozeni)
            Return rozlozeni
        End Function
    End Class

    Partial Public Class CustomLayout
        Friend ReadOnly Master As Master

        Friend Sub New(master As Master)
            Me.Master = master
            Shapes = New Shapes(Me)
        End Sub

        Private _headersFooters As New HeadersFooters
        Public Property Name As String = ""
        Public ReadOnly Property Shapes As Shapes

        Public ReadOnly Property HeadersFooters As HeadersFooters
            Get
                Return _headersFooters
            End Get
        End Property

        Public Sub Delete()
            Master.CustomLayouts.Seznam.Remove(Me)
        End Sub

        ' Its 1-based position among the master's layouts.
        Public ReadOnly Property Index As Integer
            Get
                Return Master.CustomLayouts.Seznam.IndexOf(Me) + 1
            End Get
        End Property

        ' Selects the layout, which the slide master view then shows.
        Public Sub [Select]()
            Master.Prezentace.Okno.Rozlozeni = Me
        End Sub

        ' The copy, with copies of the shapes, comes right after the layout.
        Public Function Duplicate() As CustomLayout
            Dim kopie As New CustomLayout(Master) With {.Name = Name}
            kopie._headersFooters = Kopirovani.Zkopiruj(HeadersFooters)
            For Each s In Shapes.Seznam
                kopie.Shapes.Vloz(Kopirovani.Zkopiruj(s))
            Next
            Master.CustomLayouts.Seznam.Insert(Master.CustomLayouts.Seznam.IndexOf(Me) + 1, kopie)
            Return kopie
        End Function
    End Class

    ' Colors(n) by ppSchemeColor: 1 background ... 8 followed hyperlink.
    Partial Public Class ColorScheme
        Friend ReadOnly Barvy As New List(Of RGBColor) From {New RGBColor, New RGBColor, New RGBColor, New RGBColor, New RGBColor, New RGBColor, New RGBColor, New RGBColor}

        Default Public ReadOnly Property Colors(SchemeColor As Integer) As RGBColor
            Get
                Return Barvy(SchemeColor - 1)
            End Get
        End Property
    End Class

    Partial Public Class RGBColor
        Public Property RGB As Integer
    End Class

    Partial Public Class ColorSchemes
        Inherits Polozky(Of ColorScheme)

        ' Adds a copy of the scheme.
        Public Function Add(Scheme As ColorScheme) As ColorScheme
            Dim kopie = Kopirovani.Zkopiruj(Scheme)
            Seznam.Add(kopie)
            Return kopie
        End Function
    End Class

    Partial Public Class SlideShowSettings
        Private ReadOnly prezentace As Presentation

        Friend Sub New(prezentace As Presentation)
            Me.prezentace = prezentace
        End Sub

        Public Property ShowType As Integer = 1
        Public Property LoopUntilStopped As Integer
        Public Property ShowWithNarration As Integer = -1
        Public Property ShowWithAnimation As Integer = -1
        Public Property RangeType As Integer = 1
        Public ReadOnly Property PointerColor As New ColorFormat

        ' Starts the show at the first slide.
        Public Function Run() As SlideShowWindow
            prezentace.Prehravani = New SlideShowWindow(prezentace)
            Return prezentace.Prehravani
        End Function
    End Class

    Partial Public Class SlideShowWindow
        Friend Sub New(prezentace As Presentation)
            View = New SlideShowView(prezentace)
        End Sub

        Public ReadOnly Property View As SlideShowView
    End Class

    Partial Public Class SlideShowView
        Private ReadOnly prezentace As Presentation

        Friend Sub New(prezentace As Presentation)
            Me.prezentace = prezentace
            CurrentShowPosition = If(prezentace.Slides.Count > 0, 1, 0)
        End Sub

        Public ReadOnly Property CurrentShowPosition As Integer

        Public Sub GotoSlide(Index As Integer)
            If Index < 1 OrElse Index > prezentace.Slides.Count Then Throw New ArgumentOutOfRangeException(NameOf(Index))
            _CurrentShowPosition = Index
        End Sub

        ' Ends the show.
        Public Sub [Exit]()
            If prezentace.Prehravani IsNot Nothing AndAlso prezentace.Prehravani.View Is Me Then prezentace.Prehravani = Nothing
        End Sub
    End Class

    Partial Public Class DocumentWindows
        Inherits Polozky(Of DocumentWindow)

        Friend Sub New(okna As IEnumerable(Of DocumentWindow))
            MyBase.New(okna.ToList())
        End Sub
    End Class

    ' The window of a presentation: its view and what is selected in it.
    Partial Public Class DocumentWindow
        Friend ReadOnly Prezentace As Presentation
        Friend ReadOnly Oznaceni As Selection
        ' The layout last selected.
        Friend Rozlozeni As CustomLayout

        Friend Sub New(prezentace As Presentation)
            Me.Prezentace = prezentace
            Oznaceni = New Selection(Me)
            View = New View(Me)
        End Sub

        ' The presentation's name, as in the window's title bar.
        Public ReadOnly Property Caption As String
            Get
                Return Prezentace.Nazev
            End Get
        End Property

        ' ppViewNormal until set.
        Public Property ViewType As Integer = 9
        Public ReadOnly Property View As View

        Public ReadOnly Property Selection As Selection
            Get
                Return Oznaceni
            End Get
        End Property

        ' Brings the window forward; there is no screen, so nothing changes.
        Public Sub Activate()
        End Sub
    End Class

    Partial Public Class View
        Private ReadOnly okno As DocumentWindow

        Friend Sub New(okno As DocumentWindow)
            Me.okno = okno
        End Sub

        Public Property DisplaySlideMiniature As Integer

        ' In the slide master view (2) the layout last selected, else the slide shown.
        Public ReadOnly Property Slide As Object
            Get
                If okno.ViewType = 2 Then Return okno.Rozlozeni
                Return okno.Oznaceni.Snimek
            End Get
        End Property

        ' Shows and selects the slide, which must exist.
        Public Sub GotoSlide(Index As Integer)
            Dim snimky = okno.Prezentace.Slides.Seznam
            If Index < 1 OrElse Index > snimky.Count Then Throw New ArgumentOutOfRangeException(NameOf(Index))
            okno.Oznaceni.Snimek = snimky(Index - 1)
            okno.Oznaceni.Tvary.Clear()
        End Sub
    End Class

    ' The slide shown in the window and the shapes selected on it.
    Partial Public Class Selection
        Private ReadOnly okno As DocumentWindow
        Private _snimek As Slide
        Friend ReadOnly Tvary As New List(Of Shape)

        Friend Sub New(okno As DocumentWindow)
            Me.okno = okno
        End Sub

        ' The shown slide; the first one until another is shown or when it was deleted.
        Friend Property Snimek As Slide
            Get
                Dim snimky = okno.Prezentace.Slides.Seznam
                If _snimek Is Nothing OrElse Not snimky.Contains(_snimek) Then Return snimky.FirstOrDefault()
                Return _snimek
            End Get
            Set(value As Slide)
                _snimek = value
            End Set
        End Property

        Friend Sub Oznac(vybrane As IEnumerable(Of Shape), nahradit As Boolean)
            Dim nove = vybrane.ToList()
            If nahradit Then Tvary.Clear()
            Tvary.AddRange(nove.Where(Function(s) Not Tvary.Contains(s)).ToList())
            If TypeOf nove(0).Parent Is Slide Then _snimek = DirectCast(nove(0).Parent, Slide)
        End Sub

        Public ReadOnly Property SlideRange As SlideRange
            Get
                If Snimek Is Nothing Then Throw New InvalidOperationException("No slide is selected.")
                Return New SlideRange({Snimek})
            End Get
        End Property

        Public ReadOnly Property ShapeRange As ShapeRange
            Get
                Dim zbyle = Tvary.Where(Function(s) s.Kolekce IsNot Nothing AndAlso s.Kolekce.Seznam.Contains(s)).ToList()
                If zbyle.Count = 0 Then Throw New InvalidOperationException("No shape is selected.")
                Return New ShapeRange(zbyle)
            End Get
        End Property
    End Class

End Namespace
