''' <summary>
''' Carries out one numbered step of a PowerPoint exercise on a late-bound presentation object,
''' chosen by the step number. Steps 1–13 build and format a two-column table on slide 4, and steps
''' 14–22 edit the existing table and layout on slide 3. Step 23 applies a theme, step 24 adds an
''' animation and step 25 starts the slide show. Most steps assume earlier steps have already shaped
''' the slides, for example that shape 2 on slide 4 is a table from step 3. Most steps end by moving
''' to the edited slide through Funkce.prejdi_na_snimek.
''' </summary>
Module ProvedLekci9
Public Sub Proved9(ByVal CisloUkolu As Integer, ByVal mojepres As Object)
    ' Any exception in any step is caught by the empty outer Catch, so a failing step just ends
    ' the call with no message and leaves whatever changes it made before the error. Step numbers
    ' outside 1–25 do nothing.
    Try
        Select Case CisloUkolu
            Case 1
                ' The slide is added only when the presentation has exactly three slides, so
                ' repeating the step does not insert a second slide 4.
                If mojepres.slides.count = 3 Then
                    mojepres.Slides.Add(Index:=4, Layout:=ppLayoutObject)
                End If
                Funkce.prejdi_na_snimek(4, mojepres)
            Case 2
                mojepres.Slides(4).Shapes(1).TextFrame.TextRange.Text = "Nabídka"
                Funkce.prejdi_na_snimek(4, mojepres)
            Case 3
                Dim KontrolaRadkyTabulky As Integer
                Try
                    ' If reading Rows.Count on shape 2 throws, the Catch swaps that shape for a
                    ' 2×2 table at the same left, top and width.
                    KontrolaRadkyTabulky = mojepres.Slides(4).Shapes(2).Rows.Count
                Catch
                    Dim xL As [Object]
                    Dim objekt_left, objekt_top, objekt_width As Object
                    ' Position and width are read before the Delete, because afterwards Shapes(2)
                    ' no longer refers to this shape.
                    xL = mojepres.Slides(4).Shapes(2)
                    objekt_left = xL.[Left]
                    objekt_top = xL.Top
                    objekt_width = xL.Width

                    xL = Nothing
                    ' smaz objekt
                    mojepres.Slides(4).Shapes(2).Delete()
                    mojepres.Slides(4).Shapes.AddTable(2, 2, objekt_left, objekt_top, objekt_width)
                End Try

                Funkce.prejdi_na_snimek(4, mojepres)
            Case 4
                ' Nastaveni nadpisu snímku
                mojepres.Slides(4).Shapes(2).Table.Cell(1, 1).Shape.TextFrame.TextRange.Text = "Cenová kalkulace"
                Funkce.prejdi_na_snimek(4, mojepres)
            Case 5
                ' Tabulku je potřeba mít začátek nastaven na 
                ' levý okraj - styl BASIC
                ' Spojení prvních dvou buněk tabulky
                mojepres.Slides(4).Shapes(2).Table.Cell(1, 1).Merge(mojepres.Slides(4).Shapes(2).Table.Cell(1, 2))
                Funkce.prejdi_na_snimek(4, mojepres)
            Case 6
                ' Nastaveni vysky prvniho radku tabulky
                mojepres.Slides(4).Shapes(2).Table.Rows(1).Height = 60
                ' The height is read after row 1 is set, so the stored value includes the new row
                ' height.
                KontrolaLekce9.TableHeight = mojepres.Slides(4).Shapes(2).Height
                Funkce.prejdi_na_snimek(4, mojepres)
            Case 7
                Dim KontrolaVyskyTabulky As Decimal
                ' Half the current table height goes to each row. For example, a 120-point table
                ' gives both rows a height of 60.
                KontrolaVyskyTabulky = mojepres.Slides(4).Shapes(2).Height / 2
                ' Zmenit vysku prvniho radku tabulky
                mojepres.Slides(4).Shapes(2).Table.Rows(1).Height = KontrolaVyskyTabulky
                ' Tabulku je potřeba mít začátek nastaven na 
                ' levý okraj - styl BASIC
                ' Zmenit vysku druheho radku tabulky
                mojepres.Slides(4).Shapes(2).Table.Rows(2).Height = KontrolaVyskyTabulky
                Funkce.prejdi_na_snimek(4, mojepres)
            Case 8
                ' Vycentrování hodnoty vedle text (spojí se první buňky do
                ' jedné v tabulce)

                mojepres.Slides(4).Shapes(2).Table.Cell(1, 1).Shape.TextFrame.TextRange.ParagraphFormat.Alignment = 2
                Funkce.prejdi_na_snimek(4, mojepres)
            Case 9
                mojepres.Slides(4).Shapes(2).Table.Cell(1, 1).Shape.TextFrame.VerticalAnchor = 3
                Funkce.prejdi_na_snimek(4, mojepres)
            Case 10
                ' Meni vysku zahlavi, protože v tabulce není obsazena první
                ' buňka. Pokud je, tak vyšku lze meni pomocí Table.Rows(1).Height
                mojepres.Slides(4).Shapes(2).Table.Rows(1).Height = mojepres.Slides(4).Shapes(2).Table.cell(1, 1).Shape.TextFrame.TextRange.BoundHeight
                Funkce.prejdi_na_snimek(4, mojepres)
            Case 11
                ' Nastaveni textu do buněk první tabulky
                mojepres.Slides(4).Shapes(2).Table.Cell(2, 1).Shape.TextFrame.TextRange.Text = "Cena za nabízené zboží"
                mojepres.Slides(4).Shapes(2).Table.Cell(2, 2).Shape.TextFrame.TextRange.Text = "100 000,- Kč"
                Funkce.prejdi_na_snimek(4, mojepres)
            Case 12
                ' Automaticky nastavit šířku sloupců
                For i As Integer = 1 To mojepres.Slides(4).Shapes(2).Table.columns.count
                    Dim sirka_sloupce As Integer = 0

                    For rows As Integer = 2 To mojepres.Slides(4).Shapes(2).Table.Rows.Count
                        Dim sirka_radek As Integer = 0
                        For row As Integer = 1 To mojepres.Slides(4).shapes(2).Table.Cell(rows, i).Shape.TextFrame.TextRange.lines.count
                            sirka_radek = sirka_radek + mojepres.Slides(4).Shapes(2).Table.Cell(rows, i).Shape.TextFrame.TextRange.lines(row).BoundWidth
                        Next row
                        sirka_radek = Math.Max(sirka_radek, mojepres.Slides(4).Shapes(2).Table.Cell(rows, i).Shape.TextFrame.TextRange.BoundWidth)
                        If sirka_sloupce < sirka_radek Then sirka_sloupce = sirka_radek
                    Next rows
                    mojepres.Slides(4).Shapes(2).Table.columns(i).width = sirka_sloupce + 15
                Next i

                ' Nastavit vysku řádků
                For i As Integer = 1 To mojepres.Slides(4).Shapes(2).Table.Rows.Count
                    ' Each row's height comes from the text height of its first-column cell only.
                    mojepres.slides(4).Shapes(2).Table.rows(i).height = mojepres.Slides(4).Shapes(2).Table.Cell(i, 1).Shape.TextFrame.TextRange.BoundHeight
                Next i
                Funkce.prejdi_na_snimek(4, mojepres)
            Case 13
                ' Nastaveni pozice tabulky
                mojepres.Slides(4).Shapes(2).Left = Funkce.najdi_stred_x(4, 2, 0, mojepres)
                mojepres.Slides(4).Shapes(2).Top = Funkce.najdi_stred_y(4, 2, 0, mojepres)
                Funkce.prejdi_na_snimek(4, mojepres)
            Case 14
                Funkce.prejdi_na_snimek(3, mojepres)
            Case 15
                ' Column 4 is removed only when the table has exactly five columns, so running the
                ' step again does not delete another column.
                If mojepres.Slides(3).Shapes(2).Table.Columns.count = 5 Then mojepres.Slides(3).Shapes(2).Table.Columns(4).Delete()
                ' Odstraneni sloupce
                Funkce.prejdi_na_snimek(3, mojepres)
            Case 16
                ' Nastaveni pisma na tabulce 2 - velikost 20
                Dim xf As [Object]
                ' The table object is held in xf and released after the loop. Every cell of every
                ' row gets font size 20.
                xf = mojepres.Slides(3).Shapes(2).Table
                For i As Integer = 1 To xf.Rows.Count
                    For j As Integer = 1 To xf.Rows(i).Cells.Count
                        With xf.Rows(i).Cells(j).Shape.TextFrame.TextRange.Font
                            .Size = 20
                        End With
                    Next j
                Next i
                xf = Nothing
                Funkce.prejdi_na_snimek(3, mojepres)
            Case 17
                ' Automaticky nastavit šířku sloupců
                For i As Integer = 1 To mojepres.Slides(3).Shapes(2).Table.columns.count
                    Dim sirka_sloupce As Integer = 0

                    For rows As Integer = 1 To mojepres.Slides(3).Shapes(2).Table.Rows.Count
                        Dim sirka_radek As Integer = 0
                        For row As Integer = 1 To mojepres.Slides(3).shapes(2).Table.Cell(rows, i).Shape.TextFrame.TextRange.lines.count
                            sirka_radek = sirka_radek + mojepres.Slides(3).Shapes(2).Table.Cell(rows, i).Shape.TextFrame.TextRange.lines(row).BoundWidth
                        Next row
                        sirka_radek = Math.Max(sirka_radek, mojepres.Slides(3).Shapes(2).Table.Cell(rows, i).Shape.TextFrame.TextRange.BoundWidth)
                        If sirka_sloupce < sirka_radek Then sirka_sloupce = sirka_radek
                    Next rows
                    mojepres.Slides(3).Shapes(2).Table.columns(i).width = sirka_sloupce + 15
                Next i

                Funkce.prejdi_na_snimek(3, mojepres)

            Case 18
                ' Zarovnání na střed
                Dim xF As [Object]
                xF = mojepres.Slides(3).Shapes(2).Table
                ' Only the cells of the first row are aligned.
                For j As Integer = 1 To xF.Rows(1).Cells.Count
                    With xF.Cell(1, j).Shape.TextFrame.TextRange.ParagraphFormat
                        .Alignment = 2
                    End With
                Next j
                xF = Nothing
                Funkce.prejdi_na_snimek(3, mojepres)
            Case 19
                ' Aplikování vzoru tabulky
                mojepres.Slides(3).Shapes(2).Table.ApplyStyle("{D113A9D2-9D6B-4929-AA2D-F23B5EE8CBE7}")
                Funkce.prejdi_na_snimek(3, mojepres)
            Case 20
                ' Nastavení zarovnání tabulky a odstranění ohraničení
                Funkce.prejdi_na_snimek(3, mojepres)
                mojepres.application.CommandBars.FindControl(ID:=1724).ListIndex = 2
                mojepres.application.CommandBars.FindControl(ID:=2622).ListIndex = 4
                mojepres.application.CommandBars.FindControl(ID:=2059).Execute()
                mojepres.Slides(3).Shapes(2).Select()
                mojepres.application.CommandBars.FindControl(ID:=1704).Execute()
            Case 21
                ' Tónování prázdných buněk
                For i As Integer = 1 To mojepres.Slides(3).Shapes(2).Table.Rows(1).Cells.count
                    mojepres.Slides(3).Shapes(2).Table.Rows(1).Cells(i).Shape.Fill.ForeColor.SchemeColor = 5
                Next i
                Funkce.prejdi_na_snimek(3, mojepres)
            Case 22
                ' Změna rozložení snímku
                mojepres.Slides(3).Layout = ppLayoutObject
                Funkce.prejdi_na_snimek(3, mojepres)
            Case 23
                ' The theme file is loaded from DefinicePowerPoint.service_path. This step does
                ' not navigate to a slide.
                mojepres.ApplyTemplate(FileName:=DefinicePowerPoint.service_path + "\Flow.thmx")
            Case 24
                ' Nastavení přechodu on click
                ' Vše deaktivovat
                Funkce.OdstranVsechnyAnimace(mojepres, 3)
                mojepres.Slides(3).TimeLine.MainSequence.AddEffect(mojepres.Slides(3).Shapes(2), 2).EffectParameters.direction = 4
                Funkce.prejdi_na_snimek(3, mojepres)
            Case 25
                ' The slide show is started only when Funkce.zjisti_zda_bezi_prezentace reports
                ' that no show is already running.
                If Funkce.zjisti_zda_bezi_prezentace(mojepres) = False Then
                    mojepres.SlideShowSettings.Run()
                End If
        End Select
    Catch
    End Try
End Sub
End Module
