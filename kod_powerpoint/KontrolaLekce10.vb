''' <summary>
''' Grades one numbered task of a PowerPoint exercise by reading a presentation passed in as a
''' late-bound Object, returning "Ano" when that task's condition holds. The task number picks a
''' branch that inspects hyperlinks on slide 1, slide master colour scheme entries and action
''' buttons, show settings, the window view, or the live slide show position. Helper lookups return
''' lists whose items are used as shape indices into the slide or master. Any runtime error, such as
''' a missing slide, shape or show window, is swallowed, and the result comes back empty.
''' </summary>
Module KontrolaLekce10
    Public Function Kontrola10(ByVal CisloUkolu As Integer, ByVal mojepres As Object) As String
        ' An empty result means the task is not met; a branch overwrites it only after its whole
        ' condition passes.
        Dim Vysledek As String = ""
        Try
            Select Case CisloUkolu

                ' The expected subaddress is built from the target slide's ID and index, so a
                ' slide 2 with SlideID 257 gives "257,2"; And does not short-circuit, so the
                ' action check is evaluated even when the address check is False.
                Case 1
                    'nadpis typu Hyperlink

                    If OverHyperlinkSubAddress(mojepres, 1, mojepres.Slides(2).SlideID & ",2", mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(1).text) And mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(1).ActionSettings(1).Action <> ppActionNone Then
                        Vysledek = "Ano"
                    End If


                Case 2
                    'nadpis typu Hyperlink

                    If OverHyperlinkSubAddress(mojepres, 1, mojepres.Slides(4).SlideID & ",4", mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(2).text) And mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(2).ActionSettings(1).Action <> ppActionNone Then
                        Vysledek = "Ano"
                    End If


                Case 3
                    'nadpis typu Hyperlink

                    If OverHyperlinkSubAddress(mojepres, 1, mojepres.Slides(5).SlideID & ",5", mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(3).text) And mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(3).ActionSettings(1).Action <> ppActionNone Then
                        Vysledek = "Ano"
                    End If

                Case 4

                    Dim obrazky = NajdiObrazky(mojepres, 1)
                    If obrazky.count > 0 Then

                        ' IndexOf returning 0 means the subaddress starts with the "ID,3" text, so
                        ' extra text after it still passes; only the first picture in the list is
                        ' checked.
                        If mojepres.Slides(1).Shapes(obrazky(0)).ActionSettings(1).Hyperlink.SubAddress.indexof(mojepres.Slides(3).SlideID & ",3") = 0 Then Vysledek = "Ano"

                    End If


                Case 5

                    ' Passes once the first line's link action has been removed, the reverse of
                    ' task 1.
                    If mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(1).ActionSettings(1).Action = ppActionNone Then
                        Vysledek = "Ano"
                    End If

                Case 6
                    ' Tasks 6 and 7 compare the packed RGB integer of scheme entries 7 and 8
                    ' against fixed values.
                    If mojepres.Designs(1).SlideMaster.ColorScheme.Colors(7).RGB = 15773696 Then
                        Vysledek = "Ano"
                    End If

                Case 7
                    If mojepres.Designs(1).SlideMaster.ColorScheme.Colors(8).RGB = 6299648 Then
                        Vysledek = "Ano"
                    End If

                Case 8


                    Dim textova_pole = NajdiObjekty(mojepres, 1, msoTextBox)
                    ' The lookup's result is used as an index into textova_pole, so a result
                    ' outside the list throws and falls to the Catch with an empty result.
                    Dim firma = NajdiObjektPodleTextu(mojepres, 1, textova_pole, "Sodovkárny a.s.")

                    ' The address check receives the box's whole text, but only the first word's
                    ' action setting is tested.
                    If OverHyperlinkAddress(mojepres, 1, "http://www.firma.example", mojepres.Slides(1).shapes(textova_pole(firma)).TextFrame.TextRange.text) And (mojepres.Slides(1).shapes(textova_pole(firma)).TextFrame.TextRange.words(1).ActionSettings(1).Action <> ppActionNone) Then
                        Vysledek = "Ano"
                    End If


                Case 9

                    Dim textova_pole = NajdiObjekty(mojepres, 1, msoTextBox)


                    Dim email = NajdiObjektPodleTextu(mojepres, 1, textova_pole, "info@firma.example")
                    ' Same pattern as task 8, applied to the text box holding the e-mail text.
                    If OverHyperlinkAddress(mojepres, 1, "info@firma.example", mojepres.Slides(1).shapes(textova_pole(email)).TextFrame.TextRange.text) And (mojepres.Slides(1).shapes(textova_pole(email)).TextFrame.TextRange.words(1).ActionSettings(1).Action <> ppActionNone) Then
                        Vysledek = "Ano"
                    End If


                Case 10

                    If mojepres.SlideShowSettings.ShowType = ppShowTypeKiosk Then
                        Vysledek = "Ano"
                    End If


                Case 11
                    ' SlideShowWindow is read only behind this running-show guard.
                    If zjisti_zda_bezi_prezentace(mojepres) Then

                        If (mojepres.SlideShowWindow.View.CurrentShowPosition = 4) Then Vysledek = "Ano"

                    End If


                Case 12
                    If over_zobrazeni(mojepres, ppViewSlideMaster) Then

                        Vysledek = "Ano"

                    End If


                Case 13
                    Dim tlacitka = NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonHome)


                    ' Exactly one such button must sit on the master; none or duplicates fail the
                    ' task.
                    If tlacitka.count = 1 Then
                        If mojepres.Designs(1).SlideMaster.shapes(tlacitka(0)).ActionSettings(1).Action = ppActionFirstSlide Then

                            Vysledek = "Ano"
                        End If
                    End If


                Case 14

                    Dim tlacitka = NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonHome)
                    If tlacitka.count = 1 Then

                        ' Rounding width times 10 compares sizes to one decimal: 42.5 gives 425,
                        ' 42.44 gives 424, and because Math.Round sends halves to even, 42.45 also
                        ' gives 424. The top must also be less than 84.
                        If Math.Round(mojepres.Designs(1).SlideMaster.shapes(tlacitka(0)).width * 10) = 425 And Math.Round(mojepres.Designs(1).SlideMaster.shapes(tlacitka(0)).height * 10) = 425 And mojepres.Designs(1).SlideMaster.shapes(tlacitka(0)).top < 84 Then

                            Vysledek = "Ano"
                        End If
                    End If
                Case 15
                    Dim tlacitka = NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonForwardorNext)
                    If tlacitka.count = 1 Then

                        If mojepres.Designs(1).SlideMaster.shapes(tlacitka(0)).ActionSettings(1).Action = ppActionNextSlide Then

                            Vysledek = "Ano"
                        End If
                    End If
                Case 16
                    Dim tlacitka = NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonForwardorNext)
                    If tlacitka.count = 1 Then
                        If Math.Round(mojepres.Designs(1).SlideMaster.shapes(tlacitka(0)).width * 10) = 425 And Math.Round(mojepres.Designs(1).SlideMaster.shapes(tlacitka(0)).height * 10) = 425 And mojepres.Designs(1).SlideMaster.shapes(tlacitka(0)).top < 84 Then

                            Vysledek = "Ano"
                        End If
                    End If
                Case 17
                    Dim tlacitka = NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonCustom)
                    If tlacitka.count = 1 Then

                        If mojepres.Designs(1).SlideMaster.shapes(tlacitka(0)).ActionSettings(1).Action = ppActionEndShow Then


                            ' Besides ending the show, the custom button's caption must match
                            ' "Konec" under Porovnej.
                            If Porovnej(mojepres.Designs(1).SlideMaster.shapes(tlacitka(0)).TextFrame.TextRange.Text, "Konec") Then Vysledek = "Ano"
                        End If

                    End If

                Case 18
                    Dim tlacitka = NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonCustom)
                    If tlacitka.count = 1 Then
                        ' The custom button is checked for width 73.7 and height 42.5 at one
                        ' decimal, with the same top limit as the other buttons.
                        If Math.Round(mojepres.Designs(1).SlideMaster.shapes(tlacitka(0)).width * 10) = 737 And Math.Round(mojepres.Designs(1).SlideMaster.shapes(tlacitka(0)).height * 10) = 425 And mojepres.Designs(1).SlideMaster.shapes(tlacitka(0)).top < 84 Then

                            Vysledek = "Ano"
                        End If
                    End If
                Case 19
                    Dim obrazky = NajdiObjektyInSlideMaster(mojepres, msoPicture)
                    If obrazky.count > 0 Then

                        Dim actSetting = mojepres.Designs(1).SlideMaster.Shapes(obrazky(0)).ActionSettings(1)
                        If actSetting.Hyperlink.SubAddress.indexof(mojepres.Slides(2).SlideID & ",2") = 0 Then
                            ' AnimateAction is a tri-state where -1 is msoTrue, so the click
                            ' highlight must be switched on.
                            If actSetting.AnimateAction = -1 Then
                                Vysledek = "Ano"
                            End If

                        End If
                    End If
                Case 20
                    If mojepres.Windows(1).ViewType = ppViewSlideSorter Then Vysledek = "Ano"

                Case 21
                    ' Hidden equal to -1 (msoTrue) means slide 2 is hidden from the show.
                    If (mojepres.Slides(2).SlideShowTransition.Hidden = -1) Then Vysledek = "Ano"
                Case 22

                    If zjisti_zda_bezi_prezentace(mojepres) Then
                        If (mojepres.SlideShowWindow.View.CurrentShowPosition = 2) Then Vysledek = "Ano"

                    End If
                Case Else
                    ' Unknown task numbers return chyba rather than an empty string.
                    Vysledek = chyba
            End Select


        Catch
        End Try
        ' After a swallowed error, Vysledek still holds its value from before the error; each
        ' branch assigns it only as its last step.
        Return Vysledek
    End Function
End Module
