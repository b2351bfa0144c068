''' <summary>
''' Proved10 applies one numbered PowerPoint exercise step, 1 to 22, to a late-bound presentation
''' object, and any other number does nothing. The steps set hyperlinks on slide 1, write entries
''' into colour schemes, configure, start and end the slide show, build and size action buttons on
''' the first design's slide master, switch the view and hide slide 2. The helpers in Funkce find
''' shapes by kind or text, check whether a show is running and move back to slide 1. The
''' slide-master sizing cases first make sure exactly one matching button exists, searching again
''' after calling Proved11 when the count differs. Any exception is caught and ignored, so a failed
''' step keeps whatever changes ran before it.
''' </summary>
Module ProvedLekci10
    ''' <summary>
    ''' mojepres is typed Object, so every member call on it is resolved at run time and a wrong
    ''' slide, shape or line index only fails when that statement runs.
    ''' </summary>
    Sub Proved10(ByVal CisloUkolu As Integer, ByVal mojepres As Object)
        ' The empty Catch ends the whole task silently on the first error, so later statements in
        ' the same case are skipped.
        Try
            Select Case CisloUkolu
                ' The SubAddress built here has the form SlideID,index,title; for example, if
                ' slide 2 has SlideID 257 and a first shape reading "Úvod", the link points to
                ' "257,2,Úvod".
                Case 1
                    'Akce: Spouštění zvoleného objektu (Volání složky nebo programu)
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(1).ActionSettings(1).Hyperlink.SubAddress = mojepres.Slides(2).SlideID & ",2," & mojepres.Slides(2).Shapes(1).TextFrame.TextRange.Text
                    ' With Address empty and SubAddress set, the link jumps within this
                    ' presentation instead of opening a file or web page.
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(1).ActionSettings(1).Hyperlink.Address = ""
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(1).ActionSettings(1).Hyperlink.ScreenTip = ""
                    ' The display text is the line's own text with surrounding spaces trimmed, so
                    ' the visible wording stays the same.
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(1).ActionSettings(1).Hyperlink.TextToDisplay = mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(1).TrimText
                    ' Every hyperlink task on slide 1 (cases 1 to 5, 8 and 9) finishes by moving
                    ' back to slide 1 through this helper.
                    Funkce.prejdi_na_snimek(1, mojepres)
                ' Same pattern as case 1, using the second line of shape 2 and linking to slide 4.
                Case 2
                    'Akce: Otevření dokumentu
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(2).ActionSettings(1).Hyperlink.SubAddress = mojepres.Slides(4).SlideID & ",4," & mojepres.Slides(4).Shapes(1).TextFrame.TextRange.Text
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(2).ActionSettings(1).Hyperlink.Address = ""
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(2).ActionSettings(1).Hyperlink.ScreenTip = ""
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(2).ActionSettings(1).Hyperlink.TextToDisplay = mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(2).TrimText
                    Funkce.prejdi_na_snimek(1, mojepres)
                ' Same pattern again with the third line, linking to slide 5.
                Case 3
                    'Akce: Akce: Otevření vyhledávacího klienta Firefox
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(3).ActionSettings(1).Hyperlink.SubAddress = mojepres.Slides(5).SlideID & ",5," & mojepres.Slides(5).Shapes(1).TextFrame.TextRange.Text
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(3).ActionSettings(1).Hyperlink.Address = ""
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(3).ActionSettings(1).Hyperlink.ScreenTip = ""
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(3).ActionSettings(1).Hyperlink.TextToDisplay = mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(3).TrimText
                    Funkce.prejdi_na_snimek(1, mojepres)
                Case 4
                    'Akce: Akce: Otevření www stránky
                    Dim id_sub As Object
                    ' Only the first index returned by NajdiObrazky is used; the link is placed on
                    ' that whole shape, not on a text line.
                    id_sub = Funkce.NajdiObrazky(mojepres, 1)
                    mojepres.Slides(1).Shapes(id_sub(0)).ActionSettings(1).Hyperlink.SubAddress = mojepres.Slides(3).SlideID & ",3," & mojepres.Slides(3).Shapes(1).TextFrame.TextRange.Text
                    mojepres.Slides(1).Shapes(id_sub(0)).ActionSettings(1).Hyperlink.Address = ""
                    mojepres.Slides(1).Shapes(id_sub(0)).ActionSettings(1).Hyperlink.ScreenTip = ""
                    ' The display text is emptied because the link sits on the shape itself rather
                    ' than on text.
                    mojepres.Slides(1).Shapes(id_sub(0)).ActionSettings(1).Hyperlink.TextToDisplay = ""
                    Funkce.prejdi_na_snimek(1, mojepres)
                ' Removes the hyperlink from the first line of shape 2 on slide 1, the same line
                ' that case 1 links.
                Case 5
                    'Akce: Odstranění efektu na 2. snímku
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.Lines(1).ActionSettings(1).Hyperlink.delete
                    Funkce.prejdi_na_snimek(1, mojepres)
                Case 6
                    'Vytvoření paletty barev pro titulní snímek a zvolení při spuštění 7. barvy
                    If mojepres.HasTitleMaster Then
                        ' TitleMaster is only touched when the presentation has one, because
                        ' reading it otherwise raises an error; RGB(0, 176, 240) is 0 + 176*256 +
                        ' 240*65536 = 15773696.
                        mojepres.TitleMaster.ColorScheme.Colors(7).RGB = RGB(0, 176, 240)
                    End If
                    ' Entry 7 of the first design's slide master scheme gets the same colour,
                    ' whether or not a title master exists.
                    mojepres.Designs(1).SlideMaster.ColorScheme.Colors(7).RGB = RGB(0, 176, 240)
                    ' Adds a copy of the edited scheme to the presentation's scheme collection;
                    ' running the case again adds another one.
                    mojepres.ColorSchemes.Add(mojepres.Designs(1).SlideMaster.ColorScheme)
                Case 7
                    'Vytvoření paletty barev pro titulní snímek a zvolení při spuštění 8. barvy
                    If mojepres.HasTitleMaster Then
                        ' RGB(0, 32, 96) works out to 0 + 32*256 + 96*65536 = 6299648.
                        mojepres.TitleMaster.ColorScheme.Colors(8).RGB = RGB(0, 32, 96)
                    End If
                    mojepres.Designs(1).SlideMaster.ColorScheme.Colors(8).RGB = RGB(0, 32, 96)
                    mojepres.ColorSchemes.Add(mojepres.Designs(1).SlideMaster.ColorScheme)
                Case 8
                    'Vložení vícenásobného odkazu (více Falos) když je text  = "Sodovkárny a.s.", odkaz na zadanou stránku
                    Dim getShapes As Object
                    Dim getKeyID As Integer
                    ' 17 is the Office shape-type value for a text box.
                    getShapes = Funkce.NajdiObjekty(mojepres, 1, 17)
                    ' getKeyID is a position inside getShapes, so the shape index used below is
                    ' getShapes(getKeyID).
                    getKeyID = Funkce.NajdiObjektPodleTextu(mojepres, 1, getShapes, "Sodovkárny a.s.")
                    ' A full Address turns this into an external web link, so SubAddress is
                    ' cleared on the next line.
                    mojepres.Slides(1).shapes(getShapes(getKeyID)).TextFrame.TextRange.ActionSettings(1).Hyperlink.Address = "http://www.firma.example/"
                    mojepres.Slides(1).shapes(getShapes(getKeyID)).TextFrame.TextRange.ActionSettings(1).Hyperlink.SubAddress = ""
                    mojepres.Slides(1).shapes(getShapes(getKeyID)).TextFrame.TextRange.ActionSettings(1).Hyperlink.ScreenTip = ""
                    mojepres.Slides(1).shapes(getShapes(getKeyID)).TextFrame.TextRange.ActionSettings(1).Hyperlink.TextToDisplay = "Sodovkárny a.s."
                    Funkce.prejdi_na_snimek(1, mojepres)
                Case 9
                    'Vložení vícenásobného odkazu (více Falos) když je text e-mailová adresa, odkaz pro "Email..." (malým písmem)
                    Dim getShapes2 As Object
                    Dim getKeyID2 As Integer
                    getShapes2 = Funkce.NajdiObjekty(mojepres, 1, 17)
                    getKeyID2 = Funkce.NajdiObjektPodleTextu(mojepres, 1, getShapes2, "info@firma.example")
                    ' The mailto address makes the link open a new message in the mail client.
                    mojepres.Slides(1).shapes(getShapes2(getKeyID2)).TextFrame.TextRange.ActionSettings(1).Hyperlink.Address = "mailto:info@firma.example"
                    mojepres.Slides(1).shapes(getShapes2(getKeyID2)).TextFrame.TextRange.ActionSettings(1).Hyperlink.SubAddress = ""
                    mojepres.Slides(1).shapes(getShapes2(getKeyID2)).TextFrame.TextRange.ActionSettings(1).Hyperlink.ScreenTip = ""
                    mojepres.Slides(1).shapes(getShapes2(getKeyID2)).TextFrame.TextRange.ActionSettings(1).Hyperlink.TextToDisplay = "info@firma.example"
                    Funkce.prejdi_na_snimek(1, mojepres)
                Case 10
                    'Nastavení prezentace
                    With mojepres.SlideShowSettings
                        ' Type 3 is kiosk mode, which together with looping keeps the show running
                        ' until it is stopped.
                        .ShowType = 3
                        .LoopUntilStopped = True
                        .ShowWithNarration = True
                        .ShowWithAnimation = True
                        ' Range type 1 shows all slides.
                        .RangeType = 1
                        .PointerColor.SchemeColor = 2
                    End With
                Case 11
                    'Spuštění prezentace od zadaného snímku
                    If Funkce.zjisti_zda_bezi_prezentace(mojepres) = False Then
                        ' The show is started only when none is running, so an open show is
                        ' reused.
                        mojepres.SlideShowSettings.Run()
                    End If
                    ' SlideShowWindow exists only while a show runs, which is why Run has to come
                    ' first; the jump happens only if slide 4 is not already showing.
                    If mojepres.SlideShowWindow.View.CurrentShowPosition <> 4 Then
                        mojepres.SlideShowWindow.View.GotoSlide(4)
                    End If
                    ' Blocks through the helper until the show reports slide 4.
                    Funkce.WaitForPresentation(mojepres, 4)
                Case 12
                    'Ukončení prezentace
                    If Funkce.zjisti_zda_bezi_prezentace(mojepres) Then
                        ' Exit is only called on a running show; the master slide is then selected
                        ' either way.
                        mojepres.SlideShowWindow.View.Exit()
                    End If
                    Funkce.SelectMasterSlide(mojepres)
                Case 13
                    'Kalendář v Master slide  (pokud neexistuje, je nutné vytvořit)
                    Dim id As Object
                    ' The result is used both as a counted collection and with zero-based index 0.
                    id = Funkce.NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonHome)
                    If id.count < 1 Then
                        ' AddShape takes type, left, top, width and height, so the button is 82 by
                        ' 82 points at (324, 252); the search is rerun so id holds the new shape.
                        mojepres.Designs(1).SlideMaster.Shapes.AddShape(msoShapeActionButtonHome, 324, 252, 82, 82)
                        id = Funkce.NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonHome)
                    ElseIf id.count > 1 Then
                        ' Extra Home buttons are trimmed so that only one remains.
                        Funkce.UpravPocetObjektuAutoShapeInSlideMaster(mojepres, 1, msoAutoShape, msoShapeActionButtonHome)
                    End If
                    ' Clicking the button jumps to the first slide; sound type 0 below means no
                    ' sound.
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).ActionSettings(1).Action = ppActionFirstSlide
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).ActionSettings(1).SoundEffect.Type = 0
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).ActionSettings(1).AnimateAction = True
                ' Each Case is its own block scope in VB, so id can be declared again in every
                ' case.
                Case 14
                    'Změna velikostí na daný rozměr Kalendáře
                    Dim id As Object
                    id = Funkce.NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonHome)
                    ' When the count is not exactly one, Proved11 is called with 13 and the search
                    ' is repeated.
                    If id.count <> 1 Then
                        Proved11(13, mojepres)
                        id = Funkce.NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonHome)
                    End If
                    ' 42.51968 points equals 1.5 cm at 28.3465 points per centimetre.
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).width = 42.51968
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).height = 42.51968
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).top = 24
                    ' 4 + 18 + 82 + 26 places the button at left 130 points.
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).left = 4 + 18 + 82 + 26
                Case 15
                    'Vložení efektu pro zobrazení aktuálního datumu v Master slide (pokud neexistuje, je nutné vytvořit)
                    Dim id As Object
                    id = Funkce.NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonForwardorNext)
                    If id.count < 1 Then
                        ' Same create-or-trim pattern as case 13, for the Forward or Next button.
                        mojepres.Designs(1).SlideMaster.Shapes.AddShape(msoShapeActionButtonForwardorNext, 324, 252, 82, 82)
                        id = Funkce.NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonForwardorNext)
                    ElseIf id.count > 1 Then
                        Funkce.UpravPocetObjektuAutoShapeInSlideMaster(mojepres, 1, msoAutoShape, msoShapeActionButtonForwardorNext)
                    End If
                    ' Clicking this button moves to the next slide.
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).ActionSettings(1).Action = ppActionNextSlide
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).ActionSettings(1).SoundEffect.Type = 0
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).ActionSettings(1).AnimateAction = True
                Case 16
                    'Změna velikostí na daný rozměr Efekt pro zobrazení aktuální datum
                    Dim id As Object
                    id = Funkce.NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonForwardorNext)
                    ' A count other than one leads to a call to Proved11 with 15 before searching
                    ' again.
                    If id.count <> 1 Then
                        Proved11(15, mojepres)
                        id = Funkce.NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonForwardorNext)
                    End If
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).width = 42.51968
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).height = 42.51968
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).top = 24
                    ' 130 + 42 + 6 = 178 points, which puts this button just right of the
                    ' 42.5-point-wide Home button at 130.
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).left = 4 + 18 + 82 + 26 + 42 + 6
                Case 17
                    'Vložení navigačního prvku pro ukončení v Master slide  (pokud neexistuje, je nutné vytvořit)
                    Dim id As Object
                    id = Funkce.NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonCustom)
                    If id.count < 1 Then
                        ' Same create-or-trim pattern, for the custom action button.
                        mojepres.Designs(1).SlideMaster.Shapes.AddShape(msoShapeActionButtonCustom, 324, 252, 82, 82)
                        id = Funkce.NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonCustom)
                    ElseIf id.count > 1 Then
                        Funkce.UpravPocetObjektuAutoShapeInSlideMaster(mojepres, 1, msoAutoShape, msoShapeActionButtonCustom)
                    End If
                    ' Clicking the custom button ends the show, and its text is set to "Konec".
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).ActionSettings(1).Action = ppActionEndShow
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).ActionSettings(1).SoundEffect.Type = 0
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).ActionSettings(1).AnimateAction = True
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).TextFrame.TextRange.Text = "Konec"
                Case 18
                    'Změna velikostí na daný rozměr pro navigační prvek pro ukončení
                    Dim id As Object
                    id = Funkce.NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonCustom)
                    ' A count other than one leads to a call to Proved11 with 15 before searching
                    ' again.
                    If id.count <> 1 Then
                        Proved11(15, mojepres)
                        id = Funkce.NajdiObjektyAutoShapeInSlideMaster(mojepres, msoAutoShape, msoShapeActionButtonCustom)
                    End If
                    ' 73.70079 points is 2.6 cm wide and 42.51968 points is 1.5 cm high.
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).width = 73.70079
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).height = 42.51968
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).top = 24
                    ' 225 + 1 puts the button at left 226 points.
                    mojepres.Designs(1).SlideMaster.shapes(id(0)).left = 225 + 1
                Case 19
                    'Vložení odkazu (hypertextového) na 2. šablonu
                    Dim id_sub As Object
                    ' 13 is the Office shape-type value for a picture, and only the first match on
                    ' the slide master gets the link.
                    id_sub = Funkce.NajdiObjektyInSlideMaster(mojepres, 13)
                    With mojepres.Designs(1).SlideMaster.Shapes(id_sub(0)).ActionSettings(1)
                        With .Hyperlink
                            ' The link uses the same SlideID,index,title form as case 1, pointing
                            ' at slide 2.
                            .SubAddress = mojepres.Slides(2).SlideID & ",2," & mojepres.Slides(2).Shapes(1).TextFrame.TextRange.Text
                            .Address = ""
                        End With
                        ' No sound is played, and the shape animates when clicked.
                        .SoundEffect.Type = 0
                        .AnimateAction = True
                    End With
                ' Case 20 switches the first document window to slide sorter view.
                Case 20
                    'Zobrazení řazení snímků
                    mojepres.Windows(1).ViewType = ppViewSlideSorter
                ' Case 21 marks slide 2 hidden, so the show skips it during normal advancing.
                Case 21
                    'Snímek 2 bude skryt
                    mojepres.Slides(2).SlideShowTransition.Hidden = True
                Case 22
                    'Spuštění prezentace od zadaného snímku
                    If Funkce.zjisti_zda_bezi_prezentace(mojepres) = False Then
                        ' Case 22 repeats the case 11 sequence with slide 2 as the target.
                        mojepres.SlideShowSettings.Run()
                    End If
                    If mojepres.SlideShowWindow.View.CurrentShowPosition <> 2 Then
                        mojepres.SlideShowWindow.View.GotoSlide(2)
                    End If
                    ' Waits through the helper until the show reports slide 2.
                    Funkce.WaitForPresentation(mojepres, 2)
            End Select
        Catch
        End Try
    End Sub
End Module
