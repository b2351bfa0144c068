''' <summary>
''' Checks numbered tasks of an Excel exercise by inspecting a workbook passed in as a late-bound
''' object and returning "Ano" when a task's condition holds. Kontrola4 picks the check by task
''' number and reads formulas, values, the active sheet name or a column width from the sheets
''' "Vzorce" and "Kalkulace". Single-cell formula text is judged by _Funkce.Porovnej_formula, or
''' _Funkce.Porovnej_text for task 13. Filled-down columns are judged by comparing each row's R1C1
''' formula text with the first row's. No state is kept between calls, so tasks can be checked in
''' any order.
''' </summary>
Module KontrolaLekce4

    ''' <summary>
    ''' Result is "" for a failed check, "Ano" for a passed one, or DefiniceExcel.chyba for a task
    ''' number outside 1–18. mujbook is an Object, so every Sheets, Range and property access is
    ''' resolved at run time, and the mixed casing such as "range" and "Range" works the same.
    ''' </summary>
    Public Function Kontrola4(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String
        ' Set before the Try so that any exception leaves the result as "" rather than unset.
        Kontrola4 = ""
        ' formulace, formulace2 and buňka hold the reference R1C1 formula for the fill-down checks
        ' in tasks 8, 10 and 17.
        Dim formulace As String
        Dim formulace2 As String
        Dim buňka As String
        ' A missing sheet, a missing member or a failed comparison raises an exception, which the
        ' empty Catch swallows, so the task counts as not passed.
        Try
            Select Case CisloUkolu
                Case 1
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Vzorce").Range("D4").formula, "=H4") Then Kontrola4 = "Ano"
                Case 2
                    ' Task 2 requires the value 30 in H4 and still requires the task 1 formula in
                    ' D4.
                    If (mujbook.Sheets("Vzorce").Range("h4").Value = 30 And _Funkce.Porovnej_formula(mujbook.Sheets("Vzorce").Range("D4").formula, "=H4")) Then Kontrola4 = "Ano"
                Case 3
                    ' Both operand orders are accepted, because addition is commutative. Tasks 3
                    ' and 4 perform the same check.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Vzorce").Range("d8").formula, "=D4+D6") Or _Funkce.Porovnej_formula(mujbook.Sheets("Vzorce").Range("d8").formula, "=D6+D4") Then Kontrola4 = "Ano"
                Case 4
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Vzorce").Range("d8").formula, "=D4+D6") Or _Funkce.Porovnej_formula(mujbook.Sheets("Vzorce").Range("d8").formula, "=D6+D4") Then Kontrola4 = "Ano"
                Case 5
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Vzorce").Range("d12").formula, "=D8-D10") Then Kontrola4 = "Ano"
                Case 6
                    ' Passes only when the sheet active at the moment of checking is "Kalkulace".
                    If mujbook.ActiveSheet.name = "Kalkulace" Then Kontrola4 = "Ano"
                Case 7
                    If (_Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("g5").Formula, "=D5*E5") Or _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("g5").Formula, "=E5*D5")) Then Kontrola4 = "Ano"
                Case 8
                    ' In R1C1 notation, a relative formula filled down is the same text on every
                    ' row. For example, G5 =D5*E5 gives =RC[-3]*RC[-2], and G6 =D6*E6 gives the
                    ' same string.
                    formulace = mujbook.Sheets("Kalkulace").Range("G5").formulaR1C1
                    ' G5 must hold the product in either order, and G6 through G24 must match its
                    ' R1C1 text. An empty formula in G25 means the fill stops at row 24.
                    If (_Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("G5").formula, "=D5*E5") Or _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("G5").formula, "=E5*D5")) _
                    And mujbook.Sheets("Kalkulace").Range("G6").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G7").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G8").formulaR1C1 = formulace _
                    And mujbook.Sheets("Kalkulace").Range("G9").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G10").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G11").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G12").formulaR1C1 = formulace _
                    And mujbook.Sheets("Kalkulace").Range("G13").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G14").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G15").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G16").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G17").formulaR1C1 = formulace _
                    And mujbook.Sheets("Kalkulace").Range("G18").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G19").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G20").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G21").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G22").formulaR1C1 = formulace _
                    And mujbook.Sheets("Kalkulace").Range("G23").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G24").formulaR1C1 = formulace And mujbook.Sheets("Kalkulace").Range("G25").formula = "" Then Kontrola4 = "Ano"
                Case 9
                    ' VAT on H5 may be written as 0.21 or as 21%; either form passes.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("I5").formula, "=H5*0.21") Or _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("I5").formula, "=H5*21%") Then Kontrola4 = "Ano"
                Case 10
                    formulace2 = mujbook.Sheets("Kalkulace").Range("I5").formulaR1C1
                    ' The conditions are the same as task 8, applied to column I: I5 must hold a
                    ' correct formula, I6 through I24 must match it, and I25 must be empty.
                    If (_Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("I5").formula, "=H5*0.21") Or _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("I5").formula, "=H5*21%")) _
                    And mujbook.Sheets("Kalkulace").Range("I6").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I7").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I8").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I9").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I10").formulaR1C1 = formulace2 _
                    And mujbook.Sheets("Kalkulace").Range("I11").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I12").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I13").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I14").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I15").formulaR1C1 = formulace2 _
                    And mujbook.Sheets("Kalkulace").Range("I16").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I17").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I18").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I19").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I20").formulaR1C1 = formulace2 _
                    And mujbook.Sheets("Kalkulace").Range("I21").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I22").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I23").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I24").formulaR1C1 = formulace2 And mujbook.Sheets("Kalkulace").Range("I25").formula = "" Then Kontrola4 = "Ano"
                Case 11
                    ' Both L5 and M5 must match. L5 accepts the forms without parentheses and M5
                    ' the forms with parentheses, in each case with 0.21 or 21%.
                    If (_Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").range("L5").formula, "=1+0.21*H5") Or _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").range("L5").formula, "=1+21%*H5")) _
                    And (_Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").range("M5").formula, "=(1+0.21)*H5") Or _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").range("M5").formula, "=(1+21%)*H5")) Then Kontrola4 = "Ano"
                Case 12
                    ' L5 must hold the form with parentheses, and M5 must now be empty.
                    If (_Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("L5").formula, "=(1+0.21)*H5") Or _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("L5").formula, "=(1+21%)*H5")) _
                    And mujbook.Sheets("Kalkulace").Range("m5").formula = "" Then Kontrola4 = "Ano"
                Case 13
                    ' The formula is checked as text, joining D24 with either " litrů" or "
                    ' litru". The doubled quotes inside the literal stand for the single quotes
                    ' that appear in the formula.
                    If _Funkce.Porovnej_text(mujbook.Sheets("Kalkulace").Range("G27").formula, "=D24&"" litrů""") Or _Funkce.Porovnej_text(mujbook.Sheets("Kalkulace").Range("G27").formula, "=D24&"" litru""") Then Kontrola4 = "Ano"
                Case 14
                    ' Column width is measured in Excel's character units, and any width at or
                    ' above the threshold passes.
                    If mujbook.Sheets("Kalkulace").columns("N").ColumnWidth >= 7.14 Then Kontrola4 = "Ano"
                Case 15
                    ' Checks the displayed cell value, not a formula.
                    If mujbook.Sheets("Kalkulace").range("e24").value = "sud" Then Kontrola4 = "Ano"
                Case 16
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("J25").Formula, "=SUM(J5:J24)") Then Kontrola4 = "Ano"
                Case 17
                    ' Holds L5's R1C1 text as the reference for rows 6 through 24.
                    buňka = mujbook.Sheets("Kalkulace").Range("L5").formulaR1C1
                    ' The same fill-down pattern as tasks 8 and 10, applied to column L with the
                    ' gross-price formula from task 12.
                    If (_Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("L5").formula, "=(1+0.21)*H5") Or _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("L5").formula, "=(1+21%)*H5")) _
                    And mujbook.Sheets("Kalkulace").Range("L6").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L7").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L8").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L9").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L10").formulaR1C1 = buňka _
                    And mujbook.Sheets("Kalkulace").Range("L11").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L12").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L13").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L14").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L15").formulaR1C1 = buňka _
                    And mujbook.Sheets("Kalkulace").Range("L16").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L17").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L18").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L19").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L20").formulaR1C1 = buňka _
                    And mujbook.Sheets("Kalkulace").Range("L21").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L22").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L23").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L24").formulaR1C1 = buňka And mujbook.Sheets("Kalkulace").Range("L25").formula = "" Then Kontrola4 = "Ano"
                Case 18
                    ' Both totals over rows 5 through 24 are needed. A correct K25 alone does not
                    ' pass.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("K25").Formula, "=SUM(K5:K24)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("L25").Formula, "=SUM(L5:L24)") Then Kontrola4 = "Ano"
                Case Else
                    ' Unknown task numbers return this value instead of "" so the caller can
                    ' distinguish them.
                    Kontrola4 = DefiniceExcel.chyba
            End Select
        Catch
        End Try
    End Function

End Module
