''' <summary>
''' Grades a workbook against numbered exercise tasks. Kontrola16 takes a task number and a
''' late-bound workbook object, then inspects sheets, the first pivot table on sheet "Statistika",
''' cell values, number formats and charts. It returns "Ano" when the checked state matches. The
''' result starts as an empty string and becomes "Ano" only when a case's whole condition holds;
''' unknown task numbers return DefiniceExcel.chyba. Any exception raised while reading the workbook
''' is swallowed, so a missing sheet, pivot table or field yields the empty string. The module keeps
''' no fields, so calls are independent and tasks may be checked in any order.
''' </summary>
Module KontrolaLekce16
    ''' <summary>
    ''' mujbook is typed Object, so every member access is late bound at run time, and names such as
    ''' pivottables and PivotTables resolve the same regardless of case. There are three outcomes:
    ''' "Ano" on a match, the empty string on a mismatch or any error, and DefiniceExcel.chyba for a
    ''' task number outside 1 to 21.
    ''' </summary>
    Public Function Kontrola16(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String

        ' This is the default result. Each case only ever assigns "Ano", so a false condition or a
        ' caught exception leaves this empty string as the return value.
        Kontrola16 = ""
        ' Loop counter, used only by task 13 to walk the shapes.
        Dim i As Integer

        ' The outer Try catches any failure from the workbook calls, such as a missing sheet, no
        ' pivot table, or an index past the end of a fields collection. Kontrola16 is assigned
        ' only after a whole condition evaluates, so an exception leaves it as "".
        Try
            ' Every case re-reads mujbook.Sheets("Statistika").PivotTables(1) rather than caching
            ' it, so each check sees the workbook's current state, and the first pivot table on
            ' that sheet is the one examined.
            Select Case CisloUkolu
                Case 1
                    ' The pivot's source text is compared literally against this R1C1 string, so
                    ' any other text fails, including a different end row or the same range
                    ' written another way.
                    If mujbook.Sheets("Statistika").pivottables(1).sourcedata = "Zaměstnanci!R3C2:R200C17" Then Kontrola16 = "Ano"
                Case 2

                    ' Expects a bare layout: one row field from "Pracoviště" and no page, column
                    ' or data fields. VB.NET And does not short-circuit, so RowFields(1) is read
                    ' even when RowFields.count is 0. That read raises and lands in the outer
                    ' Catch, giving the same "" as a false condition.
                    If mujbook.Sheets("Statistika").PivotTables(1).PageFields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" Then Kontrola16 = "Ano"
                Case 3

                    ' Same row layout as task 2, plus exactly one data field over "Plat" with
                    ' function code -4157. Tasks 3 to 20 differ mainly in which function code they
                    ' require (-4157, -4106 or -4112) and which fields sit in the row, column or
                    ' page areas.
                    If mujbook.Sheets("Statistika").PivotTables(1).PageFields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4157 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" Then Kontrola16 = "Ano"
                Case 4
                    ' Needs two row fields. Their order in the RowFields collection is not fixed,
                    ' but their position property is. And binds tighter than Or, so each
                    ' parenthesised group reads (Stav at position 2) Or (Pracoviště at position
                    ' 1). Example: if RowFields(1) is Pracoviště with position 1 and RowFields(2)
                    ' is Stav with position 2, both groups are true. Swapping the positions makes
                    ' both groups false.
                    If mujbook.Sheets("Statistika").PivotTables(1).pagefields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 2 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 0 And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Stav" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 1) And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Stav" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 1) And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4157 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" Then Kontrola16 = "Ano"

                Case 5
                    ' Moves "Stav" from a second row field to the single column field, keeping
                    ' function code -4157 on "Plat".
                    If mujbook.Sheets("Statistika").PivotTables(1).pagefields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields(1).sourcename = "Stav" And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4157 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" Then Kontrola16 = "Ano"


                Case 6
                    ' Same field layout as task 5, but the data field must use function code
                    ' -4106.
                    If mujbook.Sheets("Statistika").PivotTables(1).pagefields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields(1).sourcename = "Stav" And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4106 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" Then Kontrola16 = "Ano"

                Case 7
                    ' Precedence makes this NumberFormat = "#,##0 [$Kč-405]" Or (NumberFormatLocal
                    ' has "Kč" after index 0 And NumberFormat = "#,##0 $"). LastIndexOf is called
                    ' late bound on the returned string, so "Kč" at index 0 does not count. For
                    ' example, the local format "#,##0 Kč" has it at index 6 and passes when the
                    ' other format is "#,##0 $".
                    If mujbook.Sheets("Statistika").Range("B5:H9").NumberFormat = "#,##0 [$Kč-405]" Or mujbook.Sheets("Statistika").Range("B5:H9").NumberFormatLocal.LastIndexOf("Kč") > 0 And mujbook.Sheets("Statistika").Range("B5:H9").NumberFormat = "#,##0 $" Then Kontrola16 = "Ano"

                Case 8
                    ' Needs a single row field "Pracoviště", no column field, and function code
                    ' -4106 on "Plat".
                    If mujbook.Sheets("Statistika").PivotTables(1).pagefields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4106 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" Then Kontrola16 = "Ano"

                Case 9
                    ' Like task 6, but the column field must be "Pohlaví" instead of "Stav".
                    If mujbook.Sheets("Statistika").PivotTables(1).pagefields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields(1).sourcename = "Pohlaví" And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4106 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" Then Kontrola16 = "Ano"

                Case 10
                    ' Task 9 layout, with function code -4112 on the data field.
                    If mujbook.Sheets("Statistika").PivotTables(1).pagefields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields(1).sourcename = "Pohlaví" And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4112 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" Then Kontrola16 = "Ano"

                Case 11
                    ' Either of the two integer formats on B5:D9 passes; a format with decimals
                    ' fails both comparisons.
                    If mujbook.Sheets("Statistika").Range("B5:D9").NumberFormat = "#,##0" Or mujbook.Sheets("Statistika").Range("B5:D9").NumberFormat = "0" Then Kontrola16 = "Ano"

                Case 12
                    ' Compares only the pivot's style name; the field layout is not checked here.
                    If mujbook.Sheets("Statistika").PivotTables(1).TableStyle2.Name = "PivotStyleMedium2" Then Kontrola16 = "Ano"

                Case 13
                    ' Shapes.count is evaluated once when the loop starts. The result latches:
                    ' once any shape matches, "Ano" stays even if later shapes do not match.
                    For i = 1 To mujbook.Sheets("Statistika").Shapes.count
                        Try
                            ' A shape without a readable chart or pivot layout raises here, and
                            ' the inner empty Catch skips it, so the loop continues instead of
                            ' ending in the outer Catch. A match needs a chart whose pivot table
                            ' has the same name as PivotTables(1) and whose chart type code is
                            ' -4102.
                            If mujbook.Sheets("Statistika").Shapes(i).chart.PivotLayout.PivotTable.Name = mujbook.Sheets("Statistika").PivotTables(1).name And mujbook.Sheets("Statistika").Shapes(i).chart.ChartType = -4102 Then Kontrola16 = "Ano"
                        Catch
                        End Try
                    Next

                Case 14
                    ' Task 10 layout plus a fixed item order in column A. Cells A5 to A8 must read
                    ' Prodej, Distribuce, Marketing and Nákup in that order, so any other ordering
                    ' of the row items fails.
                    If mujbook.Sheets("Statistika").PivotTables(1).pagefields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields(1).sourcename = "Pohlaví" And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4112 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" And _
                    mujbook.Sheets("Statistika").Range("A5").value = "Prodej" And mujbook.Sheets("Statistika").Range("A6").value = "Distribuce" And mujbook.Sheets("Statistika").Range("A7").value = "Marketing" And mujbook.Sheets("Statistika").Range("A8").value = "Nákup" Then Kontrola16 = "Ano"

                Case 15
                    ' Adds "Celé_jméno" as a second row field at position 2, under "Pracoviště" at
                    ' position 1, with "Pohlaví" on columns. A6 must still read "Distribuce", and
                    ' its ShowDetail must be True.
                    If mujbook.Sheets("Statistika").PivotTables(1).pagefields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 2 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields(1).sourcename = "Pohlaví" And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4112 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" And _
                    mujbook.Sheets("Statistika").Range("A6").value = "Distribuce" And mujbook.Sheets("Statistika").Range("A6").showdetail = True And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Celé_jméno" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 1) And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Celé_jméno" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 1) Then Kontrola16 = "Ano"

                Case 16
                    ' Identical to task 15 except that A6's ShowDetail must be False. Tasks 15 and
                    ' 16 therefore cannot both pass on the same workbook state.
                    If mujbook.Sheets("Statistika").PivotTables(1).pagefields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 2 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields(1).sourcename = "Pohlaví" And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4112 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" And _
                    mujbook.Sheets("Statistika").Range("A6").value = "Distribuce" And mujbook.Sheets("Statistika").Range("A6").showdetail = False And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Celé_jméno" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 1) And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Celé_jméno" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 1) Then Kontrola16 = "Ano"

                Case 17
                    ' "Pohlaví" moves from the column area to the single page field, so there must
                    ' now be no column fields. The row layout and data field match task 16, but A6
                    ' is not checked.
                    If mujbook.Sheets("Statistika").PivotTables(1).pagefields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 2 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).pagefields(1).sourcename = "Pohlaví" And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4112 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Celé_jméno" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 1) And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Celé_jméno" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 1) Then Kontrola16 = "Ano"

                Case 18
                    ' Task 17 plus the page field's current selection, read through
                    ' PivotFields("Pohlaví").CurrentPage.Name, which must be exactly "žena".
                    If mujbook.Sheets("Statistika").PivotTables(1).pagefields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 2 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).pagefields(1).sourcename = "Pohlaví" And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4112 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Celé_jméno" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 1) And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Celé_jméno" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 1) And _
                    mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Pohlaví").CurrentPage.Name = "žena" Then Kontrola16 = "Ano"

                Case 19
                    ' Task 18 plus checks across two sheets. Cell K4 on "Zaměstnanci" must hold
                    ' "Prodej", and cells B6 and B7 on "Statistika" must hold 13 and 20.
                    If mujbook.Sheets("Statistika").PivotTables(1).pagefields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 2 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).pagefields(1).sourcename = "Pohlaví" And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4112 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Celé_jméno" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 1) And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Celé_jméno" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 1) And _
                    mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Pohlaví").CurrentPage.Name = "žena" And _
                    mujbook.Sheets("Zaměstnanci").Range("K4").value = "Prodej" And mujbook.Sheets("Statistika").Range("B6").value = 13 And mujbook.Sheets("Statistika").Range("B7").value = 20 Then Kontrola16 = "Ano"

                Case 20
                    ' Task 17 layout with CurrentPage.Name equal to either "(Vše)" or "(All)";
                    ' either label passes.
                    If mujbook.Sheets("Statistika").PivotTables(1).pagefields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).RowFields.count = 2 And mujbook.Sheets("Statistika").PivotTables(1).ColumnFields.count = 0 And mujbook.Sheets("Statistika").PivotTables(1).pagefields(1).sourcename = "Pohlaví" And _
                    mujbook.Sheets("Statistika").PivotTables(1).datafields.count = 1 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).function = -4112 And mujbook.Sheets("Statistika").PivotTables(1).datafields(1).sourcename = "Plat" And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Celé_jméno" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(1).position = 1) And _
                    (mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Celé_jméno" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 2 Or mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).sourcename = "Pracoviště" And mujbook.Sheets("Statistika").PivotTables(1).RowFields(2).position = 1) And _
                    (mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Pohlaví").CurrentPage.Name = "(Vše)" Or mujbook.Sheets("Statistika").PivotTables(1).PivotFields("Pohlaví").CurrentPage.Name = "(All)") Then Kontrola16 = "Ano"

                Case 21
                    ' Checks a different sheet, "Distribuce". J1 must hold "Pracoviště", and both
                    ' J2 and J30 must hold "Distribuce". Only these three cells are read, not the
                    ' rows between them.
                    If mujbook.Sheets("Distribuce").Range("J1").value = "Pracoviště" And mujbook.Sheets("Distribuce").Range("J2").value = "Distribuce" And mujbook.Sheets("Distribuce").Range("J30").value = "Distribuce" Then Kontrola16 = "Ano"
                Case Else
                    ' Any task number outside 1 to 21 lands here and returns DefiniceExcel.chyba
                    ' instead of "" or "Ano".
                    Kontrola16 = DefiniceExcel.chyba

            End Select
        Catch
        End Try
    End Function

End Module
