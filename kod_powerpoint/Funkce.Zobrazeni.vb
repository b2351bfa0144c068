Partial Module Funkce

    ''' <summary>
    ''' Shows slide snimek (1-based) in the first window and selects it there, in whatever view the
    ''' window has; the view itself is left as it is. A slide that cannot be shown is skipped
    ''' silently, so the steps that follow in the caller still run.
    ''' </summary>
    Public Sub prejdi_na_snimek(ByVal snimek As Integer, ByVal mojepres As Object)
        Try
            mojepres.Windows(1).View.GotoSlide(snimek)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' True while a slide show of the presentation is running. SlideShowWindow can be read only
    ''' then; otherwise the read throws and the answer is False.
    ''' </summary>
    Public Function zjisti_zda_bezi_prezentace(ByVal mojepres As Object) As Boolean
        Try
            Dim pozice As Integer = mojepres.SlideShowWindow.View.CurrentShowPosition
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the presentation has exactly ct_poc_snim slides and slide ct_pozad_snim has the
    ''' layout ct_celk_snim (a ppLayout value, e.g. 12 blank, 16 object). With another slide count
    ''' the layout is not read.
    ''' </summary>
    Public Function Kontrola_pocet_snimku(ByVal ct_poc_snim As Integer, ByVal ct_pozad_snim As Integer, ByVal ct_celk_snim As Integer, ByVal mojepres As Object) As Boolean
        If mojepres.Slides.Count <> ct_poc_snim Then Return False
        Return mojepres.Slides(ct_pozad_snim).Layout = ct_celk_snim
    End Function

    ''' <summary>
    ''' Compares text read from PowerPoint with the expected text, ignoring case and white space
    ''' around and between words: paragraph ends (vbCr), line breaks (Chr(11)), tabs and
    ''' non-breaking spaces count as one space. "Užitková voda" & vbCr matches "užitková voda".
    ''' </summary>
    Public Function Porovnej(ByVal text As String, ByVal vzor As String) As Boolean
        Return UpravText(text) = UpravText(vzor)
    End Function

    Private Function UpravText(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Dim slova() As String = text.Split(New Char() {" "c, ControlChars.Cr, ControlChars.Lf, ControlChars.Tab, ChrW(11), ChrW(160)}, StringSplitOptions.RemoveEmptyEntries)
        Return String.Join(" ", slova).ToLower()
    End Function

    ''' <summary>
    ''' The Left that centres shape objekt of slide snimek horizontally on the slide, moved by
    ''' posun points. For a 960-point wide slide and a 200-point wide shape it is 380 + posun.
    ''' </summary>
    Public Function najdi_stred_x(ByVal snimek As Integer, ByVal objekt As Integer, ByVal posun As Double, ByVal mojepres As Object) As Double
        Return (mojepres.PageSetup.SlideWidth - mojepres.Slides(snimek).Shapes(objekt).Width) / 2 + posun
    End Function

    ''' <summary>
    ''' The Top that centres shape objekt of slide snimek vertically on the slide, moved by posun
    ''' points. For a 540-point high slide and an 80-point high shape it is 230 + posun.
    ''' </summary>
    Public Function najdi_stred_y(ByVal snimek As Integer, ByVal objekt As Integer, ByVal posun As Double, ByVal mojepres As Object) As Double
        Return (mojepres.PageSetup.SlideHeight - mojepres.Slides(snimek).Shapes(objekt).Height) / 2 + posun
    End Function

    ''' <summary>
    ''' True when the first window shows the view zobrazeni (a PpViewType value). Normal view holds
    ''' the slide pane and the thumbnails, so it also counts as ppViewSlide and ppViewThumbnails.
    ''' </summary>
    Public Function over_zobrazeni(ByVal mojepres As Object, ByVal zobrazeni As Integer) As Boolean
        Dim aktualni As Integer = mojepres.Windows(1).ViewType
        If aktualni = zobrazeni Then Return True
        Return aktualni = ppViewNormal And (zobrazeni = ppViewSlide Or zobrazeni = ppViewThumbnails)
    End Function

    ''' <summary>
    ''' Switches the first window to the slide master view.
    ''' </summary>
    Public Sub SelectMasterSlide(ByVal mojepres As Object)
        mojepres.Windows(1).ViewType = ppViewSlideMaster
    End Sub

    ''' <summary>
    ''' Switches to the slide master view and selects layout rozlozeni, a 1-based position in the
    ''' CustomLayouts of the first design's master.
    ''' </summary>
    Public Sub SelectSlideLayout(ByVal mojepres As Object, ByVal rozlozeni As Integer)
        mojepres.Windows(1).ViewType = ppViewSlideMaster
        mojepres.Designs(1).SlideMaster.CustomLayouts(rozlozeni).Select()
    End Sub

    ''' <summary>
    ''' Shows the outline of the slides' text (the Outline tab of the normal view).
    ''' </summary>
    Public Sub SetOutlineTab(ByVal mojepres As Object)
        mojepres.Windows(1).ViewType = ppViewOutline
    End Sub

    ''' <summary>
    ''' Shows the slide thumbnails (the Slides tab of the normal view).
    ''' </summary>
    Public Sub SetSlideTab(ByVal mojepres As Object)
        mojepres.Windows(1).ViewType = ppViewThumbnails
    End Sub

    ''' <summary>
    ''' True when shape objekt of slide snimek has at least one effect in the main sequence and every
    ''' one of them has EffectType typ and Direction smer, and, when uroven is given, is built by
    ''' that text level. An effect added by text level can give one effect per paragraph, so all of
    ''' them are read.
    ''' </summary>
    Public Function OverAnimace(ByVal mojepres As Object, ByVal snimek As Integer, ByVal objekt As Integer, ByVal typ As Integer, ByVal smer As Integer, Optional ByVal uroven As Object = Nothing) As Boolean
        Dim animace As Object = NajdiAnimace(mojepres, snimek, objekt)
        If animace.count = 0 Then Return False
        For Each j As Integer In animace
            With mojepres.Slides(snimek).TimeLine.MainSequence(j)
                If .EffectType <> typ Or .EffectParameters.Direction <> smer Then Return False
                If uroven IsNot Nothing Then
                    If .EffectInformation.BuildByLevelEffect <> uroven Then Return False
                End If
            End With
        Next
        Return True
    End Function

End Module
