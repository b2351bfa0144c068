Module KontrolaLekce2
    ''' <summary>
    ''' Returns "Ano" when the task is done, "" when it is not, and DefinicePowerPoint.chyba for an
    ''' unknown task number. Each task is checked against what ProvedLekci2 leaves for it.
    ''' </summary>
    Public Function Kontrola2(ByVal CisloUkolu As Integer, ByVal mojepres As Object) As String
        Dim vysledek As String = "" 'proměnná do které se ukládá výstup kontroly. "Ano" = úkol splněn

        ' Any exception, such as a missing slide or shape, lands in the empty Catch and leaves "".
        Try
            Select Case CisloUkolu
                Case 1
                    With mojepres.Slides(1).Shapes(1).TextFrame.TextRange.Font
                        If .Size = 40 And .Bold = msoTrue And .Name = "Cambria" Then vysledek = "Ano"
                    End With
                Case 2
                    If mojepres.Slides(1).Shapes(1).TextFrame2.TextRange.Font.Shadow.Visible = msoTrue Then vysledek = "Ano"
                Case 3
                    ' Compared exactly, because the capital letters are the task.
                    If mojepres.Slides(1).Shapes(1).TextFrame.TextRange.Text = "PRODUKTY SPOLEČNOSTI" Then vysledek = "Ano"
                Case 4
                    Dim animace = NajdiAnimace(mojepres, 1, 1)
                    If animace.count = 1 Then
                        If mojepres.Slides(1).TimeLine.MainSequence(animace(0)).EffectType = msoAnimEffectGrowAndTurn Then vysledek = "Ano"
                    End If
                Case 5
                    With mojepres.Slides(1).Shapes(2)
                        If .TextFrame2.TextRange.Font.Shadow.Visible = msoTrue And .TextFrame.TextRange.Font.Size = 32 And .TextFrame.TextRange.Font.Name = "Calibri" Then vysledek = "Ano"
                    End With
                Case 6
                    If mojepres.Slides(1).Shapes(2).TextFrame2.TextRange.Font.Spacing = 3 Then vysledek = "Ano"
                Case 7, 8
                    ' The conversion to a text unit effect in task 8 keeps the effect type of task 7
                    ' and animates the text by character.
                    Dim animace = NajdiAnimace(mojepres, 1, 2)
                    If animace.count >= 1 Then
                        With mojepres.Slides(1).TimeLine.MainSequence(animace(0))
                            If .EffectType = msoAnimEffectFadedZoom And (CisloUkolu = 7 Or .EffectInformation.TextUnitEffect = msoAnimTextUnitEffectByCharacter) Then vysledek = "Ano"
                        End With
                    End If
                Case 9
                    If Not zjisti_zda_bezi_prezentace(mojepres) Then
                        If mojepres.Windows(1).Selection.SlideRange.SlideIndex = 2 Then vysledek = "Ano"
                    End If
                Case 10
                    If Porovnej(mojepres.Slides(2).Shapes(1).TextFrame.TextRange.Text, "Okysličená voda" & Chr(174)) Then vysledek = "Ano"
                Case 11
                    ' Character 16 is the ® after the 15 characters of "Okysličená voda".
                    With mojepres.Slides(2).Shapes(1).TextFrame.TextRange
                        If Porovnej(.Text, "Okysličená voda" & Chr(174)) Then
                            If .Characters(16).Font.Superscript = msoTrue Then vysledek = "Ano"
                        End If
                    End With
                Case 12
                    With mojepres.Slides(2).Shapes(1)
                        If .TextFrame2.TextRange.Font.Shadow.Visible = msoTrue And .TextFrame.TextRange.Font.Size = 44 And .TextFrame.TextRange.Font.Name = "Cambria" Then vysledek = "Ano"
                    End With
                Case 13
                    If OverAnimace(mojepres, 2, 1, msoAnimEffectFly, msoAnimDirectionUp) Then vysledek = "Ano"
                Case 14
                    With mojepres.Slides(2).Shapes(2).TextFrame.TextRange.Font
                        If .Size = 24 And .Name = "Calibri" Then vysledek = "Ano"
                    End With
                Case 15
                    With mojepres.Slides(2).Shapes(2).TextFrame.TextRange.ParagraphFormat.Bullet
                        If .Font.Name = "Wingdings" And .Character = 164 Then vysledek = "Ano"
                    End With
                Case 16
                    ' RelativeSize is a single-precision number, so it is rounded before comparing.
                    If Math.Round(mojepres.Slides(2).Shapes(2).TextFrame.TextRange.ParagraphFormat.Bullet.RelativeSize, 2) = 0.8 Then vysledek = "Ano"
                Case 17, 18
                    ' The tasks differ only in the text level the effect is built by.
                    If OverAnimace(mojepres, 2, 2, msoAnimEffectFly, msoAnimDirectionLeft, If(CisloUkolu = 17, msoAnimateTextByFirstLevel, msoAnimateTextByAllLevels)) Then vysledek = "Ano"
                Case 19
                    If Not zjisti_zda_bezi_prezentace(mojepres) Then
                        If mojepres.Windows(1).Selection.SlideRange.SlideIndex = 3 Then vysledek = "Ano"
                    End If
                Case 20
                    With mojepres.Slides(3).Shapes(1)
                        If .TextFrame2.TextRange.Font.Shadow.Visible = msoTrue And .TextFrame.TextRange.Font.Size = 44 And .TextFrame.TextRange.Font.Name = "Cambria" Then vysledek = "Ano"
                    End With
                Case 21
                    With mojepres.Slides(3).Shapes(2).TextFrame.TextRange.Font
                        If .Size = 24 And .Name = "Calibri" Then vysledek = "Ano"
                    End With
                Case 22
                    If OverAnimace(mojepres, 3, 1, msoAnimEffectFly, msoAnimDirectionUp) Then vysledek = "Ano"
                Case 23, 24
                    If OverAnimace(mojepres, 3, 2, msoAnimEffectFly, msoAnimDirectionLeft, If(CisloUkolu = 23, msoAnimateTextByFirstLevel, msoAnimateTextBySecondLevel)) Then vysledek = "Ano"
                Case 25
                    If zjisti_zda_bezi_prezentace(mojepres) Then vysledek = "Ano"
                Case Else
                    vysledek = DefinicePowerPoint.chyba
            End Select
        Catch ex As Exception
        End Try
        Return vysledek
    End Function
End Module
