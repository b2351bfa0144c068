''' <summary>
''' Checks one numbered exercise of lesson 5 against the "Prodej" sheet of a workbook passed in as a
''' late-bound Object. It returns "Ano" when the cells hold the expected values, number formats or
''' formulas, and an empty string otherwise. Each case either reads the ranges directly or passes
''' them, with the expected format or formula, to helper functions on _Funkce. Task numbers outside
''' 1 to 17 return DefiniceExcel.chyba instead.
''' </summary>
Module KontrolaLekce5
    Public Function Kontrola5(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String
        ' Funkce pro kontrolu Lekce5
        Dim odpoved As String = ""
        ' Any exception, such as a missing sheet or an empty cell reaching ToUpper in case 15, is
        ' swallowed, and the function returns whatever odpoved held at that point.
        Try
            Select Case CisloUkolu
                Case 1
                    If mujbook.Sheets("Prodej").Range("G5").Value = 33 And _Funkce.OverFormatMena(mujbook.Sheets("Prodej"), "G5", "#,##0") Then
                        odpoved = "Ano"
                    End If
                Case 2
                    If _Funkce.OverFormatMena(mujbook.Sheets("Prodej"), "G5:G24", "#,##0") And _Funkce.porovnani_formatu(mujbook.Sheets("Prodej"), "G5", "G6:G24") Then
                        odpoved = "Ano"
                    End If
                Case 3
                    If _Funkce.OverFormatMena(mujbook.Sheets("Prodej"), "I5:I25", "#,##0.00") Then
                        odpoved = "Ano"
                    End If
                Case 4
                    ' This accepts either the koruna format stored directly, or the dollar-pattern
                    ' format whose local rendering contains "Kč". LastIndexOf > 0 needs "Kč" after
                    ' the first character. Excel gives one NumberFormat string for a multi-cell
                    ' range only when every cell shares that format.
                    If mujbook.Sheets("Prodej").Range("K5:K25").numberformat = "#,##0 [$Kč-405];[Red]-#,##0 [$Kč-405]" Or _
                        (mujbook.Sheets("Prodej").Range("K5:K25").NumberFormatLocal.LastIndexOf("Kč") > 0 _
                        And mujbook.Sheets("Prodej").Range("K5:K25").numberformat = "$#,##0_);[Red]($#,##0)") _
                        Then
                        odpoved = "Ano"
                    End If
                Case 5
                    If _Funkce.OverFormatMena(mujbook.Sheets("Prodej"), "G5:G24", "#,##0.00") Then
                        odpoved = "Ano"
                    End If
                Case 6
                    If mujbook.Sheets("Prodej").Range("J5:J25").numberformat = "0" Then
                        odpoved = "Ano"
                    End If
                Case 7
                    If _Funkce.OverFormatMena(mujbook.Sheets("Prodej"), "J5:J25", "#,##0") Then
                        odpoved = "Ano"
                    End If
                Case 8
                    ' This applies the same idea to the accounting format on K9. It accepts two
                    ' stored koruna variants, or two dollar-based variants whose local form shows
                    ' "Kč".
                    If (mujbook.Sheets("Prodej").Range("K9").numberformat = "_-* #,##0 [$Kč-405]_-;-* #,##0 [$Kč-405]_-;_-* ""-"" [$Kč-405]_-;_-@_-") _
                    Or (mujbook.Sheets("Prodej").Range("K9").numberformat = "_-* #,##0 [$Kč-405]_-;-* #,##0 [$Kč-405]_-;_-* ""-""?? [$Kč-405]_-;_-@_-") _
                    Or ((mujbook.Sheets("Prodej").Range("K9").NumberFormatLocal.LastIndexOf("Kč") > 0) _
                    And (mujbook.Sheets("Prodej").Range("K9").NumberFormat = "_($* #,##0_);_($* (#,##0);_($* ""-""_);_(@_)" _
                    Or (mujbook.Sheets("Prodej").Range("K9").NumberFormat = "_-* #,##0 $_-;-* #,##0 $_-;_-* ""-""?? $_-;_-@_-"))) Then
                        odpoved = "Ano"
                    End If
                Case 9
                    ' Text is the displayed string, so this checks the rendered "40%" as well as
                    ' the 0% format.
                    If mujbook.Sheets("Prodej").Range("H29").Text = "40%" And mujbook.Sheets("Prodej").Range("H29").numberformat = "0%" Then
                        odpoved = "Ano"
                    End If
                Case 10
                    If mujbook.Sheets("Prodej").Range("H30").Text = "20%" And mujbook.Sheets("Prodej").Range("H30").numberformat = "0%" Then
                        odpoved = "Ano"
                    End If
                Case 11
                    If mujbook.Sheets("Prodej").Range("H30").Text = "15%" And mujbook.Sheets("Prodej").Range("H30").numberformat = "0%" Then
                        odpoved = "Ano"
                    End If
                Case 12
                    ' Both orders of subtraction are accepted, so =100%-H30-H29 passes just like
                    ' =100%-H29-H30.
                    If (_Funkce.Porovnej_formula(mujbook.Sheets("Prodej").Range("H31").formula, "=100%-H29-H30") Or _
                        _Funkce.Porovnej_formula(mujbook.Sheets("Prodej").Range("H31").formula, "=100%-H30-H29")) And _
                        mujbook.Sheets("Prodej").Range("H31").numberformat = "0%" Then
                        odpoved = "Ano"
                    End If
                Case 13
                    ' Multiplication is commutative, so either operand order counts as correct.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Prodej").Range("I29").formula, "=H29*J25") Or _
                        _Funkce.Porovnej_formula(mujbook.Sheets("Prodej").Range("I29").formula, "=J25*H29") Then
                        odpoved = "Ano"
                    End If
                Case 14
                    If _Funkce.Porovnej_text(mujbook.Sheets("Prodej").range("B31").formula, "+420123456789") Then
                        odpoved = "Ano"
                    End If
                Case 15
                    ' With the text format "@", a typed formula stays a literal string, so Value
                    ' holds "=H29*J25" rather than a result. ToUpper lets "=h29*j25" match too.
                    If mujbook.Sheets("Prodej").range("J29").value.ToUpper = "=H29*J25" And mujbook.Sheets("Prodej").Range("J29").NumberFormat = "@" Then
                        odpoved = "Ano"
                    End If
                Case 16
                    ' This passes only when the whole range G5:G24 has been reset to General.
                    If mujbook.Sheets("Prodej").Range("G5:G24").NumberFormat = "General" Then
                        odpoved = "Ano"
                    End If
                Case 17
                    ' The concatenation yields the format 0" ks", so a value of 5 displays as "5
                    ' ks".
                    If mujbook.Sheets("Prodej").Range("E5:E24").NumberFormat = 0 & """ ks""" Then
                        odpoved = "Ano"
                    End If
                Case Else
                    odpoved = DefiniceExcel.chyba
            End Select
        Catch ex As Exception

        End Try
        Return odpoved
    End Function

End Module
