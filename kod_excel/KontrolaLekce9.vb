''' <summary>
''' Checks fifteen numbered spreadsheet exercises against a workbook passed in as a late-bound
''' object, and reports "Ano" when the exercise's target cells or defined names match what the
''' exercise expects. One function holds every check, picked by the exercise number. Most checks
''' read formulas from the sheet "Podíly" and pass them to Porovnej_formula with the expected text.
''' Others scan the workbook's defined names, or compare R1C1 formula text across a block. No state
''' is kept between calls, so the exercises can be checked in any order. Later checks only make
''' sense once earlier work exists in the workbook, for example the name SAZBA1 used by exercise 7.
''' </summary>
Module KontrolaLekce9
    ''' <summary>
    ''' Because mujbook is typed Object, every Sheets, Range, Names and Formula access is resolved
    ''' at run time, and a missing sheet or name surfaces as an exception rather than a compile
    ''' error. The result is "Ano" on success, an empty string on failure or on any exception, and
    ''' DefiniceExcel.chyba for an unknown exercise number.
    ''' </summary>
    Public Function Kontrola9(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String
        ' Stays empty unless a case fully passes, so an empty string doubles as the "not done"
        ' answer.
        Dim result As String = ""
        ' The bare Catch swallows every exception from the late-bound calls and returns whatever
        ' result holds at that moment. For the list checks this is still the empty string, because
        ' they assign only after the whole condition has been evaluated.
        Try
            Select Case CisloUkolu
                Case 1
                    ' The And operator does not short-circuit, so every cell is read even after an
                    ' earlier mismatch. Rows 14 to 18 must each point nine rows up, from B5
                    ' through B9.
                    If Porovnej_formula(mujbook.Sheets("Podíly").Range("B14").Formula, "=B5") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("B15").Formula, "=B6") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("B16").Formula, "=B7") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("B17").Formula, "=B8") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("B18").Formula, "=B9") _
                    Then result = "Ano"
                Case 2
                    ' Relative rate reference. For example, with C5 = 100 and H5 = 0.2, the
                    ' formula yields 100 + 100 × 0.2 = 120.
                    If Porovnej_formula(mujbook.Sheets("Podíly").Range("D5").Formula, "=C5+C5*H5") Then result = "Ano"
                Case 3
                    ' The rows below D5 each use their own row's H cell, which is what filling the
                    ' relative formula of exercise 2 down produces.
                    If Porovnej_formula(mujbook.Sheets("Podíly").Range("D6").Formula, "=C6+C6*H6") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("D7").Formula, "=C7+C7*H7") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("D8").Formula, "=C8+C8*H8") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("D9").Formula, "=C9+C9*H9") _
                    Then result = "Ano"
                Case 4
                    ' Same calculation as exercise 2, but the rate cell is fixed with $H$5 so that
                    ' it survives copying.
                    If Porovnej_formula(mujbook.Sheets("Podíly").Range("D5").Formula, "=C5+C5*$H$5") Then result = "Ano"
                Case 5
                    ' Every row must still point at $H$5. Rows that shifted to H6 through H9 fail.
                    If Porovnej_formula(mujbook.Sheets("Podíly").Range("D6").Formula, "=C6+C6*$H$5") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("D7").Formula, "=C7+C7*$H$5") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("D8").Formula, "=C8+C8*$H$5") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("D9").Formula, "=C9+C9*$H$5") _
                    Then result = "Ano"
                Case 6
                    ' Names is a 1-based collection. With no names, the loop never runs and result
                    ' stays empty.
                    For i As Integer = 1 To mujbook.Names.Count
                        ' Address comes back in absolute form, hence the comparison with "$H$5".
                        ' The name is compared ignoring case, so "sazba1" also passes.
                        If mujbook.Names.Item(i).RefersToRange.Address = "$H$5" And CaseInsensitiveComparer.Default.Compare(mujbook.Names.Item(i).Name, "SAZBA1") = 0 Then
                            ' A single matching name is enough, and later names cannot undo the
                            ' match.
                            result = "Ano"
                        End If
                    Next
                Case 7
                    ' Uses the name SAZBA1 from exercise 6 in place of a cell reference, on rows 5
                    ' to 9.
                    If Porovnej_formula(mujbook.Sheets("Podíly").Range("F5").Formula, "=E5+E5*SAZBA1") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("F6").Formula, "=E6+E6*SAZBA1") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("F7").Formula, "=E7+E7*SAZBA1") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("F8").Formula, "=E8+E8*SAZBA1") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("F9").Formula, "=E9+E9*SAZBA1") _
                    Then result = "Ano"
                Case 8
                    ' Each of columns C to F must total its own rows 5 to 9 in row 10.
                    If Porovnej_formula(mujbook.Sheets("Podíly").Range("C10").Formula, "=SUM(C5:C9)") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("D10").Formula, "=SUM(D5:D9)") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("E10").Formula, "=SUM(E5:E9)") _
                        And Porovnej_formula(mujbook.Sheets("Podíly").Range("F10").Formula, "=SUM(F5:F9)") _
                    Then result = "Ano"
                Case 9
                    ' One flag per column C to I. Each flag turns true only when some name matches
                    ' that column.
                    Dim Podil As Boolean = False
                    Dim Celkem As Boolean = False
                    Dim Vklad As Boolean = False
                    Dim Vyber As Boolean = False
                    Dim Cerpani As Boolean = False
                    Dim Rozpocet As Boolean = False
                    Dim RozpocetAno As Boolean = False
                    For i As Integer = 1 To mujbook.Names.Count
                        ' A name passes when it equals the text of the row-13 header above its
                        ' column, ignoring case, and covers rows 14 to 18 of that column. For
                        ' example, if D13 holds Celkem, a name Celkem referring to $D$14:$D$18
                        ' sets Celkem. The header value is read again for each name.
                        If mujbook.Names.Item(i).RefersToRange.Address = "$C$14:$C$18" And CaseInsensitiveComparer.Default.Compare(mujbook.Names.Item(i).Name, mujbook.Sheets("Podíly").Range("C13").value) = 0 Then
                            Podil = True
                        End If
                        If mujbook.Names.Item(i).RefersToRange.Address = "$D$14:$D$18" And CaseInsensitiveComparer.Default.Compare(mujbook.Names.Item(i).Name, mujbook.Sheets("Podíly").Range("D13").value) = 0 Then
                            Celkem = True
                        End If
                        If mujbook.Names.Item(i).RefersToRange.Address = "$E$14:$E$18" And CaseInsensitiveComparer.Default.Compare(mujbook.Names.Item(i).Name, mujbook.Sheets("Podíly").Range("E13").value) = 0 Then
                            Vklad = True
                        End If
                        If mujbook.Names.Item(i).RefersToRange.Address = "$F$14:$F$18" And CaseInsensitiveComparer.Default.Compare(mujbook.Names.Item(i).Name, mujbook.Sheets("Podíly").Range("F13").value) = 0 Then
                            Vyber = True
                        End If
                        If mujbook.Names.Item(i).RefersToRange.Address = "$G$14:$G$18" And CaseInsensitiveComparer.Default.Compare(mujbook.Names.Item(i).Name, mujbook.Sheets("Podíly").Range("G13").value) = 0 Then
                            Cerpani = True
                        End If
                        If mujbook.Names.Item(i).RefersToRange.Address = "$H$14:$H$18" And CaseInsensitiveComparer.Default.Compare(mujbook.Names.Item(i).Name, mujbook.Sheets("Podíly").Range("H13").value) = 0 Then
                            Rozpocet = True
                        End If
                        If mujbook.Names.Item(i).RefersToRange.Address = "$I$14:$I$18" And CaseInsensitiveComparer.Default.Compare(mujbook.Names.Item(i).Name, mujbook.Sheets("Podíly").Range("I13").value) = 0 Then
                            RozpocetAno = True
                        End If
                    Next
                    ' All seven columns must be named. Any one missing leaves the result empty.
                    If Podil And Celkem And Vklad And Vyber And Cerpani And Rozpocet And RozpocetAno Then result = "Ano"
                Case 10
                    ' Expects the name Celkem inside SUM rather than a cell range.
                    If Porovnej_formula(mujbook.Sheets("Podíly").Range("I19").Formula, "=SUM(Celkem)") = True Then result = "Ano"
                Case 11
                    ' Starts true and turns false on any name equal to "Rozpočet" ignoring case,
                    ' so the exercise passes only when no such name exists. A workbook with no
                    ' names passes.
                    Dim RozpocetAno As Boolean = True
                    For i As Integer = 1 To mujbook.Names.Count
                        If CaseInsensitiveComparer.Default.Compare(mujbook.Names.Item(i).Name, "Rozpočet") = 0 Then
                            RozpocetAno = False
                        End If
                    Next
                    If RozpocetAno Then result = "Ano"
                Case 12
                    ' The mixed reference C$19 fixes the row of the divisor, and the cell must
                    ' also be formatted as a whole percentage, "0%". Both conditions are required.
                    If Porovnej_formula(mujbook.Sheets("Podíly").Range("C23").formula, "=C14/C$19") And mujbook.Sheets("Podíly").Range("C23").numberformat = "0%" Then result = "Ano"
                Case 13
                    Dim Vzorec As String
                    ' Read before the comparison chain, so C23's own R1C1 text is the pattern the
                    ' other cells must share.
                    Vzorec = mujbook.Sheets("Podíly").Range("C23").formulaR1C1
                    ' Copies of one relative formula share the same R1C1 text. For example,
                    ' =C14/C$19 in C23 and =D15/D$19 in D24 both read =R[-9]C/R19C, so each cell
                    ' is compared against C23, over the whole filled block C23:H28.
                    If Porovnej_formula(mujbook.Sheets("Podíly").Range("C23").formula, "=C14/C$19") _
                        And mujbook.Sheets("Podíly").Range("C24").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("C25").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("C26").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("C27").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("C28").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("F23").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("F24").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("F25").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("F26").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("F27").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("F28").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("D23").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("D24").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("D25").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("D26").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("D27").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("D28").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("E23").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("E24").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("E25").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("E26").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("E27").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("E28").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("G23").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("G24").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("G25").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("G26").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("G27").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("G28").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("H23").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("H24").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("H25").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("H26").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("H27").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("H28").formulaR1C1 = Vzorec _
                    Then result = "Ano"
                Case 14
                    If Porovnej_formula(mujbook.Sheets("Podíly").Range("C32").formula, "=C14/$I14") And mujbook.Sheets("Podíly").Range("C32").numberformat = "0%" Then result = "Ano"
                Case 15
                    Dim Vzorec As String
                    ' Pattern taken from C32, as in exercise 13.
                    Vzorec = mujbook.Sheets("Podíly").Range("C32").formulaR1C1
                    ' Covers the 7-column by 5-row block C32:I36, 35 cells in all. C32 is checked
                    ' in A1 form and the other 34 by R1C1. Because the column is fixed to I, the
                    ' copy in I32 divides I14 by I14.
                    If Porovnej_formula(mujbook.Sheets("Podíly").Range("C32").formula, "=C14/$I14") _
                        And mujbook.Sheets("Podíly").Range("C33").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("C34").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("C35").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("C36").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("D32").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("D33").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("D34").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("D35").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("D36").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("E32").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("E33").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("E34").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("E35").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("E36").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("F32").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("F33").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("F34").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("F35").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("F36").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("G32").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("G33").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("G34").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("G35").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("G36").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("H32").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("H33").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("H34").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("H35").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("H36").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("I32").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("I33").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("I34").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("I35").formulaR1C1 = Vzorec _
                        And mujbook.Sheets("Podíly").Range("I36").formulaR1C1 = Vzorec _
                    Then result = "Ano"
                Case Else
                    ' Any number outside 1 to 15 yields DefiniceExcel.chyba instead of an empty
                    ' string, so the caller can tell an unknown exercise from a failed one.
                    result = DefiniceExcel.chyba
            End Select
        Catch
        End Try
        ' Returns "Ano", DefiniceExcel.chyba, or the initial empty string.
        Return result
    End Function
End Module
