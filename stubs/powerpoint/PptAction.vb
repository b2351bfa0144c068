' Stand-in for Microsoft PowerPoint: action settings of shapes and of text (ActionSettings,
' ActionSetting, Hyperlink, SoundEffect) and the hyperlinks of a slide. Writing a hyperlink's
' address makes the action a hyperlink; nothing is followed or played.
Namespace Microsoft.Office.Interop.PowerPoint

    Partial Public Class Shape
        Private _actionSettings As ActionSettings
        ' The action settings of parts of the shape's text, each over its characters.
        Friend ReadOnly AkceTextu As New List(Of ActionSettings)

        Public ReadOnly Property ActionSettings As ActionSettings
            Get
                If _actionSettings Is Nothing Then _actionSettings = New ActionSettings(0, 0, Nothing)
                Return _actionSettings
            End Get
        End Property

        ' Every action setting of the shape and its text, in order.
        Friend Iterator Function VsechnyAkce() As IEnumerable(Of ActionSetting)
            Dim sady As New List(Of ActionSettings)(AkceTextu)
            If _actionSettings IsNot Nothing Then sady.Insert(0, _actionSettings)
            For Each sada In sady
                For Each a In sada.Seznam
                    Yield a
                Next
            Next
        End Function

        ' The action settings over characters start .. start + delka - 1 of the text: those of the
        ' smallest part that holds them, or new ones for just these characters, kept once written.
        Friend Function AkceTextuPro(start As Integer, delka As Integer) As ActionSettings
            Dim nalezene = AkceTextu.Where(Function(a) a.Start <= start AndAlso a.Start + a.Delka >= start + delka).OrderBy(Function(a) a.Delka).FirstOrDefault()
            If nalezene IsNot Nothing Then Return nalezene
            Dim nove As ActionSettings = Nothing
            nove = New ActionSettings(start, delka, Sub() If Not AkceTextu.Contains(nove) Then AkceTextu.Add(nove))
            Return nove
        End Function
    End Class

    Partial Public Class TextRange
        ' Kept with the shape for these characters.
        Public ReadOnly Property ActionSettings As ActionSettings
            Get
                Return Ramec.Tvar.AkceTextuPro(Zacatek, Delka)
            End Get
        End Property
    End Class

    Partial Public Class Slide
        ' The hyperlinks of the slide's shapes and texts.
        Public ReadOnly Property Hyperlinks As Hyperlinks
            Get
                Dim odkazy = Shapes.Seznam.SelectMany(Function(s) s.VsechnyAkce()).Where(Function(a) a.Action = 7).Select(Function(a) a.Hyperlink)
                Return New Hyperlinks(odkazy.ToList())
            End Get
        End Property
    End Class

    Public Class Hyperlinks
        Inherits Polozky(Of Hyperlink)

        Friend Sub New(seznam As List(Of Hyperlink))
            MyBase.New(seznam)
        End Sub
    End Class

    ' Item 1 acts on a mouse click (ppMouseClick), item 2 on the mouse passing over (ppMouseOver).
    Public Class ActionSettings
        Inherits Polozky(Of ActionSetting)
        Friend ReadOnly Start As Integer
        Friend ReadOnly Delka As Integer
        ' Called when one of the settings is written (keeps the settings of a text part).
        Friend ReadOnly Zapsano As Action

        Friend Sub New(start As Integer, delka As Integer, zapsano As Action)
            Me.Start = start
            Me.Delka = delka
            Me.Zapsano = zapsano
            Seznam.AddRange({New ActionSetting(Me), New ActionSetting(Me)})
        End Sub
    End Class

    Public Class ActionSetting
        Private ReadOnly sada As ActionSettings
        Private _action, _animateAction, zvuk As Integer

        Friend Sub New(sada As ActionSettings)
            Me.sada = sada
            Hyperlink = New Hyperlink(Me)
            SoundEffect = New SoundEffect(Function() zvuk, Sub(v)
                                                                 zvuk = v
                                                                 sada.Zapsano?.Invoke()
                                                             End Sub)
        End Sub

        ' ppActionNone until set; ppActionHyperlink (7) once a hyperlink address is written.
        Public Property Action As Integer
            Get
                Return _action
            End Get
            Set(value As Integer)
                _action = value
                sada.Zapsano?.Invoke()
            End Set
        End Property

        Public Property AnimateAction As Integer
            Get
                Return _animateAction
            End Get
            Set(value As Integer)
                _animateAction = value
                sada.Zapsano?.Invoke()
            End Set
        End Property

        Public ReadOnly Property Hyperlink As Hyperlink
        Public ReadOnly Property SoundEffect As SoundEffect
    End Class

    Public Class Hyperlink
        Private ReadOnly akce As ActionSetting
        Private _address As String = ""
        Private _subAddress As String = ""

        Friend Sub New(akce As ActionSetting)
            Me.akce = akce
        End Sub

        Public Property Address As String
            Get
                Return _address
            End Get
            Set(value As String)
                _address = value
                akce.Action = 7
            End Set
        End Property

        Public Property SubAddress As String
            Get
                Return _subAddress
            End Get
            Set(value As String)
                _subAddress = value
                akce.Action = 7
            End Set
        End Property

        Public Property ScreenTip As String = ""
        Public Property TextToDisplay As String = ""

        ' Removes the link: the action returns to ppActionNone.
        Public Sub Delete()
            _address = ""
            _subAddress = ""
            ScreenTip = ""
            TextToDisplay = ""
            akce.Action = 0
        End Sub
    End Class

    ' The sound of an action or a transition, kept where its owner keeps it.
    Public Class SoundEffect
        Private ReadOnly cti As Func(Of Integer)
        Private ReadOnly zapis As Action(Of Integer)

        Friend Sub New(cti As Func(Of Integer), zapis As Action(Of Integer))
            Me.cti = cti
            Me.zapis = zapis
        End Sub

        ' ppSoundNone until set.
        Public Property Type As Integer
            Get
                Return cti()
            End Get
            Set(value As Integer)
                zapis(value)
            End Set
        End Property
    End Class

End Namespace
