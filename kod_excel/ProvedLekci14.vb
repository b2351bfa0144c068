''' <summary>
''' Drives a late-bound Excel workbook through numbered steps of a tables exercise, one step for
''' each call to Proved14, on the sheet Rozpočet (steps 1–10) and the sheet Personal (steps 11–22).
''' Each step finds its table with GetListObjectIndex, using the exact address the table should have
''' at that point. It acts on the table only when the result is above 0, then selects a cell to show
''' the outcome. Steps must run in order, because earlier steps change the address that later
''' lookups expect. Steps 1 and 11 make the sheet active so that the Application.Range calls that
''' follow resolve on it.
''' </summary>
Module ProvedLekci14
Public Sub Proved14(ByVal CisloUkolu As Integer, ByVal mujbook As Object)
    ' Holds the ListObjects index found for the current step; the code treats 0 as no matching
    ' table.
    Dim i As Integer
    Try
        Select Case CisloUkolu
            Case 1
                ' Activating the sheet matters because mujbook.application.Range in later steps
                ' addresses the active sheet, not Rozpočet by name.
                mujbook.Sheets("Rozpočet").select
                mujbook.Sheets("Rozpočet").Range("A1:G6").Select
            Case 2
                ' The guard makes the step repeatable: a second call finds the table already at
                ' A1:G6 and adds no other. SourceType 1 builds the table from a range, and
                ' XlListObjectHasHeaders 1 takes row 1 as headers.
                If GetListObjectIndex("$A$1:$G$6", "Rozpočet", mujbook) = 0 Then
                    mujbook.Sheets("Rozpočet").ListObjects.Add(SourceType:=1, Source:= _
                        mujbook.application.Range("$A$1:$G$6"), XlListObjectHasHeaders:=1)
                End If
                mujbook.Sheets("Rozpočet").Range("A1:G6").Select
            Case 3
                ' The structured reference sums the current row of Tabulka1 from column Leden
                ' through column Červen, so it depends on the table bearing that name.
                mujbook.Sheets("Rozpočet").Range("H2").Formula = "=SUM(Tabulka1[@[Leden]:[Červen]])"
                mujbook.Sheets("Rozpočet").Range("H3").Select
            Case 4
                ' Step 3 leaves the table at A1:G6, so here it is widened to A1:H6. When the step
                ' runs again, the table is already A1:H6 and the second lookup finds it instead.
                i = GetListObjectIndex("$A$1:$G$6", "Rozpočet", mujbook)
                If i > 0 Then
                    mujbook.Sheets("Rozpočet").ListObjects(i).Resize(mujbook.Application.Range("$A$1:$H$6"))
                Else
                    i = GetListObjectIndex("$A$1:$H$6", "Rozpočet", mujbook)
                End If
                If i > 0 Then
                    ' H1 becomes the header of the new column, and rows 2 to 6 each get the same
                    ' row-relative sum.
                    mujbook.Sheets("Rozpočet").Range("H1").Formula = "Celkem"
                    mujbook.Sheets("Rozpočet").Range("H2").Formula = "=SUM(Tabulka1[@[Leden]:[Červen]])"
                    mujbook.Sheets("Rozpočet").Range("H3").Formula = "=SUM(Tabulka1[@[Leden]:[Červen]])"
                    mujbook.Sheets("Rozpočet").Range("H4").Formula = "=SUM(Tabulka1[@[Leden]:[Červen]])"
                    mujbook.Sheets("Rozpočet").Range("H5").Formula = "=SUM(Tabulka1[@[Leden]:[Červen]])"
                    mujbook.Sheets("Rozpočet").Range("H6").Formula = "=SUM(Tabulka1[@[Leden]:[Červen]])"
                    mujbook.Sheets("Rozpočet").Range("H1").Select
                End If
            Case 5
                i = GetListObjectIndex("$A$1:$H$6", "Rozpočet", mujbook)
                If i > 0 Then
                    ' Turns on the table style's emphasis for the first and the last column.
                    With mujbook.Sheets("Rozpočet").ListObjects(i)
                        .ShowTableStyleFirstColumn = True
                    End With
                    With mujbook.Sheets("Rozpočet").ListObjects(i)
                        .ShowTableStyleLastColumn = True
                    End With
                End If
                mujbook.Sheets("Rozpočet").Range("A1").Select
            Case 6
                ' Fits column H to its widest content, which includes the header written in step
                ' 4.
                mujbook.Sheets("Rozpočet").Columns("H").EntireColumn.AutoFit
            Case 7
                ' Turning on the totals row extends the table by one row, from A1:H6 to A1:H7,
                ' which is the address step 10 looks for.
                i = GetListObjectIndex("$A$1:$H$6", "Rozpočet", mujbook)
                If i > 0 Then
                    With mujbook.Sheets("Rozpočet").ListObjects(i)
                        .ShowTotals = True
                    End With
                End If
                mujbook.Sheets("Rozpočet").Range("A1").Select
            Case 8
                ' ColorIndex 3 with Pattern 1 (solid) fills the month cells of row 2; step 9 sets
                ' Pattern -4142 (none) to remove the fill.
                mujbook.Sheets("Rozpočet").Range("B2:G2").Interior.ColorIndex = 3
                mujbook.Sheets("Rozpočet").Range("B2:G2").Interior.Pattern = 1
                mujbook.Sheets("Rozpočet").Range("B2:G2").select
            Case 9
                mujbook.Sheets("Rozpočet").Range("B2:G2").Interior.Pattern = -4142
                mujbook.Sheets("Rozpočet").Range("B2:G2").select
            Case 10
                ' Unlist turns the table back into an ordinary range. The lookup uses A1:H7
                ' because step 7 added the totals row.
                i = GetListObjectIndex("$A$1:$H$7", "Rozpočet", mujbook)
                If i > 0 Then
                    mujbook.Sheets("Rozpočet").ListObjects(i).Unlist
                End If
                mujbook.Sheets("Rozpočet").Range("A1").Select
            Case 11
                mujbook.Sheets("Personal").select
                mujbook.Sheets("Personal").Range("A1:I115").Select
            Case 12
                ' Uses the same guard as step 2, here for Personal's A1:I115.
                If GetListObjectIndex("$A$1:$I$115", "Personal", mujbook) = 0 Then
                    mujbook.Sheets("Personal").ListObjects.Add(SourceType:=1, Source:= _
                        mujbook.application.Range("$A$1:$I$115"), XlListObjectHasHeaders:=1)
                End If
                mujbook.Sheets("Personal").Range("A1:I115").Select
            Case 13
                i = GetListObjectIndex("$A$1:$I$115", "Personal", mujbook)
                If i > 0 Then
                    mujbook.Sheets("Personal").ListObjects(i).Name = "Zaměstnanci"
                End If
                mujbook.Sheets("Personal").Range("A1").Select
            Case 14
                i = GetListObjectIndex("$A$1:$I$115", "Personal", mujbook)
                If i > 0 Then
                    mujbook.Sheets("Personal").ListObjects(i).TableStyle = "TableStyleLight2"
                End If
                mujbook.Sheets("Personal").Range("A1").Select
            Case 15
                i = GetListObjectIndex("$A$1:$I$115", "Personal", mujbook)
                If i > 0 Then
                    mujbook.Sheets("Personal").ListObjects(i).ListColumns.Add(Position:=4)
                End If
                mujbook.Sheets("Personal").Range("D1").Formula = "Email"
                mujbook.Sheets("Personal").Range("D2").Select
            Case 16
                i = GetListObjectIndex("$A$1:$J$115", "Personal", mujbook)
                If i > 0 Then
                    ' Deleting list column 7 shrinks the table back to A1:I115, the address step
                    ' 17 expects.
                    mujbook.Sheets("Personal").ListObjects(i).ListColumns(7).Delete
                End If
                mujbook.Sheets("Personal").Range("G1").Select
            Case 17
                i = GetListObjectIndex("$A$1:$I$115", "Personal", mujbook)
                If i > 0 Then
                    ' Clearing first stops sort fields from earlier runs from stacking ahead of
                    ' the column B key. The key sorts B1:B115 ascending on values, and Header 1
                    ' keeps row 1 out of the sort.
                    mujbook.Sheets("Personal").ListObjects(i).Sort.SortFields.Clear
                    mujbook.Sheets("Personal").ListObjects(i).Sort.SortFields.Add(Key:=mujbook.Application.Range("B1:B115"), SortOn:=0, _
                        Order:=1, DataOption:=0)
                    With mujbook.Sheets("Personal").ListObjects(i).Sort
                        ' Application.Range resolves on the active sheet, so this relies on
                        ' Personal being active since step 11.
                        .SetRange(mujbook.Application.Range("A1:I115"))
                        .Header = 1
                        .MatchCase = False
                        .Orientation = 1
                        .SortMethod = 1
                        .Apply
                    End With
                End If
                mujbook.Sheets("Personal").Range("B1").Select
            Case 18
                i = GetListObjectIndex("$A$1:$I$115", "Personal", mujbook)
                If i > 0 Then
                    With mujbook.Sheets("Personal").ListObjects(i)
                        ' The totals row adds row 116, giving A1:I116, the address used by steps
                        ' 19 to 22.
                        .ShowTotals = True
                    End With
                End If
                mujbook.Sheets("Personal").Range("A1").Select
            Case 19
                i = GetListObjectIndex("$A$1:$I$116", "Personal", mujbook)
                If i > 0 Then
                    ' TotalsCalculation picks the function shown in row 116 for the named column:
                    ' 2 (average) here, 5 (minimum) for Datum narození, and 3 (count) for
                    ' Příjmení. Columns are looked up by header text, so a renamed header makes
                    ' the lookup raise an error, which the Catch absorbs.
                    mujbook.Sheets("Personal").ListObjects(i).ListColumns("Plat").TotalsCalculation = 2
                End If
                mujbook.Sheets("Personal").Range("G116").Select
            Case 20
                i = GetListObjectIndex("$A$1:$I$116", "Personal", mujbook)
                If i > 0 Then
                    mujbook.Sheets("Personal").ListObjects(i).ListColumns("Datum narození").TotalsCalculation = 5
                End If
                mujbook.Sheets("Personal").Range("H116").Select
            Case 21
                i = GetListObjectIndex("$A$1:$I$116", "Personal", mujbook)
                If i > 0 Then
                    mujbook.Sheets("Personal").ListObjects(i).ListColumns("Příjmení").TotalsCalculation = 3
                End If
                mujbook.Sheets("Personal").Range("B116").Select
            Case 22
                i = GetListObjectIndex("$A$1:$I$116", "Personal", mujbook)
                If i > 0 Then
                    ' Calling AutoFilter with only Field clears the criterion on that column. Only
                    ' field 6 is left filtered, to rows equal to Prodej, so running the step again
                    ' replaces earlier filters instead of adding to them.
                    mujbook.Sheets("Personal").ListObjects(i).Range.AutoFilter(Field:=1)
                    mujbook.Sheets("Personal").ListObjects(i).Range.AutoFilter(Field:=2)
                    mujbook.Sheets("Personal").ListObjects(i).Range.AutoFilter(Field:=3)
                    mujbook.Sheets("Personal").ListObjects(i).Range.AutoFilter(Field:=4)
                    mujbook.Sheets("Personal").ListObjects(i).Range.AutoFilter(Field:=5)
                    mujbook.Sheets("Personal").ListObjects(i).Range.AutoFilter(Field:=6, Criteria1:="Prodej")
                    mujbook.Sheets("Personal").ListObjects(i).Range.AutoFilter(Field:=7)
                    mujbook.Sheets("Personal").ListObjects(i).Range.AutoFilter(Field:=8)
                    mujbook.Sheets("Personal").ListObjects(i).Range.AutoFilter(Field:=9)
                End If
                mujbook.Sheets("Personal").Range("F1").Select
            Case 23
        End Select
    Catch
    End Try
End Sub
End Module
