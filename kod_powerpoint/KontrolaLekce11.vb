''' <summary>
''' Checks one numbered task against an open PowerPoint presentation passed late-bound as Object,
''' and returns "Ano" when the presentation meets that task's condition and an empty string
''' otherwise. Tasks 1–3 and 5–6 find shapes on slide 3 and resolve their animation indices into the
''' slide's main timeline sequence. The other tasks read the slide transitions, the view type of the
''' first window, or whether a slide show is running. Any error raised while reading the
''' presentation is swallowed, and the result stays empty.
''' </summary>
Module KontrolaLekce11
    Public Function Kontrola11(CisloUkolu As Integer, mojepres As Object) As String
        ' The empty default is the "not met" result. Every branch writes "Ano" only as its last
        ' step, so an exception leaves this value in place.
        Kontrola11 = ""
        ' COM calls fail on missing slides, windows or indices, for example a presentation with
        ' fewer than three slides. The empty Catch turns these failures into a plain "not met"
        ' answer.
        Try
            Select Case CisloUkolu
                Case 1

                    ' Oval autoshapes on slide 3 are collected first, so the text search below
                    ' only looks among those shapes.
                    Dim tvary = kod_powerpoint.Funkce.NajdiObjektyAutoShape(mojepres, 3, msoAutoShape, msoShapeOval)
                    ' A non-negative value is the shape's position in tvary. The check on the next
                    ' line treats a negative value as "no oval with this text".
                    Dim pozice = NajdiObjektPodleTextu(mojepres, 3, tvary, "Okysličená voda")
                    If pozice >= 0 Then
                        ' The shape must carry exactly one animation, so a second effect on the
                        ' same oval fails the task even if it is a fade.
                        Dim animace = kod_powerpoint.Funkce.NajdiAnimace(mojepres, 3, tvary(pozice))
                        If animace.count = 1 Then

                            ' The entries in animace act as indices into MainSequence, so animace2
                            ' is the effect object itself.
                            Dim animace2 = mojepres.Slides(3).TimeLine.MainSequence(animace(0))
                            If animace2.EffectType = msoAnimEffectFade Then
                                Kontrola11 = "Ano"
                            End If

                        End If
                    End If

                Case 2

                    Dim tvary = NajdiObjektyAutoShape(mojepres, 3, msoAutoShape, msoShapeOval)
                    Dim pozice = NajdiObjektPodleTextu(mojepres, 3, tvary, "Okysličená voda")


                    If pozice >= 0 Then
                        Dim animace = NajdiAnimace(mojepres, 3, tvary(pozice))
                        If animace.count = 1 Then

                            Dim animace2 = mojepres.Slides(3).TimeLine.MainSequence(animace(0))

                            If animace2.EffectType = msoAnimEffectFade Then
                                ' VB `And` evaluates both sides. The delay must equal exactly 2
                                ' after the previous effect, so 2.5 fails.
                                If (animace2.Timing.TriggerType = msoAnimTriggerAfterPrevious) And (animace2.Timing.TriggerDelayTime = 2) Then
                                    Kontrola11 = "Ano"
                                End If
                            End If

                        End If
                    End If

                Case 3
                    Dim tvary = NajdiObjektyAutoShape(mojepres, 3, msoAutoShape, msoShapeOval)
                    Dim pozice = NajdiObjektPodleTextu(mojepres, 3, tvary, "Limonády")

                    If pozice >= 0 Then
                        Dim animace = NajdiAnimace(mojepres, 3, tvary(pozice))
                        If animace.count = 1 Then

                            Dim animace2 = mojepres.Slides(3).TimeLine.MainSequence(animace(0))
                            If animace2.EffectType = msoAnimEffectFade Then
                                Kontrola11 = "Ano"
                            End If

                        End If
                    End If

                Case 4
                    ' Task 4 passes only when over_zobrazeni reports the slide view.
                    If over_zobrazeni(mojepres, ppViewSlide) Then

                        Kontrola11 = "Ano"
                    End If

                Case 5
                    ' Only the first striped right arrow on slide 3 is checked. Any further ones
                    ' are ignored.
                    Dim tvary = NajdiObjektyAutoShape(mojepres, 3, msoAutoShape, msoShapeStripedRightArrow)
                    If tvary.count >= 1 Then


                        Dim animace = NajdiAnimace(mojepres, 3, tvary(0))
                        ' The three effects are matched by position: grow-and-turn first, then the
                        ' turn-down path, then an Appear used as an exit effect.
                        If animace.count = 3 Then

                            With mojepres.Slides(3).TimeLine
                                If .MainSequence(animace(0)).EffectType = msoAnimEffectGrowAndTurn Then
                                    If .MainSequence(animace(1)).EffectType = msoAnimEffectPathTurnDown Then
                                        If (.MainSequence(animace(2)).EffectType = msoAnimEffectAppear) And (.MainSequence(animace(2)).Exit = True) Then
                                            Kontrola11 = "Ano"
                                        End If
                                    End If
                                End If
                            End With

                        End If
                    End If


                Case 6
                    Dim tvary = NajdiObjektyAutoShape(mojepres, 3, msoAutoShape, msoShapeStripedRightArrow)
                    If tvary.count >= 1 Then
                        Dim animace = NajdiAnimace(mojepres, 3, tvary(0))
                        If animace.count = 3 Then

                            With mojepres.Slides(3).TimeLine
                                ' Task 6 repeats task 5 and also requires every effect to start
                                ' after the previous one with zero delay.
                                If (.MainSequence(animace(0)).EffectType = msoAnimEffectGrowAndTurn) And (.MainSequence(animace(0)).Timing.TriggerType = msoAnimTriggerAfterPrevious) And (.MainSequence(animace(0)).Timing.TriggerDelayTime = 0) Then
                                    If (.MainSequence(animace(1)).EffectType = msoAnimEffectPathTurnDown) And (.MainSequence(animace(1)).Timing.TriggerType = msoAnimTriggerAfterPrevious) And (.MainSequence(animace(1)).Timing.TriggerDelayTime = 0) Then
                                        If (.MainSequence(animace(2)).EffectType = msoAnimEffectAppear) And (.MainSequence(animace(2)).Timing.TriggerType = msoAnimTriggerAfterPrevious) And (.MainSequence(animace(2)).Timing.TriggerDelayTime = 0) And (.MainSequence(animace(2)).Exit = True) Then
                                            Kontrola11 = "Ano"
                                        End If
                                    End If
                                End If
                            End With

                        End If
                    End If
                Case 7
                    ' Tasks 7, 15 and 20 share one condition: a slide show of this presentation is
                    ' running.
                    If zjisti_zda_bezi_prezentace(mojepres) Then
                        Kontrola11 = "Ano"
                    End If


                Case 8
                    ' Only the first document window is inspected.
                    If (mojepres.Windows(1).ViewType = ppViewSlideSorter) Then Kontrola11 = "Ano"
                Case 9
                    ' Over the whole slide range the transition reads as mixed only when the
                    ' slides differ. Slide 3 must therefore have Cover Left while some other slide
                    ' does not.
                    If (mojepres.Slides(3).SlideShowTransition.EntryEffect = ppEffectCoverLeft) And (mojepres.Slides.Range.SlideShowTransition.EntryEffect = ppEffectMixed) Then Kontrola11 = "Ano"

                Case 10
                    If (mojepres.Slides(3).SlideShowTransition.EntryEffect = ppEffectCoverRight) And (mojepres.Slides.Range.SlideShowTransition.EntryEffect = ppEffectMixed) Then Kontrola11 = "Ano"
                Case 11
                    If (mojepres.Windows(1).ViewType = ppViewNormal) Then Kontrola11 = "Ano"
                Case 12
                    ' Converting to Decimal compares the automatic advance time exactly. 12.0
                    ' seconds passes and 12.5 fails.
                    If ((mojepres.Slides(3).SlideShowTransition.EntryEffect = ppEffectCoverRight) And (mojepres.Slides.Range.SlideShowTransition.EntryEffect = ppEffectMixed)) And (mojepres.Slides(3).SlideShowTransition.AdvanceOnTime = True) And (Convert.ToDecimal(mojepres.Slides(3).SlideShowTransition.AdvanceTime) = 12) Then Kontrola11 = "Ano"

                Case 13
                    If ((mojepres.Slides(1).SlideShowTransition.EntryEffect = ppEffectCoverDown) And (mojepres.Slides(2).SlideShowTransition.EntryEffect = ppEffectCoverDown) And (mojepres.Slides.Range.SlideShowTransition.EntryEffect = ppEffectMixed)) Then Kontrola11 = "Ano"
                Case 14
                    ' Slide 1 must advance on its own after exactly 5 seconds, and slide 2 must
                    ' not advance on time.
                    If ((mojepres.Slides(1).SlideShowTransition.EntryEffect = ppEffectCoverDown) And (mojepres.Slides(1).SlideShowTransition.AdvanceOnTime = True) And (mojepres.Slides(2).SlideShowTransition.AdvanceOnTime = False) And (Convert.ToDecimal(mojepres.Slides(1).SlideShowTransition.AdvanceTime) = 5) And (mojepres.Slides.Range.SlideShowTransition.EntryEffect = ppEffectMixed)) Then Kontrola11 = "Ano"
                Case 15
                    If zjisti_zda_bezi_prezentace(mojepres) Then
                        Kontrola11 = "Ano"
                    End If

                Case 16
                    If ((mojepres.Slides(2).SlideShowTransition.EntryEffect = ppEffectNone) And (mojepres.Slides.Range.SlideShowTransition.EntryEffect = ppEffectMixed)) Then Kontrola11 = "Ano"
                Case 17
                    If (mojepres.Slides.Range.SlideShowTransition.EntryEffect = ppEffectFadeSmoothly) Then Kontrola11 = "Ano"


                Case 18
                    With mojepres.Slides.Range.SlideShowTransition
                        ' Read over the whole range, 0 means the option is off on every slide. A
                        ' mix of settings gives a different value and fails.
                        If ((.AdvanceOnClick = 0) And (.AdvanceOnTime = 0)) Then Kontrola11 = "Ano"
                    End With
                Case 19
                    ' -1 is the COM true value, so every slide must advance on time.
                    If (mojepres.Slides.Range.SlideShowTransition.AdvanceOnTime = -1) Then Kontrola11 = "Ano"
                Case 20
                    If zjisti_zda_bezi_prezentace(mojepres) Then
                        Kontrola11 = "Ano"
                    End If

                Case Else
                    ' Task numbers outside 1–20 return chyba instead of "Ano" or empty.
                    Kontrola11 = chyba
            End Select
        Catch

        End Try
    End Function

End Module
