''' <summary>
''' Checks whether one numbered task of Lesson 1 has been done in an open PowerPoint presentation,
''' and returns "Ano" if it has and an empty string if it has not. Kontrola1 picks a chain of nested
''' conditions by task number. The chains test slides with Kontrola_pocet_snimku, find text-effect
''' shapes with NajdiObjektyAutoShape, compare text with Porovnej and look up animations with
''' NajdiAnimace. Each condition runs only if the one before it held, so the first failure leaves
''' the result empty. All access to the presentation is late bound, and any error is swallowed,
''' which also leaves the empty result.
''' </summary>
Module KontrolaLekce1
    'kontrola správnosti jednotlivých úkolů v Lekci 1
    Public Function Kontrola1(ByVal CisloUkolu As Integer, ByVal mojepres As Object) As String
        Dim vysledek As String = "" 'proměnná do které se ukládá výstup kontroly. "Ano" = úkol splněn

        'deklarace proměnných
        Dim obrazce, obrazce2, obrazce3, vyska, sirka, vyska_autoshape, sirka_autoshape, obrazce5, objekty, objekty2 As Object
        ' Used only by task 11, to record that its slide 2 stage passed.
        Dim vyhovel As Boolean

        ' Any exception inside a case is caught and ignored below, such as a Shapes, Slides or
        ' Paragraphs index past the end. The function then returns whatever vysledek held,
        ' normally the empty string.
        Try
            Select Case CisloUkolu 'dle čísla úkolu určí, jaká operace se má provést
                Case 1
                    ' Task 1 reads the text of the first shape on slide 1, but only after
                    ' Kontrola_pocet_snimku accepts the presentation for arguments 1, 1 and the
                    ' title layout.
                    If Kontrola_pocet_snimku(1, 1, ppLayoutTitle, mojepres) Then
                        If Porovnej(mojepres.Slides(1).shapes(1).TextFrame.TextRange.text, "Představení společnosti") Then
                            vysledek = "Ano"
                        End If
                    End If
                Case 2
                    If Kontrola_pocet_snimku(1, 1, ppLayoutTitle, mojepres) Then
                        ' Uses the same gate as task 1 but checks the second shape of slide 1, so
                        ' the title text is not looked at again here.
                        If Porovnej(mojepres.Slides(1).shapes(2).TextFrame.TextRange.text, "Sodovkárny a.s.") Then
                            vysledek = "Ano"
                        End If
                    End If
                Case 3
                    ' Task 3 passes on the slide check alone and never looks at what the slide
                    ' holds.
                    If Kontrola_pocet_snimku(2, 2, ppLayoutBlank, mojepres) Then
                        vysledek = "Ano"
                    End If
                Case 4
                    If Kontrola_pocet_snimku(2, 2, ppLayoutBlank, mojepres) Then
                        ' NajdiObjektyAutoShape returns a zero-based list whose items are used as
                        ' Shapes indexes. Exactly one match is required, so both zero and two
                        ' matching shapes fail.
                        obrazce = NajdiObjektyAutoShape(mojepres, 2, 1, 1)
                        If obrazce.Count = 1 Then
                            ' A PresetTextEffect of -2 is rejected, and any other value lets the
                            ' text comparison run.
                            If mojepres.Slides(2).Shapes(obrazce(0)).TextEffect.PresetTextEffect <> -2 Then
                                If Porovnej(mojepres.Slides(2).Shapes(obrazce(0)).TextEffect.Text, "Vítejte") Then
                                    vysledek = "Ano"
                                End If
                            End If
                        End If
                    End If
                Case 5
                    If Kontrola_pocet_snimku(2, 2, ppLayoutBlank, mojepres) Then
                        obrazce2 = NajdiObjektyAutoShape(mojepres, 2, 1, 1)
                        If obrazce2.Count = 1 Then
                            If mojepres.Slides(2).Shapes(obrazce2(0)).TextEffect.PresetTextEffect <> -2 Then
                                ' VB's And does not short-circuit, so FontSize is read even when
                                ' Porovnej fails. A size of exactly 80 passes.
                                If Porovnej(mojepres.Slides(2).Shapes(obrazce2(0)).TextEffect.Text, "Vítejte") And mojepres.Slides(2).Shapes(obrazce2(0)).TextEffect.FontSize >= 80 Then
                                    vysledek = "Ano"
                                End If
                            End If
                        End If
                    End If
                Case 6
                    If Kontrola_pocet_snimku(2, 2, ppLayoutBlank, mojepres) Then
                        obrazce3 = NajdiObjektyAutoShape(mojepres, 2, 1, 1)
                        If obrazce3.Count = 1 Then
                            If mojepres.Slides(2).Shapes(obrazce3(0)).TextEffect.PresetTextEffect <> -2 Then
                                If Porovnej(mojepres.Slides(2).Shapes(obrazce3(0)).TextEffect.Text, "Vítejte") And mojepres.Slides(2).Shapes(obrazce3(0)).TextEffect.FontSize >= 80 Then
                                    'Nacteni velikosti snimku a ulozeni do promennych (pro prehlednost v ramci celeho zadani nekdy pouzivame systemove konstanty)
                                    sirka = mojepres.PageSetup.SlideWidth
                                    vyska = mojepres.PageSetup.SlideHeight

                                    'Zjisteni sirky a vysky objektu TextEffect
                                    sirka_autoshape = mojepres.Slides(2).Shapes(obrazce3(0)).width
                                    vyska_autoshape = mojepres.Slides(2).Shapes(obrazce3(0)).height

                                    'Testovani spravne hodnoty udavajici vzdalenost objektu autoshape od leveho okraje (umisteni objektu se udava od leveho horniho rohu)
                                    'Testovani spravne hodnoty udavajici vzdalenost objektu autoshape od horniho okraje (umisteni objektu se udava od leveho horniho rohu)
                                    If ((mojepres.Slides(2).Shapes(obrazce3(0)).Left >= Math.Round(sirka / 2 - sirka_autoshape / 2) - 1) And (mojepres.Slides(2).Shapes(obrazce3(0)).Left <= Math.Round(sirka / 2 - sirka_autoshape / 2) + 1)) And ((mojepres.Slides(2).Shapes(obrazce3(0)).Top >= Math.Round(vyska / 2 - vyska_autoshape / 2) - 1) And (mojepres.Slides(2).Shapes(obrazce3(0)).Top <= Math.Round(vyska / 2 - vyska_autoshape / 2) + 1)) Then
                                        vysledek = "Ano"
                                    End If
                                End If
                            End If
                        End If
                    End If
                Case 7
                    If Kontrola_pocet_snimku(2, 2, ppLayoutBlank, mojepres) Then
                        obrazce5 = NajdiObjektyAutoShape(mojepres, 2, 1, 1)
                        If obrazce5.Count = 1 Then
                            ' NajdiAnimace returns indexes into the slide's main animation
                            ' sequence for the found shape. Exactly one must exist, and its
                            ' EffectType must equal 10.
                            objekty = NajdiAnimace(mojepres, 2, obrazce5(0))
                            If objekty.count = 1 Then
                                With mojepres.Slides(2).TimeLine.MainSequence(objekty(0))
                                    If .EffectType = 10 Then
                                        vysledek = "Ano"
                                    End If
                                End With
                            End If
                        End If
                    End If
                Case 8
                    ' Task 23 uses this same running-show test.
                    If zjisti_zda_bezi_prezentace(mojepres) Then
                        vysledek = "Ano"
                    End If
                Case 9
                    ' Only the first window of the presentation is examined. Task 18 repeats this
                    ' exact test.
                    If mojepres.Windows(1).ViewType = ppViewSlideSorter Then
                        vysledek = "Ano"
                    End If
                Case 10
                    ' Passes for any template name other than the exact string "Motiv sady
                    ' Office".
                    If mojepres.TemplateName <> "Motiv sady Office" Then
                        vysledek = "Ano"
                    End If
                Case 11
                    ' Task 11 works in two stages. First, slide 2 must still pass the text, size
                    ' and animation checks of tasks 5 and 7. Only then is slide 3 checked the same
                    ' way, so both slides must carry a matching animated text effect.
                    vyhovel = False
                    ' For this task the slide check is called with 3 as the first argument: once
                    ' with 2 for the first stage, and once with 3 for the second.
                    If Kontrola_pocet_snimku(3, 2, ppLayoutBlank, mojepres) Then
                        obrazce2 = NajdiObjektyAutoShape(mojepres, 2, 1, 1)
                        If obrazce2.Count = 1 Then
                            If mojepres.Slides(2).Shapes(obrazce2(0)).TextEffect.PresetTextEffect <> -2 Then
                                If Porovnej(mojepres.Slides(2).Shapes(obrazce2(0)).TextEffect.Text, "Vítejte") And mojepres.Slides(2).Shapes(obrazce2(0)).TextEffect.FontSize >= 80 Then
                                    objekty = NajdiAnimace(mojepres, 2, obrazce2(0))
                                    If objekty.count = 1 Then
                                        With mojepres.Slides(2).TimeLine.MainSequence(objekty(0))
                                            If .EffectType = 10 Then
                                                vyhovel = True
                                            End If
                                        End With
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If vyhovel Then
                        ' This point is reached only when vyhovel was set above. Otherwise the
                        ' result stays empty, even if slide 3 would pass on its own.
                        If Kontrola_pocet_snimku(3, 3, ppLayoutBlank, mojepres) Then
                            obrazce3 = NajdiObjektyAutoShape(mojepres, 3, 1, 1)
                            If obrazce3.Count = 1 Then
                                If mojepres.Slides(3).Shapes(obrazce3(0)).TextEffect.PresetTextEffect <> -2 Then
                                    If Porovnej(mojepres.Slides(3).Shapes(obrazce3(0)).TextEffect.Text, "Vítejte") And mojepres.Slides(3).Shapes(obrazce3(0)).TextEffect.FontSize >= 80 Then
                                        objekty2 = NajdiAnimace(mojepres, 3, obrazce3(0))
                                        If objekty2.count = 1 Then
                                            With mojepres.Slides(3).TimeLine.MainSequence(objekty2(0))
                                                If .EffectType = 10 Then
                                                    vysledek = "Ano"
                                                End If
                                            End With
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Case 12
                    ' Task 12 runs the same checks as one stage of task 11, but against slide 1,
                    ' with the slide check called as 3, 1 and the blank layout.
                    If Kontrola_pocet_snimku(3, 1, ppLayoutBlank, mojepres) Then
                        obrazce = NajdiObjektyAutoShape(mojepres, 1, 1, 1)
                        If obrazce.Count = 1 Then
                            If mojepres.Slides(1).Shapes(obrazce(0)).TextEffect.PresetTextEffect <> -2 Then
                                If Porovnej(mojepres.Slides(1).Shapes(obrazce(0)).TextEffect.Text, "Vítejte") And mojepres.Slides(1).Shapes(obrazce(0)).TextEffect.FontSize >= 80 Then
                                    objekty = NajdiAnimace(mojepres, 1, obrazce(0))
                                    If objekty.count = 1 Then
                                        With mojepres.Slides(1).TimeLine.MainSequence(objekty(0))
                                            If .EffectType = 10 Then
                                                vysledek = "Ano"
                                            End If
                                        End With
                                    End If
                                End If
                            End If
                        End If
                    End If
                Case 13
                    ' The selected slide must be the third one while the window is in normal view.
                    ' If reading Selection.SlideRange raises, the Catch leaves the result empty.
                    If mojepres.Windows(1).Selection.SlideRange.SlideIndex = 3 And mojepres.Windows(1).ViewType = ppViewNormal Then
                        vysledek = "Ano"
                    End If
                Case 14
                    If Kontrola_pocet_snimku(3, 3, ppLayoutBlank, mojepres) Then
                        obrazce3 = NajdiObjektyAutoShape(mojepres, 3, 1, 1)
                        If obrazce3.Count = 1 Then
                            If mojepres.Slides(3).Shapes(obrazce3(0)).TextEffect.PresetTextEffect <> -2 Then
                                ' Task 14 checks only the text "Konec" on slide 3. Font size and
                                ' animation are not tested here.
                                If Porovnej(mojepres.Slides(3).Shapes(obrazce3(0)).TextEffect.Text, "Konec") Then
                                    vysledek = "Ano"
                                End If
                            End If
                        End If
                    End If
                Case 15
                    ' Task 15 passes on the slide check for 4, 4 and the object layout, with no
                    ' look at slide contents.
                    If Kontrola_pocet_snimku(4, 4, ppLayoutObject, mojepres) Then
                        vysledek = "Ano"
                    End If
                Case 16
                    If Kontrola_pocet_snimku(4, 4, ppLayoutObject, mojepres) Then
                        ' The first shape on slide 4 is taken to be the one holding the heading
                        ' text.
                        If Porovnej(mojepres.Slides(4).shapes(1).TextFrame.TextRange.text, "Produkty") Then
                            vysledek = "Ano"
                        End If
                    End If
                Case 17
                    If Kontrola_pocet_snimku(4, 4, ppLayoutObject, mojepres) Then
                        ' Exactly two paragraphs are required, so a third one, even if it is
                        ' empty, makes the task fail.
                        If mojepres.Slides(4).Shapes(2).TextFrame.TextRange.Paragraphs.count = 2 Then
                            ' IndexOf on the lowercased text must return 0, so each paragraph must
                            ' start with the expected words in any letter case, and text after
                            ' them is allowed. For example, "Okysličená voda 1 l" passes as
                            ' paragraph 1, while "Naše okysličená voda" gives 5 and fails.
                            If mojepres.Slides(4).Shapes(2).TextFrame.TextRange.Paragraphs(1).text.tolower.indexof("okysličená voda") = 0 And mojepres.Slides(4).Shapes(2).TextFrame.TextRange.Paragraphs(2).text.tolower.indexof("kojenecká voda") = 0 Then
                                vysledek = "Ano"
                            End If
                        End If
                    End If
                Case 18
                    If mojepres.Windows(1).ViewType = ppViewSlideSorter Then
                        vysledek = "Ano"
                    End If
                Case 19
                    ' Task 19 applies the full task 7 chain, with the size limit of task 5, to a
                    ' "Konec" text effect on slide 4 in the blank layout.
                    If Kontrola_pocet_snimku(4, 4, ppLayoutBlank, mojepres) Then
                        obrazce3 = NajdiObjektyAutoShape(mojepres, 4, 1, 1)
                        If obrazce3.Count = 1 Then
                            If mojepres.Slides(4).Shapes(obrazce3(0)).TextEffect.PresetTextEffect <> -2 Then
                                If Porovnej(mojepres.Slides(4).Shapes(obrazce3(0)).TextEffect.Text, "Konec") And mojepres.Slides(4).Shapes(obrazce3(0)).TextEffect.FontSize >= 80 Then
                                    objekty = NajdiAnimace(mojepres, 4, obrazce3(0))
                                    If objekty.count = 1 Then
                                        With mojepres.Slides(4).TimeLine.MainSequence(objekty(0))
                                            If .EffectType = 10 Then
                                                vysledek = "Ano"
                                            End If
                                        End With
                                    End If
                                End If
                            End If
                        End If
                    End If
                Case 20
                    ' Exactly five slides are required. Slides 3 and 4 must both use the object
                    ' layout, shape 2 on each must have two paragraphs, and the full text of those
                    ' two shapes must be equal.
                    If mojepres.Slides.Count = 5 Then
                        If (mojepres.Slides(3).Layout = ppLayoutObject) And (mojepres.Slides(4).Layout = ppLayoutObject) Then 'kontrola formatu snímku
                            If mojepres.Slides(3).Shapes(2).TextFrame.TextRange.Paragraphs.count = 2 And mojepres.Slides(4).Shapes(2).TextFrame.TextRange.Paragraphs.count = 2 Then 'kontrola počtu odstavců
                                If mojepres.Slides(3).Shapes(2).TextFrame.TextRange.text = mojepres.Slides(4).Shapes(2).TextFrame.TextRange.text Then
                                    vysledek = "Ano"
                                End If
                            End If
                        End If
                    End If
                Case 21
                    ' Exactly four slides are required, and the expected layout order is blank,
                    ' title, object, blank.
                    If mojepres.Slides.Count = 4 Then
                        ' Layouts are compared one per slide, in order.
                        If mojepres.Slides(1).Layout = ppLayoutBlank And mojepres.Slides(2).Layout = ppLayoutTitle And mojepres.Slides(3).Layout = ppLayoutObject And mojepres.Slides(4).Layout = ppLayoutBlank Then
                            vysledek = "Ano"
                        End If
                    End If
                Case 22
                    ' The slide size setting must equal 1, and no other value passes.
                    If mojepres.PageSetup.SlideSize = 1 Then
                        vysledek = "Ano"
                    End If
                Case 23
                    If zjisti_zda_bezi_prezentace(mojepres) Then
                        vysledek = "Ano"
                    End If
                Case Else
                    ' Any task number outside 1 to 23 returns the value of
                    ' DefinicePowerPoint.chyba instead of an empty string.
                    vysledek = DefinicePowerPoint.chyba
            End Select
        Catch ex As Exception
        End Try
        ' The result is "Ano" only when every condition of the chosen task held. Otherwise it is
        ' the empty string, or the Case Else value for an unknown task number.
        Return vysledek
    End Function
End Module
