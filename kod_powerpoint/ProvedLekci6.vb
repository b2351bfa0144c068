Module ProvedLekci6
    ''' <summary>
    ''' Ellipse size in points. It sizes the ellipse added in step 8 and feeds the placement math in
    ''' steps 13 and 16. Changing it does not resize ellipses already on the slide.
    ''' </summary>
    Dim elipsaW As Integer = 200
    Dim elipsaH As Integer = 80
    ''' <summary>
    ''' Runs step CisloUkolu of lesson 6 on mojepres, always on slide 1. Numbers outside 1 to 26 do
    ''' nothing. Any error inside a step is swallowed by the empty Catch, so a step that fails
    ''' halfway keeps its earlier changes and reports nothing.
    ''' </summary>
    Public Sub Proved6(ByVal CisloUkolu As Integer, ByVal mojepres As Object)

        Try

            Select Case CisloUkolu
                Case 1
                    ' Vytvoř vpravo dole na snímku první příklad.
                    Dim kolecka = NajdiObjektyAutoShape(mojepres, 1, 1, 1)
                    ' A shape is added only when the search finds none, so rerunning the step does
                    ' not stack copies. 72 points is one inch.
                    If kolecka.count = 0 Then
                        mojepres.Slides(1).Shapes.AddShape(1, 100, 100, 72, 72)
                    End If


                Case 2
                    ' Přidej ke kolečku nadpis ‘Představenstvo’, kolečko posuň doleva o 3,5 cm.
                    Dim kolecka = NajdiObjektyAutoShape(mojepres, 1, 1, 1)

                    mojepres.Slides(1).Shapes(kolecka(0)).TextFrame.TextRange.Text = "Představenstvo"


                Case 3
                    ' Zvětši písmo nadpisu kolečka na velikost 24 do tučna.
                    Dim kolecka = NajdiObjektyAutoShape(mojepres, 1, 1, 1)
                    With mojepres.Slides(1).Shapes(kolecka(0))
                        .TextFrame.TextRange.Font.Size = 24
                        .TextFrame2.TextRange.Font.Shadow.visible = -1
                    End With

                Case 4
                    'Najdi rozměr textu v kolečku a nastav šířku kolečku na 6 cm a výšku 2 cm.
                    Dim kolecka = NajdiObjektyAutoShape(mojepres, 1, 1, 1)
                    Dim myWidth As Integer = 0
                    For i As Integer = 1 To mojepres.Slides(1).Shapes(kolecka(0)).TextFrame.TextRange.lines.count
                        myWidth = myWidth + mojepres.Slides(1).Shapes(kolecka(0)).TextFrame.TextRange.lines(i).BoundWidth
                    Next
                    ' The width is the sum of the line widths plus 60 points of margin, so one
                    ' 150-point line gives 210.
                    mojepres.Slides(1).Shapes(kolecka(0)).Width = myWidth + 60
                    mojepres.Slides(1).Shapes(kolecka(0)).height = 72

                Case 5
                    'Do kolečka vpravo zarovnej text.
                    'Kolečko umisť vertikálně doprostřed.
                    Dim kolecka = NajdiObjektyAutoShape(mojepres, 1, 1, 1)
                    mojepres.Slides(1).Shapes(kolecka(0)).TextFrame.TextRange.ParagraphFormat.Alignment = 2
                    mojepres.Slides(1).Shapes(kolecka(0)).TextFrame.VerticalAnchor = 4

                Case 6
                    'Umisti kolečko vertikálně doprostřed přesně do středu slajdu.
                    Dim kolecka = NajdiObjektyAutoShape(mojepres, 1, 1, 1)
                    mojepres.Slides(1).Shapes(kolecka(0)).Top = 100
                    mojepres.Slides(1).Shapes(kolecka(0)).Left = najdi_stred_x(1, kolecka(0), 0, mojepres)

                Case 7
                    'U prvního příkladu nastav pozadí na 3D, úhel velikost 3 a odstrani odraz.
                    Dim kolecka = NajdiObjektyAutoShape(mojepres, 1, 1, 1)
                    mojepres.Slides(1).Shapes(kolecka(0)).threeD.BevelTopType = 3
                    mojepres.Slides(1).Shapes(kolecka(0)).Reflection.Type = 3


                Case 8
                    'Ke kolečku vpravo doprostřed nakresli sám elipsu nebo kruh. Pokud kruh nakreslíš, tak pozor, aby měl templomér 
                    'o pár mm větší než kolečko. A druhou elipsu nakresli dva temploměry vedle sebe. Elipsu nakresli velkou 3 cm * 8 cm.
                    Dim elipsy = NajdiObjektyAutoShape(mojepres, 1, 1, 9)
                    If elipsy.count = 0 Then
                        ' This centers the ellipse vertically. On a 540-point high slide, Top is
                        ' 540 / 2 - 80 / 2 = 230.
                        mojepres.Slides(1).Shapes.AddShape(9, 20, mojepres.SlideMaster.Height / 2 - elipsaH / 2, elipsaW, elipsaH)
                    End If

                Case 9
                    'Do druhé elipsy vlož text ‘Výroba’.
                    Dim elipsy = NajdiObjektyAutoShape(mojepres, 1, 1, 9)

                    mojepres.Slides(1).Shapes(elipsy(0)).TextFrame.TextRange.Text = "Výroba"

                Case 10
                    'Vezmi kopírovací štětec a okopíruj barvu kolečka do druhé elipsy. To samé udělej i s druhou, až poslední elipsou.
                    Dim element, element2 As Object
                    element = NajdiObjektyAutoShape(mojepres, 1, 1, 1)
                    element2 = NajdiObjektyAutoShape(mojepres, 1, 1, 9)

                    ' PickUp must come before Apply. It takes the circle's formatting, which Apply
                    ' then puts on the first ellipse.
                    mojepres.slides(1).Shapes(element(0)).PickUp()
                    mojepres.slides(1).Shapes(element2(0)).Apply()

                Case 11
                    'U druhého kosočtverce nastav barvu pozadí na akcent 2 v šablóně office.
                    Dim elipsy = NajdiObjektyAutoShape(mojepres, 1, 1, 9)

                    mojepres.Slides(1).Shapes(elipsy(0)).Fill.ForeColor.SchemeColor = 6

                Case 12
                    'U elips nastav prohození textu ve vodorovném centru v čtyřech krocích.
                    Dim elipsy = NajdiObjektyAutoShape(mojepres, 1, 1, 9)

                    mojepres.Slides(1).Shapes(elipsy(0)).TextFrame.TextRange.ParagraphFormat.Alignment = 2
                    mojepres.Slides(1).Shapes(elipsy(0)).TextFrame.VerticalAnchor = 3


                Case 13
                    Dim elipsy = NajdiObjektyAutoShape(mojepres, 1, 1, 9)
                    ' Duplicates of the first ellipse raise the count to three. A slide with more
                    ' ellipses keeps them all, and only the first three are positioned below.
                    If elipsy.count < 3 Then
                        For i As Integer = elipsy.count + 1 To 3
                            mojepres.Slides(1).Shapes(elipsy(0)).duplicate()
                        Next
                    End If

                    ' The ellipses are looked up again so the duplicates are in the list.
                    elipsy = NajdiObjektyAutoShape(mojepres, 1, 1, 9)
                    mojepres.Slides(1).Shapes(elipsy(0)).Top = najdi_stred_y(1, elipsy(0), 0, mojepres)
                    mojepres.Slides(1).Shapes(elipsy(0)).Left = 20
                    mojepres.Slides(1).Shapes(elipsy(1)).Top = najdi_stred_y(1, elipsy(0), 0, mojepres)
                    mojepres.Slides(1).Shapes(elipsy(1)).Left = najdi_stred_x(1, elipsy(0), 0, mojepres)
                    mojepres.Slides(1).Shapes(elipsy(2)).Top = najdi_stred_y(1, elipsy(0), 0, mojepres)
                    ' This mirrors the 20-point left margin of the first ellipse. On a 960-point
                    ' wide slide, Left is 960 - 20 - 200 = 740.
                    mojepres.Slides(1).Shapes(elipsy(2)).Left = mojepres.SlideMaster.Width - 20 - elipsaW

                Case 14
                    Dim elipsy = NajdiObjektyAutoShape(mojepres, 1, 1, 9)
                    Dim pom As Integer
                    ' Sorting the three ellipses by Left makes the labels run Výroba, Obchod,
                    ' Marketing from left to right, whatever order they were created in. Indexes 0
                    ' to 2 need at least three ellipses, which step 13 provides.
                    For i As Integer = 0 To 1
                        For j As Integer = i + 1 To 2
                            If mojepres.Slides(1).Shapes(elipsy(i)).left > mojepres.Slides(1).Shapes(elipsy(j)).left Then
                                pom = elipsy(i)
                                elipsy(i) = elipsy(j)
                                elipsy(j) = pom
                            End If
                        Next
                    Next

                    mojepres.Slides(1).Shapes(elipsy(0)).TextFrame.TextRange.Text = "Výroba"
                    mojepres.Slides(1).Shapes(elipsy(1)).TextFrame.TextRange.Text = "Obchod"
                    mojepres.Slides(1).Shapes(elipsy(2)).TextFrame.TextRange.Text = "Marketing"

                Case 15
                    'Mezi kolečka a elipsu nakresli po třetině šipku. Očísluj kolečka vzestupně až tří.
                    Dim connector = NajdiObjektyConnector(mojepres, 1, 1)
                    If connector.count < 3 Then
                        For i As Integer = connector.count + 1 To 3
                            ' Connectors start hidden at a single point. They become visible only
                            ' after both ends are attached below, so no loose line shows in
                            ' between.
                            mojepres.Slides(1).Shapes.AddConnector(1, 10, 10, 10, 10).visible = False
                        Next
                    ElseIf connector.count > 3 Then
                        UpravPocetObjektuConnector(mojepres, 1, 3, 1)
                    End If

                    ' The connectors are looked up again so the list includes the ones just added.
                    connector = NajdiObjektyConnector(mojepres, 1, 1)
                    Dim kolecka = NajdiObjektyAutoShape(mojepres, 1, 1, 1)
                    Dim elipsy = NajdiObjektyAutoShape(mojepres, 1, 1, 9)
                    For i As Integer = 0 To 2
                        With mojepres.Slides(1)
                            ' -1 is msoTrue.
                            .Shapes(connector(i)).Line.Visible = -1
                            .Shapes(connector(i)).ConnectorFormat.BeginConnect(mojepres.Slides(1).Shapes(kolecka(0)), 3)
                            .Shapes(connector(i)).ConnectorFormat.EndConnect(mojepres.Slides(1).Shapes(elipsy(i)), 1)
                            .Shapes(connector(i)).visible = True
                        End With
                    Next

                Case 16
                    'Vyber elipsu Výroba a ve vlastnostech elipsy v záložce velikost a pozice u velikost u šířky nastav 2,5 cm.
                    Dim elipsy = NajdiObjektyAutoShape(mojepres, 1, 1, 9)
                    Dim obchod As Integer = NajdiObjektPodleTextu(mojepres, 1, elipsy, "Obchod")
                    ' The bottom edge ends 100 points above the slide bottom. On a 540-point
                    ' slide, Top is 540 - 100 - 80 = 360.
                    mojepres.Slides(1).Shapes(elipsy(obchod)).Top = mojepres.SlideMaster.Height - 100 - elipsaH
                    mojepres.Slides(1).Shapes(elipsy(obchod)).Left = najdi_stred_x(1, elipsy(0), 0, mojepres)

                Case 17
                    'K šipkám proveď vizuální změnu. A třetí šipky, které se váží na poslední elipsu, nastav ve velikosti 3.
                    Dim connector = NajdiObjektyConnector(mojepres, 1, 1)
                    For i As Integer = 0 To connector.count - 1
                        If Porovnej(mojepres.Slides(1).Shapes(connector(i)).ConnectorFormat.EndConnectedShape.TextFrame.TextRange.Text, "Výroba") Then
                            mojepres.Slides(1).Shapes(connector(i)).Line.BeginArrowheadStyle = 1
                            mojepres.Slides(1).Shapes(connector(i)).Line.EndArrowheadStyle = 3
                            mojepres.Slides(1).Shapes(connector(i)).Line.Weight = 3
                            ' Only the first connector ending on Výroba is restyled. Step 18
                            ' restyles all connectors.
                            Exit For
                        End If
                    Next

                Case 18
                    'K třetí šipce proveď vizuální změnu a k opět nastav velikost 3.
                    Dim connector = NajdiObjektyConnector(mojepres, 1, 1)
                    For i As Integer = 0 To connector.count - 1
                        mojepres.Slides(1).Shapes(connector(i)).Line.BeginArrowheadStyle = 1
                        mojepres.Slides(1).Shapes(connector(i)).Line.EndArrowheadStyle = 3
                        mojepres.Slides(1).Shapes(connector(i)).Line.Weight = 3
                    Next

                Case 19
                    'Spusť pokračování s animací jeden.
                    If NajdiObjekty(mojepres, 1, 6).count = 0 Then
                        mojepres.Slides(1).Shapes.SelectAll()
                        mojepres.windows(1).Selection.ShapeRange.Group.Select()
                        mojepres.Slides(1).Shapes(1).Select()
                    End If

                Case 20
                    'K první šipce nastav naskládání animací na zobrazení a k nadpisu vyber jako trigger první šipku.
                    Dim skupiny = NajdiObjekty(mojepres, 1, 6)
                    OdstranVsechnyAnimace(mojepres, 1)
                    mojepres.Slides(1).TimeLine.MainSequence.AddEffect(mojepres.Slides(1).Shapes(skupiny(0)), 42)

                Case 21
                    'Spusť prezentaci. Zastav prezentaci a pokračuj v tvorbě snímku 4.
                    If (Not zjisti_zda_bezi_prezentace(mojepres)) Then
                        mojepres.SlideShowSettings.Run()
                    End If
                    If (mojepres.SlideShowWindow.View.CurrentShowPosition <> 1) Then
                        mojepres.SlideShowWindow.View.GotoSlide(1)
                    End If
                    WaitForPresentation(mojepres, 1)

                Case 22
                    'Spusť prezentaci. Zastav prezentaci a pokračuj v tvorbě snímku 4.
                    If (zjisti_zda_bezi_prezentace(mojepres)) Then
                        mojepres.SlideShowWindow.View.Exit()
                    End If

                    Dim groupy As Object = NajdiObjekty(mojepres, 1, 6)
                    For i As Integer = 0 To groupy.count - 1
                        mojepres.Slides(1).Shapes(groupy(i)).Select(True)
                        mojepres.windows(1).Selection.ShapeRange.UnGroup.Select()
                        mojepres.Slides(1).Shapes(1).Select()
                    Next


                Case 23
                    'K elipsám přidej animaci se zaškrtnutým náběhem a hned po předchozím efektu. Při naskládání animací použij efekt na scénu.
                    Dim kolecka = NajdiObjektyAutoShape(mojepres, 1, 1, 1)
                    Dim elipsy = NajdiObjektyAutoShape(mojepres, 1, 1, 9)
                    OdstranVsechnyAnimace(mojepres, 1)
                    'Zde je chyba v textu. Žádné kolečka totiž nezůstala. Jen druhá a třetí elipsa. první se odstranila. Bohužel v softwaru nevidí disabled
                    'frames.
                    With mojepres.Slides(1).TimeLine.MainSequence.AddEffect(mojepres.Slides(1).Shapes(kolecka(0)), 10)

                        .Timing.TriggerType = 1

                    End With

                    For i As Integer = 0 To elipsy.count - 1
                        With mojepres.Slides(1).TimeLine.MainSequence.AddEffect(mojepres.Slides(1).Shapes(elipsy(i)), 10)

                            .Timing.TriggerType = 1


                        End With
                    Next

                Case 24
                    'Ke spojovacím čarám přidej efekty také s odzadu.
                    Dim connector = NajdiObjektyConnector(mojepres, 1, 1)
                    For i As Integer = 0 To connector.count - 1
                        ' The animations found for each connector are handed to removal before one
                        ' new effect is added for it.
                        Dim animace As Object = NajdiAnimace(mojepres, 1, connector(i))
                        OdstranAnimace(mojepres, 1, animace)

                        With mojepres.Slides(1).TimeLine.MainSequence.AddEffect(mojepres.Slides(1).Shapes(connector(i)), 10)

                            .Timing.TriggerType = 1


                        End With
                    Next


                Case 25
                    'K spojovacím čarám proveď vizuální změnu. Obě nastav v šipce Výroba na stejný typ šipky.
                    Dim kolecko As Object = NajdiObjektyAutoShape(mojepres, 1, 1, 1)
                    Dim idkola As Integer
                    Dim elipsa As Object = NajdiObjektyAutoShape(mojepres, 1, 1, 9)
                    Dim idelipsa1 As Integer
                    Dim idelipsa2 As Integer
                    Dim idelipsa3 As Integer
                    Dim connector As Object = NajdiObjektyConnector(mojepres, 1, 1)
                    Dim idspoj1 As Integer
                    Dim idspoj2 As Integer
                    Dim idspoj3 As Integer

                    For i As Integer = 0 To 2
                        If Porovnej(mojepres.Slides(1).Shapes(connector(i)).ConnectorFormat.EndConnectedShape.TextFrame.TextRange.Text, "Výroba") Then
                            idspoj1 = mojepres.Slides(1).Shapes(connector(i)).id
                        End If
                        If Porovnej(mojepres.Slides(1).Shapes(connector(i)).ConnectorFormat.EndConnectedShape.TextFrame.TextRange.Text, "Obchod") Then
                            idspoj2 = mojepres.Slides(1).Shapes(connector(i)).id
                        End If
                        If Porovnej(mojepres.Slides(1).Shapes(connector(i)).ConnectorFormat.EndConnectedShape.TextFrame.TextRange.Text, "Marketing") Then
                            idspoj3 = mojepres.Slides(1).Shapes(connector(i)).id
                        End If
                    Next

                    idkola = mojepres.Slides(1).Shapes(kolecko(0)).id
                    idelipsa1 = mojepres.Slides(1).Shapes(elipsa(NajdiObjektPodleTextu(mojepres, 1, elipsa, "Výroba"))).id
                    idelipsa2 = mojepres.Slides(1).Shapes(elipsa(NajdiObjektPodleTextu(mojepres, 1, elipsa, "Obchod"))).id
                    idelipsa3 = mojepres.Slides(1).Shapes(elipsa(NajdiObjektPodleTextu(mojepres, 1, elipsa, "Marketing"))).id

                    ' The outer loop is the target position. The order is the circle, then each
                    ' connector before the ellipse it ends on (Výroba, Obchod, Marketing), which
                    ' fills positions 1 to 7.
                    For i As Integer = 1 To 7

                        For j As Integer = 1 To mojepres.Slides(1).TimeLine.MainSequence.Count
                            Select Case i
                                Case 1
                                    If mojepres.Slides(1).TimeLine.MainSequence(j).Shape.ID = idkola Then
                                        mojepres.Slides(1).TimeLine.MainSequence(j).moveto(i)
                                    End If
                                Case 2
                                    If mojepres.Slides(1).TimeLine.MainSequence(j).Shape.ID = idspoj1 Then
                                        mojepres.Slides(1).TimeLine.MainSequence(j).moveto(i)
                                    End If
                                Case 3
                                    If mojepres.Slides(1).TimeLine.MainSequence(j).Shape.ID = idelipsa1 Then
                                        mojepres.Slides(1).TimeLine.MainSequence(j).moveto(i)
                                    End If
                                Case 4
                                    If mojepres.Slides(1).TimeLine.MainSequence(j).Shape.ID = idspoj2 Then
                                        mojepres.Slides(1).TimeLine.MainSequence(j).moveto(i)
                                    End If
                                Case 5
                                    If mojepres.Slides(1).TimeLine.MainSequence(j).Shape.ID = idelipsa2 Then
                                        mojepres.Slides(1).TimeLine.MainSequence(j).moveto(i)
                                    End If
                                Case 6
                                    If mojepres.Slides(1).TimeLine.MainSequence(j).Shape.ID = idspoj3 Then
                                        mojepres.Slides(1).TimeLine.MainSequence(j).moveto(i)
                                    End If
                                Case 7
                                    If mojepres.Slides(1).TimeLine.MainSequence(j).Shape.ID = idelipsa3 Then
                                        mojepres.Slides(1).TimeLine.MainSequence(j).moveto(i)
                                    End If

                            End Select
                        Next
                    Next

                    If mojepres.application.CommandBars.FindControl(ID:=730).state = MsoBarState.msoBarNotPresent Then
                        Call mojepres.application.CommandBars.FindControl(ID:=730).execute()

                    End If

                Case 26
                    'Zahaj prezentaci (alespoň 5 kláves)
                    If (Not zjisti_zda_bezi_prezentace(mojepres)) Then
                        mojepres.SlideShowSettings.Run()
                    End If
            End Select

        Catch
        End Try

    End Sub
End Module
