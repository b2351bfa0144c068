Module ProvedLekci11
    ''' <summary>
    ''' Applies the stored solution for exercise CisloUkolu to presentation mojepres. A number with
    ''' no matching case changes nothing. Most cases end by showing the changed slide.
    ''' </summary>
    Public Sub Proved11(ByVal CisloUkolu As Integer, ByVal mojepres As Object)

        ' Every case runs inside this one Try with an empty Catch, so any COM error ends the sub
        ' silently. Steps of that case already done stay applied, and the rest are skipped.
        Try

            Select Case CisloUkolu

                Case 1
                    'ukol: 426-11
                    'Pro prvek "Okysličená voda" nastavte časování efektů tak, aby se spouštěl po kliknutí myši.
                    Dim tvary As Object
                    Dim okyslicena As Object
                    Dim animace1 As Object
                    tvary = NajdiObjektyAutoShape(mojepres, 3, msoAutoShape, msoShapeOval)
                    okyslicena = NajdiObjektPodleTextu(mojepres, 3, tvary, "Okysličená voda")
                    animace1 = NajdiAnimace(mojepres, 3, tvary(okyslicena))

                    ' Existing animations on the shape are removed first, so running the exercise
                    ' again does not stack a second effect.
                    OdstranAnimace(mojepres, 3, animace1)

                    'hlavní časování efektu se nastavuje použitím funkcí objektů
                    'sequence
                    'TimeLine.MainSequence - hlavní (první sequence)
                    mojepres.Slides(3).TimeLine.MainSequence.AddEffect(mojepres.Slides(3).Shapes(tvary(okyslicena)), msoAnimEffectFade)


                    prejdi_na_snimek(3, mojepres)

                Case 2
                    'ukol: 477-11
                    'Pro prvek "Okysličená voda" nastavte časování efektu tak, aby se spouštěl po klepnutí s prodlevou 2 s po předchozím efektu.
                    Dim tvary As Object 'objekt do animace 
                    Dim okyslicena As Object 'objekt do animace
                    Dim animace1 As Object 'první animace
                    Dim casovani As Object 'pro jen nastavení posunutí
                    tvary = NajdiObjektyAutoShape(mojepres, 3, msoAutoShape, msoShapeOval)
                    okyslicena = NajdiObjektPodleTextu(mojepres, 3, tvary, "Okysličená voda")
                    animace1 = NajdiAnimace(mojepres, 3, tvary(okyslicena))

                    'hlavní časování efektu se nastavuje použitím funkcí objektů
                    'sequence
                    'TimeLine.MainSequence - hlavní (první sequence)
                    casovani = mojepres.Slides(3).TimeLine.MainSequence(animace1(0))

                    'nastavení časování
                    casovani.Timing.TriggerType = msoAnimTriggerAfterPrevious
                    ' TriggerType 3 starts the effect after the previous one, and TriggerDelayTime
                    ' is in seconds, giving a 2 s wait. The existing first effect is changed; no
                    ' effect is added.
                    casovani.Timing.TriggerDelayTime = 2

                    casovani = Nothing
                    prejdi_na_snimek(3, mojepres)

                Case 3
                    'ukol: 363-11
                    'Ve snímku vytvořte odkaz pro prvek "Limonády", který bude odkazovat na prvek "Okysličená voda".
                    Dim tvary As Object 'název autoshapes v prezentaci
                    Dim limonady As Object 'objekt z kolekce shapes - do animací
                    Dim okyslicena As Object 'objekt z kolekce shapes - do animací
                    Dim animace1 As Object 'animace

                    tvary = NajdiObjektyAutoShape(mojepres, 3, msoAutoShape, msoShapeOval)
                    limonady = NajdiObjektPodleTextu(mojepres, 3, tvary, "Limonády")
                    ' Animations already on "Limonády" are removed before the new one is added, so
                    ' repeated runs leave a single linked effect.
                    okyslicena = NajdiObjektPodleTextu(mojepres, 3, tvary, "Okysličená voda")
                    'odebrání nalinkovaných animací
                    'najde animaci, která se týká linky na prvek, kde má být animace smazána
                    animace1 = NajdiAnimace(mojepres, 3, tvary(limonady))

                    'smaže animaci, na základě funkce vyšší výše ve výpočetních funkcích
                    OdstranAnimace(mojepres, 3, animace1)

                    'najde animaci odkazovaného prvku,
                    'pak napojuje na jeho animaci odkazující prvek
                    animace1 = NajdiAnimace(mojepres, 3, tvary(okyslicena))

                    ' ukazatel takes the effect type of the first animation on "Okysličená voda",
                    ' so "Limonády" gets the same effect, added to the end of the main sequence.
                    Dim ukazatel As Integer

                    'nastaveni promenne s animaci z druheho objektu
                    'Trik !!! hodnota musí být v proměnné a do funkce se dá ta proměnná, nemůže se vkládat hodnota
                    ukazatel = mojepres.Slides(3).TimeLine.MainSequence(animace1(0)).EffectType

                    'hlavní časování efektu se nastavuje použitím funkcí objektů
                    'sequence
                    'TimeLine.MainSequence - hlavní (první sequence)
                    mojepres.Slides(3).TimeLine.MainSequence.AddEffect(mojepres.Slides(3).Shapes(tvary(limonady)), ukazatel)

                    prejdi_na_snimek(3, mojepres)

                Case 4
                    'normální zobrazení a náhled animací snímku
                    mojepres.Windows(1).ViewType = ppViewNormal
                    prejdi_na_snimek(3, mojepres)

                    ' Called after the view switch and slide change so the preview plays slide 3's
                    ' animations.
                    mojepres.Application.CommandBars.ExecuteMso("AnimationPreview")

                Case 5
                    'ukol: 487-11
                    'Upravte vstupní efekt pro prvek "Okysličená voda" tak, aby po kliknutí trval 30 s .
                    Dim tvary As Object 'AutoShapes
                    Dim animace1 As Object 'animace tvary 0 první ve snímku 
                    Dim casovani As Object 'pro jen nastavení posunutí

                    tvary = NajdiObjektyAutoShape(mojepres, 3, msoAutoShape, msoShapeStripedRightArrow)

                    ' When no matching shape is found, nothing is changed and the view stays where
                    ' it is.
                    If tvary.count >= 1 Then

                        animace1 = NajdiAnimace(mojepres, 3, tvary(0))

                        OdstranAnimace(mojepres, 3, animace1)

                        'hlavní časování efektu se nastavuje použitím funkcí objektů
                        'sequence
                        'TimeLine.MainSequence - hlavní (první sequence)
                        mojepres.Slides(3).TimeLine.MainSequence.AddEffect(mojepres.Slides(3).Shapes(tvary(0)), msoAnimEffectGrowAndTurn)
                        mojepres.Slides(3).TimeLine.MainSequence.AddEffect(mojepres.Slides(3).Shapes(tvary(0)), msoAnimEffectPathTurnDown)

                        ' Only this third added effect is kept in casovani and marked as an exit
                        ' effect; the first two stay entrance effects.
                        casovani = mojepres.Slides(3).TimeLine.MainSequence.AddEffect(mojepres.Slides(3).Shapes(tvary(0)), msoAnimEffectAppear)
                        casovani.Exit = True
                        casovani = Nothing

                        prejdi_na_snimek(3, mojepres)
                    End If

                Case 6
                    'ukol: 23-11
                    'Upravte vstupní efekt pro prvek "Okysličená voda" tak, aby po kliknutí trval 30 s.
                    Dim tvary As Object 'AutoShapes
                    Dim animace1 As Object 'animace tvary 0 první ve snímku 
                    Dim casovani As Object 'pro jen nastavení posunutí

                    tvary = NajdiObjektyAutoShape(mojepres, 3, msoAutoShape, msoShapeStripedRightArrow)


                    If tvary.count >= 1 Then
                        ' The next steps index animace1(0) to animace1(2), so the shape needs at
                        ' least three animations. With fewer, effects already changed stay changed
                        ' when the error stops the case.
                        animace1 = NajdiAnimace(mojepres, 3, tvary(0))

                        'MainSequence - první efekt
                        casovani = mojepres.Slides(3).TimeLine.MainSequence(animace1(0))

                        'nastavení časování
                        casovani.Timing.TriggerType = msoAnimTriggerAfterPrevious
                        casovani.Timing.TriggerDelayTime = 0

                        casovani = Nothing


                        'MainSequence - druhý efekt
                        casovani = mojepres.Slides(3).TimeLine.MainSequence(animace1(1))

                        'nastavení časování
                        casovani.Timing.TriggerType = msoAnimTriggerAfterPrevious
                        casovani.Timing.TriggerDelayTime = 0

                        casovani = Nothing


                        'MainSequence - třetí efekt
                        casovani = mojepres.Slides(3).TimeLine.MainSequence(animace1(2))

                        'nastavení časování
                        casovani.Timing.TriggerType = msoAnimTriggerAfterPrevious
                        casovani.Timing.TriggerDelayTime = 0
                        'výstupní efekt
                        casovani.Exit = True

                        casovani = Nothing
                        prejdi_na_snimek(3, mojepres)
                    End If

                Case 7
                    'ukol:166
                    'Tento úkol není důvodem nového otevření žádné prezentace. Vyzkoušejte si úkol v běžící prezentaci.
                    'Lekce  zadání obsahuje test zda bezi
                    If zjisti_zda_bezi_prezentace(mojepres) = False Then
                        ' Run is called only when no show is running, so a second show is not
                        ' started over the first.
                        mojepres.SlideShowSettings.Run()
                    End If

                ' Exercise 8 ends the show only if one is running, then switches the window view.
                ' If Exit fails, the Catch skips the view switch.
                Case 8
                    'ukol:167
                    'Tento úkol není důvodem nového otevření žádné prezentace. Vyzkoušejte si úkol v běžící prezentaci.
                    'Lekce  zadání obsahuje test zda bezi
                    If zjisti_zda_bezi_prezentace(mojepres) = True Then
                        'pokus ukončit prohlídku prezentace jejím autorem je vyřešeno vyjímkou
                        mojepres.SlideShowWindow.View.Exit()
                    End If
                    'přepnu zobrazení okna prezentace
                    mojepres.Windows(1).ViewType = ppViewSlideSorter

                Case 9
                    'ukol: 154
                    'Nastavte první snímku prezentace takový efekt přechodu, který se spustí stisknutím myši.
                    'Efekt trvá 2 sekundy . Další podmínky nastavení neurčujeme.
                    mojepres.Slides(3).SlideShowTransition.EntryEffect = ppEffectCoverLeft
                    prejdi_na_snimek(3, mojepres)

                Case 10
                    'ukol: 203
                    'Nastavte první snímku prezentace takový efekt přechodu, který se spustí stisknutím myši.
                    'Efekt trvá 2 sekundy .Jméno efektu Cover – pod směrem doprava. Další podmínky nastavení neurčujeme.
                    mojepres.Slides(3).SlideShowTransition.EntryEffect = ppEffectCoverRight
                    prejdi_na_snimek(3, mojepres)

                Case 11
                    'ukol: 205 
                    'Zobrazte snímek v režimu Normální ,zjistěte pod níčí konkrétní efekt byl přiřazen prvnímu snímku v ukolu 202.
                    mojepres.Windows(1).ViewType = ppViewNormal
                    prejdi_na_snimek(3, mojepres)

                    'náhled přechodu snímku
                    mojepres.Application.CommandBars.ExecuteMso("TransitionPreview")

                Case 12
                    'ukol: 206
                    'Nastavte první snímku prezentace takový efekt přechodu, který se sám spustí po 12 s . 
                    'Efekt trvá 2 sekundy a má název Cover-přechod otevřít, Další podmínky nastavení neurčujeme.
                    mojepres.Slides(3).SlideShowTransition.EntryEffect = ppEffectCoverRight
                    ' AdvanceTime counts only with AdvanceOnTime on; here slide 3 moves on by
                    ' itself after 12 s.
                    mojepres.Slides(3).SlideShowTransition.AdvanceOnTime = True
                    mojepres.Slides(3).SlideShowTransition.AdvanceTime = 12
                    prejdi_na_snimek(3, mojepres)

                Case 13
                    'ukol: 369 
                    'Nastavte druhému snímku prezentace takový efekt přechodu, který odhaluje obsah zleva a maží.
                    'Efekt trvá 2 sekundy i povrchová úprava má název Vymazat z leva. Další podmínky nastavení neurčujeme .
                    mojepres.Slides(1).SlideShowTransition.EntryEffect = ppEffectCoverDown
                    ' Slide 1 gets the same transition as slide 2, and slide 2 is then shown.
                    mojepres.Slides(2).SlideShowTransition.EntryEffect = ppEffectCoverDown
                    prejdi_na_snimek(2, mojepres)

                Case 14
                    'ukol: 204
                    'Vytvořte na snímku vlastní přechod snímku, ukázku filmu:
                    'Efekt trvá 2 sekundy i povrchová úprava má název Vymazat z leva. Další podmínky nastavení neurčujeme.
                    'Nastavte efekty tak aby se prezentace rozeběhla automaticky a přechody se spouštěli po 5 sekundách.
                    mojepres.Slides(1).SlideShowTransition.EntryEffect = ppEffectCoverDown
                    mojepres.Slides(1).SlideShowTransition.AdvanceOnTime = True
                    mojepres.Slides(1).SlideShowTransition.AdvanceTime = 5

                    ' Slide 2's timed advance is turned off and its time reset to 0, so only slide
                    ' 1 moves on after 5 s.
                    mojepres.Slides(2).SlideShowTransition.AdvanceOnTime = False
                    mojepres.Slides(2).SlideShowTransition.AdvanceTime = 0

                    prejdi_na_snimek(1, mojepres)

                Case 15
                    'ukol: 166
                    'Tento úkol není důvodem nového otevření žádné prezentace. Vyzkoušejte si úkol v běžící prezentaci.
                    'Lekce  zadání obsahuje test zda bezi
                    If zjisti_zda_bezi_prezentace(mojepres) = False Then
                        mojepres.SlideShowSettings.Run()
                    End If

                Case 16
                    'ukol:167
                    'Tento úkol není důvodem nového otevření žádné prezentace. Vyzkoušejte si úkol v běžící prezentaci.
                    'Lekce  zadání obsahuje test zda bezi
                    If zjisti_zda_bezi_prezentace(mojepres) = True Then
                        'pokus ukončit prohlídku prezentace jejím autorem je vyřešeno vyjímkou
                        mojepres.SlideShowWindow.View.Exit()
                    End If

                    ' Runs whether or not a show was running, unless Exit fails first.
                    mojepres.Slides(2).SlideShowTransition.EntryEffect = ppEffectNone


                Case 17
                    'ukol: 456
                    'Nastavte pro celou skupinu všech snímků prezentace takový efekt přechodu, který odhaluje obsah zleva a maží.
                    'Efekt trvá 1 sekundu a má název Cover-Vymazat z leva . Další podmínky nastavení neurčujeme.
                    Dim gr As Object

                    ' Range with no arguments covers every slide, so these settings apply to the
                    ' whole presentation at once.
                    gr = mojepres.Slides.Range.SlideShowTransition
                    gr.EntryEffect = ppEffectFadeSmoothly
                    ' -1 and 0 are the COM true and false: slides advance on click, timed advance
                    ' is off, and sound type 0 means no transition sound.
                    gr.AdvanceOnClick = -1
                    gr.AdvanceOnTime = 0
                    gr.SoundEffect.Type = ppSoundNone
                    gr = Nothing

                Case 18
                    'ukol: 457
                    'Nastavte všem snímkům prezentace takový efekt přechodu, který se nespustí stisknutím myši.
                    'Efekt trvá 1 sekundu a má název Cover-Vymazat z leva. Další podmínky nastavení neurčujeme.
                    Dim gr As Object

                    gr = mojepres.Slides.Range.SlideShowTransition
                    gr.EntryEffect = ppEffectFadeSmoothly
                    ' This line is the only difference from exercise 17: click advance is switched
                    ' off as well.
                    gr.AdvanceOnClick = 0
                    gr.AdvanceOnTime = 0
                    gr.SoundEffect.Type = ppSoundNone
                    gr = Nothing

                Case 19
                    'ukol: 458
                    'Chcete nastavit přechodové  efekty snímků tak aby se prezentace spustila sama - (automaticky). 
                    'Nastavte čas přechod. snímků na =   3   5   4   3   3  sec.
                    'Připravte si to typů efektů. Použijte typ efektu 2-3 , a je jedno jestli spustíte časovač.
                    Dim prechod() As Integer 'toto pole je pro určení časů  snímků
                    Dim i As Integer

                    ' prechod holds the five times from the task, in seconds, for slides 1 to 5.
                    ReDim prechod(4)
                    prechod(0) = 3
                    prechod(1) = 5
                    prechod(2) = 4
                    prechod(3) = 3
                    prechod(4) = 3
                    ' -1 is the COM value for true. Timed advance is switched on for all slides
                    ' before any AdvanceTime is given.
                    mojepres.Slides.Range.SlideShowTransition.AdvanceOnTime = -1
                    '=============================
                    'zde nebudeme nastavovat efekt, jen časovač 
                    '===============================================
                    'poznámka 1 je začátek číslování snímků!
                    For i = 1 To 5
                        ' Slide numbers start at 1 and prechod starts at 0, so slide i takes
                        ' prechod(i - 1); slide 2 gets prechod(1) = 5 s. With fewer than five
                        ' slides, Slides(i) fails and the remaining times are not set.
                        mojepres.Slides(i).SlideShowTransition.AdvanceTime = prechod(i - 1)
                    Next
                    'Zbytek prezentace nastavíme jako poslední efekt po 5 sekundách
                    For i = 6 To mojepres.slides.count
                        ' Only slides after the fifth reach this loop. With five or fewer slides
                        ' it does not run.
                        mojepres.Slides(i).SlideShowTransition.AdvanceTime = 5
                    Next


                Case 20
                    'ukol:377
                    'Tento úkol není důvodem nového otevření žádné prezentace. Vyzkoušejte si úkol v běžící prezentaci.
                    'Lekce  zadání obsahuje test zda bezi
                    If zjisti_zda_bezi_prezentace(mojepres) = False Then
                        mojepres.SlideShowSettings.Run()
                    End If

            End Select

        Catch

        End Try

    End Sub


End Module
