''' <summary>
''' Grades the twenty tasks of one spreadsheet lesson by inspecting a workbook passed in from
''' outside, mostly the conditional formatting rules on the Finance and HR sheets. The single
''' function takes a task number and runs only the check for that task. It returns "Ano" when every
''' property in that check matches. It returns an empty string when something does not match or any
''' access throws, and DefiniceExcel.chyba for a task number outside 1 to 20. Several tasks describe
''' successive states of one range, such as C15:H18 in tasks 7 to 10 or C22:H22 in tasks 11 and 12,
''' so a check that passed earlier can fail once the workbook has moved on.
''' </summary>
Module KontrolaLekce7

    ''' <summary>
    ''' Checks one lesson task against the open workbook. mujbook is a late-bound Object, so every sheet, range
    ''' and property is resolved at run time, and a missing sheet or absent member only shows up as
    ''' an exception that the Catch below swallows.
    ''' </summary>
    Function Kontrola7(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String
        ' vratka changes only after a case's whole condition has been evaluated, so a failed
        ' comparison and a swallowed exception both leave it empty.
        Dim vratka As String = "" ' pokud bude vše ok, funkce vrací prázdný řetězec
        Try

            ' Task numbers 1 to 20 each select one check; any other value falls through to Case
            ' Else.
            Select Case CisloUkolu

                Case 1
                    ' VB And does not short-circuit, so every operand is evaluated even after one
                    ' is False; with no rule on C4:H4, FormatConditions(1) throws and the Catch
                    ' leaves the result empty. The cell count confirms the rule covers exactly
                    ' C4:H4: columns C to H are 6 columns in 1 row, giving 6.
                    If mujbook.Sheets("Finance").range("C4:H4").FormatConditions.count = 1 And mujbook.Sheets("Finance").range("C4:H4").FormatConditions(1).AppliesTo.Cells.Count = 6 And mujbook.Sheets("Finance").range("C4:H4").FormatConditions(1).iconset.id = 1 Then
                        vratka = "Ano"
                    End If
                Case 2
                    ' Checks the cell's value rather than formatting, so the student must have
                    ' typed 40 into G4.
                    If mujbook.Sheets("Finance").range("G4").value = 40 Then
                        vratka = "Ano"
                    End If
                Case 3
                    ' The data bar must cover exactly C8:I11: 7 columns (C to I) times 4 rows
                    ' gives 28 cells, and the bar colour must match the expected number exactly.
                    If mujbook.Sheets("Finance").range("C8:I11").FormatConditions.count = 1 And mujbook.Sheets("Finance").range("C8:I11").FormatConditions(1).AppliesTo.Cells.Count = 28 And mujbook.Sheets("Finance").range("C8:I11").FormatConditions(1).MinPoint.Type = 6 And mujbook.Sheets("Finance").range("C8:I11").FormatConditions(1).MaxPoint.Type = 7 And mujbook.Sheets("Finance").range("C8:I11").FormatConditions(1).BarColor.Color = 13012579 Then
                        vratka = "Ano"
                    End If
                Case 4
                    ' Passes only when I8:I11 reports no conditional formatting at all.
                    If mujbook.Sheets("Finance").range("I8:I11").FormatConditions.count = 0 Then
                        vratka = "Ano"
                    End If
                Case 5
                    If mujbook.Sheets("Finance").range("I8:I11").FormatConditions.count = 1 And mujbook.Sheets("Finance").range("I8:I11").FormatConditions(1).AppliesTo.Cells.Count = 4 And mujbook.Sheets("Finance").range("I8:I11").FormatConditions(1).MinPoint.Type = 6 And mujbook.Sheets("Finance").range("I8:I11").FormatConditions(1).MaxPoint.Type = 7 And mujbook.Sheets("Finance").range("I8:I11").FormatConditions(1).BarColor.Color = 2668287 Then
                        vratka = "Ano"
                    End If
                Case 6
                    ' A three-point colour scale on C15:C18 (4 cells). All three criteria are
                    ' checked by position for type and colour, and the middle one must also have
                    ' Value 50.
                    If mujbook.Sheets("Finance").range("C15:C18").FormatConditions.count = 1 And mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).AppliesTo.Cells.Count = 4 And mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria.Count = 3 And mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria(1).Type = 1 And mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria(1).FormatColor.Color = 7039480 And mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria(2).Type = 5 And mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria(2).Value = 50 And mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria(2).FormatColor.Color = 8711167 And mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria(3).Type = 2 And mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria(3).FormatColor.Color = 8109667 Then
                        vratka = "Ano"
                    End If
                Case 7
                    ' Same three criteria as task 6, but the rule must now span C15:H18: 6 columns
                    ' by 4 rows gives 24 cells, so the 4-cell rule from task 6 no longer passes.
                    If mujbook.Sheets("Finance").range("C15:H18").FormatConditions.count = 1 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).AppliesTo.Cells.Count = 24 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria.Count = 3 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(1).Type = 1 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(1).FormatColor.Color = 7039480 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(2).Type = 5 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(2).Value = 50 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(2).FormatColor.Color = 8711167 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(3).Type = 2 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(3).FormatColor.Color = 8109667 Then
                        vratka = "Ano"
                    End If
                Case 8
                    ' Expects two rules over the same 24 cells. Index 1 must be the two-point
                    ' scale, judged by ThemeColor rather than Color, and index 2 the three-point
                    ' scale from task 7, so the order the rules sit in the collection decides the
                    ' result.
                    If mujbook.Sheets("Finance").range("C15:H18").FormatConditions.count = 2 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).AppliesTo.Cells.Count = 24 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria.Count = 2 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(1).Type = 1 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(1).FormatColor.ThemeColor = 1 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(2).Type = 2 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(2).FormatColor.ThemeColor = 5 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).AppliesTo.Cells.Count = 24 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).ColorScaleCriteria.Count = 3 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).ColorScaleCriteria(1).Type = 1 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).ColorScaleCriteria(1).FormatColor.Color = 7039480 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).ColorScaleCriteria(2).Type = 5 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).ColorScaleCriteria(2).Value = 50 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).ColorScaleCriteria(2).FormatColor.Color = 8711167 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).ColorScaleCriteria(3).Type = 2 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).ColorScaleCriteria(3).FormatColor.Color = 8109667 Then
                        vratka = "Ano"
                    End If
                Case 9
                    ' Same two rules as task 8 with their positions swapped: the three-point scale
                    ' at index 1 and the two-point scale at index 2. The same workbook cannot pass
                    ' both tasks 8 and 9.
                    If mujbook.Sheets("Finance").range("C15:H18").FormatConditions.count = 2 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).AppliesTo.Cells.Count = 24 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria.Count = 3 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(1).Type = 1 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(1).FormatColor.Color = 7039480 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(2).Type = 5 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(2).Value = 50 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(2).FormatColor.Color = 8711167 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(3).Type = 2 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(3).FormatColor.Color = 8109667 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).AppliesTo.Cells.Count = 24 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).ColorScaleCriteria.Count = 2 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).ColorScaleCriteria(1).Type = 1 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).ColorScaleCriteria(1).FormatColor.ThemeColor = 1 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).ColorScaleCriteria(2).Type = 2 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).ColorScaleCriteria(2).FormatColor.ThemeColor = 5 Then
                        vratka = "Ano"
                    End If
                Case 10
                    ' Only the two-point theme-colour scale may remain, as the sole rule on the 24
                    ' cells.
                    If mujbook.Sheets("Finance").range("C15:H18").FormatConditions.count = 1 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).AppliesTo.Cells.Count = 24 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria.Count = 2 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(1).Type = 1 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(1).FormatColor.ThemeColor = 1 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(2).Type = 2 And mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(2).FormatColor.ThemeColor = 5 Then
                        vratka = "Ano"
                    End If
                Case 11
                    ' Formula1 is compared as text, so the rule's formula must read exactly "=0";
                    ' an equivalent formula written differently fails. Font and fill colours must
                    ' also match exactly.
                    If mujbook.Sheets("Finance").range("C22:H22").FormatConditions.count = 1 And mujbook.Sheets("Finance").range("C22:H22").FormatConditions(1).AppliesTo.Cells.Count = 6 And mujbook.Sheets("Finance").Range("C22:H22").FormatConditions(1).Operator = 6 And mujbook.Sheets("Finance").Range("C22:H22").FormatConditions(1).Formula1 = "=0" And mujbook.Sheets("Finance").range("C22:H22").FormatConditions(1).Font.Color = 393372 And mujbook.Sheets("Finance").range("C22:H22").FormatConditions(1).Interior.Color = 13551615 Then
                        vratka = "Ano"
                    End If
                Case 12
                    ' Two rules on C22:H22. The "=3000" rule with its own colours must sit at
                    ' index 1, ahead of the "=0" rule from task 11 at index 2.
                    If mujbook.Sheets("Finance").range("C22:H22").FormatConditions.count = 2 And mujbook.Sheets("Finance").range("C22:H22").FormatConditions(1).AppliesTo.Cells.Count = 6 And mujbook.Sheets("Finance").Range("C22:H22").FormatConditions(1).Operator = 5 And mujbook.Sheets("Finance").Range("C22:H22").FormatConditions(1).Formula1 = "=3000" And mujbook.Sheets("Finance").range("C22:H22").FormatConditions(1).Font.Color = 24832 And mujbook.Sheets("Finance").range("C22:H22").FormatConditions(1).Interior.Color = 13561798 And mujbook.Sheets("Finance").range("C22:H22").FormatConditions(2).AppliesTo.Cells.Count = 6 And mujbook.Sheets("Finance").Range("C22:H22").FormatConditions(2).Operator = 6 And mujbook.Sheets("Finance").Range("C22:H22").FormatConditions(2).Formula1 = "=0" And mujbook.Sheets("Finance").range("C22:H22").FormatConditions(2).Font.Color = 393372 And mujbook.Sheets("Finance").range("C22:H22").FormatConditions(2).Interior.Color = 13551615 Then
                        vratka = "Ano"
                    End If
                Case 13
                    ' A value check again. An empty E22 does not equal 4000, so the task fails
                    ' until the number is entered.
                    If mujbook.Sheets("Finance").range("E22").value = 4000 Then
                        vratka = "Ano"
                    End If
                Case 14
                    ' Cells covers the entire Finance sheet, so any conditional formatting left
                    ' anywhere on it fails this task.
                    If mujbook.Sheets("Finance").cells.formatconditions.count = 0 Then
                        vratka = "Ano"
                    End If
                Case 15
                    ' Checks which sheet is active in the workbook, not its formatting.
                    If mujbook.ActiveSheet.name = "HR" Then
                        vratka = "Ano"
                    End If
                Case 16
                    ' I2:I58 is 1 column by 57 rows, giving 57. The date rule is identified by its
                    ' DateOperator value and the exact font and fill colours.
                    If mujbook.Sheets("HR").range("I2:I58").FormatConditions.count = 1 And mujbook.Sheets("HR").range("I2:I58").FormatConditions(1).AppliesTo.Cells.Count = 57 And mujbook.Sheets("HR").Range("I2:I58").FormatConditions(1).DateOperator = 8 And mujbook.Sheets("HR").range("I2:I58").FormatConditions(1).Font.Color = 26012 And mujbook.Sheets("HR").range("I2:I58").FormatConditions(1).Interior.Color = 10284031 Then
                        vratka = "Ano"
                    End If
                Case 17
                    ' Same 57-cell shape on column B. The rule must be a duplicate/unique rule
                    ' with the given DupeUnique setting and colours.
                    If mujbook.Sheets("HR").range("B2:B58").FormatConditions.count = 1 And mujbook.Sheets("HR").range("B2:B58").FormatConditions(1).AppliesTo.Cells.Count = 57 And mujbook.Sheets("HR").Range("B2:B58").FormatConditions(1).DupeUnique = 1 And mujbook.Sheets("HR").range("B2:B58").FormatConditions(1).Font.Color = 24832 And mujbook.Sheets("HR").range("B2:B58").FormatConditions(1).Interior.Color = 13561798 Then
                        vratka = "Ano"
                    End If
                Case 18
                    ' A text rule that must match "Beta" with the given TextOperator. The fill is
                    ' required to be empty: Interior.ColorIndex must come back as DBNull, which is
                    ' how a COM Null reaches late-bound code, so a rule with any fill colour
                    ' fails.
                    If mujbook.Sheets("HR").range("F2:F58").FormatConditions.count = 1 And mujbook.Sheets("HR").range("F2:F58").FormatConditions(1).AppliesTo.Cells.Count = 57 And mujbook.Sheets("HR").Range("F2:F58").FormatConditions(1).TextOperator = 0 And mujbook.Sheets("HR").Range("F2:F58").FormatConditions(1).Text = "Beta" And mujbook.Sheets("HR").range("F2:F58").FormatConditions(1).Font.Color = 393372 And IsDBNull(mujbook.Sheets("HR").range("F2:F58").FormatConditions(1).Interior.ColorIndex) Then
                        vratka = "Ano"
                    End If
                Case 19
                    ' An above/below-average rule on column G, identified by AboveBelow and the
                    ' same red-style colour pair used in tasks 11 and 18.
                    If mujbook.Sheets("HR").range("G2:G58").FormatConditions.count = 1 And mujbook.Sheets("HR").range("G2:G58").FormatConditions(1).AppliesTo.Cells.Count = 57 And mujbook.Sheets("HR").Range("G2:G58").FormatConditions(1).AboveBelow = 0 And mujbook.Sheets("HR").range("G2:G58").FormatConditions(1).Font.Color = 393372 And mujbook.Sheets("HR").range("G2:G58").FormatConditions(1).Interior.Color = 13551615 Then
                        vratka = "Ano"
                    End If
                Case 20
                    ' A top/bottom rule on column H: TopBottom, Rank 10 and Percent True must all
                    ' match, so a rank counted in items rather than percent fails.
                    If mujbook.Sheets("HR").range("H2:H58").FormatConditions.count = 1 And mujbook.Sheets("HR").range("H2:H58").FormatConditions(1).AppliesTo.Cells.Count = 57 And mujbook.Sheets("HR").Range("H2:H58").FormatConditions(1).TopBottom = 0 And mujbook.Sheets("HR").Range("H2:H58").FormatConditions(1).Rank = 10 And mujbook.Sheets("HR").Range("H2:H58").FormatConditions(1).Percent = True And mujbook.Sheets("HR").range("H2:H58").FormatConditions(1).Font.Color = 24832 And mujbook.Sheets("HR").range("H2:H58").FormatConditions(1).Interior.Color = 13561798 Then
                        vratka = "Ano"
                    End If
                ' Only unrecognised task numbers reach this; a failed check for a valid number
                ' still returns the empty string.
                Case Else : vratka = DefiniceExcel.chyba ' pokud je zadané číslo ukolu nelogické
            End Select

        Catch


        End Try
        ' Reached both after a normal check and after the empty Catch, so exceptions never
        ' propagate to the caller.
        Return vratka
    End Function
End Module
