Module KontrolaLekce4
    ''' <summary>
    ''' Returns "Ano" when the task is done, "" when it is not, and DefinicePowerPoint.chyba for an
    ''' unknown task number. Each task is checked against what ProvedLekci4 leaves for it; the
    ''' slide moves of the lesson are recognised by the slide count and the slide titles.
    ''' </summary>
    Public Function Kontrola4(ByVal CisloUkolu As Integer, ByVal mojepres As Object) As String
        Dim vysledek As String = "" 'proměnná do které se ukládá výstup kontroly. "Ano" = úkol splněn

        ' Any exception, such as a missing slide or shape, lands in the empty Catch and leaves "".
        Try
            Select Case CisloUkolu
                Case 1
                    If over_zobrazeni(mojepres, ppViewThumbnails) Then vysledek = "Ano"
                Case 2
                    ' Slide 3 is the copy of slide 2, so both carry the same title.
                    If mojepres.Slides.Count = 3 Then
                        If mojepres.Slides(2).Shapes(1).TextFrame.TextRange.Text = mojepres.Slides(3).Shapes(1).TextFrame.TextRange.Text Then vysledek = "Ano"
                    End If
                Case 3
                    ' The copy moved to the front, so slides 1 and 3 now carry the same title.
                    If mojepres.Slides.Count = 3 Then
                        If mojepres.Slides(1).Shapes(1).TextFrame.TextRange.Text = mojepres.Slides(3).Shapes(1).TextFrame.TextRange.Text Then vysledek = "Ano"
                    End If
                Case 4
                    If mojepres.Slides.Count = 2 Then vysledek = "Ano"
                Case 5
                    If Porovnej(mojepres.TemplateName, "Ion") Then vysledek = "Ano"
                Case 6, 8, 27
                    ' Tasks 8 and 27 only run an outline command after switching to the outline,
                    ' which leaves nothing else to read.
                    If over_zobrazeni(mojepres, ppViewOutline) Then vysledek = "Ano"
                Case 7
                    If mojepres.Slides.Count = 3 Then
                        If Porovnej(mojepres.Slides(3).Shapes(1).TextFrame.TextRange.Text, "Představení společnosti") And Porovnej(mojepres.Slides(3).CustomLayout.Name, "Produkt 1") Then vysledek = "Ano"
                    End If
                Case 9
                    If Porovnej(mojepres.Slides(3).Shapes(2).TextFrame.TextRange.Text, "Sodovkárny a.s.") Then vysledek = "Ano"
                Case 10
                    If Kontrola_pocet_snimku(3, 3, ppLayoutTitle, mojepres) Then vysledek = "Ano"
                Case 11
                    If Kontrola_pocet_snimku(3, 1, ppLayoutTitle, mojepres) Then
                        If Porovnej(mojepres.Slides(1).Shapes(1).TextFrame.TextRange.Text, "Představení společnosti") Then vysledek = "Ano"
                    End If
                Case 12
                    If mojepres.Slides.Count = 4 Then
                        If Porovnej(mojepres.Slides(4).Shapes(1).TextFrame.TextRange.Text, "Produkty") Then vysledek = "Ano"
                    End If
                Case 13
                    With mojepres.Slides(4).Shapes(2).TextFrame.TextRange
                        If .Paragraphs.Count = 3 And Porovnej(.Text, "Limonády Koncentráty Voda") Then vysledek = "Ano"
                    End With
                Case 14
                    If Kontrola_pocet_snimku(4, 4, ppLayoutObject, mojepres) Then vysledek = "Ano"
                Case 15
                    With mojepres.Slides(4).Shapes(2).TextFrame.TextRange
                        If .Paragraphs.Count = 6 And Porovnej(.Text, "Limonády Koncentráty Voda Sodová Okysličená Kojenecká") Then
                            If .Paragraphs(4).IndentLevel = 2 And .Paragraphs(5).IndentLevel = 2 And .Paragraphs(6).IndentLevel = 2 Then vysledek = "Ano"
                        End If
                    End With
                Case 16
                    With mojepres.Slides(4).Shapes(2).TextFrame.TextRange
                        If .Paragraphs.Count = 8 And Porovnej(.Paragraphs(7).Text, "Energetické nápoje") And Porovnej(.Paragraphs(8).Text, "Cola") Then
                            If .Paragraphs(7).IndentLevel = 1 And .Paragraphs(8).IndentLevel = 1 Then vysledek = "Ano"
                        End If
                    End With
                Case 17
                    If Kontrola_pocet_snimku(4, 4, ppLayoutTwoObjects, mojepres) Then vysledek = "Ano"
                Case 18
                    ' The two last paragraphs were moved from the left box into the right one.
                    With mojepres.Slides(4).Shapes(3).TextFrame.TextRange
                        If Porovnej(.Paragraphs(1).Text, "Energetické nápoje") And Porovnej(.Paragraphs(2).Text, "Cola") Then
                            If .Paragraphs(1).IndentLevel = 1 And .Paragraphs(2).IndentLevel = 1 Then vysledek = "Ano"
                        End If
                    End With
                Case 19
                    ' With slide 2 gone, the product slide comes third.
                    If mojepres.Slides.Count = 3 Then
                        If Porovnej(mojepres.Slides(3).Shapes(1).TextFrame.TextRange.Text, "Produkty") Then vysledek = "Ano"
                    End If
                Case 20
                    If Kontrola_pocet_snimku(4, 4, ppLayoutBlank, mojepres) Then vysledek = "Ano"
                Case 21
                    Dim pole = NajdiObjektyAutoShape(mojepres, 4, msoTextBox, msoShapeRectangle)    ' textové pole
                    If pole.count = 1 Then
                        If Porovnej(mojepres.Slides(4).Shapes(pole(0)).TextFrame.TextRange.Text, "Děkujeme za pozornost") Then vysledek = "Ano"
                    End If
                Case 22
                    ' Slide 4 is the copy of slide 3.
                    If mojepres.Slides.Count = 5 Then
                        If mojepres.Slides(3).Shapes(1).TextFrame.TextRange.Text = mojepres.Slides(4).Shapes(1).TextFrame.TextRange.Text Then vysledek = "Ano"
                    End If
                Case 23
                    ' The product slide moved to position 2, so slides 2 and 4 carry its title.
                    If mojepres.Slides.Count = 5 Then
                        If mojepres.Slides(2).Shapes(1).TextFrame.TextRange.Text = mojepres.Slides(4).Shapes(1).TextFrame.TextRange.Text Then vysledek = "Ano"
                    End If
                Case 24
                    If mojepres.Slides.Count = 4 Then
                        If Porovnej(mojepres.Slides(2).Shapes(1).TextFrame.TextRange.Text, "Produkty") Then vysledek = "Ano"
                    End If
                Case 25
                    ' The imported outline adds its slides to the four of task 24.
                    If mojepres.Slides.Count > 4 Then vysledek = "Ano"
                Case 26
                    If mojepres.Slides(4).CustomLayout.Name = mojepres.Designs(1).SlideMaster.CustomLayouts(18).Name Then vysledek = "Ano"
                Case Else
                    vysledek = DefinicePowerPoint.chyba
            End Select
        Catch ex As Exception
        End Try
        Return vysledek
    End Function
End Module
