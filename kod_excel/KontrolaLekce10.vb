''' <summary>
''' Checks an Excel workbook against one numbered task of a lesson and returns "Ano" when that
''' task's test passes. Kontrola10 picks a single test by task number. The tests read sheet count
''' and order, sheet names compared in lower case, cell values and column widths copied between
''' month sheets, and the sheets grouped in the first window. Formulas are read either as A1 text
''' and passed to _Funkce helpers, or as R1C1 text compared directly. Any exception inside a test is
''' swallowed, so a missing sheet gives an empty string rather than an error, and unknown task
''' numbers return DefiniceExcel.chyba.
''' </summary>
Module KontrolaLekce10
    Private pole() As String = {"leden", "únor", "březen"}
    ''' <summary>
    ''' mujbook is a late-bound Object, so every Excel member below is resolved late at run time.
    ''' </summary>
    Function Kontrola10(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String
        ' An empty string means the test did not pass; it stays empty whenever a test fails or
        ' throws.
        Dim vysledek As String = ""

        Try
            Select Case CisloUkolu
                Case 1
                    ' Sheets are 1-based. VB And does not short-circuit, so with fewer than 7
                    ' sheets Sheets(7) is still evaluated and throws, and the Catch leaves the
                    ' result empty. A seventh sheet name shorter than four characters makes
                    ' Substring throw in the same way.
                    If mujbook.Sheets.Count = 7 And mujbook.Sheets(7).Name.Substring(0, 4) = "List" Then
                        vysledek = "Ano"
                    End If
                Case 2
                    If mujbook.Sheets(7).Name.ToLower = "květen" Then
                        vysledek = "Ano"
                    End If
                Case 3
                    Dim kontrola As Boolean = False
                    ' The loop scans every sheet without stopping at a match. The workbook passes
                    ' only if it has exactly 6 sheets and none of them is named prosinec in any
                    ' letter case.
                    For index As Integer = 1 To mujbook.Sheets.Count
                        If mujbook.Sheets.Item(index).Name.ToLower = "prosinec" Then
                            kontrola = True
                        End If
                    Next
                    If mujbook.Sheets.Count = 6 And kontrola = False Then
                        vysledek = "Ano"
                    End If
                Case 4
                    ' Five sample cells (A1, E1, C4, A8, E8) stand in for the whole sheet, so
                    ' duben passes when each of them equals the same cell on leden.
                    If mujbook.Sheets("leden").Range("A1").Value = mujbook.Sheets("duben").Range("A1").Value And mujbook.Sheets("leden").Range("E1").Value = mujbook.Sheets("duben").Range("E1").Value And mujbook.Sheets("leden").Range("C4").Value = mujbook.Sheets("duben").Range("C4").Value And mujbook.Sheets("leden").Range("A8").Value = mujbook.Sheets("duben").Range("A8").Value And mujbook.Sheets("leden").Range("E8").Value = mujbook.Sheets("duben").Range("E8").Value Then
                        vysledek = "Ano"
                    End If
                Case 5
                    ' This is the same five-cell comparison as task 4, applied to květen, plus the
                    ' width of column A, so the copy must also keep that column's width.
                    If mujbook.Sheets("leden").Range("A1").Value = mujbook.Sheets("květen").Range("A1").Value And mujbook.Sheets("leden").Range("E1").Value = mujbook.Sheets("květen").Range("E1").Value And mujbook.Sheets("leden").Range("C4").Value = mujbook.Sheets("květen").Range("C4").Value And mujbook.Sheets("leden").Range("A8").Value = mujbook.Sheets("květen").Range("A8").Value And mujbook.Sheets("leden").Range("E8").Value = mujbook.Sheets("květen").Range("E8").Value And mujbook.Sheets("leden").Columns("A").ColumnWidth = mujbook.Sheets("květen").Columns("A").ColumnWidth Then
                        vysledek = "Ano"
                    End If
                Case 6
                    ' Position matters here: the summary sheet must be fourth, directly after
                    ' březen in third place.
                    If mujbook.Sheets.Item(4).Name.tolower = "celkem za čtvrtletí" And mujbook.Sheets.Item(3).Name.tolower = "březen" Then
                        vysledek = "Ano"
                    End If
                Case 7
                    ' Sheet 7 is checked by index, not by name. It must be named červen, follow
                    ' květen at position 6, and match leden in the five sample cells and in column
                    ' A width.
                    If mujbook.Sheets.Item(7).Name.tolower = "červen" And mujbook.Sheets.Item(6).Name.tolower = "květen" And mujbook.Sheets("leden").Range("A1").Value = mujbook.Sheets(7).Range("A1").Value And mujbook.Sheets("leden").Range("E1").Value = mujbook.Sheets(7).Range("E1").Value And mujbook.Sheets("leden").Range("C4").Value = mujbook.Sheets(7).Range("C4").Value And mujbook.Sheets("leden").Range("A8").Value = mujbook.Sheets(7).Range("A8").Value And mujbook.Sheets("leden").Range("E8").Value = mujbook.Sheets(7).Range("E8").Value And mujbook.Sheets("leden").Columns("A").ColumnWidth = mujbook.Sheets(7).Columns("A").ColumnWidth Then
                        vysledek = "Ano"
                    End If
                Case 8
                    ' SelectedSheets lists the tabs grouped in the first window. Both the order
                    ' and the count must match, so a fourth selected sheet or a different order
                    ' fails.
                    If mujbook.Windows(1).SelectedSheets(1).name.tolower = "leden" And mujbook.Windows(1).SelectedSheets(2).name.tolower = "únor" And mujbook.Windows(1).SelectedSheets(3).name.tolower = "březen" And mujbook.Windows(1).SelectedSheets.count = 3 Then
                        vysledek = "Ano"
                    End If
                Case 9
                    ' CaseInsensitiveComparer returns 0 for equal values, so "celkem" or "CELKEM"
                    ' in D9 also passes. The count of 3 additionally requires the three month
                    ' sheets to still be grouped.
                    If CaseInsensitiveComparer.Default.Compare(mujbook.Sheets("leden").Range("D9").Value, "Celkem") = 0 And CaseInsensitiveComparer.Default.Compare(mujbook.Sheets("únor").Range("D9").Value, "Celkem") = 0 And CaseInsensitiveComparer.Default.Compare(mujbook.Sheets("březen").Range("D9").Value, "Celkem") = 0 And mujbook.Windows(1).SelectedSheets.count = 3 Then
                        vysledek = "Ano"
                    End If
                Case 10
                    ' Each month sheet is passed to the shared format comparison with the corner
                    ' cells A1 and D9. All three calls must succeed while the three sheets remain
                    ' grouped.
                    If _Funkce.porovnani_formatu(mujbook.Sheets("leden"), "A1", "D9") And _Funkce.porovnani_formatu(mujbook.Sheets("únor"), "A1", "D9") And _Funkce.porovnani_formatu(mujbook.Sheets("březen"), "A1", "D9") And mujbook.Windows(1).SelectedSheets.count = 3 Then
                        vysledek = "Ano"
                    End If
                Case 11
                    ' On each month sheet, E9 must total rows 2 to 8 of column E; the A1-style
                    ' formula text goes to the shared formula comparison.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("leden").Range("E9").Formula, "=SUM(E2:E8)") And _Funkce.Porovnej_formula(mujbook.Sheets("únor").Range("E9").Formula, "=SUM(E2:E8)") And _Funkce.Porovnej_formula(mujbook.Sheets("březen").Range("E9").Formula, "=SUM(E2:E8)") And mujbook.Windows(1).SelectedSheets.count = 3 Then
                        vysledek = "Ano"
                    End If
                Case 12
                    ' Passing requires ungrouping: only one sheet may be selected, and it must be
                    ' the active summary sheet.
                    If mujbook.Windows(1).ActiveSheet.name.tolower = "celkem za čtvrtletí" And mujbook.Windows(1).SelectedSheets.count = 1 Then
                        vysledek = "Ano"
                    End If
                Case 13
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Celkem za čtvrtletí").Range("A2").Formula, "=leden!A2") Then
                        vysledek = "Ano"
                    End If
                Case 14
                    Dim pomocna As String
                    ' The R1C1 text of a relative reference is identical in every cell it was
                    ' filled into. For example, =leden!A2 in A2 reads =leden!RC, and so does
                    ' =leden!B5 in B5. Storing this text lets the whole block be checked as one
                    ' filled range.
                    pomocna = mujbook.Sheets("Celkem za čtvrtletí").Range("A2").FormulaR1C1
                    ' A8 is checked in A1 form first, then each cell from A3 to C8 must have the
                    ' same R1C1 text as A2. B2 and C2 themselves are not compared.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Celkem za čtvrtletí").Range("A8").Formula, "=leden!A8") And mujbook.Sheets("Celkem za čtvrtletí").Range("A3").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("A4").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("A5").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("A6").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("A7").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("A8").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("B3").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("B4").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("B5").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("B6").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("B7").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("B8").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("C3").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("C4").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("C5").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("C6").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("C7").FormulaR1C1 = pomocna And mujbook.Sheets("Celkem za čtvrtletí").Range("C8").FormulaR1C1 = pomocna Then
                        vysledek = "Ano"
                    End If
                Case 15
                    ' D2 must sum D2 across the 3D range of sheets from leden through březen.
                    If _Funkce.Porovnej_formula(mujbook.sheets("Celkem za čtvrtletí").Range("D2").Formula, "=sum(leden:březen!D2)") Then
                        vysledek = "Ano"
                    End If
                Case 16
                    ' Either operand order of the product is accepted.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Celkem za čtvrtletí").Range("E2").Formula, "=C2*D2") Or _Funkce.Porovnej_formula(mujbook.Sheets("Celkem za čtvrtletí").Range("E2").Formula, "=D2*C2") Then
                        vysledek = "Ano"
                    End If
                Case 17
                    Dim pomocna1 As Object
                    Dim pomocna2 As Object

                    ' As in task 14, the R1C1 text of D2 and E2 is the pattern that each cell in
                    ' D3:D8 and E3:E8 must repeat, which holds when the row-2 formulas were filled
                    ' down.
                    pomocna1 = mujbook.Sheets("Celkem za čtvrtletí").Range("D2").FormulaR1C1
                    pomocna2 = mujbook.Sheets("Celkem za čtvrtletí").Range("E2").FormulaR1C1
                    ' D3 is also checked in A1 form, and E2 is re-checked with either operand
                    ' order before the filled cells are compared with the stored patterns.
                    If _Funkce.Porovnej_formula(mujbook.Sheets("Celkem za čtvrtletí").Range("D3").Formula, "=sum(leden:březen!D3)") And (_Funkce.Porovnej_formula(mujbook.Sheets("Celkem za čtvrtletí").Range("E2").Formula, "=C2*D2") Or _Funkce.Porovnej_formula(mujbook.Sheets("Celkem za čtvrtletí").Range("E2").Formula, "=D2*C2")) And mujbook.Sheets("Celkem za čtvrtletí").Range("D3").FormulaR1C1 = pomocna1 And mujbook.Sheets("Celkem za čtvrtletí").Range("D4").FormulaR1C1 = pomocna1 And mujbook.Sheets("Celkem za čtvrtletí").Range("D5").FormulaR1C1 = pomocna1 And mujbook.Sheets("Celkem za čtvrtletí").Range("D6").FormulaR1C1 = pomocna1 And mujbook.Sheets("Celkem za čtvrtletí").Range("D7").FormulaR1C1 = pomocna1 And mujbook.Sheets("Celkem za čtvrtletí").Range("D8").FormulaR1C1 = pomocna1 And mujbook.Sheets("Celkem za čtvrtletí").Range("E3").FormulaR1C1 = pomocna2 And mujbook.Sheets("Celkem za čtvrtletí").Range("E4").FormulaR1C1 = pomocna2 And mujbook.Sheets("Celkem za čtvrtletí").Range("E5").FormulaR1C1 = pomocna2 And mujbook.Sheets("Celkem za čtvrtletí").Range("E6").FormulaR1C1 = pomocna2 And mujbook.Sheets("Celkem za čtvrtletí").Range("E7").FormulaR1C1 = pomocna2 And mujbook.Sheets("Celkem za čtvrtletí").Range("E8").FormulaR1C1 = pomocna2 Then
                        vysledek = "Ano"
                    End If
                Case Else
                    ' Only task numbers 1 to 17 have tests; any other number returns this marker
                    ' instead of an empty string.
                    vysledek = DefiniceExcel.chyba
            End Select

        Catch

        End Try
        ' A thrown test falls through the empty Catch to here with vysledek still empty, because
        ' each test assigns "Ano" only as its last step.
        Return vysledek
    End Function
End Module
