' Helpers for a late-bound PowerPoint presentation object that delete animation effects from a
' slide or from the first design's slide master, delete slide comments, count non-empty paragraphs
' in a shape and look for a matching hyperlink. NajdiAnimaceInSlideMaster returns the effect
' indexes that OdstranAnimaceInSlideMaster then deletes, so the two must be called on an unchanged
' main sequence.
Partial Module Funkce

    Public Sub OdstranVsechnyAnimace(ByVal mojepres As Object, ByVal SlideIndex As Integer) 'odstrani všechny animace na snímku
        Dim pocit As Integer

        ' Counting down keeps the remaining indexes valid, because each delete shifts later
        ' effects down by one.
        For pocit = mojepres.Slides(SlideIndex).TimeLine.MainSequence.Count To 1 Step -1
            mojepres.Slides(SlideIndex).TimeLine.MainSequence(pocit).delete()
        Next

    End Sub

    Public Function NajdiAnimaceInSlideMaster(ByVal mojepres As Object, ByVal ShapeIndex As Integer) As Object 'najde animace pro ShapeIndex ve slide masteru
        Dim pocit As Integer
        Dim pole As New ArrayList
        pole.Clear()

        For pocit = 1 To mojepres.Designs(1).SlideMaster.TimeLine.MainSequence.Count
            ' Matching is by shape ID, so every effect on that master shape is collected, as
            ' 1-based indexes in ascending order.
            If mojepres.Designs(1).SlideMaster.TimeLine.MainSequence(pocit).Shape.ID = mojepres.Designs(1).SlideMaster.Shapes(ShapeIndex).ID Then
                pole.Add(pocit)
            End If
        Next

        Return pole
    End Function
    Public Sub OdstranAnimaceInSlideMaster(ByVal mojepres As Object, ByVal pole As Object) 'odstraní animace v poli pole
        Dim pocit As Integer

        ' Walks the list backward so higher indexes go first; for {2,5}, deleting 5 before 2
        ' leaves index 2 still pointing at the right effect.
        For pocit = pole.Count - 1 To 0 Step -1
            mojepres.Designs(1).SlideMaster.TimeLine.MainSequence(pole(pocit)).delete()
        Next

    End Sub

    Public Sub OdstranVsechnyAnimaceInSlideMaster(ByVal mojepres As Object) 'odstrani všechny animace ve slide masteru
        Dim pocit As Integer

        For pocit = mojepres.Designs(1).SlideMaster.TimeLine.MainSequence.Count To 1 Step -1
            mojepres.Designs(1).SlideMaster.TimeLine.MainSequence(pocit).delete()
        Next

    End Sub

    Function PocetOdstavcu(ByVal Shape As Object) As Integer
        Dim pocit, odstavec As Integer
        Dim pozn As Boolean

        For odstavec = 1 To Shape.TextFrame.TextRange.Paragraphs.count
            pozn = True
            ' A paragraph that is not the last one needs more than one character, while the last
            ' one needs at least one; character counts 3, 1, 1 give 2.
            If Shape.TextFrame.TextRange.Paragraphs(odstavec).characters.count > 1 Or (odstavec = Shape.TextFrame.TextRange.Paragraphs.count And Shape.TextFrame.TextRange.Paragraphs(odstavec).characters.count > 0) Then
                pocit = pocit + 1
            End If
        Next

        Return pocit
    End Function

    Public Sub OdstranVsechnyKomentare(ByVal mojepres As Object, ByVal SlideIndex As Integer)
        Dim pocit As Integer

        For pocit = mojepres.Slides(SlideIndex).Comments.Count To 1 Step -1
            mojepres.Slides(SlideIndex).Comments(pocit).delete()
        Next

    End Sub

    Public Function OverHyperlinkSubAddress(ByVal mojepres As Object, ByVal slideindex As Integer, ByVal subaddress As String, ByVal text As String) As Boolean
        OverHyperlinkSubAddress = False

        Dim pocet As Integer
        pocet = mojepres.Slides(slideindex).Hyperlinks.count

        For pocit = 1 To pocet
            Try
                ' Both checks are substring tests, and an error on one hyperlink is swallowed so
                ' the loop moves on to the next.
                If mojepres.Slides(slideindex).Hyperlinks(pocit).SubAddress.indexof(subaddress) >= 0 And text.IndexOf(mojepres.Slides(slideindex).Hyperlinks(pocit).TextToDisplay) >= 0 Then
                    OverHyperlinkSubAddress = True
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next

        Return OverHyperlinkSubAddress
    End Function

End Module
