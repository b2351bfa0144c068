Module KontrolaLekce7
    ''' <summary>
    ''' Returns "Ano" when the task is done, "" when it is not, and DefinicePowerPoint.chyba for an
    ''' unknown task number. Master shapes are read by the positions ProvedLekci7 writes to (10 the
    ''' title, 11 the body, 12 to 14 the footer boxes).
    ''' </summary>
    Public Function Kontrola7(ByVal CisloUkolu As Integer, ByVal mojepres As Object) As String
        Dim vysledek As String = "" 'proměnná do které se ukládá výstup kontroly. "Ano" = úkol splněn

        ' Any exception, such as a missing master shape or picture, lands in the empty Catch and
        ' leaves "".
        Try
            Select Case CisloUkolu
                Case 1, 9, 19
                    If over_zobrazeni(mojepres, ppViewSlideMaster) Then vysledek = "Ano"
                Case 2
                    With mojepres.Designs(1).SlideMaster.Shapes(10).TextFrame.TextRange.Font
                        If .Size = 44 And .Name = "Cambria" And .Bold = msoTrue Then vysledek = "Ano"
                    End With
                Case 3
                    If mojepres.Designs(1).SlideMaster.Shapes(10).TextFrame2.TextRange.Font.WordArtFormat = msoTextEffect40 Then vysledek = "Ano"
                Case 4
                    Dim animace = NajdiAnimaceInSlideMaster(mojepres, 10)
                    If animace.count = 1 Then
                        With mojepres.Designs(1).SlideMaster.TimeLine.MainSequence(animace(0))
                            If .EffectType = msoAnimEffectFly And .EffectParameters.Direction = msoAnimDirectionUp Then vysledek = "Ano"
                        End With
                    End If
                Case 5, 24
                    ' After command 1567 the window is switched to the slide sorter (7).
                    If mojepres.Windows(1).ViewType = ppViewSlideSorter Then vysledek = "Ano"
                Case 6
                    If mojepres.Slides(2).Shapes(1).TextFrame2.TextRange.Font.Fill.ForeColor.RGB = &HFF Then vysledek = "Ano"
                Case 7
                    If OverVelikost(mojepres.Slides(2).Shapes(1), 300, 0) Then vysledek = "Ano"
                Case 8, 16
                    ' Slide 2 is shown; the command run on it leaves nothing else to read.
                    If mojepres.Windows(1).Selection.SlideRange.SlideIndex = 2 Then vysledek = "Ano"
                Case 10
                    If mojepres.Designs(1).SlideMaster.Shapes(11).TextFrame.TextRange.Font.Name = "Calibri" Then vysledek = "Ano"
                Case 11
                    With mojepres.Designs(1).SlideMaster.Shapes(11).TextFrame.TextRange.Paragraphs(1)
                        If .IndentLevel = 1 Then
                            With .ParagraphFormat.Bullet
                                ' RelativeSize is a single-precision number, so it is rounded.
                                If .Visible = msoTrue And .Font.Name = "Wingdings" And .Font.Color.SchemeColor = ppAccent2 And .Character = 165 And Math.Round(.RelativeSize, 2) = 0.8 Then vysledek = "Ano"
                            End With
                        End If
                    End With
                Case 12
                    ' Every effect of the body, one per text level, flies in from the left.
                    Dim animace = NajdiAnimaceInSlideMaster(mojepres, 11)
                    Dim splneno As Boolean = animace.count > 0
                    For i As Integer = 0 To animace.count - 1
                        With mojepres.Designs(1).SlideMaster.TimeLine.MainSequence(animace(i))
                            If Not (.EffectType = msoAnimEffectFly And .EffectParameters.Direction = msoAnimDirectionLeft) Then splneno = False
                        End With
                    Next
                    If splneno Then vysledek = "Ano"
                Case 13
                    If mojepres.Windows(1).ViewType = ppViewNormal And mojepres.Windows(1).Selection.SlideRange.SlideIndex = 2 Then vysledek = "Ano"
                Case 14
                    If mojepres.Slides(2).Shapes(2).TextFrame.TextRange.Font.Name = "Times New Roman" Then vysledek = "Ano"
                Case 15
                    If Math.Round(mojepres.Slides(2).Shapes(2).Left) = Math.Round(mojepres.Designs(1).SlideMaster.Shapes(11).Left + 60) Then vysledek = "Ano"
                Case 17, 18
                    ' The date and slide number (17) or the footer (18) are set on every slide, on
                    ' the master and on every layout.
                    Dim splneno As Boolean = True
                    For snimek As Integer = 1 To mojepres.Slides.Count
                        If Not OverZapati(mojepres.Slides(snimek).HeadersFooters, CisloUkolu) Then splneno = False
                    Next
                    If Not OverZapati(mojepres.Designs(1).SlideMaster.HeadersFooters, CisloUkolu) Then splneno = False
                    For rozlozeni As Integer = 1 To mojepres.Designs(1).SlideMaster.CustomLayouts.Count
                        If Not OverZapati(mojepres.Designs(1).SlideMaster.CustomLayouts(rozlozeni).HeadersFooters, CisloUkolu) Then splneno = False
                    Next
                    If splneno Then vysledek = "Ano"
                Case 20
                    Dim splneno As Boolean = True
                    For objekt As Integer = 12 To 14
                        With mojepres.Designs(1).SlideMaster.Shapes(objekt).TextFrame.TextRange.Font
                            If Not (.Name = "Calibri" And .Color.RGB = &HFFFF) Then splneno = False
                        End With
                    Next
                    If splneno Then vysledek = "Ano"
                Case 21
                    If NajdiObjektyInSlideMaster(mojepres, msoPicture).count = 1 Then vysledek = "Ano"
                Case 22
                    Dim obrazky = NajdiObjektyInSlideMaster(mojepres, msoPicture)
                    If OverVelikost(mojepres.Designs(1).SlideMaster.Shapes(obrazky(0)), 85.03937, 85.03937) Then vysledek = "Ano"
                Case 23
                    Dim obrazky = NajdiObjektyInSlideMaster(mojepres, msoPicture)
                    If OverPozici(mojepres.Designs(1).SlideMaster.Shapes(obrazky(0)), 603.7795, 34.01575) Then vysledek = "Ano"
                Case 25
                    If zjisti_zda_bezi_prezentace(mojepres) Then vysledek = "Ano"
                Case Else
                    vysledek = DefinicePowerPoint.chyba
            End Select
        Catch ex As Exception
        End Try
        Return vysledek
    End Function

    ''' <summary>
    ''' Task 17: the date is shown as fixed text with today's date (d.m.yyyy) and the slide number
    ''' is shown. Task 18: the footer "Sodovkárny a.s." is shown.
    ''' </summary>
    Private Function OverZapati(ByVal zapati As Object, ByVal ukol As Integer) As Boolean
        If ukol = 17 Then
            Dim dnes As String = Today.Day.ToString & "." & Today.Month.ToString & "." & Today.Year.ToString
            Return zapati.DateAndTime.Visible = msoTrue And zapati.DateAndTime.UseFormat = msoFalse And zapati.DateAndTime.Text = dnes And zapati.SlideNumber.Visible = msoTrue
        End If
        Return zapati.Footer.Visible = msoTrue And zapati.Footer.Text = "Sodovkárny a.s."
    End Function
End Module
