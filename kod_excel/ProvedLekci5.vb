''' <summary>
''' Applies one numbered step of an Excel exercise to a workbook passed as a late-bound Object,
''' working only on the "Prodej" sheet. Each step sets a number format, a value or a formula, and
''' most finish by selecting the cell or range involved. Some steps build on earlier ones: step 2
''' copies the format set in step 1, and steps 12 and 13 read cells filled by steps 9 to 11.
''' </summary>
Module ProvedLekci5
    Public Sub Proved5(ByVal CisloUkolu As Integer, ByVal mujbook As Object)
        ' Any failure, such as a missing sheet, is silently swallowed, so the caller cannot tell
        ' whether a step was applied; unlisted step numbers do nothing.
        Try
            Select Case CisloUkolu
                Case 1
                    ' Positive numbers show thousands separators and a Kč suffix, and negatives
                    ' are red with a minus sign.
                    mujbook.Sheets("Prodej").Range("G5").NumberFormat = "#,##0 [$Kč-405];[Red]-#,##0 [$Kč-405]"
                    mujbook.Sheets("Prodej").Range("G5").Value = 33
                    mujbook.Sheets("Prodej").Range("G6").Select()

                Case 2
                    mujbook.Sheets("Prodej").Range("G5").Copy()
                    ' The constant -4122 pastes formats only and -4142 applies no arithmetic, so
                    ' G6:G24 take G5's format but not its value 33.
                    mujbook.Sheets("Prodej").Range("G6:G24").PasteSpecial(Paste:=-4122, Operation:=-4142, SkipBlanks:=False, Transpose:=False)
                    ' Clears copy mode so the copied range is no longer marked.
                    mujbook.application.CutCopyMode = False

                    mujbook.Sheets("Prodej").Range("G6:G24").Select()

                Case 3
                    mujbook.Sheets("Prodej").Range("I5:I25").NumberFormat = "#,##0.00 [$Kč-405]"
                    mujbook.Sheets("Prodej").Range("I5:I25").Select()

                Case 4
                    mujbook.Sheets("Prodej").Range("K5:K25").NumberFormat = "#,##0 [$Kč-405];[Red]-#,##0 [$Kč-405]"
                    mujbook.Sheets("Prodej").Range("K5:K25").Select()

                Case 5
                    mujbook.Sheets("Prodej").Range("G5:G24").NumberFormat = "#,##0.00 [$Kč-405];[Red]-#,##0.00 [$Kč-405]"
                    mujbook.Sheets("Prodej").Range("G5:G24").Select()

                Case 6
                    mujbook.Sheets("Prodej").Range("J5:J25").NumberFormat = "0"
                    mujbook.Sheets("Prodej").Range("J5:J25").Select()

                Case 7
                    mujbook.Sheets("Prodej").Range("J5:J25").NumberFormat = "#,##0 [$Kč-405]"
                    mujbook.Sheets("Prodej").Range("J5:J25").Select()

                Case 8
                    ' Accounting-style format with four sections: positive; negative; zero shown
                    ' as a dash; text.
                    mujbook.Sheets("Prodej").Range("K9").NumberFormat = _
                      "_-* #,##0 [$Kč-405]_-;-* #,##0 [$Kč-405]_-;_-* ""-"" [$Kč-405]_-;_-@_-"
                    mujbook.Sheets("Prodej").Range("K9").Select()

                Case 9
                    mujbook.Sheets("Prodej").Range("H29").numberformat = "0%"
                    ' Excel parses the text "40%" as the number 0.4, which shows as 40% under the
                    ' 0% format.
                    mujbook.Sheets("Prodej").Range("H29").FormulaR1C1 = "40%"

                    mujbook.Sheets("Prodej").Range("H30").Select()

                Case 10
                    mujbook.Sheets("Prodej").Range("H30").numberformat = "0%"
                    mujbook.Sheets("Prodej").range("H30").FormulaR1C1 = "20%"

                    mujbook.Sheets("Prodej").Range("H30").Select()

                Case 11
                    mujbook.Sheets("Prodej").Range("H30").numberformat = "0%"
                    mujbook.Sheets("Prodej").Range("H30").FormulaR1C1 = "15%"

                    mujbook.Sheets("Prodej").Range("H31").Select()

                Case 12
                    mujbook.Sheets("Prodej").Range("H31").numberformat = "0%"
                    ' With H29 at 40% and H30 at 15% from step 11, H31 becomes 45%.
                    mujbook.Sheets("Prodej").Range("H31").Formula = "=100%-H30-H29"

                    mujbook.Sheets("Prodej").Range("H31").Select()

                Case 13
                    mujbook.Sheets("Prodej").Range("I29").Formula = "=H29*J25"
                    mujbook.Sheets("Prodej").Range("I30").Select()

                Case 14
                    ' The leading apostrophe stores the entry as text, so the plus sign is not
                    ' taken as a formula.
                    mujbook.Sheets("Prodej").Range("B31").Formula = "'+420 123 456 789"
                    mujbook.Sheets("Prodej").Range("B32").Select()

                Case 15
                    ' With Text format set first, the formula is kept as literal text rather than
                    ' calculated.
                    mujbook.Sheets("Prodej").Range("J29").NumberFormat = "@"
                    mujbook.Sheets("Prodej").Range("J29").Formula = "=H29*J25"
                    mujbook.Sheets("Prodej").Range("J30").Select()

                Case 16
                    mujbook.Sheets("Prodej").Range("G5:G24").NumberFormat = "General"
                    mujbook.Sheets("Prodej").Range("G5:G24").Select()

                Case 17
                    ' Appends " ks" to whole numbers, so 12 shows as "12 ks" while the cell stays
                    ' numeric.
                    mujbook.Sheets("Prodej").Range("E5:E24").NumberFormat = "0"" ks"""
                    mujbook.Sheets("Prodej").Range("E5:E24").Select()

            End Select
       Catch
        End Try
    End Sub
End Module
