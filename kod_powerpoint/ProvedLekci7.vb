''' <summary>
''' Applies one numbered step, chosen by CisloUkolu, to a PowerPoint presentation passed as a
''' late-bound COM object. Each branch of the Select Case edits the slide master of the first
''' design, slides, headers and footers, animations or the view. Helpers such as SelectMasterSlide,
''' NajdiAnimaceInSlideMaster and NajdiObjektyInSlideMaster return positions that later calls in the
''' same branch use as indexes into the master. Any exception is caught and discarded, so a failing
''' step ends at the failing call without telling the caller. A step number outside 1 to 25 matches
''' no branch and changes nothing.
''' </summary>
Module ProvedLekci7
    Public Sub Proved7(ByVal CisloUkolu As Integer, ByVal mojepres As Object)
        ' Untyped so that it can hold whatever NajdiAnimaceInSlideMaster returns; only used in
        ' step 12.
        Dim prvni_animace
        Dim cyklus As Integer
        Try
            Select Case CisloUkolu
                Case 1
                    Call SelectMasterSlide(mojepres)

                Case 2 'nastaveni velikost a typu pisma
                    Call SelectMasterSlide(mojepres)
                    ' Master shapes are addressed by fixed position, so this step only reaches the
                    ' intended shape if the master has at least ten shapes in the expected order.
                    With mojepres.Designs(1).SlideMaster.Shapes(10)
                        .TextFrame.TextRange.Font.Size = 44
                        .TextFrame.TextRange.Font.Name = "Cambria"
                        ' -1 is the Office true value, used here and below for every on/off
                        ' property.
                        .TextFrame.TextRange.Font.Bold = -1
                    End With

                Case 3 'nastaveni WordArtu
                    Call SelectMasterSlide(mojepres)
                    mojepres.Designs(1).SlideMaster.Shapes(10).TextFrame2.TextRange.Font.WordArtFormat = 39

                Case 4 'vytvoreni animace do slidu master
                    ' All existing master animations are cleared first, so the new effect is not
                    ' added on top of effects from an earlier run of this step.
                    Call OdstranVsechnyAnimaceInSlideMaster(mojepres)
                    With mojepres.Designs(1).SlideMaster.TimeLine.MainSequence.AddEffect(mojepres.Designs(1).SlideMaster.Shapes(10), 2)
                        .EffectParameters.direction = 1
                    End With

                Case 5
                    ' The control is found by its numeric ID and executed before the view changes;
                    ' if FindControl finds nothing, the call fails and the Catch skips the view
                    ' change.
                    mojepres.application.CommandBars.FindControl(ID:=1567).execute
                    mojepres.Windows(1).ViewType = ppViewSlideSorter

                Case 6
                    mojepres.Windows(1).ViewType = ppViewNormal
                    mojepres.Slides(2).Shapes(1).TextFrame2.TextRange.Font.Fill.Solid()
                    mojepres.Slides(2).Shapes(1).TextFrame2.TextRange.Font.Fill.ForeColor.RGB = &HFF
                    mojepres.Windows(1).View.GotoSlide(2)

                Case 7
                    mojepres.slides(2).Shapes(1).width = 300
                    mojepres.Windows(1).View.GotoSlide(2)

                Case 8
                    mojepres.Windows(1).View.GotoSlide(2)
                    mojepres.application.CommandBars.FindControl(ID:=6264).execute

                Case 9
                    Call SelectMasterSlide(mojepres)

                Case 10
                    mojepres.Designs(1).SlideMaster.Shapes(11).TextFrame.TextRange.Font.Name = "Calibri"

                Case 11 'nastaveni a zkopirovani bullet points
                    Dim par1, par2
                    ' Only the first paragraph of master shape 11 gets the bullet settings below.
                    par1 = mojepres.Designs(1).SlideMaster.Shapes(11).TextFrame.TextRange.paragraphs(1)
                    par1.IndentLevel = 1
                    par2 = par1.ParagraphFormat.Bullet
                    par2.Visible = -1
                    With par2.Font
                        .Name = "Wingdings"
                        .Color.SchemeColor = 7
                    End With
                    par2.Character = 165
                    ' RelativeSize 0.8 makes the bullet 80 percent of the text size.
                    par2.RelativeSize = 0.8
                    ' Clearing both references lets the COM objects be released.
                    par2 = Nothing
                    par1 = Nothing

                Case 12 'nastaveni odstavcu a radkovani
                    ' Finds the effects already attached to master shape 11 so they can be removed
                    ' before a new one is added.
                    prvni_animace = NajdiAnimaceInSlideMaster(mojepres, 11)
                    Call OdstranAnimaceInSlideMaster(mojepres, prvni_animace)
                    mojepres.Designs(1).SlideMaster.TimeLine.MainSequence.AddEffect(mojepres.Designs(1).SlideMaster.Shapes(11), 2, 2)
                    'nyni vsechno opakuji, protoze zatim nefunguje lepe
                    prvni_animace = NajdiAnimaceInSlideMaster(mojepres, 11)
                    ' The lookup returns a zero-based list whose entries are positions in
                    ' MainSequence, so each effect now tied to shape 11 gets direction 4.
                    For cyklus = 0 To prvni_animace.count - 1
                        mojepres.Designs(1).SlideMaster.TimeLine.MainSequence(prvni_animace(cyklus)).EffectParameters.direction = 4
                    Next cyklus

                Case 13 'opetovne vyvolani dialogu
                    mojepres.application.CommandBars.FindControl(ID:=1567).execute
                    mojepres.Windows(1).ViewType = ppViewNormal
                    mojepres.Windows(1).View.GotoSlide(2)


                Case 14  'nastaveni dlouheho textu - zmenseni fontu
                    mojepres.slides(2).Shapes(2).TextFrame.TextRange.Font.Name = "Times New Roman"

                Case 15 'pomoci kodu presunout text dovnitr okraje
                    ' Places the slide shape 60 points right of the master shape's left edge; if
                    ' the master shape's Left is 40, the slide shape's Left becomes 100.
                    mojepres.slides(2).Shapes(2).Left = mojepres.Designs(1).SlideMaster.Shapes(11).Left + 60

                Case 16
                    mojepres.Windows(1).View.GotoSlide(2)
                    mojepres.application.CommandBars.FindControl(ID:=6264).execute

                Case 17 'nastaveni datumu a cisla slidu
                    Dim slide As Integer
                    ' The same date and slide-number settings are written at three levels: each
                    ' slide, the master and each custom layout.
                    For slide = 1 To mojepres.Slides.count
                        With mojepres.Slides(slide).HeadersFooters
                            .DateAndTime.Visible = -1
                            ' UseFormat 0 makes the footer show the fixed Text below instead of an
                            ' automatically updated date.
                            .DateAndTime.UseFormat = 0
                            ' Day, month and year are joined with dots and not zero-padded, so
                            ' single-digit days and months stay one digit.
                            .DateAndTime.Text = Today.Day.ToString & "." & Today.Month.ToString & "." & Today.Year.ToString
                            .SlideNumber.Visible = -1
                        End With
                    Next slide
                    With mojepres.Designs(1).SlideMaster.HeadersFooters
                        .DateAndTime.Visible = -1
                        .DateAndTime.UseFormat = 0
                        .DateAndTime.Text = Today.Day.ToString & "." & Today.Month.ToString & "." & Today.Year.ToString
                        .SlideNumber.Visible = -1
                    End With
                    For slide = 1 To mojepres.Designs(1).SlideMaster.CustomLayouts.count
                        With mojepres.Designs(1).SlideMaster.CustomLayouts(slide).HeadersFooters
                            .DateAndTime.Visible = -1
                            .DateAndTime.UseFormat = 0
                            .DateAndTime.Text = Today.Day.ToString & "." & Today.Month.ToString & "." & Today.Year.ToString
                            .SlideNumber.Visible = -1
                        End With
                    Next slide

                Case 18
                    ' Dim inside a Case is scoped to that branch, so this does not clash with the
                    ' slide variable of step 17.
                    Dim slide As Integer
                    For slide = 1 To mojepres.Slides.count
                        With mojepres.Slides(slide).HeadersFooters.Footer
                            .Visible = -1
                            .Text = "Sodovkárny a.s."
                        End With
                    Next slide
                    With mojepres.Designs(1).SlideMaster.HeadersFooters.Footer
                        .Visible = -1
                        .Text = "Sodovkárny a.s."
                    End With
                    For slide = 1 To mojepres.Designs(1).SlideMaster.CustomLayouts.count
                        With mojepres.Designs(1).SlideMaster.CustomLayouts(slide).HeadersFooters.Footer
                            .Visible = -1
                            .Text = "Sodovkárny a.s."
                        End With
                    Next slide

                Case 19
                    Call SelectMasterSlide(mojepres)

                Case 20   'nastaveni fontu v celem slide masteru a zaroven logo barnevim
                    mojepres.Designs(1).SlideMaster.Shapes(12).TextFrame.TextRange.Font.Name = "Calibri"
                    mojepres.Designs(1).SlideMaster.Shapes(13).TextFrame.TextRange.Font.Name = "Calibri"
                    mojepres.Designs(1).SlideMaster.Shapes(14).TextFrame.TextRange.Font.Name = "Calibri"
                    mojepres.Designs(1).SlideMaster.Shapes(12).TextFrame.TextRange.Font.Color.RGB = &HFFFF
                    mojepres.Designs(1).SlideMaster.Shapes(13).TextFrame.TextRange.Font.Color.RGB = &HFFFF
                    mojepres.Designs(1).SlideMaster.Shapes(14).TextFrame.TextRange.Font.Color.RGB = &HFFFF

                Case 21 'doplni chybejici objekt do slideMasteru
                    ' Branches on how many master objects the lookup reports for the value 13.
                    Select Case NajdiObjektyInSlideMaster(mojepres, 13).count
                        Case 0
                            ' With exactly one matching object nothing is added, so the logo is
                            ' not duplicated. With more than one, UpravPocetObjektuInSlideMaster
                            ' runs before a single picture is added.
                            mojepres.Designs(1).SlideMaster.Shapes.AddPicture(FileName:=documents_path + "\logo_pozadi.gif", LinkToFile:=0, SaveWithDocument:=-1, Left:=260, Top:=170)
                        Case Is > 1
                            ' Runs before the single picture is added below.
                            Call UpravPocetObjektuInSlideMaster(mojepres, 0, 13)
                            mojepres.Designs(1).SlideMaster.Shapes.AddPicture(FileName:=documents_path + "\logo_pozadi.gif", LinkToFile:=0, SaveWithDocument:=-1, Left:=260, Top:=170)
                    End Select

                Case 22 'zmena velikosti objektu
                    Dim objekty
                    ' The lookup result is used by its first entry; if nothing is found, indexing
                    ' objekty(0) fails and the step ends in the Catch.
                    objekty = (NajdiObjektyInSlideMaster(mojepres, 13))
                    With mojepres.Designs(1).SlideMaster.Shapes(objekty(0))
                        ' At 72/2.54 ≈ 28.3465 points per centimetre, 85.03937 points is 3 cm, so
                        ' the object becomes 3 cm square.
                        .width = 85.03937
                        .height = 85.03937
                    End With

                Case 23 'zmena polohy objektu dle zadani
                    Dim objekty
                    objekty = (NajdiObjektyInSlideMaster(mojepres, 13))
                    With mojepres.Designs(1).SlideMaster.Shapes(objekty(0))
                        ' By the same conversion, Left 603.7795 is 21.3 cm and Top 34.01575 is 1.2
                        ' cm from the slide's top-left corner.
                        .left = 603.7795
                        .top = 34.01575
                    End With

                Case 24 'vyvolani dialogoveho okna Appearance
                    mojepres.application.CommandBars.FindControl(ID:=1567).execute
                    mojepres.Windows(1).ViewType = ppViewSlideSorter

                Case 25
                    ' Starts the slide show only when the helper does not report True, so a show
                    ' that is already running is not started again.
                    If Not zjisti_zda_bezi_prezentace(mojepres) = True Then
                        mojepres.SlideShowSettings.Run
                    End If

            End Select
        Catch ex As Exception
        End Try
    End Sub
End Module
