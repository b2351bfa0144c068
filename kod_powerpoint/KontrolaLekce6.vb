''' <summary>
''' Grades one numbered task of a slide-1 exercise (a rectangle, ellipses, straight connectors, a
''' group, animations and the slide show) and returns its verdict text. Kontrola6 first gathers
''' shape indexes for the three shape kinds through shared lookup helpers, then one Select Case
''' branch reads properties of those shapes through the late-bound presentation object. The helper
''' OverNabeh is shared by the entrance-animation tasks. Some tasks only pass once earlier steps are
''' done, for example task 20 needs the group from task 19 and task 25 needs the Výroba, Obchod and
''' Marketing texts.
''' </summary>
Module KontrolaLekce6
    ''' <summary>
    ''' Returns "Ano" when the task is done, "" when it is not, and DefinicePowerPoint.chyba for an
    ''' unknown task number. Everything is on slide 1: the rectangle (AutoShape 1), the ellipses
    ''' (AutoShape 9), the straight connectors between them and, for a while, their group.
    ''' </summary>
    Public Function Kontrola6(ByVal CisloUkolu As Integer, ByVal mojepres As Object) As String
        Dim vysledek As String = "" 'proměnná do které se ukládá výstup kontroly. "Ano" = úkol splněn

        ' Any exception, such as a missing shape or too few ellipses, lands in the empty Catch and
        ' leaves "".
        Try
            ' The shapes are looked up only for a known task number, so an unknown one gives
            ' chyba whatever the slide holds.
            Dim kolecka As Object = Nothing, elipsy As Object = Nothing, spojnice As Object = Nothing
            ' And does not short-circuit here, but both bounds are plain comparisons. Because all
            ' three lookups run before the Select, a lookup that throws sends every known task to
            ' the Catch, including tasks that never use that list.
            If CisloUkolu >= 1 And CisloUkolu <= 26 Then
                kolecka = NajdiObjektyAutoShape(mojepres, 1, msoAutoShape, msoShapeRectangle)
                elipsy = NajdiObjektyAutoShape(mojepres, 1, msoAutoShape, msoShapeOval)
                spojnice = NajdiObjektyConnector(mojepres, 1, msoConnectorStraight)
            End If

            Select Case CisloUkolu
                Case 1
                    If kolecka.count = 1 Then vysledek = "Ano"
                Case 2
                    ' kolecka holds shape indexes on slide 1, so kolecka(0) is the first rectangle
                    ' found. With no rectangle the indexing throws and the result stays "".
                    If Porovnej(mojepres.Slides(1).Shapes(kolecka(0)).TextFrame.TextRange.Text, "Představenstvo") Then vysledek = "Ano"
                Case 3
                    With mojepres.Slides(1).Shapes(kolecka(0))
                        If .TextFrame.TextRange.Font.Size = 24 And .TextFrame2.TextRange.Font.Shadow.Visible = msoTrue Then vysledek = "Ano"
                    End With
                Case 4
                    ' The width is the width of the text's lines plus 60 points, the height 72.
                    With mojepres.Slides(1).Shapes(kolecka(0))
                        Dim sirka As Integer = 0
                        ' Each line's BoundWidth is added to an Integer, so every partial sum is
                        ' rounded. For lines of 100.4 and 50.4 points, sirka becomes 100 and then
                        ' 150, and the expected width is 210.
                        For i As Integer = 1 To .TextFrame.TextRange.Lines.Count
                            sirka = sirka + .TextFrame.TextRange.Lines(i).BoundWidth
                        Next
                        If OverVelikost(mojepres.Slides(1).Shapes(kolecka(0)), sirka + 60, 72) Then vysledek = "Ano"
                    End With
                Case 5
                    With mojepres.Slides(1).Shapes(kolecka(0)).TextFrame
                        If .TextRange.ParagraphFormat.Alignment = ppAlignCenter And .VerticalAnchor = msoAnchorBottom Then vysledek = "Ano"
                    End With
                Case 6
                    ' The x argument is a left edge, as the right-hand ellipse in task 13 shows,
                    ' so the rectangle must be horizontally centred with its top at 100.
                    If OverPozici(mojepres.Slides(1).Shapes(kolecka(0)), najdi_stred_x(1, kolecka(0), 0, mojepres), 100) Then vysledek = "Ano"
                Case 7
                    With mojepres.Slides(1).Shapes(kolecka(0))
                        If .ThreeD.BevelTopType = msoBevelCircle And .Reflection.Type = msoReflectionType3 Then vysledek = "Ano"
                    End With
                Case 8
                    If elipsy.count = 1 Then vysledek = "Ano"
                Case 9
                    If Porovnej(mojepres.Slides(1).Shapes(elipsy(0)).TextFrame.TextRange.Text, "Výroba") Then vysledek = "Ano"
                Case 10
                    ' The ellipse carries the rectangle's fill and 3D format.
                    Dim vzor = mojepres.Slides(1).Shapes(kolecka(0))
                    With mojepres.Slides(1).Shapes(elipsy(0))
                        ' The fill is compared by its RGB value only, so a matching colour passes
                        ' however it was set.
                        If .Fill.ForeColor.RGB = vzor.Fill.ForeColor.RGB And .ThreeD.BevelTopType = vzor.ThreeD.BevelTopType And .Reflection.Type = vzor.Reflection.Type Then vysledek = "Ano"
                    End With
                Case 11
                    If mojepres.Slides(1).Shapes(elipsy(0)).Fill.ForeColor.SchemeColor = ppAccent1 Then vysledek = "Ano"
                Case 12
                    With mojepres.Slides(1).Shapes(elipsy(0)).TextFrame
                        If .TextRange.ParagraphFormat.Alignment = ppAlignCenter And .VerticalAnchor = msoAnchorMiddle Then vysledek = "Ano"
                    End With
                Case 13
                    ' Three ellipses at the slide's vertical centre: 20 points from the left edge,
                    ' in the middle, and 20 points from the right edge, taken from left to right.
                    If elipsy.count = 3 Then
                        ' This is a small exchange sort of the three indexes by Left. For Lefts of
                        ' 300, 20 and 600 the order becomes 20, 300, 600. Equal Lefts are not
                        ' swapped.
                        Dim poradi() As Integer = {elipsy(0), elipsy(1), elipsy(2)}
                        Dim pom As Integer
                        For i As Integer = 0 To 1
                            For j As Integer = i + 1 To 2
                                If mojepres.Slides(1).Shapes(poradi(i)).Left > mojepres.Slides(1).Shapes(poradi(j)).Left Then
                                    pom = poradi(i)
                                    poradi(i) = poradi(j)
                                    poradi(j) = pom
                                End If
                            Next
                        Next
                        Dim vpravo = mojepres.Slides(1).Shapes(poradi(2))
                        If OverPozici(mojepres.Slides(1).Shapes(poradi(0)), 20, najdi_stred_y(1, poradi(0), 0, mojepres)) And _
                            OverPozici(mojepres.Slides(1).Shapes(poradi(1)), najdi_stred_x(1, poradi(1), 0, mojepres), najdi_stred_y(1, poradi(1), 0, mojepres)) And _
                            OverPozici(vpravo, mojepres.SlideMaster.Width - 20 - vpravo.Width, najdi_stred_y(1, poradi(2), 0, mojepres)) Then vysledek = "Ano"
                    End If
                Case 14
                    Dim vyroba = NajdiObjektPodleTextu(mojepres, 1, elipsy, "Výroba")
                    Dim obchod = NajdiObjektPodleTextu(mojepres, 1, elipsy, "Obchod")
                    Dim marketing = NajdiObjektPodleTextu(mojepres, 1, elipsy, "Marketing")
                    ' NajdiObjektPodleTextu gives a position in elipsy, and a negative value means
                    ' the text was not found. The strict < comparisons below fail when two
                    ' ellipses share a Left.
                    If vyroba >= 0 And obchod >= 0 And marketing >= 0 Then
                        With mojepres.Slides(1)
                            If .Shapes(elipsy(vyroba)).Left < .Shapes(elipsy(obchod)).Left And .Shapes(elipsy(obchod)).Left < .Shapes(elipsy(marketing)).Left Then vysledek = "Ano"
                        End With
                    End If
                Case 15
                    ' Three visible connectors, each ending on an ellipse.
                    If spojnice.count = 3 Then
                        Dim splneno As Boolean = True
                        For i As Integer = 0 To 2
                            With mojepres.Slides(1).Shapes(spojnice(i))
                                ' Only the end of each connector is checked, so its begin point
                                ' may be attached anywhere or nowhere.
                                If Not (.Line.Visible = msoTrue And .ConnectorFormat.EndConnectedShape.AutoShapeType = msoShapeOval) Then splneno = False
                            End With
                        Next
                        If splneno Then vysledek = "Ano"
                    End If
                Case 16
                    ' The Obchod ellipse sits centred 100 points above the bottom edge.
                    Dim obchod = NajdiObjektPodleTextu(mojepres, 1, elipsy, "Obchod")
                    With mojepres.Slides(1).Shapes(elipsy(obchod))
                        ' Unlike task 14, a missing Obchod is not tested for, so elipsy(-1) throws
                        ' and the result is "". The top is height minus 100 minus the shape
                        ' height. For a 540-point slide and an 80-point ellipse that is 360.
                        If OverPozici(mojepres.Slides(1).Shapes(elipsy(obchod)), najdi_stred_x(1, elipsy(obchod), 0, mojepres), mojepres.SlideMaster.Height - 100 - .Height) Then vysledek = "Ano"
                    End With
                Case 17, 18
                    ' Task 17 styles the connector to Výroba, task 18 every connector.
                    Dim pocet As Integer = 0
                    Dim splneno As Boolean = True
                    For i As Integer = 0 To spojnice.count - 1
                        With mojepres.Slides(1).Shapes(spojnice(i))
                            ' OrElse skips reading the end shape's text in task 18, so connectors
                            ' ending on shapes without text are not read there.
                            If CisloUkolu = 18 OrElse Porovnej(.ConnectorFormat.EndConnectedShape.TextFrame.TextRange.Text, "Výroba") Then
                                pocet = pocet + 1
                                ' CInt rounds the weight, so 2.75 passes as 3. In task 17 every
                                ' connector to Výroba must match.
                                If Not (.Line.BeginArrowheadStyle = msoArrowheadNone And .Line.EndArrowheadStyle = msoArrowheadOpen And CInt(.Line.Weight) = 3) Then splneno = False
                            End If
                        End With
                    Next
                    ' pocet > 0 makes an empty selection fail, for example when no connector ends
                    ' on Výroba.
                    If pocet > 0 And splneno Then vysledek = "Ano"
                Case 19
                    If NajdiObjekty(mojepres, 1, msoGroup).count = 1 Then vysledek = "Ano"
                Case 20
                    Dim skupiny = NajdiObjekty(mojepres, 1, msoGroup)
                    ' Only the first group found is examined. With no group, skupiny(0) throws and
                    ' the result is "".
                    Dim animace = NajdiAnimace(mojepres, 1, skupiny(0))
                    If animace.count = 1 Then
                        If mojepres.Slides(1).TimeLine.MainSequence(animace(0)).EffectType = msoAnimEffectDescend Then vysledek = "Ano"
                    End If
                Case 21
                    If zjisti_zda_bezi_prezentace(mojepres) Then
                        ' Position 1 means the running show is on its first slide.
                        If mojepres.SlideShowWindow.View.CurrentShowPosition = 1 Then vysledek = "Ano"
                    End If
                Case 22
                    ' This passes only when the show has ended and the group from task 19 has been
                    ' ungrouped again.
                    If Not zjisti_zda_bezi_prezentace(mojepres) And NajdiObjekty(mojepres, 1, msoGroup).count = 0 Then vysledek = "Ano"
                Case 23
                    ' The rectangle and every ellipse appear on a click.
                    Dim splneno As Boolean = OverNabeh(mojepres, kolecka(0))
                    ' With no ellipses the loop is skipped and only the rectangle decides the
                    ' result.
                    For i As Integer = 0 To elipsy.count - 1
                        If Not OverNabeh(mojepres, elipsy(i)) Then splneno = False
                    Next
                    If splneno Then vysledek = "Ano"
                Case 24
                    ' Unlike task 23, at least one connector is required, because an empty loop
                    ' would otherwise leave True.
                    Dim splneno As Boolean = spojnice.count > 0
                    For i As Integer = 0 To spojnice.count - 1
                        If Not OverNabeh(mojepres, spojnice(i)) Then splneno = False
                    Next
                    If splneno Then vysledek = "Ano"
                Case 25
                    ' The rectangle comes first, then each connector before the ellipse it ends on:
                    ' Výroba, Obchod, Marketing.
                    Dim poradi As New ArrayList
                    ' The expected effect order is built as shape IDs: the rectangle, then for
                    ' each ellipse the connectors ending on it followed by the ellipse. With one
                    ' connector per ellipse that gives seven IDs.
                    poradi.Add(mojepres.Slides(1).Shapes(kolecka(0)).ID)
                    For Each text As String In New String() {"Výroba", "Obchod", "Marketing"}
                        ' A missing text yields index -1 and throws, so all three labels must
                        ' exist.
                        Dim elipsa = mojepres.Slides(1).Shapes(elipsy(NajdiObjektPodleTextu(mojepres, 1, elipsy, text)))
                        For i As Integer = 0 To spojnice.count - 1
                            If mojepres.Slides(1).Shapes(spojnice(i)).ConnectorFormat.EndConnectedShape.ID = elipsa.ID Then poradi.Add(mojepres.Slides(1).Shapes(spojnice(i)).ID)
                        Next
                        poradi.Add(elipsa.ID)
                    Next
                    ' Requiring equal counts makes extra effects on the slide fail, as well as
                    ' missing ones.
                    If mojepres.Slides(1).TimeLine.MainSequence.Count = poradi.Count Then
                        Dim splneno As Boolean = True
                        For j As Integer = 1 To poradi.Count
                            ' MainSequence is 1-based while the ArrayList is 0-based, hence j - 1.
                            If mojepres.Slides(1).TimeLine.MainSequence(j).Shape.ID <> poradi(j - 1) Then splneno = False
                        Next
                        If splneno Then vysledek = "Ano"
                    End If
                Case 26
                    If zjisti_zda_bezi_prezentace(mojepres) Then vysledek = "Ano"
                Case Else
                    ' Only an unknown number reaches this branch, because known numbers never fall
                    ' to Case Else.
                    vysledek = DefinicePowerPoint.chyba
            End Select
        Catch ex As Exception
        End Try
        Return vysledek
    End Function

    ''' <summary>
    ''' True when shape objekt of slide 1 has exactly one effect, a fade (10) started on a click
    ''' (TriggerType 1).
    ''' </summary>
    Private Function OverNabeh(ByVal mojepres As Object, ByVal objekt As Integer) As Boolean
        Dim animace = NajdiAnimace(mojepres, 1, objekt)
        ' Zero or several effects on the shape both fail, so a duplicate effect is rejected.
        If animace.count <> 1 Then Return False
        With mojepres.Slides(1).TimeLine.MainSequence(animace(0))
            Return .EffectType = msoAnimEffectFade And .Timing.TriggerType = msoAnimTriggerOnPageClick
        End With
    End Function
End Module
