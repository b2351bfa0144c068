''' <summary>
''' Grades task 8 of an Excel exercise: each numbered task checks either a formula's text or a
''' computed value in the student's workbook, chiefly on the sheets "Kalkulace" and "Hrací kostka".
''' Formula checks go through _Funkce.Porovnej_formula, while value checks read cells directly
''' through late binding on the workbook object. The caller passes a task number and an open
''' workbook and gets back a short result string.
''' </summary>
Module KontrolaLekce8

    ''' <summary>
    ''' Returns "Ano" when the chosen task passes, "" when it fails or any step throws, and
    ''' DefiniceExcel.chyba for a task number outside 1 to 17.
    ''' </summary>
    Public Function Kontrola8(CisloUkolu As Integer, mujbook As Object) As String

        ' Stays empty unless a check succeeds, so an empty string means the task failed.
        Dim vysledek As String = ""
        ' A missing sheet, a COM error or a type mismatch is caught and ignored, so such a
        ' workbook is graded as failed instead of raising an error.
        Try

            Select Case CisloUkolu
                Case 1
                    ' The cell's formula text is checked, not its value, so a typed-in date does
                    ' not pass.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("H2").Formula, "=TODAY()") Then vysledek = "Ano"
                Case 2
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("H3").Formula, "=NOW()") Then vysledek = "Ano"
                Case 3
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("D14").Formula, "=AVERAGE(D5:D11)") Then vysledek = "Ano"
                Case 4
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("D16").Formula, "=MAX(D5:D11)") Then vysledek = "Ano"
                Case 5
                    ' Because the operator is And and not AndAlso, all seven comparisons run, and
                    ' each cell from E5 to E11 must hold its own row's formula.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("E5").Formula, "=ROUND(D5,0)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("E6").Formula, "=ROUND(D6,0)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("E7").Formula, "=ROUND(D7,0)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("E8").Formula, "=ROUND(D8,0)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("E9").Formula, "=ROUND(D9,0)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("E10").Formula, "=ROUND(D10,0)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("E11").Formula, "=ROUND(D11,0)") Then vysledek = "Ano"
                Case 6
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("D12").Formula, "=SUM(D5:D11)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("E12").Formula, "=SUM(E5:E11)") Then vysledek = "Ano"
                Case 7
                    ' A second argument of -3 rounds to thousands, for example 12345 becomes
                    ' 12000.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("H5").Formula, "=ROUND(G5,-3)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("H6").Formula, "=ROUND(G6,-3)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("H7").Formula, "=ROUND(G7,-3)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("H8").Formula, "=ROUND(G8,-3)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("H9").Formula, "=ROUND(G9,-3)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("H10").Formula, "=ROUND(G10,-3)") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("H11").Formula, "=ROUND(G11,-3)") Then vysledek = "Ano"
                Case 8
                    ' Doubled quotes inside the VB literal give single quotes in the expected
                    ' formula, =IF(G5>0,"ZISK","ZTRÁTA").
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("I5").Formula, "=IF(G5>0,""ZISK"",""ZTRÁTA"")") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("I6").Formula, "=IF(G6>0,""ZISK"",""ZTRÁTA"")") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("I7").Formula, "=IF(G7>0,""ZISK"",""ZTRÁTA"")") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("I8").Formula, "=IF(G8>0,""ZISK"",""ZTRÁTA"")") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("I9").Formula, "=IF(G9>0,""ZISK"",""ZTRÁTA"")") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("I10").Formula, "=IF(G10>0,""ZISK"",""ZTRÁTA"")") And _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("I11").Formula, "=IF(G11>0,""ZISK"",""ZTRÁTA"")") Then vysledek = "Ano"
                Case 9
                    ' A second argument of -2 rounds the total to hundreds, for example 1234
                    ' becomes 1200.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("G12").Formula, "=ROUND(SUM(G5:G11),-2)") Then vysledek = "Ano"
                Case 10
                    ' Only the value is compared here, so any formula or number in F14 that equals
                    ' the sum passes; for example, F5 to F11 holding 1 to 7 need F14 = 28.
                    If mujbook.Sheets("Kalkulace").Range("F14").Value = mujbook.Sheets("Kalkulace").Range("F5").Value + mujbook.Sheets("Kalkulace").Range("F6").Value + mujbook.Sheets("Kalkulace").Range("F7").Value + mujbook.Sheets("Kalkulace").Range("F8").Value + mujbook.Sheets("Kalkulace").Range("F9").Value + mujbook.Sheets("Kalkulace").Range("F10").Value + mujbook.Sheets("Kalkulace").Range("F11").Value Then vysledek = "Ano"
                Case 11
                    ' Compares F16 with the mean of the seven cells; with values 1 to 7 that is 28
                    ' / 7 = 4.
                    If mujbook.Sheets("Kalkulace").Range("F16").value = (mujbook.Sheets("Kalkulace").Range("F5").Value + mujbook.Sheets("Kalkulace").Range("F6").Value + mujbook.Sheets("Kalkulace").Range("F7").Value + mujbook.Sheets("Kalkulace").Range("F8").Value + mujbook.Sheets("Kalkulace").Range("F9").Value + mujbook.Sheets("Kalkulace").Range("F10").Value + mujbook.Sheets("Kalkulace").Range("F11").Value) / 7 Then vysledek = "Ano"
                Case 12
                    ' The final 0 asks for an exact match, and column 2 of C5:D11 returns the
                    ' value from column D.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Kalkulace").Range("D36").Formula, "=VLOOKUP(D34,C5:D11,2,0)") Then vysledek = "Ano"
                Case 13
                    ' Checks the value typed into the lookup input cell, not a formula.
                    If mujbook.Sheets("Kalkulace").Range("D34").Value = "cola" Then vysledek = "Ano"
                Case 14
                    ' Passes only while that sheet is the currently active one.
                    If mujbook.ActiveSheet.name = "Hrací kostka" Then vysledek = "Ano"
                Case 15
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Hrací kostka").Range("F4").Formula, "=RAND()") Then vysledek = "Ano"
                Case 16
                    ' Scales RAND from 0 to 1 up to the range 1 to 6; for example, 0.5 gives 3.5.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Hrací kostka").Range("F6").Formula, "=F4*5+1") Then vysledek = "Ano"
                Case 17
                    ' Rounding to whole numbers turns 3.5 into 4, which gives a die value from 1
                    ' to 6.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Hrací kostka").Range("C9").Formula, "=ROUND(F6,0)") Then vysledek = "Ano"
                Case Else
                    ' Only task numbers 1 to 17 are handled.
                    vysledek = DefiniceExcel.chyba
            End Select
        Catch
        End Try
        Return vysledek
    End Function

End Module
