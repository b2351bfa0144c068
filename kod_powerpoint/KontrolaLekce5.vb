''' <summary>
''' Grades one task of a PowerPoint exercise. It takes a task number and a late-bound presentation
''' object and returns "Ano" when that task's conditions hold in the presentation. Most cases first
''' run a search helper on a given slide and continue only if it reports exactly one match. The
''' first element of that result then serves as the shape index for reading position, size, outline,
''' 3D, animation, text or slide-show properties. The checks are chained so that later properties
''' are read only after earlier ones pass, and any run-time error is swallowed. A failed or failing
''' check therefore leaves the empty result.
''' </summary>
Module KontrolaLekce5
    ''' <summary>
    ''' CisloUkolu selects one of tasks 1 to 27. mojepres is typed Object, so every property and
    ''' collection access below is resolved at run time. Member names match without regard to case,
    ''' so slides and Slides are the same call, and a missing member only fails when its case runs.
    ''' </summary>
    Public Function Kontrola5(ByVal CisloUkolu As Integer, ByVal mojepres As Object) As String

        ' Stays empty unless the chosen case passes all of its checks. Each case writes "Ano" as
        ' its very last step, so an exception part-way through leaves the empty value in place and
        ' the task counts as not done.
        Dim zprava As String = ""     ' hlášky které se vypisují do nápovědy


        ' Every check runs inside this block. The empty Catch swallows any run-time error, such as
        ' a missing slide, a shape index out of range or a property the object lacks, and control
        ' falls through to return the current message.
        Try

            ' Each case only reads the presentation and changes nothing in it. The message
            ' variable is the only state the cases share.
            Select Case CisloUkolu
                Case 1: 'ok
                    '   ******************************************************
                    '                   Kontrola obrázku na snímku
                    '   ******************************************************

                    Dim kolekce = NajdiObrazky(mojepres, 1)

                    ' Exactly one match is required. Zero matches and two or more matches both
                    ' leave the message empty.
                    If kolekce.count = 1 Then
                        zprava = "Ano"
                    End If


                    ' *************************************************************************
                Case 2:
                    '   ******************************************************
                    '   Kontrola rozmístění na snímku   - mřížka
                    '   ******************************************************

                    Dim kontrola As Boolean

                    'kontrola přichytávění objektů na mřížku
                    'kontrola velikosti mřížky
                    kontrola = mojepres.Application.DisplayGridLines = True And mojepres.SnapToGrid = True And Math.Round(mojepres.GridDistance) = 14


                    ' The grid expression above uses And rather than AndAlso, so all three
                    ' properties are read even when the first is false. GridDistance is rounded
                    ' with ties to even: 13.5 and 14.5 both become 14 and pass, while 14.6 becomes
                    ' 15 and fails.
                    If kontrola = True Then
                        zprava = "Ano"
                    End If


                    ' balíček "office"
                    ' *************************************************************************
                Case 3:
                    '   ******************************************************
                    '   Kontrola umístění obrázku na slide  pomocí layoutu "Blank"
                    '   kontrolují se hodnoty  top 76.49921 a left 156.5997 bodů
                    '   ******************************************************

                    Dim kontrola As Boolean

                    ' The search result is used twice. Its count decides whether to continue, and
                    ' its first element (index 0) is the shape index passed to slides(1).shapes.
                    Dim kolekce = NajdiObrazky(mojepres, 1)
                    kontrola = kolekce.count = 1
                    ' The position test runs only after a single match is confirmed, because
                    ' kolekce(0) on an empty result would throw into the empty Catch.
                    If kontrola = True Then


                        ' OverPozici receives the shape and the expected top and left values in
                        ' points. How closely the shape must match them is decided inside
                        ' OverPozici.
                        kontrola = OverPozici(mojepres.slides(1).shapes(kolekce(0)), 76.49921, 156.5997) 'pozice
                    End If

                    If kontrola = True Then
                        zprava = "Ano"
                    End If
                    ' *************************************************************************
                Case 4:
                    '   ******************************************************
                    '   Kontrola umístění a velikosti obrázku na slide
                    '   kontrolují se hodnoty  top 76.49921 a left 156.5997 bodů
                    '   kontrolují se hodnoty width 141.7504 a heigth 283.5008 bodů
                    '   ******************************************************

                    Dim kolekce = NajdiObrazky(mojepres, 1)
                    ' The parentheses make the comparison's result the initial value, so kontrola
                    ' starts True only for a single match.
                    Dim kontrola As Boolean = (kolekce.count = 1)

                    If kontrola = True Then

                        kontrola = OverPozici(mojepres.slides(1).shapes(kolekce(0)), 76.49921, 156.5997)

                        ' And evaluates OverVelikost even when the position test already failed.
                        ' The combined value is True only when both tests pass.
                        kontrola = kontrola And OverVelikost(mojepres.slides(1).shapes(kolekce(0)), 141.7504, 283.5008)

                    End If

                    If kontrola = True Then
                        zprava = "Ano"
                    End If
                    ' *************************************************************************
                Case 5:
                    '   ******************************************************
                    '   Umístění druhého obrázku pod první na stejnou levou pozici
                    '   ******************************************************

                    Dim kolekce = NajdiObrazky(mojepres, 2)
                    ' Only the match count on slide 2 is tested here. A single match is enough,
                    ' and no position or size is read.
                    Dim kontrola As Boolean = (kolekce.count = 1)

                    If kontrola = True Then
                        zprava = "Ano"
                    End If
                    ' *************************************************************************
                Case 6:
                    '   ******************************************************
                    '   kontrola velikosti a pozice obrázku na druhém slidu
                    '   ******************************************************

                    Dim kolekce = NajdiObrazky(mojepres, 2)
                    Dim kontrola As Boolean = (kolekce.count = 1)

                    If kontrola = True Then

                        ' Uses the same expected position and size as task 4, read from the match
                        ' found on slide 2.
                        kontrola = OverPozici(mojepres.slides(2).shapes(kolekce(0)), 76.49921, 156.5997)

                        kontrola = kontrola And OverVelikost(mojepres.slides(2).shapes(kolekce(0)), 141.7504, 283.5008)
                    End If

                    If kontrola = True Then
                        zprava = "Ano"
                    End If
                    ' *************************************************************************
                Case 7:
                    '   ******************************************************
                    '   kontrola velikosti a pozice druhého obrázku na druhém slidu
                    '   ******************************************************

                    Dim kontrola As Boolean



                    ' Shape index 2 is used directly instead of a search, so the result depends on
                    ' which shape holds position 2 in slide 2's Shapes collection. With fewer than
                    ' two shapes the access throws and the task fails.
                    kontrola = OverPozici(mojepres.slides(2).shapes(2), 246.5997, 156.5997)
                    ' The expected width is 453.6013 points, and 0 is passed as the second size
                    ' value. Whether height takes part in the comparison is decided by
                    ' OverVelikost.
                    kontrola = kontrola And OverVelikost(mojepres.slides(2).shapes(2), 453.6013, 0)

                    If kontrola = True Then
                        zprava = "Ano"
                    End If
                    ' *************************************************************************
                Case 8:
                    '   ******************************************************
                    '   kontrola velikosti a pozice druhého obrázku na první slide
                    '   ******************************************************

                    Dim kontrola As Boolean



                    ' Uses the same fixed shape index and expected values as task 7, applied to
                    ' slide 1.
                    kontrola = OverPozici(mojepres.slides(1).shapes(2), 246.5997, 156.5997)
                    kontrola = kontrola And OverVelikost(mojepres.slides(1).shapes(2), 453.6013, 0)

                    If kontrola = True Then
                        zprava = "Ano"
                    End If
                    ' *************************************************************************
                Case 9:
                    '   ******************************************************
                    '   kontrola bílého obrysu obrázku nastavení vlastní velikosti obrysu
                    '   ******************************************************

                    Dim kontrola As Boolean
                    ' Declared without a type, so kolekce is Object and both count and indexing on
                    ' it are late bound.
                    Dim kolekce

                    kolekce = NajdiObrazky(mojepres, 1)
                    kontrola = kolekce.count = 1

                    If kontrola = True Then


                        ' The outline colour is tested first. The weight and visibility reads
                        ' below run only if the previous step passed, so the first mismatch ends
                        ' the chain.
                        kontrola = mojepres.slides(1).Shapes(kolekce(0)).Line.ForeColor.RGB = 16777215      ' bílá barva

                        If kontrola = True Then
                            ' CInt rounds to the nearest whole number with ties to even. Any
                            ' weight from 5.5 to 6.5 inclusive becomes 6 and passes, while 6.6
                            ' becomes 7 and fails.
                            kontrola = CInt(mojepres.slides(1).Shapes(kolekce(0)).Line.Weight) = 6        ' pokud je obrys 6 bodů silný

                            If kontrola = True Then
                                ' Line.Visible returns the Office tri-state value, in which -1
                                ' means true. A correct colour and weight on a hidden outline
                                ' still fail here.
                                kontrola = mojepres.slides(1).Shapes(kolekce(0)).Line.Visible = -1
                            End If
                        End If

                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If


                    ' *************************************************************************
                Case 10:
                    '   ******************************************************
                    '   kontrola 3D efektu obrázku - kamera a zkosení
                    '   ******************************************************


                    Dim kontrola As Boolean
                    Dim kolekce

                    kolekce = NajdiObrazky(mojepres, 1)
                    kontrola = kolekce.count = 1
                    If kontrola = True Then


                        ' Both the preset camera and the top bevel type must equal the given
                        ' numeric enumeration values. And evaluates both reads before combining
                        ' them.
                        kontrola = mojepres.Slides(1).Shapes(kolekce(0)).ThreeD.PresetCamera = 49 And mojepres.Slides(1).Shapes(kolekce(0)).threeD.BevelTopType = 3

                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If


                    ' *************************************************************************
                Case 11:
                    '   ******************************************************
                    '   kontrola shodného obrysu a 3D efektu na dvou obrázcích
                    '   ******************************************************


                    Dim kontrola As Boolean
                    Dim kolekce1
                    Dim kolekce2


                    kolekce1 = NajdiObrazky(mojepres, 1)
                    kolekce2 = NajdiObrazky(mojepres, 2)

                    ' Each slide must hold exactly one match. The two counts are combined with
                    ' And, so both searches always run.
                    kontrola = kolekce1.count = 1 And kolekce2.count = 1


                    If kontrola = True Then

                        ' The outline colours are compared with each other rather than with a
                        ' fixed value, so any colour passes as long as both shapes share it.
                        kontrola = mojepres.slides(1).Shapes(kolekce1(0)).Line.ForeColor.RGB = mojepres.slides(2).Shapes(kolekce2(0)).Line.ForeColor.RGB


                        If kontrola = True Then

                            ' pokud je  obrys shodně silný (danou tloušťku nastaví žák sám)
                            kontrola = CInt(mojepres.slides(1).Shapes(kolekce1(0)).Line.Weight) = CInt(mojepres.slides(2).Shapes(kolekce2(0)).Line.Weight)

                            If kontrola = True Then
                                ' Visibility is compared by value too, so two hidden outlines also
                                ' count as equal at this step.
                                kontrola = mojepres.slides(1).Shapes(kolekce1(0)).Line.Visible = mojepres.slides(2).Shapes(kolekce2(0)).Line.Visible

                                ' In the next expression, both the camera preset and the top bevel
                                ' type must be equal between the two shapes. Neither is checked
                                ' against a fixed value.
                                If kontrola = True Then
                                    ' pokud má první obrázek stejné nastavení jako druhý
                                    kontrola = mojepres.Slides(1).Shapes(kolekce1(0)).ThreeD.PresetCamera = mojepres.Slides(2).Shapes(kolekce2(0)).ThreeD.PresetCamera And mojepres.Slides(1).Shapes(kolekce1(0)).threeD.BevelTopType = mojepres.Slides(2).Shapes(kolekce2(0)).threeD.BevelTopType
                                End If
                            End If
                        End If
                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If
                    ' *************************************************************************
                Case 12:
                    '   ******************************************************
                    '   kontrola animace obrázku na druhém snímku a jejího trvání
                    '   ******************************************************


                    Dim kontrola As Boolean
                    Dim kolekce

                    kolekce = NajdiObrazky(mojepres, 2)
                    kontrola = kolekce.count = 1


                    If kontrola = True Then

                        ' NajdiAnimace searches slide 2 using the matched shape index. Exactly one
                        ' result must come back, and its first element then indexes the slide's
                        ' MainSequence.
                        Dim kolekce2 = NajdiAnimace(mojepres, 2, kolekce(0))
                        kontrola = kolekce2.count = 1

                        If kontrola = True Then

                            ' With fetches one effect from the main animation sequence, and both
                            ' EffectType and Timing are read from that same effect object.
                            With mojepres.Slides(2).TimeLine.MainSequence(kolekce2(0))
                                ' EffectType must equal the numeric enumeration value 31.
                                kontrola = .EffectType = 31

                                If kontrola = True Then

                                    ' Duration is compared exactly, in seconds, with no tolerance:
                                    ' 1.5 matches, while 1.49 or 1.51 fails.
                                    kontrola = .Timing.Duration = 1.5
                                End If
                            End With
                        End If

                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If

                    ' *************************************************************************
                Case 13:
                    '   ******************************************************
                    '   kontrola animace obrázku na prvním snímku a jejího trvání
                    '   ******************************************************


                    Dim kontrola As Boolean
                    Dim kolekce

                    kolekce = NajdiObrazky(mojepres, 1)
                    kontrola = kolekce.count = 1


                    If kontrola = True Then

                        ' Runs the same animation test as task 12, with both the shape and its
                        ' animation sought on slide 1.
                        Dim kolekce2 = NajdiAnimace(mojepres, 1, kolekce(0))
                        kontrola = kolekce2.count = 1

                        If kontrola = True Then

                            With mojepres.Slides(1).TimeLine.MainSequence(kolekce2(0))
                                kontrola = .EffectType = 31

                                If kontrola = True Then

                                    kontrola = .Timing.Duration = 1.5
                                End If
                            End With
                        End If

                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If

                    ' *************************************************************************
                Case 14:
                    '   ******************************************************
                    '   Pro lekci 13 tvoříme 4 snímky ve 4 různých balíčcích

                    If Kontrola_pocet_snimku(3, 3, ppLayoutBlank, mojepres) = True Then 'ověříme zda byl porušen počet snímků v balíčku 3

                        ' Kontrola_pocet_snimku receives 3, 3, the ppLayoutBlank constant and the
                        ' presentation. The task passes only when it returns True.
                        zprava = "Ano"

                    End If
                    ' *************************************************************************
                Case 15:
                    '   ******************************************************
                    '   Kontrola velikstí tvaru 
                    '   ******************************************************

                    Dim kontrola As Boolean
                    Dim kolekce

                    ' NajdiObjektyAutoShape searches slide 3 with the arguments 1 and 19. Tasks 15
                    ' to 21 all use these same arguments and all require exactly one match.
                    kolekce = NajdiObjektyAutoShape(mojepres, 3, 1, 19)
                    kontrola = kolekce.count = 1
                    If kontrola = True Then


                        'Překlepem jsou do hooks pamětiky dány obe hodnoty stejnou šířku a výšku
                        With mojepres.slides(3).shapes(kolekce(0))
                            ' Width and height are compared without rounding, so only an exactly
                            ' equal pair passes; 100 against 100.01 points fails.
                            kontrola = .width = .height
                        End With
                    End If
                    If kontrola = True Then
                        zprava = "Ano"

                    End If
                    ' *************************************************************************
                Case 16:
                    '   ******************************************************
                    '   Kontrola levý horního rohu tvaru
                    '   ******************************************************


                    Dim kontrola As Boolean
                    Dim kolekce

                    kolekce = NajdiObjektyAutoShape(mojepres, 3, 1, 19)
                    kontrola = kolekce.count = 1

                    If kontrola = True Then


                        ' The reference values come from najdi_stred_x and najdi_stred_y for slide
                        ' 3 and the matched shape. The position is judged against these values,
                        ' not against fixed numbers.
                        Dim stred_x = najdi_stred_x(3, kolekce(0), 0, mojepres)
                        Dim stred_y = najdi_stred_y(3, kolekce(0), 0, mojepres)

                        'Překlepem jsou do hooks pamětiky dány souřadnice vrcholu s úhlem 30 stupňů

                        With mojepres.Slides(3).Shapes(kolekce(0))

                            ' Top and Left are rounded with ties to even and must lie strictly
                            ' inside a 30 point window around the reference values. With a
                            ' reference of 200, a Top of 229.4 rounds to 229 and passes, but 229.6
                            ' rounds to 230 and fails because the bounds are exclusive. Width must
                            ' also equal height.
                            kontrola = Math.Round(.Top) > stred_y - 30 And Math.Round(.Top) < stred_y + 30 _
                                And Math.Round(.Left) > stred_x - 30 And Math.Round(.Left) < stred_x + 30 And .height = .width

                        End With
                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If

                    ' *************************************************************************
                Case 17:
                    '   ******************************************************
                    '   Kontrola umístění tvaru na střed snímku
                    '   ******************************************************

                    Dim kontrola As Boolean
                    Dim kolekce

                    kolekce = NajdiObjektyAutoShape(mojepres, 3, 1, 19)

                    ' krok is a third of the slide height, rounded to whole points and stored as
                    ' an Integer. For a 540 point slide it is 180, so width and height must each
                    ' lie strictly between 180 and 360.
                    Dim krok As Integer = Math.Round(mojepres.PageSetup.SlideHeight / 3)

                    kontrola = kolekce.count = 1

                    If kontrola = True Then

                        Dim stred_x = najdi_stred_x(3, kolekce(0), 0, mojepres)
                        Dim stred_y = najdi_stred_y(3, kolekce(0), 0, mojepres)


                        With mojepres.slides(3).shapes(kolekce(0))


                            ' Combines the size window from krok, the same 30 point position
                            ' window as task 16, and equal width and height. And evaluates every
                            ' part, and any single false part fails the task.
                            kontrola = (.Width > krok And .Width < krok * 2 _
                                        And .Height > krok And .Height < krok * 2 And
                                        Math.Round(.Top) > stred_y - 30 And Math.Round(.Top) < stred_y + 30 _
                                        And Math.Round(.Left) > stred_x - 30 And Math.Round(.Left) < stred_x + 30 And .width = .height)

                        End With

                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If

                    ' *************************************************************************
                Case 18:
                    '   ******************************************************
                    '   Kontrola barvy výplně tvaru
                    '   ******************************************************

                    Dim kontrola As Boolean
                    Dim kolekce

                    kolekce = NajdiObjektyAutoShape(mojepres, 3, 1, 19)

                    kontrola = kolekce.count = 1

                    If kontrola = True Then

                        With mojepres.Slides(3).Shapes(kolekce(0))
                            ' The fill colour is passed to OverBarvu with 0 and 15, and the fill
                            ' must also be visible (-1). A matching colour on a hidden fill fails.
                            kontrola = (OverBarvu(.Fill.ForeColor.RGB, 0, 15) And .Fill.Visible = -1)
                        End With

                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If

                    ' *************************************************************************
                Case 19:
                    '   ******************************************************
                    '   Kontrola vypnutí obrysu tvaru
                    '   ******************************************************

                    Dim kontrola As Boolean
                    Dim kolekce

                    kolekce = NajdiObjektyAutoShape(mojepres, 3, 1, 19)

                    kontrola = kolekce.count = 1
                    If kontrola = True Then


                        ' 0 is the Office false value, so the outline must be switched off. Its
                        ' colour and weight are not read.
                        kontrola = mojepres.slides(3).Shapes(kolekce(0)).Line.Visible = 0
                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If

                    ' *************************************************************************
                Case 20:
                    '   ******************************************************
                    '   v části tvar nastavte 3D tvaru efekt zešikmení EFEKT S TEČKOU
                    '   ******************************************************

                    Dim kontrola As Boolean
                    Dim kolekce

                    kolekce = NajdiObjektyAutoShape(mojepres, 3, 1, 19)


                    kontrola = kolekce.count = 1
                    If kontrola = True Then


                        ' Only the top bevel is tested, against enumeration value 9. Unlike task
                        ' 10, the camera preset is not read.
                        kontrola = mojepres.Slides(3).Shapes(kolekce(0)).threeD.BevelTopType = 9
                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If

                    ' *************************************************************************
                Case 21:
                    '   ******************************************************
                    '   V animacích nastavte vybranému objektu  část animace nastavte zvýraznění:   Otevření bez roztočení textu
                    '  Jako trvání stavte 1 sekundu (v menu animace).
                    '   menu animace
                    '   ******************************************************

                    Dim kontrola As Boolean
                    Dim kolekce

                    kolekce = NajdiObjektyAutoShape(mojepres, 3, 1, 19)
                    kontrola = kolekce.count = 1


                    If kontrola = True Then

                        ' Uses the same animation lookup as tasks 12 and 13, on slide 3 with the
                        ' shape found above.
                        Dim kolekce2 = NajdiAnimace(mojepres, 3, kolekce(0))
                        kontrola = kolekce2.count = 1

                        If kontrola = True Then

                            With mojepres.Slides(3).TimeLine.MainSequence(kolekce2(0))
                                ' EffectType must be 48 and the duration exactly 1 second, with no
                                ' tolerance.
                                kontrola = .EffectType = 48

                                If kontrola = True Then

                                    kontrola = .Timing.Duration = 1
                                End If
                            End With
                        End If

                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If

                    ' ********************************************************************************************************************
                    ' *************************************************************************************************************************
                    '                           efekty a styly z balíčku "Word"
                    ' **************************************************************************************************************************
                    ' **************************************************************************************************************************
                Case 22:
                    '   ******************************************************
                    '   Kontrola textu v textovém poli
                    '   ******************************************************

                    Dim kontrola As Boolean
                    Dim kolekce

                    ' Tasks 22 to 26 search slide 3 with the arguments 17 and 1 instead of 1 and
                    ' 19, and each requires exactly one match.
                    kolekce = NajdiObjektyAutoShape(mojepres, 3, 17, 1)    ' textové pole

                    kontrola = kolekce.count = 1

                    If kontrola = True Then


                        ' The whole text of the frame is passed to Porovnej together with the
                        ' expected phrase. How strict the comparison is depends on Porovnej.
                        kontrola = Porovnej(mojepres.Slides(3).Shapes(kolekce(0)).TextFrame.TextRange.Text, "užitková voda")
                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If

                    ' *************************************************************************
                Case 23:
                    '   ******************************************************
                    '   Kontrola formátování textu Cambria 72 bodů tučný velký  bez vytvoení stylu
                    '   ******************************************************

                    Dim kontrola As Boolean
                    Dim kolekce

                    kolekce = NajdiObjektyAutoShape(mojepres, 3, 17, 1)    ' textové pole

                    kontrola = kolekce.count = 1

                    If kontrola = True Then

                        With mojepres.Slides(3).Shapes(kolekce(0)).TextFrame.TextRange
                            ' Size and font name must both match. The name is compared as a string
                            ' with the = operator, whose case sensitivity follows the module's
                            ' Option Compare setting.
                            kontrola = .Font.Size = 72 And .Font.Name = "Cambria"
                        End With

                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If


                    ' *************************************************************************
                Case 24:
                    '   ******************************************************
                    '   Nastavte textovému poli stejný efekt jako má název snímku
                    '  Máte stejný efekt jako je ten název snímku, ale v jiné velikosti.
                    '   ******************************************************

                    Dim kontrola As Boolean
                    Dim kolekce

                    kolekce = NajdiObjektyAutoShape(mojepres, 3, 17, 1)    ' textové pole
                    kontrola = kolekce.count = 1

                    If kontrola = True Then


                        ' PresetTextEffect must equal enumeration value 34, and no other text
                        ' effect property is read.
                        kontrola = mojepres.Slides(3).Shapes(kolekce(0)).TextEffect.PresetTextEffect = 34
                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If


                    ' *************************************************************************
                Case 25:
                    '   ******************************************************
                    '   Kontrola levý horní roch textového pole
                    '   ******************************************************


                    Dim kontrola As Boolean
                    Dim kolekce

                    kolekce = NajdiObjektyAutoShape(mojepres, 3, 17, 1)    ' textové pole
                    kontrola = kolekce.count = 1

                    If kontrola = True Then


                        ' Applies the same position window as task 16, built from the reference
                        ' values for the text field, but without the equal width and height
                        ' condition.
                        Dim stred_x = najdi_stred_x(3, kolekce(0), 0, mojepres)
                        Dim stred_y = najdi_stred_y(3, kolekce(0), 0, mojepres)

                        'Překlepem jsou do hooks pamětiky dány souřadnice vrcholu s úhlem 30 stupňů

                        With mojepres.Slides(3).Shapes(kolekce(0))

                            kontrola = Math.Round(.Top) > stred_y - 30 And Math.Round(.Top) < stred_y + 30 _
                                And Math.Round(.Left) > stred_x - 30 And Math.Round(.Left) < stred_x + 30
                        End With
                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If


                    ' *************************************************************************
                Case 26:
                    '   ******************************************************
                    '   Nmístění tvaru na popředí
                    '   ******************************************************

                    Dim kontrola As Boolean
                    Dim kolekce

                    kolekce = NajdiObjektyAutoShape(mojepres, 3, 17, 1)      ' textové pole
                    kontrola = kolekce.count = 1

                    If kontrola = True Then

                        ' ZOrderPosition numbers the slide's shapes from 1, so only one shape on
                        ' slide 3 can hold position 1 at a time.
                        kontrola = (mojepres.Slides(3).Shapes(kolekce(0)).ZOrderPosition) = 1
                    End If
                    If kontrola = True Then
                        zprava = "Ano"
                    End If
                    ' *************************************************************************
                Case 27:
                    '   ******************************************************
                    '   Spuštění prezentace od 3 snímku
                    '   ******************************************************


                    Dim kontrola As Boolean = zjisti_zda_bezi_prezentace(mojepres)

                    ' SlideShowWindow is read only after zjisti_zda_bezi_prezentace returns True,
                    ' because PowerPoint raises an error on that property when no slide show is
                    ' running. That error would otherwise end in the empty Catch.
                    If kontrola = True Then

                        ' CurrentShowPosition is the position of the slide being shown in the
                        ' running show. The show must therefore be on the third slide at the
                        ' moment of the check, not merely have started there.
                        kontrola = mojepres.SlideShowWindow.View.CurrentShowPosition = 3

                    End If

                    If kontrola = True Then
                        zprava = "Ano"
                    End If

                ' *********************************************************************

                Case Else
                    ' Any task number outside 1 to 27 returns the value of chyba instead of
                    ' leaving the message empty.
                    zprava = chyba    'tato zpráva by se neměla nikdy vypsat

            End Select
        Catch
        End Try
        ' Returns "Ano" for a passed task, the empty string for a failed task or any run-time
        ' error, and chyba for an unknown task number.
        Return zprava
    End Function
End Module
