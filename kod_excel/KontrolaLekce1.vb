''' <summary>
''' Grades one numbered exercise against the state of an open Excel workbook, passed late-bound as
''' Object, with most tasks reading the sheet "Produkty". Kontrola1 returns "Ano" when the checked
''' cells, selection, column widths or visibility match the expected result, the empty string when
''' they do not, and DefiniceExcel.chyba for task numbers outside 1 to 19. Cases 5 and 6 change the
''' workbook temporarily and then restore it. Any exception during a check is swallowed, so a
''' missing sheet or an unreadable cell counts as a failed task.
''' </summary>
Module KontrolaLekce1

    Function Kontrola1(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String

        ' The default result is the empty string, so every case that does not match leaves this
        ' value.
        Kontrola1 = ""

        ' These hold original column widths for cases 5 and 6 only. Each is Object so the
        ' late-bound ColumnWidth values are stored unchanged.
        Dim vybrany_sloupec_a, vybrany_sloupec_b, vybrany_sloupec_c, vybrany_sloupec_d, vybrany_sloupec_e As Object

        ' The empty Catch keeps whatever result was set before the exception, normally the empty
        ' string. For example, an empty cell gives Nothing, and calling ToLower on it throws.
        ' Because VB's And does not short-circuit, every operand in a condition is read before the
        ' result is decided.
        Try
            Select Case CisloUkolu
                Case 1
                    ' The address must be exactly the single cell "$C$4". A range selection such
                    ' as "$C$4:$D$5" fails.
                    If mujbook.ActiveSheet.name = "Produkty" And mujbook.Windows(1).RangeSelection.Address = "$C$4" Then Kontrola1 = "Ano"
                Case 2
                    If mujbook.Sheets("Produkty").Range("C4").Value.ToLower = "výrobek" Then Kontrola1 = "Ano"
                Case 3
                    ' Going through Decimal rounds the Double to 15 significant digits before the
                    ' exact comparison. For example, a computed 33.599999999999994 becomes 33.6
                    ' and passes.
                    If Convert.ToDouble(Convert.ToDecimal(mujbook.Sheets("Produkty").Range("G5").Value)) = 33.6 Then Kontrola1 = "Ano"
                Case 4
                    If _Funkce.Porovnej_text(mujbook.Sheets("Produkty").Range("B2").Value, "sodovkárny a.s. - produkty") Then Kontrola1 = "Ano"
                Case 5
                    vybrany_sloupec_a = mujbook.Sheets("Produkty").Columns("C").ColumnWidth
                    ' Column C counts as autofitted if running AutoFit again leaves its width
                    ' unchanged. Running AutoFit alters the workbook, so the next line restores
                    ' the saved width.
                    mujbook.Sheets("Produkty").Columns("C").EntireColumn.AutoFit()
                    If mujbook.Sheets("Produkty").Columns("C").ColumnWidth = vybrany_sloupec_a Then Kontrola1 = "Ano"
                    If mujbook.Sheets("Produkty").Columns("C").ColumnWidth <> vybrany_sloupec_a Then mujbook.Sheets("Produkty").Columns("C").ColumnWidth = vybrany_sloupec_a
                Case 6
                    vybrany_sloupec_a = mujbook.Sheets("Produkty").Columns("D").ColumnWidth
                    vybrany_sloupec_b = mujbook.Sheets("Produkty").Columns("E").ColumnWidth
                    vybrany_sloupec_c = mujbook.Sheets("Produkty").Columns("F").ColumnWidth
                    vybrany_sloupec_d = mujbook.Sheets("Produkty").Columns("G").ColumnWidth
                    vybrany_sloupec_e = mujbook.Sheets("Produkty").Columns("H").ColumnWidth
                    ' This applies the same test as case 5 to D through H at once. A pass needs
                    ' all five widths to be unchanged by AutoFit, and each changed width is then
                    ' restored separately.
                    mujbook.Sheets("Produkty").Columns("D:H").EntireColumn.AutoFit()
                    If mujbook.Sheets("Produkty").Columns("D").ColumnWidth = vybrany_sloupec_a And mujbook.Sheets("Produkty").Columns("E").ColumnWidth = vybrany_sloupec_b And mujbook.Sheets("Produkty").Columns("F").ColumnWidth = vybrany_sloupec_c And mujbook.Sheets("Produkty").Columns("G").ColumnWidth = vybrany_sloupec_d And mujbook.Sheets("Produkty").Columns("H").ColumnWidth = vybrany_sloupec_e Then Kontrola1 = "Ano"
                    If mujbook.Sheets("Produkty").Columns("D").ColumnWidth <> vybrany_sloupec_a Then mujbook.Sheets("Produkty").Columns("D").ColumnWidth = vybrany_sloupec_a
                    If mujbook.Sheets("Produkty").Columns("E").ColumnWidth <> vybrany_sloupec_b Then mujbook.Sheets("Produkty").Columns("E").ColumnWidth = vybrany_sloupec_b
                    If mujbook.Sheets("Produkty").Columns("F").ColumnWidth <> vybrany_sloupec_c Then mujbook.Sheets("Produkty").Columns("F").ColumnWidth = vybrany_sloupec_c
                    If mujbook.Sheets("Produkty").Columns("G").ColumnWidth <> vybrany_sloupec_d Then mujbook.Sheets("Produkty").Columns("G").ColumnWidth = vybrany_sloupec_d
                    If mujbook.Sheets("Produkty").Columns("H").ColumnWidth <> vybrany_sloupec_e Then mujbook.Sheets("Produkty").Columns("H").ColumnWidth = vybrany_sloupec_e

                Case 7
                    ' An empty cell reads as Nothing, which VB compares equal to "", so C26 must
                    ' be blank while C24 holds the last product name.
                    If mujbook.Sheets("Produkty").range("C26").value = "" And mujbook.Sheets("Produkty").range("C24").value = "limonáda sudová" Then Kontrola1 = "Ano"

                Case 8
                    ' Row 17 must be fully blank while rows 16 and 18 hold the given values,
                    ' including the price 71.82 in both H16 and H18.
                    If mujbook.Sheets("Produkty").Range("c16").value = "oranž" And mujbook.Sheets("Produkty").Range("c17").value = "" And mujbook.Sheets("Produkty").Range("c18").value = "sprint" And mujbook.Sheets("Produkty").Range("d16").value = "203-12" And mujbook.Sheets("Produkty").Range("d17").value = "" And mujbook.Sheets("Produkty").Range("d18").value = "203-13" And Convert.ToDouble(Convert.ToDecimal(mujbook.Sheets("Produkty").Range("h16").value)) = 71.82 And mujbook.Sheets("Produkty").Range("h17").value = "" And Convert.ToDouble(Convert.ToDecimal(mujbook.Sheets("Produkty").Range("h18").value)) = 71.82 Then Kontrola1 = "Ano"

                Case 9
                    ' Row 17 must carry the D and H values of row 18, with only the product name
                    ' different.
                    If mujbook.Sheets("Produkty").Range("C17").value.ToLower = "borůvka" And mujbook.Sheets("Produkty").Range("C18").value = "sprint" And mujbook.Sheets("Produkty").Range("D17").value = mujbook.Sheets("Produkty").Range("D18").value And mujbook.Sheets("Produkty").Range("H17").value = mujbook.Sheets("Produkty").Range("H18").value Then Kontrola1 = "Ano"

                Case 10
                    If mujbook.Sheets("Produkty").Range("c23").value = "oranž" And mujbook.Sheets("Produkty").Range("c24").value = "limonáda sudová" And mujbook.Sheets("Produkty").Range("c25").value = "" And mujbook.Sheets("Produkty").Range("d23").value = "203-18" And mujbook.Sheets("Produkty").Range("d24").value = "203-20" And mujbook.Sheets("Produkty").Range("d25").value = "" And Convert.ToDouble(Convert.ToDecimal(mujbook.Sheets("Produkty").Range("h23").value)) = 65.835 And mujbook.Sheets("Produkty").Range("h24").value = 340 And mujbook.Sheets("Produkty").Range("h25").value = "" Then Kontrola1 = "Ano"

                Case 11
                    ' The H4 header contains a non-breaking space (ChrW(160)) between "bez" and
                    ' "dph", so a normal space fails. G11 and G23 must be empty.
                    If mujbook.Sheets("Produkty").Range("F4").value.ToLower = "balení v ks" And mujbook.Sheets("Produkty").Range("G4").value.ToLower = "záruční doba" And mujbook.Sheets("Produkty").Range("H4").value.ToLower = "cena bez" & ChrW(160) & "dph" And mujbook.Sheets("Produkty").Range("F11").value = 20 And mujbook.Sheets("Produkty").Range("G11").value = "" And Convert.ToDouble(Convert.ToDecimal(mujbook.Sheets("Produkty").Range("H11").value)) = 55.2 And mujbook.Sheets("Produkty").Range("F23").value = 16 And mujbook.Sheets("Produkty").Range("G23").value = "" And Convert.ToDouble(Convert.ToDecimal(mujbook.Sheets("Produkty").Range("H23").value)) = 62.7 Then Kontrola1 = "Ano"

                Case 12
                    If mujbook.Sheets("Produkty").Range("C4").value.ToLower = "výrobek" And mujbook.Sheets("Produkty").Range("D4").value.ToLower = "obal v l" And mujbook.Sheets("Produkty").Range("C11").value = "tonic" And Convert.ToDouble(Convert.ToDecimal(mujbook.Sheets("Produkty").Range("D11").value)) = 0.33 And mujbook.Sheets("Produkty").Range("C23").value = "oranž" And mujbook.Sheets("Produkty").Range("D23").value = 2 Then Kontrola1 = "Ano"

                Case 13
                    ' Cases 13 and 14 are opposite checks on column G, first hidden and then shown
                    ' again.
                    If mujbook.Sheets("Produkty").columns("G").hidden = True Then Kontrola1 = "Ano"

                Case 14
                    If mujbook.Sheets("Produkty").columns("G").hidden = False Then Kontrola1 = "Ano"

                Case 15
                    ' Both H6 and H11 must hold 57.96 after the same Decimal rounding used
                    ' elsewhere.
                    If Convert.ToDouble(Convert.ToDecimal(mujbook.Sheets("Produkty").Range("H6").value)) = 57.96 And Convert.ToDouble(Convert.ToDecimal(mujbook.Sheets("Produkty").Range("H11").value)) = 57.96 Then Kontrola1 = "Ano"

                Case 16
                    ' Cases 16, 17 and 18 check the same F cells for different fill results. F25
                    ' must stay empty in each case, so the fill stops at row 24.
                    If mujbook.Sheets("Produkty").Range("F25").value = "" And mujbook.Sheets("Produkty").Range("F5").value = 6 And mujbook.Sheets("Produkty").Range("F15").value = 6 And mujbook.Sheets("Produkty").Range("F24").value = 6 Then Kontrola1 = "Ano"

                Case 17
                    If mujbook.Sheets("Produkty").Range("F25").value = "" And mujbook.Sheets("Produkty").Range("F5").value = "6 měsíců" And mujbook.Sheets("Produkty").Range("F15").value = "16 měsíců" And mujbook.Sheets("Produkty").Range("F24").value = "25 měsíců" Then Kontrola1 = "Ano"

                Case 18
                    If mujbook.Sheets("Produkty").Range("F25").value = "" And mujbook.Sheets("Produkty").Range("F5").value = "6 měsíců" And mujbook.Sheets("Produkty").Range("F15").value = "6 měsíců" And mujbook.Sheets("Produkty").Range("F24").value = "6 měsíců" Then Kontrola1 = "Ano"

                Case 19
                    ' The B column must number rows 5, 15 and 24 as 1, 11 and 20, with B25 blank.
                    If mujbook.Sheets("Produkty").Range("B5").value = 1 And mujbook.Sheets("Produkty").Range("B25").value = "" And mujbook.Sheets("Produkty").Range("B15").value = 11 And mujbook.Sheets("Produkty").Range("B24").value = 20 Then Kontrola1 = "Ano"

                Case Else
                    ' Any task number without a case, including 0 and negative values, gets this
                    ' marker instead of "" or "Ano".
                    Kontrola1 = DefiniceExcel.chyba
            End Select
        Catch

        End Try

    End Function

End Module
