' Grades individual tasks of a PowerPoint lesson exercise by inspecting an open presentation
' passed in as a late-bound object. Kontrola9 selects one check by task number. It returns "Ano"
' when the presentation satisfies that check and an empty string otherwise, while unknown task
' numbers return DefinicePowerPoint.chyba. Most checks read the table that is the second shape on
' slide 4 or slide 3, and several hand text comparison, geometry and animation lookup to helpers
' in Funkce. Tasks 6 and 7 share the module-level TableHeight, so task 6 must run before task 7
' for the same presentation.
Imports Microsoft.Office.interop
Module KontrolaLekce9
    ''' <summary>
    ''' Table shape height recorded by task 6 and compared by task 7; it is zero until task 6 runs
    ''' and keeps its value between calls.
    ''' </summary>
    Public TableHeight As Decimal

    ''' <summary>
    ''' mojepres is used late-bound, so every member access is resolved at run time; a missing
    ''' slide, shape, table or cell raises an exception that the empty catch block turns into the
    ''' empty result.
    ''' </summary>
    Public Function Kontrola9(ByVal CisloUkolu As Integer, ByVal mojepres As Object) As String
        ' The empty string means the check failed; only a satisfied condition overwrites it with
        ' "Ano".
        Kontrola9 = ""

        Try
            Select Case CisloUkolu
                '1. Zkontroluje, zda je v prezentaci 16 snimku
                Case 1
                    If Funkce.Kontrola_pocet_snimku(ct_poc_snim:=4, ct_pozad_snim:=4, ct_celk_snim:=ppLayoutObject, mojepres:=mojepres) = True Then Kontrola9 = "Ano"

                    '2. Nahradi v pozadi snimku 4 na vsudevypinat text nabídka
                Case 2
                    If Funkce.Porovnej(mojepres.slides(4).Shapes(1).TextFrame.TextRange.Text, "Nabídka") = True Then Kontrola9 = "Ano"

                    'Kontrola prvni tabulky - zda ma 2 radky a 2 sloupce
                Case 3
                    With mojepres.slides(4).Shapes(2).Table
                        ' VB's And does not short-circuit, so both counts are always read; a 2x3
                        ' table fails.
                        If .Rows.Count = 2 And .Columns.Count = 2 Then Kontrola9 = "Ano"
                    End With

                Case 4
                    If Funkce.Porovnej(mojepres.slides(4).Shapes(2).Table.Cell(1, 1).Shape.TextFrame.TextRange.Text, "Cenová kalkulace") = True Then Kontrola9 = "Ano"

                Case 5
                    ' Uses plain = on the two first-row cells rather than Funkce.Porovnej, so the
                    ' texts must match exactly.
                    If mojepres.slides(4).Shapes(2).Table.Cell(1, 1).Shape.TextFrame2.TextRange.Text = mojepres.slides(4).Shapes(2).Table.Cell(1, 2).Shape.TextFrame2.TextRange.Text Then Kontrola9 = "Ano"

                Case 6
                    'KONTROLA PRVNI RADKA
                    If mojepres.slides(4).Shapes(2).Table.Rows(1).Height > 50 And mojepres.slides(4).Shapes(2).Table.Rows(1).Height < 70 Then Kontrola9 = "Ano"

                    ' Stored whether or not the row check passed, so task 7 always has a reference
                    ' value once task 6 has run.
                    TableHeight = mojepres.slides(4).Shapes(2).Height

                Case 7
                    ' Shape heights are rounded to whole points before comparing, so 120.4 and
                    ' 119.6 both become 120 and match, while the two row heights must be exactly
                    ' equal.
                    If Math.Round(TableHeight) = Math.Round(mojepres.slides(4).Shapes(2).Height) And mojepres.slides(4).Shapes(2).Table.Rows(1).Height = mojepres.slides(4).Shapes(2).Table.Rows(2).Height Then Kontrola9 = "Ano"

                Case 8
                    If mojepres.slides(4).Shapes(2).Table.Cell(1, 1).Shape.TextFrame.TextRange.ParagraphFormat.Alignment = 2 Then Kontrola9 = "Ano"

                    'Zjisti, zda je vertikálni zarovnání textu na stróed
                Case 9
                    If mojepres.slides(4).Shapes(2).Table.Cell(1, 1).Shape.TextFrame.VerticalAnchor = 3 Then Kontrola9 = "Ano"

                Case 10
                    ' The row may be at most 1.5 times the text's bounding height; for example, a
                    ' BoundHeight of 24 allows a row height of up to 36.
                    If mojepres.slides(4).Shapes(2).Table.Rows(1).Height <= (mojepres.slides(4).Shapes(2).Table.cell(1, 1).Shape.TextFrame.TextRange.BoundHeight * 1.5) Then Kontrola9 = "Ano"

                Case 11
                    ' The second cell of row 2 is only compared when the first one matches.
                    If Funkce.Porovnej(mojepres.slides(4).Shapes(2).Table.Cell(2, 1).Shape.TextFrame.TextRange.Text, "Cena za nabízené zboží") = True Then
                        If Funkce.Porovnej(mojepres.slides(4).Shapes(2).Table.Cell(2, 2).Shape.TextFrame.TextRange.Text, "100 000,- Kč") = True Then Kontrola9 = "Ano"
                    End If

                Case 12
                    With mojepres.slides(4).Shapes(2).Table
                        ' Requires a 2x2 table with every cell on one line. Both rows must be
                        ' within 1.5 times the bound height of cell (1,1), so row 2 is measured
                        ' against the first-row text. Each second-row cell's width must be within
                        ' 1.5 times its own text width.
                        If .Rows.count = 2 And .Columns.count = 2 And .cell(1, 1).Shape.TextFrame.TextRange.Lines.Count = 1 And .cell(1, 2).Shape.TextFrame.TextRange.Lines.Count = 1 And .cell(2, 1).Shape.TextFrame.TextRange.Lines.Count = 1 And .cell(2, 2).Shape.TextFrame.TextRange.Lines.Count = 1 And .Rows(1).Height <= (.cell(1, 1).Shape.TextFrame.TextRange.BoundHeight * 1.5) And .Rows(2).Height <= (.cell(1, 1).Shape.TextFrame.TextRange.BoundHeight * 1.5) And .Cell(2, 1).Shape.width <= (.cell(2, 1).Shape.TextFrame.TextRange.BoundWidth * 1.5) And .Cell(2, 2).Shape.width <= (.cell(2, 2).Shape.TextFrame.TextRange.BoundWidth * 1.5) Then Kontrola9 = "Ano"
                    End With

                Case 13
                    ' Left and Top, rounded, must each fall strictly within 30 points of the
                    ' values from Funkce.najdi_stred_x and najdi_stred_y; for example, a computed
                    ' 200 accepts 171 through 229 but rejects 230.
                    If Math.Round(mojepres.slides(4).Shapes(2).Left) > Funkce.najdi_stred_x(4, 2, 0, mojepres) - 30 And Math.Round(mojepres.slides(4).Shapes(2).Left) < (Funkce.najdi_stred_x(4, 2, 0, mojepres) + 30) And Math.Round(mojepres.slides(4).Shapes(2).Top) > Funkce.najdi_stred_y(4, 2, 0, mojepres) - 30 And Math.Round(mojepres.slides(4).Shapes(2).Top) < (Funkce.najdi_stred_y(4, 2, 0, mojepres) + 30) Then Kontrola9 = "Ano"

                Case 14
                    ' Reads the selection of the first document window, so the result depends on
                    ' which slide the user has selected rather than on slide content.
                    If mojepres.Windows(1).Selection.SlideRange.SlideIndex = 3 Then Kontrola9 = "Ano"

                Case 15
                    With mojepres.slides(3).Shapes(2).Table
                        ' The header texts are compared only when the table has exactly four
                        ' columns.
                        If .Columns.Count = 4 Then
                            If Funkce.Porovnej(.Rows(1).Cells(1).Shape.TextFrame.TextRange.Text, "Název") = True And Funkce.Porovnej(.Rows(1).Cells(2).Shape.TextFrame.TextRange.Text, "Objem") = True And Funkce.Porovnej(.Rows(1).Cells(3).Shape.TextFrame.TextRange.Text, "Množství") = True And Funkce.Porovnej(.Rows(1).Cells(4).Shape.TextFrame.TextRange.Text, "Cena") = True Then Kontrola9 = "Ano"
                        End If
                    End With

                Case 16
                    Dim stejna As Boolean

                    stejna = True

                    With mojepres.slides(3).Shapes(2).Table
                        ' Exit For leaves only the inner loop; the outer loop keeps going, but
                        ' stejna stays False once set.
                        For x As Integer = 1 To .Rows.Count
                            For y As Integer = 1 To .Rows(x).Cells.Count
                                If .Rows(x).Cells(y).Shape.TextFrame.TextRange.Font.Size <> 20 Then
                                    stejna = False
                                    Exit For
                                End If
                            Next
                        Next
                    End With

                    If stejna = True Then Kontrola9 = "Ano"

                Case 17
                    Dim stejna As Boolean
                    stejna = True

                    With mojepres.slides(3).Shapes(2).Table
                        ' A column exceeding its own limit fails the check, while a width exactly
                        ' at the limit still passes.
                        If .Columns(1).Width > 164 Or .Columns(2).Width > 96 Or .Columns(3).Width > 126 Or .Columns(4).Width > 148 Then stejna = False

                        For i As Integer = 1 To .Rows.count
                            For j As Integer = 1 To .Columns.count
                                ' There is no early exit, so every cell is inspected even after a
                                ' failure.
                                If .Cell(i, j).Shape.TextFrame.TextRange.Lines.Count > 1 Then stejna = False
                            Next
                        Next
                    End With

                    If stejna = True Then Kontrola9 = "Ano"

                Case 18
                    Dim stejna As Boolean
                    stejna = True
                    With mojepres.slides(3).Shapes(2).Table
                        ' Only the cells of the first row are examined.
                        For o As Integer = 1 To .Rows(1).Cells.Count
                            If .Cell(1, o).Shape.TextFrame.TextRange.ParagraphFormat.Alignment <> 2 Then
                                stejna = False
                                Exit For
                            End If
                        Next
                    End With

                    If stejna = True Then Kontrola9 = "Ano"

                Case 19
                    If mojepres.slides(3).Shapes(2).Table.Style.Id = "{D113A9D2-9D6B-4929-AA2D-F23B5EE8CBE7}" Then Kontrola9 = "Ano"

                Case 20
                    Dim spravne As Boolean
                    spravne = True

                    ' Checks the outer frame of the table. For every row, one border of the
                    ' first-column cell and one of the last-column cell are checked; the next loop
                    ' does the same for the first-row and last-row cells of every column. Each
                    ' border must have Visible = -1 and Weight 1.
                    For i As Integer = 1 To mojepres.slides(3).Shapes(2).Table.rows.count
                        If Not (mojepres.slides(3).Shapes(2).Table.Cell(i, 1).Borders(2).Visible = -1 And mojepres.slides(3).Shapes(2).Table.Cell(i, 1).Borders(2).Weight = 1) Then spravne = False

                        If Not (mojepres.slides(3).Shapes(2).Table.Cell(i, mojepres.slides(3).Shapes(2).Table.Columns.count).Borders(4).Visible = -1 And mojepres.slides(3).Shapes(2).Table.Cell(i, mojepres.slides(3).Shapes(2).Table.Columns.count).Borders(4).Weight = 1) Then spravne = False
                    Next

                    For i As Integer = 1 To mojepres.slides(3).Shapes(2).Table.Columns.count
                        If Not (mojepres.slides(3).Shapes(2).Table.Cell(1, i).Borders(1).Visible = -1 And mojepres.slides(3).Shapes(2).Table.Cell(1, i).Borders(1).Weight = 1) Then spravne = False

                        If Not (mojepres.slides(3).Shapes(2).Table.Cell(mojepres.slides(3).Shapes(2).Table.rows.count, i).Borders(3).Visible = -1 And mojepres.slides(3).Shapes(2).Table.Cell(mojepres.slides(3).Shapes(2).Table.rows.count, i).Borders(3).Weight = 1) Then spravne = False
                    Next

                    If spravne = True Then Kontrola9 = "Ano"

                Case 21
                    Dim spravne As Boolean
                    spravne = True
                    ' Every cell of row 1 must have the same scheme fill colour, and the loop
                    ' stops at the first mismatch.
                    For i As Integer = 1 To mojepres.slides(3).Shapes(2).Table.Rows(1).Cells.count
                        If Not (mojepres.slides(3).Shapes(2).Table.Rows(1).Cells(i).Shape.Fill.ForeColor.SchemeColor = 5) Then
                            spravne = False
                            Exit For
                        End If
                    Next

                    If spravne = True Then Kontrola9 = "Ano"

                Case 22
                    '1. (► 1 bod) Layout - velikost materiálu (snímků), 
                    'vhodné rozložení objektů (účelné využití prostoru).
                    If mojepres.slides(3).Layout = ppLayoutObject Then
                        ' Width, top and left are each rounded and must equal those of the second
                        ' shape on the second custom layout of the first design's slide master, so
                        ' the table has to occupy that layout shape's rectangle.
                        If Math.Round(mojepres.slides(3).Shapes(2).width) = Math.Round(mojepres.designs(1).SlideMaster.CustomLayouts(2).Shapes(2).width) And Math.Round(mojepres.slides(3).Shapes(2).top) = Math.Round(mojepres.designs(1).SlideMaster.CustomLayouts(2).Shapes(2).top) And Math.Round(mojepres.slides(3).Shapes(2).left) = Math.Round(mojepres.designs(1).SlideMaster.CustomLayouts(2).Shapes(2).left) Then Kontrola9 = "Ano"
                    End If

                Case 23
                    ' Passes for any template name other than "Metro".
                    If mojepres.TemplateName <> "Metro" Then Kontrola9 = "Ano"

                Case 24
                    Dim p As Object
                    ' Passes only when the helper returns exactly one entry; p(0) is then used as
                    ' the index into slide 3's main animation sequence, whose effect type and
                    ' direction must both match.
                    p = Funkce.NajdiAnimace(mojepres, 3, 2)
                    If p.count = 1 Then
                        With mojepres.Slides(3).TimeLine.MainSequence(p(0))
                            If .EffectType = 2 Then
                                If .EffectParameters.direction = 4 Then Kontrola9 = "Ano"
                            End If
                        End With
                    End If

                Case 25
                    If Funkce.zjisti_zda_bezi_prezentace(mojepres) = True Then Kontrola9 = "Ano"

                Case Else
                    ' Task numbers outside 1 to 25 return the module's error value instead of an
                    ' empty string, so callers can tell an unknown task from a failed check.
                    Kontrola9 = DefinicePowerPoint.chyba

            End Select
        Catch ex As Exception
        End Try

    End Function
End Module
