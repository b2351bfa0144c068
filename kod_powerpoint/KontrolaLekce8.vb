Module KontrolaLekce8
    ''' <summary>
    ''' Returns "Ano" when the task is done, "" when it is not, and DefinicePowerPoint.chyba for an
    ''' unknown task number. Layouts are read by their positions in the CustomLayouts of the first
    ''' design's master, as ProvedLekci8 writes them.
    ''' </summary>
    Public Function Kontrola8(ByVal CisloUkolu As Integer, ByVal mojepres As Object) As String
        Dim vysledek As String = "" 'proměnná do které se ukládá výstup kontroly. "Ano" = úkol splněn

        ' Any exception, such as a missing layout or placeholder, lands in the empty Catch and
        ' leaves "".
        Try
            Select Case CisloUkolu
                Case 1, 7, 15
                    ' The master view, showing the layout that the task's step selects.
                    Dim rozlozeni As Integer = If(CisloUkolu = 1, 1, If(CisloUkolu = 7, 2, 4))
                    If over_zobrazeni(mojepres, ppViewSlideMaster) And mojepres.Windows(1).View.Slide.Index = rozlozeni Then vysledek = "Ano"
                Case 2
                    With mojepres.Designs(1).SlideMaster.CustomLayouts
                        If .Count = 4 And .Item(4).Name = "Vlastní rozložení" Then vysledek = "Ano"
                    End With
                Case 3
                    If mojepres.Designs(1).SlideMaster.CustomLayouts(4).Shapes.Count = 0 Then vysledek = "Ano"
                Case 4
                    If mojepres.Designs(1).SlideMaster.CustomLayouts(4).Name = "Prázdný snímek" Then vysledek = "Ano"
                Case 5
                    If mojepres.Windows(1).ViewType = ppViewNormal And mojepres.Windows(1).Selection.SlideRange.SlideIndex = 2 Then vysledek = "Ano"
                Case 6
                    If mojepres.Slides(2).CustomLayout.Name = mojepres.Designs(1).SlideMaster.CustomLayouts(4).Name Then vysledek = "Ano"
                Case 8
                    If mojepres.Designs(1).SlideMaster.CustomLayouts.Count = 3 And GetCustomLayoutIndex(mojepres, "Záhlaví části") = 0 Then vysledek = "Ano"
                Case 9
                    If mojepres.Designs(1).SlideMaster.CustomLayouts.Count = 4 Then vysledek = "Ano"
                Case 10
                    If mojepres.Designs(1).SlideMaster.CustomLayouts(4).Name = "Logo a nadpis" Then vysledek = "Ano"
                Case 11
                    ' A title placeholder 397 points from the top, its text centred (2).
                    With mojepres.Designs(1).SlideMaster.CustomLayouts(4).Shapes(1)
                        If Math.Round(.Top) = 397 And .TextFrame.TextRange.ParagraphFormat.Alignment = ppAlignCenter Then vysledek = "Ano"
                    End With
                Case 12
                    If NajdiObrazkyInCustomLayout(mojepres, 4).count = 1 Then vysledek = "Ano"
                Case 13
                    If mojepres.Windows(1).ViewType = ppViewNormal And mojepres.Windows(1).Selection.SlideRange.SlideIndex = 1 Then vysledek = "Ano"
                Case 14
                    Dim nazev = mojepres.Designs(1).SlideMaster.CustomLayouts(4).Name
                    If mojepres.Slides(1).CustomLayout.Name = nazev And mojepres.Slides(4).CustomLayout.Name = nazev Then vysledek = "Ano"
                Case 16
                    With mojepres.Designs(1).SlideMaster.CustomLayouts
                        If .Count = 5 And .Item(5).Name = "Produkt" Then vysledek = "Ano"
                    End With
                Case 17
                    ' The new layout starts with 4 shapes, so the added placeholder is the fifth.
                    If mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes.Count = 5 Then vysledek = "Ano"
                Case 18
                    If OverVelikost(mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes(5), 425.1968, 340.1575) Then vysledek = "Ano"
                Case 19
                    With mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes(5).TextFrame.TextRange.ParagraphFormat
                        If .Bullet.Visible = msoFalse And .Alignment = ppAlignJustify Then vysledek = "Ano"
                    End With
                Case 20
                    With mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes
                        If .Count = 6 Then
                            If OverPozici(.Item(6), 511.8761, 140.4378) And OverVelikost(.Item(6), 140, 260) Then vysledek = "Ano"
                        End If
                    End With
                Case 21
                    With mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes
                        If OverPozici(.Item(6), 511.8761, 140.4378) And OverVelikost(.Item(6), 170.0787, 340.1575) Then vysledek = "Ano"
                    End With
                Case 22
                    If mojepres.Windows(1).ViewType = ppViewNormal And mojepres.Windows(1).Selection.SlideRange.SlideIndex = 3 Then vysledek = "Ano"
                Case 23
                    If mojepres.Slides(3).CustomLayout.Name = mojepres.Designs(1).SlideMaster.CustomLayouts(5).Name Then vysledek = "Ano"
                Case 24
                    ' The picture fills the picture placeholder (shape 3), or lies on the slide at
                    ' the placeholder's corner.
                    With mojepres.Slides(3)
                        If .Shapes(3).PlaceholderFormat.ContainedType = msoPicture Then
                            vysledek = "Ano"
                        Else
                            For Each obrazek In NajdiObrazky(mojepres, 3)
                                If obrazek <> 3 AndAlso OverPozici(.Shapes(obrazek), .Shapes(3).Left, .Shapes(3).Top) Then vysledek = "Ano"
                            Next
                        End If
                    End With
                Case Else
                    vysledek = DefinicePowerPoint.chyba
            End Select
        Catch ex As Exception
        End Try
        Return vysledek
    End Function
End Module
