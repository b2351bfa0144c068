''' <summary>
''' Checks the workbook state for each numbered task of lesson 14 and returns "Ano" when that task's
''' condition holds. Kontrola14 takes a task number and a workbook passed as Object, so every Excel
''' call is late-bound. It branches on the number, reads the selection, tables, formulas,
''' formatting, sorting, totals or filters on the "Rozpočet" or "Personal" sheet, and compares them
''' with fixed expected values. Most table checks first find the table with GetListObjectIndex by
''' its exact address and sheet name.
''' </summary>
Module KontrolaLekce14
    Function Kontrola14(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String
        'Ověření jestli je vytvořena tabulka
        Dim vysledek As String = ""
        ' The empty Catch covers errors such as a missing sheet, table or column. The function
        ' then returns whatever vysledek held when the error happened, which is usually the empty
        ' string.
        Try


            Select Case CisloUkolu
                Case 1
                    ' VB's And does not short-circuit, so both the sheet name and the selection
                    ' address are always read. The selection must match $A$1:$G$6 exactly,
                    ' including the absolute-address form.
                    If mujbook.ActiveSheet.name = "Rozpočet" And mujbook.Windows(1).RangeSelection.Address = "$A$1:$G$6" Then
                        vysledek = "Ano"
                    End If
                Case 2
                    ' A positive index from GetListObjectIndex counts as found. Case 10 treats 0
                    ' as absent.
                    If GetListObjectIndex("$A$1:$G$6", "Rozpočet", mujbook) > 0 Then
                        vysledek = "Ano"
                    End If
                Case 3
                    ' This is an exact string comparison with the stored formula. A different
                    ' table name, such as Tabulka2, or any other spelling of the column range
                    ' fails.
                    If mujbook.Sheets("Rozpočet").Range("H2").Formula = "=SUM(Tabulka1[@[Leden]:[Červen]])" Then
                        vysledek = "Ano"
                    End If
                Case 4
                    Dim ListObjectIndex As Integer
                    ' The table is expected to have grown by one column, from G to H, after the
                    ' Celkem column is added.
                    ListObjectIndex = GetListObjectIndex("$A$1:$H$6", "Rozpočet", mujbook)
                    If ListObjectIndex > 0 Then
                        ' Range(row, column) on the table is relative to its top-left cell, so
                        ' (1,8) is H1 (the header) and (2..6,8) are H2:H6. Every operand is
                        ' evaluated even after one fails.
                        If mujbook.Sheets("Rozpočet").ListObjects(ListObjectIndex).range(1, 8).formula = "Celkem" And mujbook.Sheets("Rozpočet").ListObjects(ListObjectIndex).range(2, 8).formula = "=SUM(Tabulka1[@[Leden]:[Červen]])" And mujbook.Sheets("Rozpočet").ListObjects(ListObjectIndex).range(3, 8).formula = "=SUM(Tabulka1[@[Leden]:[Červen]])" And mujbook.Sheets("Rozpočet").ListObjects(ListObjectIndex).range(4, 8).formula = "=SUM(Tabulka1[@[Leden]:[Červen]])" And mujbook.Sheets("Rozpočet").ListObjects(ListObjectIndex).range(5, 8).formula = "=SUM(Tabulka1[@[Leden]:[Červen]])" And mujbook.Sheets("Rozpočet").ListObjects(ListObjectIndex).range(6, 8).formula = "=SUM(Tabulka1[@[Leden]:[Červen]])" Then
                            vysledek = "Ano"
                        End If
                    End If
                Case 5
                    Dim ListObjectIndex As Integer
                    ListObjectIndex = GetListObjectIndex("$A$1:$H$6", "Rozpočet", mujbook)
                    If ListObjectIndex > 0 Then
                        ' This passes only when both the first-column and last-column style flags
                        ' are on.
                        If mujbook.Sheets("Rozpočet").ListObjects(ListObjectIndex).ShowTableStyleFirstColumn = True And mujbook.Sheets("Rozpočet").ListObjects(ListObjectIndex).ShowTableStyleLastColumn = True Then
                            vysledek = "Ano"
                        End If
                    End If
                Case 6
                    Dim workwidth
                    ' This keeps the current width so that the check can compare it and then put
                    ' it back.
                    workwidth = mujbook.Sheets("Rozpočet").Columns("H").ColumnWidth
                    ' AutoFit changes the user's workbook. If the width does not change, column H
                    ' was already auto-fitted. For example, a width of 10 that stays 10 passes,
                    ' but 10 becoming 12 fails.
                    mujbook.Sheets("Rozpočet").Columns("H").EntireColumn.AutoFit()
                    If mujbook.Sheets("Rozpočet").Columns("H").ColumnWidth = workwidth Then
                        vysledek = "Ano"
                    End If
                    ' This restores the original width, so a failed check leaves column H as the
                    ' user left it.
                    If mujbook.Sheets("Rozpočet").Columns("H").ColumnWidth <> workwidth Then
                        mujbook.Sheets("Rozpočet").Columns("H").ColumnWidth = workwidth
                    End If

                Case 7
                    Dim ListObjectIndex As Integer
                    ' The address now ends at row 7 because turning on the totals row adds a row
                    ' below the six rows of the table.
                    ListObjectIndex = GetListObjectIndex("$A$1:$H$7", "Rozpočet", mujbook)
                    If ListObjectIndex > 0 Then
                        If mujbook.Sheets("Rozpočet").ListObjects(ListObjectIndex).ShowTotals = True Then
                            vysledek = "Ano"
                        End If
                    End If
                Case 8
                    ' The fill on B2:G2 must equal the fixed value for the whole range. A range
                    ' with mixed fills does not return a single match.
                    If mujbook.Sheets("Rozpočet").Range("B2:G2").Interior.ColorIndex = 3 Then
                        vysledek = "Ano"
                    End If
                Case 9
                    ' This compares the fill pattern of B2:G2 with a fixed constant, checking the
                    ' state after the earlier fill.
                    If mujbook.Sheets("Rozpočet").Range("B2:G2").Interior.Pattern = -4142 Then
                        vysledek = "Ano"
                    End If

                Case 10
                    ' This passes when no table is found at $A$1:$H$7 any more.
                    If GetListObjectIndex("$A$1:$H$7", "Rozpočet", mujbook) = 0 Then
                        vysledek = "Ano"
                    End If
                Case 11
                    ' This is the same selection check as case 1, but for the whole Personal data
                    ' block A1:I115.
                    If mujbook.ActiveSheet.name = "Personal" And mujbook.Windows(1).RangeSelection.Address = "$A$1:$I$115" Then
                        vysledek = "Ano"
                    End If
                Case 12
                    If GetListObjectIndex("$A$1:$I$115", "Personal", mujbook) > 0 Then
                        vysledek = "Ano"
                    End If
                Case 13
                    Dim ListObjectIndex As Integer
                    ' This only checks that the table found at that address is named Zaměstnanci.
                    ListObjectIndex = GetListObjectIndex("$A$1:$I$115", "Personal", mujbook)
                    If ListObjectIndex > 0 Then
                        If mujbook.Sheets("Personal").ListObjects(ListObjectIndex).Name = "Zaměstnanci" Then
                            vysledek = "Ano"
                        End If
                    End If
                Case 14
                    Dim ListObjectIndex As Integer
                    ListObjectIndex = GetListObjectIndex("$A$1:$I$115", "Personal", mujbook)
                    If ListObjectIndex > 0 Then
                        If mujbook.Sheets("Personal").ListObjects(ListObjectIndex).TableStyle.Name = "TableStyleLight2" Then
                            vysledek = "Ano"
                        End If
                    End If
                Case 15
                    Dim ListObjectIndex As Integer
                    ' The address reaches column J, so one column must have been inserted. Columns
                    ' 3–5 must then have the names Jméno, Email and Funkce.
                    ListObjectIndex = GetListObjectIndex("$A$1:$J$115", "Personal", mujbook)
                    If ListObjectIndex > 0 Then
                        If mujbook.Sheets("Personal").ListObjects(ListObjectIndex).ListColumns(3).name = "Jméno" And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).ListColumns(4).name = "Email" And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).ListColumns(5).name = "Funkce" Then
                            vysledek = "Ano"
                        End If
                    End If
                Case 16
                    Dim ListObjectIndex As Integer
                    ListObjectIndex = GetListObjectIndex("$A$1:$I$115", "Personal", mujbook)
                    If ListObjectIndex > 0 Then
                        If mujbook.Sheets("Personal").ListObjects(ListObjectIndex).ListColumns(6).name = "Oddělení" And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).ListColumns(7).name = "Plat" Then
                            vysledek = "Ano"
                        End If
                    End If
                Case 17
                    Dim ListObjectIndex As Integer
                    ListObjectIndex = GetListObjectIndex("$A$1:$I$115", "Personal", mujbook)
                    If ListObjectIndex > 0 Then
                        ' Exactly one sort field is required, so a table sorted on extra keys
                        ' fails.
                        If mujbook.Sheets("Personal").ListObjects(ListObjectIndex).Sort.SortFields.count = 1 Then
                            ' The key address must cover column B from the header to row 115. The
                            ' order and SortOn values are compared with fixed numbers.
                            If mujbook.Sheets("Personal").ListObjects(ListObjectIndex).Sort.SortFields(1).order = 1 And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).Sort.SortFields(1).SortOn = 0 And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).Sort.SortFields(1).key.address.ToString = "$B$1:$B$115" Then
                                vysledek = "Ano"
                            End If
                        End If
                    End If
                Case 18
                    Dim ListObjectIndex As Integer
                    ' Row 116 is included because the totals row is on.
                    ListObjectIndex = GetListObjectIndex("$A$1:$I$116", "Personal", mujbook)
                    If ListObjectIndex > 0 Then
                        If mujbook.Sheets("Personal").ListObjects(ListObjectIndex).ShowTotals = True Then
                            vysledek = "Ano"
                        End If
                    End If

                Case 19
                    Dim ListObjectIndex As Integer
                    ListObjectIndex = GetListObjectIndex("$A$1:$I$116", "Personal", mujbook)
                    If ListObjectIndex > 0 Then

                        ' ListColumns is looked up by header name. If there is no "Plat" column,
                        ' it raises an error, and the Catch turns that into an empty result. Cases
                        ' 20 and 21 look up "Datum narození" and "Příjmení" the same way, each
                        ' compared with its own constant.
                        If mujbook.Sheets("Personal").ListObjects(ListObjectIndex).ListColumns("Plat").TotalsCalculation = 2 Then
                            vysledek = "Ano"
                        End If

                    End If
                Case 20
                    Dim ListObjectIndex As Integer
                    ListObjectIndex = GetListObjectIndex("$A$1:$I$116", "Personal", mujbook)
                    If ListObjectIndex > 0 Then
                        If mujbook.Sheets("Personal").ListObjects(ListObjectIndex).ListColumns("Datum narození").TotalsCalculation = 5 Then
                            vysledek = "Ano"
                        End If

                    End If
                Case 21
                    Dim ListObjectIndex As Integer
                    ListObjectIndex = GetListObjectIndex("$A$1:$I$116", "Personal", mujbook)
                    If ListObjectIndex > 0 Then
                        If mujbook.Sheets("Personal").ListObjects(ListObjectIndex).ListColumns("Příjmení").TotalsCalculation = 3 Then
                            vysledek = "Ano"
                        End If

                    End If
                Case 22
                    Dim ListObjectIndex As Integer
                    ListObjectIndex = GetListObjectIndex("$A$1:$I$116", "Personal", mujbook)
                    If ListObjectIndex > 0 Then
                        ' All nine column filters are read. Only the sixth must be active, and any
                        ' other active filter fails the check.
                        If mujbook.Sheets("Personal").ListObjects(ListObjectIndex).AutoFilter.Filters(1).on = False And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).AutoFilter.Filters(2).on = False And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).AutoFilter.Filters(3).on = False And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).AutoFilter.Filters(4).on = False And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).AutoFilter.Filters(5).on = False And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).AutoFilter.Filters(6).on = True And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).AutoFilter.Filters(7).on = False And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).AutoFilter.Filters(8).on = False And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).AutoFilter.Filters(9).on = False Then
                            ' The sixth filter must have exactly one criterion, equal to
                            ' "=Prodej".
                            If mujbook.Sheets("Personal").ListObjects(ListObjectIndex).AutoFilter.Filters(6).count = 1 And mujbook.Sheets("Personal").ListObjects(ListObjectIndex).AutoFilter.Filters(6).criteria1 = "=Prodej" Then
                                vysledek = "Ano"
                            End If
                        End If
                    End If
                ' This task is always reported as done.
                Case 23 'Vytvoření tabky v Excelu nevyžaduje dalši kontrolu 
                    vysledek = "Ano"


                ' An unknown task number returns DefiniceExcel.chyba instead of an empty string.
                Case Else
                    vysledek = DefiniceExcel.chyba
            End Select
        Catch
        End Try
        ' The possible results are "Ano", an empty string, or DefiniceExcel.chyba for an unknown
        ' task number.
        Return vysledek
    End Function

   
End Module
