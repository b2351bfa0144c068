''' <summary>
''' Checks a late-bound Excel workbook against the expected result of one numbered task in lesson 3,
''' mostly on the sheet "Kalkulace". It checks alignment, merging, text orientation, wrapping, cell
''' values and formatting. A passed check returns "Ano", a failed check or any exception returns an
''' empty string, and an unknown task number returns DefiniceExcel.chyba. Cases 7, 18 and 19 rely on
''' helpers in _Funkce, which receive the sheet or the workbook plus cell addresses.
''' </summary>
Module KontrolaLekce3

    Function Kontrola3(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String
        'funkce, provede kontrolu zadane lekce, musí odpovýdat číslo úkolu u kontroly

        Dim kontrola As String = ""

        ' Any COM error, such as a missing "Kalkulace" sheet, is swallowed, so the caller sees ""
        ' exactly as for a failed check.
        Try

            Select Case CisloUkolu
                'vycentrovaná textu doleva, zprava, na střed
                Case 1
                    ' -4152, -4131 and -4108 are Excel's right, left and centre alignment
                    ' constants; a multi-cell range with mixed alignment does not report a single
                    ' value, so it fails.
                    If mujbook.Sheets("Kalkulace").Range("b6:b25").HorizontalAlignment = -4152 Then kontrola = "Ano"
                Case 2
                    If mujbook.Sheets("Kalkulace").Range("c6:c25").HorizontalAlignment = -4131 Then kontrola = "Ano"
                Case 3
                    If mujbook.Sheets("Kalkulace").Range("G4:H4").MergeCells = True And mujbook.Sheets("Kalkulace").Range("G4").HorizontalAlignment = -4108 Then kontrola = "Ano"

                Case 4
                    'sloučení buněk
                    If mujbook.Sheets("Kalkulace").Range("B2:J2").MergeCells = False Then kontrola = "Ano"
                Case 5
                    If mujbook.Sheets("Kalkulace").Range("B4:B5").MergeCells = True And mujbook.Sheets("Kalkulace").Range("B4").HorizontalAlignment = -4108 Then kontrola = "Ano"
                Case 6
                    If mujbook.Sheets("Kalkulace").Range("B4").HorizontalAlignment = -4108 And mujbook.Sheets("Kalkulace").Range("B4").VerticalAlignment = -4108 Then kontrola = "Ano"
                Case 7
                    ' VB's And does not short-circuit, so every helper call and property read runs
                    ' even after an earlier false, and any failure lands in the Catch.
                    If _Funkce.porovnani_formatu(mujbook.Sheets("Kalkulace"), "B4", "C4") And _Funkce.porovnani_formatu(mujbook.Sheets("Kalkulace"), "B4", "D4") And _Funkce.porovnani_formatu(mujbook.Sheets("Kalkulace"), "B4", "E4") And _Funkce.porovnani_formatu(mujbook.Sheets("Kalkulace"), "B4", "F4") And _Funkce.porovnani_formatu(mujbook.Sheets("Kalkulace"), "B4", "I4") And _Funkce.porovnani_formatu(mujbook.Sheets("Kalkulace"), "B4", "J4") And mujbook.Sheets("Kalkulace").Range("G5").MergeCells = False And mujbook.Sheets("Kalkulace").Range("H5").MergeCells = False Then kontrola = "Ano"
                Case 8
                    ' The last condition needs the whole C24:E25 block's MergeCells to convert to
                    ' "", so one merged area over both rows, which reports True, fails.
                    If mujbook.Sheets("Kalkulace").Range("c24:e24").MergeCells And mujbook.Sheets("Kalkulace").Range("c25:e25").MergeCells And mujbook.Sheets("Kalkulace").Range("c24:e25").MergeCells.ToString = "" Then kontrola = "Ano"
                Case 9
                    If mujbook.Sheets("Kalkulace").Range("b26:j26").MergeCells And mujbook.Sheets("Kalkulace").Range("b26:j26").HorizontalAlignment <> -4108 Then kontrola = "Ano"

                Case 10
                    If mujbook.Sheets("Kalkulace").Range("a25").value = "Nabídka 2013" Then kontrola = "Ano"
                    'perspektiva buňky
                Case 11
                    ' -4171 is Excel's upward text orientation.
                    If mujbook.Sheets("Kalkulace").Range("a25").Orientation = -4171 Then kontrola = "Ano"
                Case 12
                    If mujbook.Sheets("Kalkulace").Range("a4:a25").MergeCells Then kontrola = "Ano"
                Case 13
                    If mujbook.Sheets("Kalkulace").Range("a4:a25").MergeCells And mujbook.Sheets("Kalkulace").range("a4").VerticalAlignment = -4108 Then kontrola = "Ano"
                    'zalamování textu tzn. automaticky posune text dolů a zvýší výšku buňky
                Case 14
                    If mujbook.Sheets("Kalkulace").Range("F4").WrapText = True And mujbook.Sheets("Kalkulace").Range("F4:F5").MergeCells = True Then kontrola = "Ano"
                Case 15
                    ' Characters is 1-based, so a line feed at position 5 or 6 means a manual line
                    ' break after the 4th or 5th character of D4.
                    If mujbook.Sheets("Kalkulace").Range("D4").WrapText = True And (mujbook.Sheets("Kalkulace").Range("D4").Characters(6, 1).Text = ControlChars.Lf Or mujbook.Sheets("Kalkulace").Range("D4").Characters(5, 1).Text = ControlChars.Lf) Then kontrola = "Ano"
                Case 16
                    If mujbook.Sheets("Kalkulace").Range("F4").WrapText = False Then kontrola = "Ano"
                Case 17
                    ' An empty cell compares equal to "" here, so both a cleared cell and an empty
                    ' string pass.
                    If mujbook.Sheets("Kalkulace").Range("B26").Value = "" Then kontrola = "Ano"
                Case 18
                    If _Funkce.bez_formatovani(mujbook, "Kalkulace", "B26:J26") Then kontrola = "Ano"
                Case 19
                    ' Twelve sample cells must be empty, and _Funkce.bez_formatovani must also
                    ' accept the whole A4:J25 block.
                    If mujbook.Sheets("Kalkulace").Range("A4").value = "" And mujbook.Sheets("Kalkulace").Range("J25").value = "" And mujbook.Sheets("Kalkulace").Range("A25").value = "" And mujbook.Sheets("Kalkulace").Range("J4").value = "" And mujbook.Sheets("Kalkulace").Range("B10").value = "" And mujbook.Sheets("Kalkulace").Range("C14").value = "" And mujbook.Sheets("Kalkulace").Range("D20").value = "" And mujbook.Sheets("Kalkulace").Range("E12").value = "" And mujbook.Sheets("Kalkulace").Range("F9").value = "" And mujbook.Sheets("Kalkulace").Range("G8").value = "" And mujbook.Sheets("Kalkulace").Range("H6").value = "" And mujbook.Sheets("Kalkulace").Range("I19").value = "" And _Funkce.bez_formatovani(mujbook, "Kalkulace", "A4:J25") Then kontrola = "Ano"

                Case Else
                    ' Distinguishes a wrong task number from a failed check, which leaves kontrola
                    ' as "".
                    kontrola = DefiniceExcel.chyba

            End Select


        Catch
        End Try
        Return kontrola
    End Function

End Module
