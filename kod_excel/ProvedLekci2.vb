''' <summary>
''' Applies one numbered formatting step to the "Produkty" sheet of a workbook passed in as a
''' late-bound Excel object. Most steps change fonts, fills, borders or cell text, then select the
''' range they touched. No step keeps state between calls, but several read what earlier steps left
''' on the sheet: step 12 copies whatever format B4 holds at that moment, so it repeats steps 8–11
''' across C4:H4 only if those ran first. Any number outside 1–24 matches no Case and changes
''' nothing.
''' </summary>
Module ProvedLekci2
    ''' <summary>
    ''' The parameter is typed Object, so every member call below is resolved at run time through
    ''' COM, and misspelled members only fail when that step runs.
    ''' </summary>
    Sub Proved2(ByVal CisloUkolu As Integer, ByVal mujbook As Object)
        ' Any exception, such as a missing "Produkty" sheet, is caught and discarded. Statements
        ' that ran before the failing one inside the same Case stay applied.
        Try
            Select Case CisloUkolu
                Case 1
                    ' The sheet is activated before the range is selected, because Excel cannot
                    ' select a range on a sheet that is not active.
                    mujbook.Sheets("Produkty").select
                    mujbook.Sheets("Produkty").Range("b4:h25").Select
                Case 2
                    ' Setting the font on the whole block B4:H25 changes every cell at once,
                    ' including header row 4 and any empty cells.
                    mujbook.Sheets("Produkty").Range("b4:h25").font.name = "Tahoma"
                    mujbook.Sheets("Produkty").Range("b4:h25").Select
                Case 3
                    mujbook.Sheets("Produkty").Range("b4:h25").font.size = 10
                    mujbook.Sheets("Produkty").Range("b4:h25").Select
                Case 4
                    mujbook.Sheets("Produkty").Range("b2").font.name = "Cambria"
                    mujbook.Sheets("Produkty").Range("b2").Select
                Case 5
                    mujbook.Sheets("Produkty").Range("b2").font.size = 16
                    mujbook.Sheets("Produkty").Range("b2").Select

                Case 6
                    mujbook.Sheets("Produkty").Range("b2").font.bold = True
                    mujbook.Sheets("Produkty").Range("b2").font.italic = True
                    mujbook.Sheets("Produkty").Range("b2").Select

                Case 7
                    ' ThemeColor takes an index into the workbook theme, so the actual colour
                    ' follows the theme in use rather than a fixed RGB value.
                    mujbook.Sheets("Produkty").Range("b2").font.ThemeColor = 5
                    mujbook.Sheets("Produkty").Range("b2").Select

                Case 8
                    ' This fills the background of B4, while step 9 sets the font colour of the
                    ' same cell, so both are needed for readable header text.
                    mujbook.Sheets("Produkty").Range("B4").Interior.ThemeColor = 5
                    mujbook.Sheets("Produkty").Range("b4").Select
                Case 9
                    mujbook.Sheets("Produkty").Range("b4").font.ThemeColor = 1
                    mujbook.Sheets("Produkty").Range("b4").Select
                Case 10
                    mujbook.Sheets("Produkty").Range("b4").font.bold = True
                    mujbook.Sheets("Produkty").Range("b4").Select
                Case 11
                    ' In the Excel Borders collection, indexes 7–10 are the left, top, bottom and
                    ' right edges. A single cell gets all four, giving it a thin box (LineStyle 1
                    ' is continuous, Weight 2 is thin).
                    With mujbook.Sheets("Produkty").range("b4").Borders(7)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                    With mujbook.Sheets("Produkty").range("b4").Borders(8)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                    With mujbook.Sheets("Produkty").range("b4").Borders(9)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                    With mujbook.Sheets("Produkty").range("b4").Borders(10)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                    mujbook.Sheets("Produkty").Range("b4").Select
                Case 12
                    ' The copy and paste-special pair carries B4's formatting only: Paste -4122
                    ' pastes formats and Operation -4142 applies no arithmetic, so the values
                    ' already in C4:H4 stay.
                    mujbook.Sheets("Produkty").range("b4").Copy
                    mujbook.Sheets("Produkty").Range("C4:H4").PasteSpecial(Paste:=-4122, Operation:= _
                        -4142, SkipBlanks:=False, Transpose:=False)
                    ' Clearing CutCopyMode removes the marching-ants outline left by Copy.
                    mujbook.application.CutCopyMode = False
                    mujbook.Sheets("Produkty").Range("c4:h4").Select
                Case 13
                    ' Runs after the formatting steps, because new font sizes and styles change
                    ' the widths AutoFit computes.
                    mujbook.Sheets("Produkty").Columns("C:H").EntireColumn.AutoFit()
                Case 14
                    ' Same as step 1 but leaves out header row 4, so step 15 can draw the body
                    ' grid separately.
                    mujbook.Sheets("Produkty").select
                    mujbook.Sheets("Produkty").Range("b5:h25").Select
                Case 15
                    ' Indexes 11 and 12, added in the last two blocks, are inside vertical and
                    ' horizontal lines. Together with the four edges they draw a full thin grid
                    ' over all 7×21 body cells.
                    With mujbook.Sheets("Produkty").range("b5:h25").Borders(7)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                    With mujbook.Sheets("Produkty").range("b5:h25").Borders(8)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                    With mujbook.Sheets("Produkty").range("b5:h25").Borders(9)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                    With mujbook.Sheets("Produkty").range("b5:h25").Borders(10)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                    With mujbook.Sheets("Produkty").range("b5:h25").Borders(11)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                    With mujbook.Sheets("Produkty").range("b5:h25").Borders(12)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                    mujbook.Sheets("Produkty").Range("b5:h25").Select
                Case 16
                    mujbook.Sheets("Produkty").select
                    mujbook.Sheets("Produkty").Range("b4:h25").Select
                Case 17
                    With mujbook.Sheets("Produkty").range("b4:h25").Borders(7)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        ' Weight -4138 is medium. Steps 17 repeats only the four outer edges of
                        ' B4:H25, so the table gets a thicker outline while the inner grid stays
                        ' thin.
                        .Weight = -4138
                    End With
                    With mujbook.Sheets("Produkty").range("b4:h25").Borders(8)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = -4138
                    End With
                    With mujbook.Sheets("Produkty").range("b4:h25").Borders(9)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = -4138
                    End With
                    With mujbook.Sheets("Produkty").range("b4:h25").Borders(10)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = -4138
                    End With
                    mujbook.Sheets("Produkty").Range("b4:h25").Select

                Case 18
                    ' LineStyle -4142 removes a line. All eight indexes are cleared, including the
                    ' diagonals 5 and 6 and both inside directions, leaving row 25 with no borders
                    ' at all.
                    mujbook.Sheets("Produkty").Range("B25:H25").Borders(7).LineStyle = -4142
                    mujbook.Sheets("Produkty").Range("B25:H25").Borders(8).LineStyle = -4142
                    mujbook.Sheets("Produkty").Range("B25:H25").Borders(9).LineStyle = -4142
                    mujbook.Sheets("Produkty").Range("B25:H25").Borders(10).LineStyle = -4142
                    mujbook.Sheets("Produkty").Range("B25:H25").Borders(5).LineStyle = -4142
                    mujbook.Sheets("Produkty").Range("B25:H25").Borders(6).LineStyle = -4142
                    mujbook.Sheets("Produkty").Range("B25:H25").Borders(12).LineStyle = -4142
                    mujbook.Sheets("Produkty").Range("B25:H25").Borders(11).LineStyle = -4142
                    mujbook.Sheets("Produkty").Range("b25:h25").Select
                Case 19
                    ' Only index 9, the bottom edge of row 24, is drawn medium. Because step 18
                    ' has emptied row 25's borders, this line becomes the table's lower boundary.
                    With mujbook.Sheets("Produkty").range("b24:h24").Borders(9)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = -4138
                    End With
                    mujbook.Sheets("Produkty").Range("b24:h24").Select
                Case 20
                    ' The font is set before the value, so the single letter shows as the
                    ' Wingdings glyph for that character.
                    mujbook.Sheets("Produkty").Range("B7").Font.Name = "Wingdings"
                    mujbook.Sheets("Produkty").Range("B7").Value = "C"
                    mujbook.Sheets("Produkty").Range("b7").Select

                Case 21
                    mujbook.Sheets("Produkty").Range("B5").Font.Name = "Wingdings"
                    mujbook.Sheets("Produkty").Range("B5").Value = "M"
                    mujbook.Sheets("Produkty").Range("b5").Select
                Case 22
                    ' The text starts with "(" so that step 175 can turn only that first character
                    ' into a symbol.
                    mujbook.Sheets("Produkty").Range("b28").value = "(123 456 789"
                    mujbook.Sheets("Produkty").Range("b28").font.name = "Tahoma"
                    ' Characters(Start:=1, Length:=1) formats just the first character. The other
                    ' 11 characters keep the Tahoma font set on the line above.
                    mujbook.Sheets("Produkty").Range("b28").Characters(Start:=1, Length:=1).Font.Name = "Wingdings"
                    mujbook.Sheets("Produkty").Range("b28").Select
                Case 23
                    Dim dalsiznak As Integer
                    ' Characters.Count is the length of C25's text. If C25 holds "m2", the count
                    ' is 2 and the next line subscripts the "2".
                    dalsiznak = mujbook.Sheets("Produkty").Range("c25").Characters.Count
                    ' Subscript is cleared on the whole cell first, so repeating this step never
                    ' leaves more than one subscripted character.
                    mujbook.Sheets("Produkty").Range("c25").Font.subscript = False
                    mujbook.Sheets("Produkty").Range("c25").Characters(Start:=dalsiznak, Length:=1).Font.subscript = True
                    mujbook.Sheets("Produkty").Range("c25").Select
                Case 24
                    ' Size 8 is applied to the whole cell C25, so it overrides the size set on the
                    ' block in step 3.
                    mujbook.Sheets("Produkty").Range("c25").font.size = 8
                    mujbook.Sheets("Produkty").Range("c25").Select
            End Select
        Catch
        End Try
    End Sub
End Module
