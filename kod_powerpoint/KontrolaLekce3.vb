Module KontrolaLekce3
    ''' <summary>
    ''' Returns "Ano" when the task is done, "" when it is not, and DefinicePowerPoint.chyba for an
    ''' unknown task number. Each task is checked against what ProvedLekci3 leaves for it.
    ''' </summary>
    Public Function Kontrola3(ByVal CisloUkolu As Integer, ByVal mojepres As Object) As String
        Dim vysledek As String = "" 'proměnná do které se ukládá výstup kontroly. "Ano" = úkol splněn

        ' Any exception, such as a missing slide or shape, lands in the empty Catch and leaves "".
        Try
            Select Case CisloUkolu
                Case 1
                    ' 1 is ppAlignLeft.
                    If mojepres.Slides(1).Shapes(1).TextFrame.TextRange.ParagraphFormat.Alignment = ppAlignLeft And mojepres.Slides(1).Shapes(2).TextFrame.TextRange.ParagraphFormat.Alignment = ppAlignLeft Then vysledek = "Ano"
                Case 2
                    ' 4 anchors the text at the bottom, 1 at the top.
                    If mojepres.Slides(1).Shapes(1).TextFrame.VerticalAnchor = msoAnchorBottom And mojepres.Slides(1).Shapes(2).TextFrame.VerticalAnchor = msoAnchorTop Then vysledek = "Ano"
                Case 3
                    If mojepres.Windows(1).Selection.SlideRange.SlideIndex = 2 Then vysledek = "Ano"
                Case 4
                    ' 4 is ppAlignJustify.
                    If mojepres.Slides(2).Shapes(2).TextFrame.TextRange.ParagraphFormat.Alignment = ppAlignJustify Then vysledek = "Ano"
                Case 5
                    With mojepres.Slides(2).Shapes(2).TextFrame
                        If .TextRange.ParagraphFormat.Bullet.Visible = msoFalse And .Ruler.Levels(1).LeftMargin = .Ruler.Levels(1).FirstMargin Then vysledek = "Ano"
                    End With
                Case 6
                    ' The ruler control is down (-1, msoTrue) once it has been switched on.
                    If mojepres.Application.CommandBars.FindControl(ID:=179).State = msoTrue Then vysledek = "Ano"
                Case 7
                    With mojepres.Slides(2).Shapes(2).TextFrame.Ruler.Levels(1)
                        If .FirstMargin = 0 And .LeftMargin = 0 Then vysledek = "Ano"
                    End With
                Case 8
                    If mojepres.Slides(2).Shapes(2).TextFrame.TextRange.ParagraphFormat.SpaceWithin = 1.5 Then vysledek = "Ano"
                Case 9
                    Dim animace = NajdiAnimace(mojepres, 2, 2)
                    If animace.count = 1 Then
                        With mojepres.Slides(2).TimeLine.MainSequence(animace(0))
                            If .EffectType = msoAnimEffectFade And .Timing.Duration = 2 Then vysledek = "Ano"
                        End With
                    End If
                Case 10
                    If mojepres.Windows(1).Selection.SlideRange.SlideIndex = 3 Then vysledek = "Ano"
                Case 11
                    With mojepres.Slides(3).Shapes(2).TextFrame
                        If .TextRange.ParagraphFormat.Bullet.Visible = msoFalse And .Ruler.Levels(1).LeftMargin = .Ruler.Levels(1).FirstMargin Then vysledek = "Ano"
                    End With
                Case 12
                    If mojepres.Slides(3).Shapes(2).TextFrame.TextRange.ParagraphFormat.Alignment = ppAlignJustify Then vysledek = "Ano"
                Case 13
                    With mojepres.Slides(3).Shapes(2).TextFrame.Ruler.Levels(1)
                        If .FirstMargin = 0 And .LeftMargin = 0 Then vysledek = "Ano"
                    End With
                Case 14
                    With mojepres.Slides(3).Shapes(2).TextFrame.Ruler.Levels(1)
                        If .FirstMargin = 45 And .LeftMargin = 0 Then vysledek = "Ano"
                    End With
                Case 15
                    ' SpaceWithin is a single-precision number, so it is rounded before comparing.
                    If Math.Round(mojepres.Slides(3).Shapes(2).TextFrame.TextRange.ParagraphFormat.SpaceWithin, 2) = 1.3 Then vysledek = "Ano"
                Case 16
                    If mojepres.Slides(3).Shapes(2).TextFrame.TextRange.ParagraphFormat.SpaceAfter = 12 Then vysledek = "Ano"
                Case 17
                    If mojepres.Windows(1).Selection.SlideRange.SlideIndex = 4 Then vysledek = "Ano"
                Case 18
                    If mojepres.Slides(4).Layout = ppLayoutTwoObjects Then vysledek = "Ano"
                Case 19
                    ' Porovnej reads each paragraph break as a space, so the items are listed
                    ' separated by spaces and the paragraph counts are checked on their own.
                    With mojepres.Slides(4)
                        If .Shapes(2).TextFrame.TextRange.Paragraphs.Count = 6 And .Shapes(3).TextFrame.TextRange.Paragraphs.Count = 5 Then
                            If Porovnej(.Shapes(2).TextFrame.TextRange.Text, "Kojenecká voda Okysličená voda Sodová voda Koncentráty Ovocné šťávy Energetické nápoje") And Porovnej(.Shapes(3).TextFrame.TextRange.Text, "Limonáda Oranž Limonáda Cola Limonáda Grep Limonáda Citron Limonáda Mandarinka") Then vysledek = "Ano"
                        End If
                    End With
                Case 20
                    ' 2 is msoBulletNumbered; the number hangs 40.5 points left of the text.
                    Dim splneno As Boolean = True
                    For objekt As Integer = 2 To 3
                        With mojepres.Slides(4).Shapes(objekt).TextFrame
                            If Not (.TextRange.ParagraphFormat.Bullet.Type = 2 And .Ruler.Levels(1).FirstMargin = 0 And .Ruler.Levels(1).LeftMargin = 40.5) Then splneno = False
                        End With
                    Next
                    If splneno Then vysledek = "Ano"
                Case 21
                    If mojepres.Slides(4).Shapes(3).TextFrame.TextRange.Lines(1).ParagraphFormat.Bullet.StartValue = 7 Then vysledek = "Ano"
                Case 22, 23
                    ' The tasks differ only in the text level the effect is built by.
                    If OverAnimace(mojepres, 4, 2, msoAnimEffectFly, msoAnimDirectionLeft, If(CisloUkolu = 22, msoAnimateTextByFirstLevel, msoAnimateTextByAllLevels)) Then vysledek = "Ano"
                Case 24, 25
                    If OverAnimace(mojepres, 4, 3, msoAnimEffectFly, msoAnimDirectionRight, If(CisloUkolu = 24, msoAnimateTextByFirstLevel, msoAnimateTextByAllLevels)) Then vysledek = "Ano"
                Case 26
                    If zjisti_zda_bezi_prezentace(mojepres) Then vysledek = "Ano"
                Case Else
                    vysledek = DefinicePowerPoint.chyba
            End Select
        Catch ex As Exception
        End Try
        Return vysledek
    End Function
End Module
