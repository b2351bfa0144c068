''' <summary>
''' Grades exercises for lesson 6 against an open Excel workbook passed in late-bound, looking only
''' at the sheet named "Kniha". Kontrola6 picks the check by exercise number and inspects cell
''' formulas, values, number formats and fill. It returns "Ano" when every condition holds and ""
''' otherwise. An unknown number yields DefiniceExcel.chyba. Formula and format comparisons for some
''' exercises go through helpers in _Funkce.
''' </summary>
Module KontrolaLekce6
    ''' <summary>
    ''' CisloUkolu selects the exercise and mujbook is used through late binding, so a wrong member
    ''' name or missing sheet only fails at run time.
    ''' </summary>
    Public Function Kontrola6(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String

        ' The default result "" stands for a failed check and is kept whenever a condition is
        ' false.
        Kontrola6 = ""

        ' Any exception, such as a missing sheet or a failed conversion, is swallowed by the empty
        ' Catch, so the caller then receives "".
        Try
            Select Case CisloUkolu
                Case 1
                    If mujbook.Sheets("Kniha").Range("C3").Formula = 41281 And mujbook.Sheets("Kniha").Range("C3").NumberFormat = "m/d/yyyy" Then
                        Kontrola6 = "Ano"
                    End If
                Case 2
                    ' For a multi-cell range Excel reports NumberFormat as Null unless all cells
                    ' share one format, so C3:C16 passes only when every cell uses "m/d/yyyy";
                    ' only some of the cell values are checked.
                    If (mujbook.Sheets("Kniha").Range("C3:C16").NumberFormat = "m/d/yyyy" And mujbook.Sheets("Kniha").Range("C3").Formula = 41281 And _
                    mujbook.Sheets("Kniha").Range("C4").Formula = 41282 And mujbook.Sheets("Kniha").Range("C5").Formula = 41283 And _
                    mujbook.Sheets("Kniha").Range("C6").Formula = 41284 And mujbook.Sheets("Kniha").Range("C9").Formula = 41287 And _
                    mujbook.Sheets("Kniha").Range("C15").Formula = 41293 And mujbook.Sheets("Kniha").Range("C16").Formula = 41294) Then
                        Kontrola6 = "Ano"
                    End If

                Case 3
                    ' TintAndShade is rounded to one decimal so a stored fraction close to 0.6
                    ' still counts; both row bands must match.
                    If (mujbook.Sheets("Kniha").Range("B8:J9").Interior.ThemeColor = 5 And Math.Round(CDec(mujbook.Sheets("Kniha").Range("B8:J9").Interior.TintAndShade), 1) = 0.6 And mujbook.Sheets("Kniha").Range("B15:J16").Interior.ThemeColor = 5 And Math.Round(CDec(mujbook.Sheets("Kniha").Range("B15:J16").Interior.TintAndShade), 1) = 0.6) Then
                        Kontrola6 = "Ano"
                    End If
                Case 4
                    ' This check extends the format requirement down to row 27 and adds
                    ' single-cell tests on B27, C27 and J23.
                    If (mujbook.Sheets("Kniha").Range("C3:C27").NumberFormat = "m/d/yyyy" And mujbook.Sheets("Kniha").Range("B27").Value = "čt" And mujbook.Sheets("Kniha").Range("C27").formula = 41305 And mujbook.Sheets("Kniha").Range("J23").Interior.ColorIndex <> -4142) Then
                        Kontrola6 = "Ano"
                    End If
                Case 5
                    ' Day, month and year are compared separately with Today, so any time of day
                    ' stored in I1 is ignored.
                    If (Microsoft.VisualBasic.Day(mujbook.Sheets("Kniha").Range("I1").Value) = Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Today) And Microsoft.VisualBasic.Month(mujbook.Sheets("Kniha").Range("I1").Value) = Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today) And Microsoft.VisualBasic.Year(mujbook.Sheets("Kniha").Range("I1").Value) = Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Today)) Then
                        Kontrola6 = "Ano"
                    End If
                Case 6
                    ' This passes only when H3 holds the literal text "15.1.", whereas the next
                    ' exercise accepts any value whose month and day fit.
                    If (mujbook.Sheets("Kniha").Range("H3").value = "15.1.") Then
                        Kontrola6 = "Ano"
                    End If
                Case 7
                    ' The year of H3 is not checked; only month 1 and day 15 must match.
                    If (Microsoft.VisualBasic.Month(mujbook.Sheets("Kniha").Range("H3").Value) = 1 And Microsoft.VisualBasic.Day(mujbook.Sheets("Kniha").Range("H3").Value) = 15) Then
                        Kontrola6 = "Ano"
                    End If
                Case 8
                    If (Microsoft.VisualBasic.Month(mujbook.Sheets("Kniha").Range("H4").Value) = 2 And Microsoft.VisualBasic.Day(mujbook.Sheets("Kniha").Range("H4").Value) = 1) Then
                        Kontrola6 = "Ano"
                    End If
                Case 9
                    If (_Funkce.porovnani_formatu(mujbook.Sheets("Kniha"), "C3", "H3") And _Funkce.porovnani_formatu(mujbook.Sheets("Kniha"), "C3", "H3") And _Funkce.porovnani_formatu(mujbook.Sheets("Kniha"), "C3", "H4") And _Funkce.porovnani_formatu(mujbook.Sheets("Kniha"), "C3", "H5") And _Funkce.porovnani_formatu(mujbook.Sheets("Kniha"), "C3", "H6") And _Funkce.porovnani_formatu(mujbook.Sheets("Kniha"), "C3", "H7")) Then
                        Kontrola6 = "Ano"
                    End If
                Case 10
                    If (mujbook.Sheets("Kniha").Range("J3:J7").numberformat = "m/d/yyyy") Then
                        Kontrola6 = "Ano"
                    End If
                Case 11
                    ' Either operand order is accepted for the sum.
                    If (_Funkce.Porovnej_formula(mujbook.Sheets("Kniha").Range("G3").formula, "=C3+F3") Or _Funkce.Porovnej_formula(mujbook.Sheets("Kniha").Range("G3").formula, "=F3+C3")) Then
                        Kontrola6 = "Ano"
                    End If
                Case 12
                    ' The R1C1 form of a formula is the same in every row when it is filled down:
                    ' "=C3+F3" in G3 and "=C4+F4" in G4 both read "=RC[-4]+RC[-1]".
                    Dim vzorecR1C1 As String
                    vzorecR1C1 = mujbook.Sheets("Kniha").Range("G3").formulaR1C1
                    ' G3 must hold the sum, and G4 to G7 must hold the same relative formula as
                    ' G3.
                    If ((_Funkce.Porovnej_formula(mujbook.Sheets("Kniha").Range("G3").Formula, "=C3+F3") Or (_Funkce.Porovnej_formula(mujbook.Sheets("Kniha").Range("G3").Formula, "=F3+C3"))) And mujbook.Sheets("Kniha").Range("G4").formulaR1C1 = vzorecR1C1 And mujbook.Sheets("Kniha").Range("G5").formulaR1C1 = vzorecR1C1 And mujbook.Sheets("Kniha").Range("G6").formulaR1C1 = vzorecR1C1 And mujbook.Sheets("Kniha").Range("G7").formulaR1C1 = vzorecR1C1) Then
                        Kontrola6 = "Ano"
                    End If
                Case 13
                    If (_Funkce.Porovnej_formula(mujbook.Sheets("Kniha").Range("I3").formula, "=H3-G3")) Then
                        Kontrola6 = "Ano"
                    End If
                Case 14
                    ' Each row is compared with its own A1-style formula instead of the R1C1 form.
                    If (_Funkce.Porovnej_formula(mujbook.Sheets("Kniha").Range("I3").Formula, "=H3-G3") And _Funkce.Porovnej_formula(mujbook.Sheets("Kniha").Range("I4").Formula, "=H4-G4") And _Funkce.Porovnej_formula(mujbook.Sheets("Kniha").Range("I5").Formula, "=H5-G5") And _Funkce.Porovnej_formula(mujbook.Sheets("Kniha").Range("I6").Formula, "=H6-G6") And _Funkce.Porovnej_formula(mujbook.Sheets("Kniha").Range("I7").Formula, "=H7-G7")) Then
                        Kontrola6 = "Ano"
                    End If
                Case 15
                    If (mujbook.Sheets("Kniha").Range("I1").numberformat = "dddd") Then
                        Kontrola6 = "Ano"
                    End If
                Case 16
                    ' The format string must match exactly, including the weekday part and the
                    ' day/month order.
                    If (mujbook.Sheets("Kniha").Range("I1").numberformat = "dddd d/m/yyyy") Then
                        Kontrola6 = "Ano"
                    End If
                Case Else
                    ' An exercise number outside 1 to 16 returns DefiniceExcel.chyba instead of
                    ' "".
                    Kontrola6 = DefiniceExcel.chyba
            End Select
        Catch
        End Try

    End Function
End Module
