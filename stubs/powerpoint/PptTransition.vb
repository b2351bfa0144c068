' Stand-in for Microsoft PowerPoint: slide transitions (SlideShowTransition) of one slide or of a
' slide range. A range writes to all its slides and reads their common value, or -2 (mixed) when
' they differ; nothing is played.
Namespace Microsoft.Office.Interop.PowerPoint

    Partial Public Class Slide
        ' The transition values written to this slide, by property name.
        Friend ReadOnly Prechod As New Dictionary(Of String, Object)

        Public ReadOnly Property SlideShowTransition As SlideShowTransition
            Get
                Return New SlideShowTransition({Me})
            End Get
        End Property

        ' Takes over the animations and the transition of the slide this one is a copy of; the
        ' shapes must already be copied in the same order.
        Friend Sub KopirujDoplnkyZ(zdroj As Slide)
            TimeLine.MainSequence.KopirujZ(zdroj.TimeLine.MainSequence, zdroj.Shapes)
            For Each p In zdroj.Prechod
                Prechod(p.Key) = p.Value
            Next
        End Sub
    End Class

    Partial Public Class SlideRange
        Public ReadOnly Property SlideShowTransition As SlideShowTransition
            Get
                Return New SlideShowTransition(Seznam)
            End Get
        End Property
    End Class

    Public Class SlideShowTransition
        Private ReadOnly snimky As IEnumerable(Of Slide)

        Friend Sub New(snimky As IEnumerable(Of Slide))
            Me.snimky = snimky
        End Sub

        ' The common value of the slides, -2 when they differ.
        Private Function Cti(nazev As String, vychozi As Object) As Object
            Dim hodnoty = snimky.Select(Function(s) If(s.Prechod.ContainsKey(nazev), s.Prechod(nazev), vychozi)).Distinct().ToList()
            Return If(hodnoty.Count = 1, hodnoty(0), -2)
        End Function

        Private Sub Zapis(nazev As String, hodnota As Object)
            For Each s In snimky
                s.Prechod(nazev) = hodnota
            Next
        End Sub

        ' ppEffectNone until set.
        Public Property EntryEffect As Integer
            Get
                Return CInt(Cti("EntryEffect", 0))
            End Get
            Set(value As Integer)
                Zapis("EntryEffect", value)
            End Set
        End Property

        Public Property AdvanceOnClick As Integer
            Get
                Return CInt(Cti("AdvanceOnClick", -1))
            End Get
            Set(value As Integer)
                Zapis("AdvanceOnClick", value)
            End Set
        End Property

        Public Property AdvanceOnTime As Integer
            Get
                Return CInt(Cti("AdvanceOnTime", 0))
            End Get
            Set(value As Integer)
                Zapis("AdvanceOnTime", value)
            End Set
        End Property

        Public Property AdvanceTime As Single
            Get
                Return CSng(Cti("AdvanceTime", 0.0F))
            End Get
            Set(value As Single)
                Zapis("AdvanceTime", value)
            End Set
        End Property

        Public Property Hidden As Integer
            Get
                Return CInt(Cti("Hidden", 0))
            End Get
            Set(value As Integer)
                Zapis("Hidden", value)
            End Set
        End Property

        Public ReadOnly Property SoundEffect As SoundEffect
            Get
                Return New SoundEffect(Function() CInt(Cti("SoundEffect.Type", 0)), Sub(v) Zapis("SoundEffect.Type", v))
            End Get
        End Property
    End Class

End Namespace
