''' <summary>
''' Drives one numbered step of a lesson on pivot tables in an Excel workbook that is reached
''' through late-bound COM calls. Step 1 builds a pivot table on a new "Statistika" sheet from the
''' "Zaměstnanci" data. Every later step reaches that table as PivotTables(1) and changes its
''' fields, aggregate, formatting, filter or drill-down, so the steps are meant to run in ascending
''' order. Any exception is caught and discarded, so a step whose preconditions are missing simply
''' has no further effect.
''' </summary>
Module ProvedLekci16
    Public Sub Proved16(ByVal CisloUkolu As Integer, ByVal mujbook As Object)

        Try
            Select Case CisloUkolu

                Case 1
                    'Vytvoření stránky
                    mujbook.Sheets("Zaměstnanci").Select()
                    ' Sheets.Add inserts before the active sheet, which the Select made
                    ' "Zaměstnanci". The rename then targets whatever sheet sits at index 1.
                    mujbook.Sheets.Add()
                    mujbook.sheets(1).Name = "Statistika"
                    ' SourceType 1 is xlDatabase, so the pivot cache reads the fixed R1C1 block of
                    ' rows 3 to 200, columns B to Q. Version 3 is xlPivotTableVersion12.
                    mujbook.PivotCaches().Create(SourceType:=1, SourceData:="Zaměstnanci!R3C2:R200C17", Version:=3).CreatePivotTable( _
                    TableDestination:="Statistika!R3C1", _
                    TableName:="Kontingenční tabulka 1", _
                    DefaultVersion:=3)

                    'Vytvoření přehledu
                    mujbook.Sheets("Statistika").Range("A3").select()

                Case 2
                    ' Orientation 1 is xlRowField, so each workplace becomes a row.
                    mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Pracoviště").Orientation = 1
                    mujbook.Sheets("Statistika").Range("A3").select()

                Case 3
                    ' -4157 is xlSum. This becomes DataFields(1), which steps 6 and 10 later
                    ' rewrite in place.
                    mujbook.Sheets("Statistika").PivotTables(1).AddDataField(mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Plat"), "Součet z Plat", -4157)
                    mujbook.Sheets("Statistika").Range("A3").select()

                Case 4 'Rozdělení
                    mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Stav").Orientation = 1
                    mujbook.Sheets("Statistika").Range("A3").select()

                Case 5
                    ' Orientation 2 is xlColumnField, so "Stav" moves from rows (step 4) to
                    ' columns.
                    mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Stav").Orientation = 2
                    mujbook.Sheets("Statistika").Range("A3").select()

                Case 6
                    ' -4106 is xlAverage. The caption is reset so that it matches the new
                    ' function.
                    mujbook.Sheets("Statistika").PivotTables(1).DataFields(1).Function = -4106
                    mujbook.Sheets("Statistika").PivotTables(1).DataFields(1).Caption = "Průměr z Plat"
                    mujbook.Sheets("Statistika").Range("A3").select()

                Case 7
                    mujbook.Sheets("Statistika").Range("B5:H9").NumberFormat = "#,##0 [$Kč-405]"
                    mujbook.Sheets("Statistika").Range("B5:H9").select()


                Case 8 'Vysvětlit, jak se odebírá
                    ' Orientation 0 is xlHidden, which removes the field from the layout without
                    ' touching the source data.
                    mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Stav").Orientation = 0
                    mujbook.Sheets("Statistika").Range("A3").select()

                Case 9
                    mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Pohlaví").Orientation = 2
                    mujbook.Sheets("Statistika").Range("A3").select()

                Case 10
                    ' -4112 is xlCount. Step 14 sorts by this caption, so this step must come
                    ' first.
                    mujbook.Sheets("Statistika").PivotTables(1).DataFields(1).Function = -4112
                    mujbook.Sheets("Statistika").PivotTables(1).DataFields(1).Caption = "Počet z Plat"
                    mujbook.Sheets("Statistika").Range("A3").select()

                Case 11
                    mujbook.Sheets("Statistika").Range("B5:D9").NumberFormat = "#,##0"
                    mujbook.Sheets("Statistika").Range("B5:D9").select()


                Case 12
                    mujbook.Sheets("Statistika").PivotTables(1).TableStyle2 = "PivotStyleMedium2"
                    mujbook.Sheets("Statistika").Range("A3").select()

                Case 13
                    mujbook.Sheets("Statistika").select()
                    mujbook.Sheets("Statistika").Range("A3").Select()
                    mujbook.Sheets("Statistika").Shapes.AddChart().select()
                    ' -4102 is xl3DPie, applied to the chart that AddChart just made active.
                    mujbook.ActiveChart.ChartType = -4102

                Case 14
                    ' Sorts workplaces ascending (1) by the "Počet z Plat" values of the third
                    ' column line. This requires the count caption from step 10 and at least three
                    ' column items.
                    mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Pracoviště").AutoSort( _
                    1, "Počet z Plat", mujbook.Sheets("Statistika").PivotTables(1).PivotColumnAxis.PivotLines( _
                    3), 1)
                    mujbook.Sheets("Statistika").Range("A3").select()

                Case 15
                    ' InnerDetail chooses the field used when a row item is expanded. ShowDetail
                    ' on A6 then expands that item into names.
                    mujbook.Sheets("Statistika").PivotTables(1).InnerDetail = "Celé_jméno"
                    mujbook.Sheets("Statistika").range("A6").select()
                    mujbook.Sheets("Statistika").range("A6").ShowDetail = True

                Case 16
                    mujbook.Sheets("Statistika").range("A6").select()
                    mujbook.Sheets("Statistika").range("A6").ShowDetail = False


                Case 17
                    With mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Pohlaví")
                        ' Orientation 3 is xlPageField, so "Pohlaví" becomes a report filter that
                        ' step 18 sets.
                        .Orientation = 3
                        .Position = 1
                    End With
                    mujbook.Sheets("Statistika").Range("A3").select()


                Case 18
                    mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Pohlaví").CurrentPage = "žena"
                    mujbook.Sheets("Statistika").Range("A3").select()

                Case 19
                    mujbook.Sheets("Zaměstnanci").Range("K4").value = "Prodej"
                    ' After the source cell K4 is edited, the table must be refreshed, or it keeps
                    ' showing the cached values.
                    mujbook.Sheets("Statistika").PivotTables(1).update()
                    mujbook.Sheets("Statistika").PivotTables(1).refreshtable()
                    mujbook.Sheets("Statistika").Range("A3").select()


                Case 20
                    Try
                        ' The "all items" label depends on the Excel UI language. The Czech form
                        ' is tried first and the English one used if that fails.
                        mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Pohlaví").CurrentPage = "(Vše)"
                    Catch
                        mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Pohlaví").CurrentPage = "(All)"
                    End Try
                    mujbook.Sheets("Statistika").Range("A3").select()


                Case 21
                    ' Setting ShowDetail on a data cell creates a new sheet with the underlying
                    ' records and activates it, which is why ActiveSheet is renamed next.
                    mujbook.Sheets("Statistika").Range("B5").ShowDetail = True
                    mujbook.activesheet.Name = "Distribuce"

      
            End Select

        Catch ex As Exception

        End Try

    End Sub
End Module
