' Checks one numbered task of a spreadsheet exercise against a user's workbook and returns "Ano"
' when the workbook meets that task's condition. Every task except the first reads the sheet
' "Formulář": form controls (check box, spinner, drop-down) are checked for count, position over a
' target cell, linked cell and settings, and cells D13 and D15 for their formulas. The workbook
' comes in as Object, so every member is resolved at run time. Any failure, such as a missing
' sheet or control, is swallowed and yields an empty string.
Imports Microsoft.Office.Interop.Excel

Module KontrolaLekce17

    Function Kontrola17(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String
        ' The empty default is what gets returned for any unmet condition and for any exception
        ' caught below.
        Kontrola17 = ""

        ' CisloUkolu - identifikační číslo daného úkolu
        '              V tomto příkladu jsou platné hodnoty 1 až 10
        ' mujbook - odkaz na uživatelský sešit (v proceduře známý jako activeworkbook)
        '       Příkaz na kontrolu tedy v tomto případě obsahuje buňku, na níž se odkazujeme, a následný test.
        '       Pokud je výsledek testu True (tedy pokud je splněna požadovaná podmínka, musíme vrátit hodnotu "Ano")
        '       Pokud je výsledek testu False (tedy pokud NENÍ splněna požadovaná podmínka, vracíme prázdný řetězec)
        '       Neplatné číslo úkolu vrací obsah proměnné chyba

        '       Chybu zachycujeme blokem Try...Catch
        ' Case části pokrývají všechny požadované úkoly.
        Try

            Select Case CisloUkolu
                Case 1
                    ' Reads Application-level settings through the workbook, so the result depends
                    ' on the Excel instance rather than on the sheet contents.
                    If mujbook.Application.ShowDevTools And (mujbook.Application.GenerateTableRefs = 1) Then
                        Kontrola17 = "Ano"
                    End If
                Case 2
                    ' VB And does not short-circuit, so every operand runs even when the count is
                    ' 0; checkboxes(1) then throws and the catch leaves the empty result. The
                    ' top-left corner must fall inside D9, e.g. D9 top 120 and height 15 accepts
                    ' top 120 through 135.
                    If mujbook.Sheets("Formulář").checkboxes.count = 1 _
                       And mujbook.Sheets("Formulář").checkboxes(1).top >= mujbook.Sheets("Formulář").Range("D9").top _
                       And mujbook.Sheets("Formulář").checkboxes(1).top <= mujbook.Sheets("Formulář").Range("D9").top + mujbook.Sheets("Formulář").Range("D9").height _
                       And mujbook.Sheets("Formulář").checkboxes(1).left >= mujbook.Sheets("Formulář").Range("D9").left _
                       And mujbook.Sheets("Formulář").checkboxes(1).left <= mujbook.Sheets("Formulář").Range("D9").left + mujbook.Sheets("Formulář").Range("D9").width Then
                        Kontrola17 = "Ano"
                    End If

                Case 3

                    ' The caption text is passed to Porovnej_text with the expected wording.
                    If mujbook.Sheets("Formulář").checkboxes.count = 1 _
                    And Porovnej_text(mujbook.Sheets("Formulář").checkboxes(1).caption, "Prémie") Then
                        Kontrola17 = "Ano"
                    End If
                ' Both the absolute and the relative address are offered so either way of writing
                ' the link is accepted.
                Case 4
                    ' Kontrola obsahu odkazu v propojení ovládacího objektu
                    If mujbook.Sheets("Formulář").checkboxes.count = 1 _
                    And (Porovnej_formula(mujbook.Sheets("Formulář").checkboxes(1).linkedcell, "$D$19") _
                    Or Porovnej_formula(mujbook.Sheets("Formulář").checkboxes(1).linkedcell, "D19")) Then
                        Kontrola17 = "Ano"
                    End If


                Case 5
                    ' Unlike the other placement checks, this allows the spinner to start up to 15
                    ' points above and 5 points left of E11, e.g. E11 top 150 accepts top from
                    ' 135.
                    If mujbook.Sheets("Formulář").spinners.count = 1 _
                       And mujbook.Sheets("Formulář").spinners(1).top >= mujbook.Sheets("Formulář").Range("E11").top - 15 _
                       And mujbook.Sheets("Formulář").spinners(1).top <= mujbook.Sheets("Formulář").Range("E11").top + mujbook.Sheets("Formulář").Range("E11").height _
                       And mujbook.Sheets("Formulář").spinners(1).left >= mujbook.Sheets("Formulář").Range("E11").left - 5 _
                       And mujbook.Sheets("Formulář").spinners(1).left <= mujbook.Sheets("Formulář").Range("E11").left + mujbook.Sheets("Formulář").Range("E11").width Then
                        Kontrola17 = "Ano"
                    End If

                Case 6
                    ' The spinner must be linked to D11 and step by exactly 500.
                    If mujbook.Sheets("Formulář").spinners.count = 1 _
                       And (Porovnej_formula(mujbook.Sheets("Formulář").spinners(1).linkedcell, "$D$11") _
                       Or Porovnej_formula(mujbook.Sheets("Formulář").spinners(1).linkedcell, "D11")) _
                       And mujbook.Sheets("Formulář").spinners(1).smallchange = 500 Then
                        Kontrola17 = "Ano"
                    End If
                Case 7
                    ' Either order of the two addends in the IF is accepted; D19 is the check
                    ' box's linked cell from task 4.
                    If Porovnej_formula(mujbook.Sheets("Formulář").range("d13").formula, "=IF(D19,D7+D11,D7)") _
                       Or Porovnej_formula(mujbook.Sheets("Formulář").range("d13").formula, "=IF(D19,D11+D7,D7)") Then
                        Kontrola17 = "Ano"
                    End If
                Case 8
                    ' Same containment rule as task 2, applied to the single drop-down and cell
                    ' E15.
                    If mujbook.Sheets("Formulář").dropdowns.count = 1 _
                       And mujbook.Sheets("Formulář").dropdowns(1).top >= mujbook.Sheets("Formulář").Range("E15").top _
                       And mujbook.Sheets("Formulář").dropdowns(1).top <= mujbook.Sheets("Formulář").Range("E15").top + mujbook.Sheets("Formulář").Range("E15").height _
                       And mujbook.Sheets("Formulář").dropdowns(1).left >= mujbook.Sheets("Formulář").Range("E15").left _
                       And mujbook.Sheets("Formulář").dropdowns(1).left <= mujbook.Sheets("Formulář").Range("E15").left + mujbook.Sheets("Formulář").Range("E15").width Then
                        Kontrola17 = "Ano"
                    End If

                Case 9
                    ' Besides the link to D20 and the list range, the drop-down's value must be
                    ' above zero.
                    If mujbook.Sheets("Formulář").dropdowns.count = 1 _
                       And (Porovnej_formula(mujbook.Sheets("Formulář").dropdowns(1).linkedcell, "$D$20") _
                       Or Porovnej_formula(mujbook.Sheets("Formulář").dropdowns(1).linkedcell, "D20")) _
                       And Porovnej_formula(mujbook.Sheets("Formulář").dropdowns(1).listfillrange, "$F$22:$F$25") _
                       And mujbook.Sheets("Formulář").dropdowns(1).value > 0 Then
                        Kontrola17 = "Ano"
                    End If

                Case 10
                    ' D20, the drop-down's linked cell from task 9, serves as the row index into
                    ' E22:E25.
                    If Porovnej_formula(mujbook.Sheets("Formulář").range("d15").formula, "=INDEX(E22:E25,D20)") Then
                        Kontrola17 = "Ano"
                    End If


                ' Numbers outside 1 to 10 return the value of DefiniceExcel.chyba instead of an
                ' empty string.
                Case Else
                    Kontrola17 = DefiniceExcel.chyba
            End Select
        Catch ex As Exception
        End Try
    End Function
End Module
