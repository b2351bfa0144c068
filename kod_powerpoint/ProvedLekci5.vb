' Applies the finished result of one numbered step of a PowerPoint lesson to the open
' presentation, so the step can be shown or caught up. Proved5 picks the step by number and
' changes the pictures, shape, text box, animations or grid on slides 1 to 3. It then usually
' moves to the slide that step concerns with prejdi_na_snimek. Later steps build on objects made
' by earlier ones, such as the picture from step 1, the effect from step 12, the slide from step
' 14 and the shape from step 15, so the steps are meant to run in order. Any exception inside a
' step is caught and discarded.
Imports microsoft.office.interop.powerpoint

Module ProvedLekci5

    ''' <summary>
    ''' mojepres is typed Object, so every call on it is late-bound and resolved at run time; a
    ''' member that does not exist fails only when its step runs, and the error then ends up in the
    ''' empty Catch.
    ''' </summary>
    Public Sub Proved5(ByVal CisloUkolu As Integer, ByRef mojepres As Object)
        Try

            Select Case CisloUkolu
                Case 1
                    ' The picture is added only when slide 1 has none, so repeating step 1 still
                    ' leaves one picture; LinkToFile 0 and SaveWithDocument -1 are the Office
                    ' false and true values, which embed the file in the presentation rather than
                    ' link to it.
                    If NajdiObrazky(mojepres, 1).count = 0 Then
                        mojepres.slides(1).Shapes.AddPicture(FileName:=documents_path & "\okyslicena.jpg", LinkToFile:=0, SaveWithDocument:=-1, Left:=260, top:=70)
                    End If
                    prejdi_na_snimek(1, mojepres)
                Case 2 'vytvoř mřížku
                    mojepres.Application.DisplayGridLines = True
                    mojepres.SnapToGrid = True
                    ' Grid spacing is given in points, the unit PowerPoint uses for every position
                    ' and size set in this module.
                    mojepres.GridDistance = 14.17505
                    prejdi_na_snimek(1, mojepres)
                Case 3 'dej obrázek dolů vpravo
                    Dim obrazky = NajdiObrazky(mojepres, 1)
                    ' The result is used as a collection of shape indices, and the move is made
                    ' only when exactly one picture exists; with zero pictures or several, the
                    ' slide is left unchanged.
                    If obrazky.count = 1 Then
                        mojepres.slides(1).shapes(obrazky(0)).left = 76.49921
                        mojepres.slides(1).shapes(obrazky(0)).top = 156.5997
                    End If
                    prejdi_na_snimek(1, mojepres)
                Case 4 'zmeň jeho velikost
                    Dim obrazky = NajdiObrazky(mojepres, 1)
                    If obrazky.count = 1 Then
                        ' The position is set again together with the size, so this step reaches
                        ' the same end state even if step 3 was skipped.
                        mojepres.slides(1).shapes(obrazky(0)).left = 76.49921
                        mojepres.slides(1).shapes(obrazky(0)).top = 156.5997
                        mojepres.slides(1).shapes(obrazky(0)).width = 141.7504
                        mojepres.slides(1).shapes(obrazky(0)).height = 283.5008
                    End If
                    prejdi_na_snimek(1, mojepres)
                Case 5 'rozostřeni
                    If NajdiObrazky(mojepres, 2).count = 0 Then
                        mojepres.slides(2).Shapes.AddPicture(FileName:=documents_path & "\kojenecka.jpg", LinkToFile:=0, SaveWithDocument:=-1, Left:=260, top:=70)
                    End If
                    prejdi_na_snimek(2, mojepres)
                Case 6 'urči obrázek
                    Dim obrazky = NajdiObrazky(mojepres, 2)
                    If obrazky.count = 1 Then
                        mojepres.slides(2).shapes(obrazky(0)).left = 76.49921
                        mojepres.slides(2).shapes(obrazky(0)).top = 156.5997
                        mojepres.slides(2).shapes(obrazky(0)).width = 141.7504
                        mojepres.slides(2).shapes(obrazky(0)).height = 283.5008
                    End If
                    prejdi_na_snimek(2, mojepres)
                Case 7 'protáhni obrázek
                    ' Unlike the other picture steps, this addresses the second shape on slide 2
                    ' by its position, without counting pictures first.
                    mojepres.slides(2).shapes(2).left = 246.5997
                    mojepres.slides(2).shapes(2).top = 156.5997
                    mojepres.slides(2).shapes(2).width = 453.6013
                    prejdi_na_snimek(2, mojepres)
                Case 8 'zkopíruj a malinko posuň
                    mojepres.slides(1).shapes(2).left = 246.5997
                    mojepres.slides(1).shapes(2).top = 156.5997
                    mojepres.slides(1).shapes(2).width = 453.6013
                    prejdi_na_snimek(1, mojepres)
                Case 9 'rámeček
                    Dim obrazky = NajdiObrazky(mojepres, 1)
                    If obrazky.count = 1 Then
                        ' Line.Visible is set to -1 as well, so the frame colour and weight become
                        ' visible even if the picture had no outline shown.
                        mojepres.slides(1).Shapes(obrazky(0)).Line.ForeColor.RGB = 16777215
                        mojepres.slides(1).Shapes(obrazky(0)).Line.Weight = 6
                        mojepres.slides(1).Shapes(obrazky(0)).Line.Visible = -1
                    End If
                    prejdi_na_snimek(1, mojepres)
                Case 10 '3D efekt
                    Dim obrazky = NajdiObrazky(mojepres, 1)
                    If obrazky.count = 1 Then
                        mojepres.Slides(1).Shapes(obrazky(0)).threeD.SetPresetCamera(49)
                        mojepres.Slides(1).Shapes(obrazky(0)).threeD.BevelTopType = 3
                    End If
                    prejdi_na_snimek(1, mojepres)
                Case 11 'Překopíruj šipku na jiný obrázek
                    Dim obrazky = NajdiObrazky(mojepres, 1)
                    Dim obrazky2 = NajdiObrazky(mojepres, 2)
                    If obrazky.count = 1 And obrazky2.count = 1 Then
                        ' PickUp copies the formatting of the slide 1 picture, including the frame
                        ' from step 9 and the 3D settings from step 10, and Apply pastes it onto
                        ' the slide 2 picture; the combined count check makes sure both pictures
                        ' exist.
                        mojepres.slides(1).Shapes(obrazky(0)).PickUp
                        mojepres.slides(2).Shapes(obrazky2(0)).Apply
                    End If
                    prejdi_na_snimek(2, mojepres)
                Case 12 'vytvoř animaci

                    Dim obrazky = NajdiObrazky(mojepres, 2)
                    If obrazky.count = 1 Then
                        ' Clearing the slide's animations first means that repeating this step
                        ' still leaves a single effect, which step 13 then reads.
                        OdstranVsechnyAnimace(mojepres, 2)
                        With mojepres.Slides(2).TimeLine.MainSequence.AddEffect(mojepres.Slides(2).Shapes(obrazky(0)), 31)
                            .Timing.Duration = 1.5
                        End With
                    End If
                    prejdi_na_snimek(2, mojepres)
                Case 13 'změň délku animace
                    Dim obrazky = NajdiObrazky(mojepres, 1)
                    Dim obrazky2 = NajdiObrazky(mojepres, 2)
                    If obrazky.count = 1 And obrazky2.count = 1 Then
                        OdstranVsechnyAnimace(mojepres, 1)
                        ' The first result of NajdiAnimace is used as an index into slide 2's main
                        ' sequence, and its effect type and duration are copied to a new effect on
                        ' the slide 1 picture, so this step relies on step 12 having created that
                        ' effect.
                        Dim animace3 As Object = NajdiAnimace(mojepres, 2, obrazky2(0))
                        Dim typEfektu As Integer = mojepres.Slides(2).TimeLine.MainSequence(animace3(0)).EffectType
                        With mojepres.Slides(1).TimeLine.MainSequence.AddEffect(mojepres.Slides(1).Shapes(obrazky(0)), typEfektu)
                            .Timing.Duration = mojepres.Slides(2).TimeLine.MainSequence(animace3(0)).Timing.Duration
                        End With
                    End If
                    prejdi_na_snimek(1, mojepres)
                Case 14 'přidej nový obrázek
                    ' The blank slide is inserted at position 3 only when there are exactly two
                    ' slides, so rerunning the step adds nothing; with any other count it just
                    ' moves to slide 3.
                    If mojepres.slides.count = 2 Then
                        mojepres.Slides.Add(Index:=3, Layout:=ppLayoutBlank)
                    End If
                    prejdi_na_snimek(3, mojepres)
                Case 15 'přidej tvar
                    ' The lookup uses the same 19 that AddShape receives as its type, and a 72 by
                    ' 72 point shape at 150,150 is added only when none is found.
                    Dim auto As Object = NajdiObjektyAutoShape(mojepres, 3, 1, 19)
                    If auto.count = 0 Then
                        mojepres.Slides(3).Shapes.AddShape(19, 150, 150, 72, 72)
                    End If
                    prejdi_na_snimek(3, mojepres)

                Case 16 'zarovná tvar do středu
                    Dim auto As Object = NajdiObjektyAutoShape(mojepres, 3, 1, 19)
                    ' auto(0) is read without a count check, so this relies on step 15 having
                    ' created the shape.
                    With mojepres.Slides(3).Shapes(auto(0))
                        .Top = najdi_stred_y(3, auto(0), 0, mojepres)
                        .Left = najdi_stred_x(3, auto(0), 0, mojepres)
                    End With
                    prejdi_na_snimek(3, mojepres)
                Case 17
                    Dim auto As Object = NajdiObjektyAutoShape(mojepres, 3, 1, 19)
                    ' Example: for a slide height of 540, velikost is 270, so Top = 270 - 135 =
                    ' 135, and for a width of 720, Left = 360 - 135 = 225; for a height of 405,
                    ' Math.Round rounds 202.5 to the even 202.
                    Dim velikost As Integer = Math.Round(mojepres.PageSetup.SlideHeight / 2)
                    With mojepres.Slides(3).Shapes(auto(0))
                        .Top = mojepres.PageSetup.SlideHeight / 2 - velikost / 2
                        .left = mojepres.PageSetup.SlideWidth / 2 - velikost / 2
                        .Width = velikost
                        .Height = velikost
                    End With
                    prejdi_na_snimek(3, mojepres)
                Case 18
                    Dim auto As Object = NajdiObjektyAutoShape(mojepres, 3, 1, 19)
                    With mojepres.Slides(3).Shapes(auto(0))
                        ' RGB builds the colour value from red, green and blue parts, and setting
                        ' Fill.Visible to -1 makes sure the fill is actually drawn.
                        .Fill.ForeColor.RGB = RGB(255, 0, 0)
                        .Fill.Visible = -1
                    End With
                    prejdi_na_snimek(3, mojepres)
                Case 19
                    Dim auto As Object = NajdiObjektyAutoShape(mojepres, 3, 1, 19)
                    mojepres.slides(3).Shapes(auto(0)).Line.Visible = 0
                    prejdi_na_snimek(3, mojepres)

                Case 20
                    Dim auto As Object = NajdiObjektyAutoShape(mojepres, 3, 1, 19)
                    ' The bevel is applied only when exactly one matching shape exists on slide 3.
                    If auto.count = 1 Then
                        mojepres.Slides(3).Shapes(auto(0)).threeD.BevelTopType = 9
                    End If
                    prejdi_na_snimek(3, mojepres)
                Case 21 ' přidá animace
                    Dim auto As Object = NajdiObjektyAutoShape(mojepres, 3, 1, 19)
                    ' Existing animations on slide 3 are removed first, so repeating the step does
                    ' not stack effects.
                    OdstranVsechnyAnimace(mojepres, 3)
                    With mojepres.Slides(3).TimeLine.MainSequence.AddEffect(mojepres.Slides(3).Shapes(auto(0)), 48)
                        .Timing.Duration = 1
                    End With

                    prejdi_na_snimek(3, mojepres)
                Case 22 'udělá textové pole
                    ' The text box is found with the pair 17 and 1, which is different from the
                    ' pair used for the shape, so the two lookups do not return each other's
                    ' objects.
                    Dim auto As Object = NajdiObjektyAutoShape(mojepres, 3, 17, 1)
                    If auto.count = 0 Then
                        mojepres.Slides(3).Shapes.AddTextbox(1, 150, 150, 72, 72)
                    End If

                    ' The lookup is run again after the possible insert, so auto also holds a text
                    ' box that was just added.
                    auto = NajdiObjektyAutoShape(mojepres, 3, 17, 1)
                    ' A WordWrap value of 0 turns wrapping off, so the caption stays on one line
                    ' despite the 72 point box width.
                    mojepres.Slides(3).Shapes(auto(0)).TextFrame.WordWrap = 0
                    mojepres.Slides(3).Shapes(auto(0)).TextFrame.TextRange.Text = "Užitková voda"
                    prejdi_na_snimek(3, mojepres)
                Case 23 ' nastaví velikost a font
                    Dim auto As Object = NajdiObjektyAutoShape(mojepres, 3, 17, 1)
                    With mojepres.Slides(3).Shapes(auto(0)).TextFrame.TextRange
                        .Font.Size = 72
                        .Font.Name = "Cambria"
                    End With
                    prejdi_na_snimek(3, mojepres)
                Case 24 ' dá na něj dekorativní efekt
                    Dim auto As Object = NajdiObjektyAutoShape(mojepres, 3, 17, 1)
                    If auto.count = 1 Then
                        mojepres.Slides(3).Shapes(auto(0)).TextEffect.PresetTextEffect = 34
                    End If
                    prejdi_na_snimek(3, mojepres)
                Case 25 ' umístí na střed
                    Dim auto As Object = NajdiObjektyAutoShape(mojepres, 3, 17, 1)
                    With mojepres.Slides(3).Shapes(auto(0))
                        ' The same centring as in step 16, applied to the text box.
                        .Top = najdi_stred_y(3, auto(0), 0, mojepres)
                        .Left = najdi_stred_x(3, auto(0), 0, mojepres)
                    End With

                Case 26 'pošli tvar dozadu
                    Dim auto As Object = NajdiObjektyAutoShape(mojepres, 3, 17, 1)
                    ' ZOrder changes where the text box sits in slide 3's stacking order relative
                    ' to the other shapes there.
                    mojepres.Slides(3).Shapes(auto(0)).ZOrder(1)
                Case 27
                    ' The show is started only when it is not already running, so repeating the
                    ' step reuses the running show.
                    If zjisti_zda_bezi_prezentace(mojepres) = False Then
                        mojepres.SlideShowSettings.Run()
                    End If

                    ' GotoSlide is skipped when the show is already on slide 3, and
                    ' WaitForPresentation is then called with that slide number.
                    If mojepres.SlideShowWindow.View.CurrentShowPosition <> 3 Then
                        mojepres.SlideShowWindow.View.GotoSlide(3)
                    End If
                    WaitForPresentation(mojepres, 3)

            End Select


        Catch ex As Exception

        End Try
    End Sub
End Module
