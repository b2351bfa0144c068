' Stand-in for Microsoft PowerPoint: the animations of a slide or master (TimeLine, MainSequence,
' Effect with its Timing, EffectParameters and EffectInformation). It keeps the effects the code adds, each with the
' shape it animates; it plays nothing, and a deleted shape takes its effects with it.
Namespace Microsoft.Office.Interop.PowerPoint

    Partial Public Class Slide
        Private _timeLine As TimeLine

        Public ReadOnly Property TimeLine As TimeLine
            Get
                If _timeLine Is Nothing Then _timeLine = New TimeLine(Shapes)
                Return _timeLine
            End Get
        End Property
    End Class

    Partial Public Class Master
        Private _timeLine As TimeLine

        Public ReadOnly Property TimeLine As TimeLine
            Get
                If _timeLine Is Nothing Then _timeLine = New TimeLine(Shapes)
                Return _timeLine
            End Get
        End Property
    End Class

    Public Class TimeLine
        Public ReadOnly Property MainSequence As Sequence

        Friend Sub New(tvary As Shapes)
            MainSequence = New Sequence(tvary)
        End Sub
    End Class

    ' The effects in the order they play.
    Public Class Sequence
        ' The shapes of the slide or master the sequence belongs to.
        Private ReadOnly tvary As Shapes
        Friend ReadOnly Seznam As New List(Of Effect)

        Friend Sub New(tvary As Shapes)
            Me.tvary = tvary
        End Sub

        ' Drops the effects of shapes that are no longer on the slide.
        Private Sub Uklid()
            Seznam.RemoveAll(Function(e) Not tvary.Seznam.Contains(e.Shape))
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Uklid()
                Return Seznam.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As Effect
            Get
                Uklid()
                Return Seznam(Index - 1)
            End Get
        End Property

        ' One effect is added at the end, also when Level builds the text by paragraphs.
        Public Function AddEffect(Shape As Shape, effectId As Integer, Optional Level As Integer = 0) As Effect
            Uklid()
            Dim e As New Effect(Me, Shape, effectId)
            e.EffectInformation.BuildByLevelEffect = Level
            Seznam.Add(e)
            Return e
        End Function

        ' The effect now plays by the text unit given.
        Public Function ConvertToTextUnitEffect(Effect As Effect, unitEffect As Integer) As Effect
            Effect.EffectInformation.TextUnitEffect = unitEffect
            Return Effect
        End Function

        ' Copies the effects of another sequence onto the shapes at the same places in tvary
        ' (a copied slide).
        Friend Sub KopirujZ(zdroj As Sequence, zdrojoveTvary As Shapes)
            zdroj.Uklid()
            For Each e In zdroj.Seznam
                Dim kopie As New Effect(Me, tvary.Seznam(zdrojoveTvary.Seznam.IndexOf(e.Shape)), e.EffectType)
                kopie.Timing.Duration = e.Timing.Duration
                kopie.Timing.TriggerType = e.Timing.TriggerType
                kopie.Timing.TriggerDelayTime = e.Timing.TriggerDelayTime
                kopie.EffectParameters.Direction = e.EffectParameters.Direction
                kopie.EffectInformation.BuildByLevelEffect = e.EffectInformation.BuildByLevelEffect
                kopie.EffectInformation.TextUnitEffect = e.EffectInformation.TextUnitEffect
                kopie.Exit = e.Exit
                Seznam.Add(kopie)
            Next
        End Sub
    End Class

    Public Class Effect
        Private ReadOnly sekvence As Sequence

        Friend Sub New(sekvence As Sequence, tvar As Shape, typ As Integer)
            Me.sekvence = sekvence
            Shape = tvar
            EffectType = typ
        End Sub

        Public ReadOnly Property Shape As Shape
        Public ReadOnly Property EffectType As Integer
        Public ReadOnly Property Timing As New Timing
        Public ReadOnly Property EffectParameters As New EffectParameters
        Public ReadOnly Property EffectInformation As New EffectInformation
        ' msoTrue (-1) for an exit effect.
        Public Property [Exit] As Integer

        Public Sub Delete()
            sekvence.Seznam.Remove(Me)
        End Sub

        Public Sub MoveTo(toPos As Integer)
            sekvence.Seznam.Remove(Me)
            sekvence.Seznam.Insert(toPos - 1, Me)
        End Sub
    End Class

    Public Class Timing
        Public Property Duration As Single
        ' msoAnimTriggerOnPageClick, as AddEffect gives it.
        Public Property TriggerType As Integer = 1
        Public Property TriggerDelayTime As Single
    End Class

    Public Class EffectParameters
        Public Property Direction As Integer
    End Class

    ' The text level the effect builds by (AddEffect's Level, msoAnimateLevelNone = 0 without one)
    ' and its text unit (msoAnimTextUnitEffectByParagraph = 0 until converted).
    Public Class EffectInformation
        Public Property BuildByLevelEffect As Integer
        Public Property TextUnitEffect As Integer
    End Class

End Namespace
