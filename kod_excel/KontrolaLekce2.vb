' Checks whether a numbered lesson task has been completed in an Excel workbook. It returns "Ano"
' when the "Produkty" sheet has the expected selection, fonts, colours, borders, column widths or
' cell content for that task number. One Select Case picks the check, and most checks read Excel
' properties through late binding on the passed workbook object. Several checks hand border and
' format comparisons to the _Funkce helpers. Any exception is caught and discarded, so a missing
' sheet, range or property leaves the result as the empty string.
Imports Microsoft.Office.Interop.Excel

Module KontrolaLekce2
    ''' <summary>
    ''' Because mujbook is typed Object, every member access below is late-bound, which requires
    ''' Option Strict Off. Task numbers not handled by a Case return DefiniceExcel.chyba.
    ''' </summary>
    Public Function Kontrola2(ByVal CisloUkolu As Integer, mujbook As Object) As String
        ' The empty string is what is returned whenever a check is false or throws before
        ' assigning "Ano".
        Kontrola2 = ""

        ' These are Object so each width keeps whatever type Excel returns and can be compared
        ' back after AutoFit.
        Dim width_c As Object
        Dim width_D As Object
        Dim width_E As Object
        Dim width_F As Object
        Dim width_G As Object
        Dim width_H As Object

        Dim l As Integer
        Dim a As Integer

        Try

        Select Case CisloUkolu

            Case 1
                ' Both conditions must hold: the active sheet name and the absolute address of the
                ' first window's selection. A larger, smaller or multi-area selection produces a
                ' different Address string and fails.
                If mujbook.ActiveSheet.name = "Produkty" And mujbook.Windows(1).RangeSelection.Address = "$B$4:$H$25" Then Kontrola2 = "Ano" : Exit Try

            Case 2
                ' A range whose cells use different fonts does not report a single font name, so
                ' this passes only when every cell in B4:H25 uses Tahoma.
                If mujbook.Sheets("Produkty").Range("b4:h25").font.name = "Tahoma" Then Kontrola2 = "Ano" : Exit Try

            Case 3
                If mujbook.Sheets("Produkty").Range("b4:h25").font.size = 10 Then Kontrola2 = "Ano" : Exit Try

            Case 4
                If mujbook.Sheets("Produkty").Range("b2").font.name = "Cambria" Then Kontrola2 = "Ano" : Exit Try

            Case 5
                ' Any size of 16 points or more passes, not just exactly 16.
                If mujbook.Sheets("Produkty").Range("b2").font.size >= 16 Then Kontrola2 = "Ano" : Exit Try

            Case 6
                If mujbook.Sheets("Produkty").Range("B2").font.bold = True And mujbook.Sheets("Produkty").Range("B2").font.italic = True Then Kontrola2 = "Ano" : Exit Try

            Case 7
                If mujbook.Sheets("Produkty").Range("B2").Font.ThemeColor = XlThemeColor.xlThemeColorAccent1 Then Kontrola2 = "Ano" : Exit Try

            Case 8
                If mujbook.Sheets("Produkty").Range("B4").Interior.ThemeColor = XlThemeColor.xlThemeColorAccent1 Then Kontrola2 = "Ano" : Exit Try

            Case 9
                If mujbook.Sheets("Produkty").Range("B4").Font.ThemeColor = XlThemeColor.xlThemeColorDark1 Then Kontrola2 = "Ano" : Exit Try

            Case 10
                If mujbook.Sheets("Produkty").Range("B4").font.bold = True Then Kontrola2 = "Ano" : Exit Try

            Case 11
                If _Funkce.ohraniceni_ok(mujbook.Sheets("Produkty"), "B4", XlLineStyle.xlContinuous, XlBorderWeight.xlThin) Then Kontrola2 = "Ano" : Exit Try

            Case 12
                ' This combines the checks of tasks 8, 9 and 11 and adds a format comparison of B4
                ' against C4:H4. VB's And evaluates every operand, so all four are read even if an
                ' early one is false.
                If mujbook.Sheets("Produkty").Range("B4").Interior.ThemeColor = XlThemeColor.xlThemeColorAccent1 And mujbook.Sheets("Produkty").Range("B4").Font.ThemeColor = XlThemeColor.xlThemeColorDark1 And _Funkce.ohraniceni_ok(mujbook.Sheets("Produkty"), "B4", XlLineStyle.xlContinuous, XlBorderWeight.xlThin) And _Funkce.porovnani_formatu(mujbook.Sheets("Produkty"), "B4", "C4:H4") Then Kontrola2 = "Ano" : Exit Try

            Case 13
                ' Widths are captured before AutoFit. If AutoFit then changes nothing, the columns
                ' were already at their fitted width.
                width_c = mujbook.Sheets("Produkty").Columns("C").ColumnWidth
                width_D = mujbook.Sheets("Produkty").Columns("D").ColumnWidth
                width_E = mujbook.Sheets("Produkty").Columns("E").ColumnWidth
                width_F = mujbook.Sheets("Produkty").Columns("F").ColumnWidth
                width_G = mujbook.Sheets("Produkty").Columns("G").ColumnWidth
                width_H = mujbook.Sheets("Produkty").Columns("H").ColumnWidth

                ' AutoFit alters the user's workbook, so the widths must be compared before they
                ' are restored below.
                mujbook.Sheets("Produkty").Columns("D:H").EntireColumn.AutoFit()

                If mujbook.Sheets("Produkty").Columns("C").ColumnWidth = width_c And mujbook.Sheets("Produkty").Columns("D").ColumnWidth = width_D And mujbook.Sheets("Produkty").Columns("E").ColumnWidth = width_E And mujbook.Sheets("Produkty").Columns("F").ColumnWidth = width_F And mujbook.Sheets("Produkty").Columns("G").ColumnWidth = width_G And mujbook.Sheets("Produkty").Columns("H").ColumnWidth = width_H Then Kontrola2 = "Ano"

                ' Each width that AutoFit changed is put back, so running the check leaves the
                ' sheet as the user left it.
                If mujbook.Sheets("Produkty").Columns("C").ColumnWidth <> width_c Then
                    mujbook.Sheets("Produkty").Columns("C").ColumnWidth = width_c
                End If

                If mujbook.Sheets("Produkty").Columns("D").ColumnWidth <> width_D Then
                    mujbook.Sheets("Produkty").Columns("D").ColumnWidth = width_D
                End If

                If mujbook.Sheets("Produkty").Columns("E").ColumnWidth <> width_E Then
                    mujbook.Sheets("Produkty").Columns("E").ColumnWidth = width_E
                End If

                If mujbook.Sheets("Produkty").Columns("F").ColumnWidth <> width_F Then
                    mujbook.Sheets("Produkty").Columns("F").ColumnWidth = width_F
                End If

                If mujbook.Sheets("Produkty").Columns("G").ColumnWidth <> width_G Then
                    mujbook.Sheets("Produkty").Columns("G").ColumnWidth = width_G
                End If

                If mujbook.Sheets("Produkty").Columns("H").ColumnWidth <> width_H Then
                    mujbook.Sheets("Produkty").Columns("H").ColumnWidth = width_H
                End If

            Case 14
                ' This is the same test as task 1, but the selection starts at row 5 and leaves
                ' out the header row.
                If mujbook.ActiveSheet.name = "Produkty" And mujbook.Windows(1).RangeSelection.Address = "$B$5:$H$25" Then Kontrola2 = "Ano" : Exit Try

            Case 15
                ' Only the four corners of B5:H25 and one interior cell, D12, are sampled rather
                ' than every cell.
                If _Funkce.ohraniceni_ok(mujbook.Sheets("Produkty"), "B5", XlLineStyle.xlContinuous, XlBorderWeight.xlThin) And _Funkce.ohraniceni_ok(mujbook.Sheets("Produkty"), "H5", XlLineStyle.xlContinuous, XlBorderWeight.xlThin) And _Funkce.ohraniceni_ok(mujbook.Sheets("Produkty"), "B25", XlLineStyle.xlContinuous, XlBorderWeight.xlThin) And _Funkce.ohraniceni_ok(mujbook.Sheets("Produkty"), "H25", XlLineStyle.xlContinuous, XlBorderWeight.xlThin) And _Funkce.ohraniceni_ok(mujbook.Sheets("Produkty"), "D12", XlLineStyle.xlContinuous, XlBorderWeight.xlThin) Then Kontrola2 = "Ano"

            Case 16
                If mujbook.ActiveSheet.name = "Produkty" And mujbook.Windows(1).RangeSelection.Address = "$B$4:$H$25" Then Kontrola2 = "Ano" : Exit Try

            Case 17
                ' The outer border of B4:H25 may be either medium or thick.
                If _Funkce.ohraniceni_ok(mujbook.Sheets("Produkty"), "B4:H25", XlLineStyle.xlContinuous, XlBorderWeight.xlMedium) Or _Funkce.ohraniceni_ok(mujbook.Sheets("Produkty"), "B4:H25", XlLineStyle.xlContinuous, XlBorderWeight.xlThick) Then Kontrola2 = "Ano"

            Case 18
                ' The left, middle and right cells of row 25 are sampled.
                If _Funkce.zadne_ohraniceni(mujbook.Sheets("Produkty"), "B25") And _Funkce.zadne_ohraniceni(mujbook.Sheets("Produkty"), "E25") And _Funkce.zadne_ohraniceni(mujbook.Sheets("Produkty"), "H25") Then Kontrola2 = "Ano"

            Case 19
                ' The parentheses group the two weight alternatives for H24's bottom edge, so the
                ' Or cannot bypass the B24 top-edge and line-style conditions.
                If mujbook.Sheets("Produkty").Range("B24").Borders.Item(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlContinuous And mujbook.Sheets("Produkty").Range("B24").Borders.Item(XlBordersIndex.xlEdgeTop).Weight = XlBorderWeight.xlThin And mujbook.Sheets("Produkty").Range("H24").Borders.Item(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlContinuous And (mujbook.Sheets("Produkty").Range("H24").Borders.Item(XlBordersIndex.xlEdgeBottom).Weight = XlBorderWeight.xlMedium Or mujbook.Sheets("Produkty").Range("H24").Borders.Item(XlBordersIndex.xlEdgeBottom).Weight = XlBorderWeight.xlThick) Then Kontrola2 = "Ano"

            Case 20
                ' The stored character must be "C" and the cell font Wingdings. What the cell
                ' displays is not checked.
                If mujbook.Sheets("Produkty").Range("B7").Font.Name = "Wingdings" And mujbook.Sheets("Produkty").Range("B7").Value = "C" Then Kontrola2 = "Ano"

            Case 21
                If mujbook.Sheets("Produkty").Range("B5").Font.Name = "Wingdings" And mujbook.Sheets("Produkty").Range("B5").Value = "M" Then Kontrola2 = "Ano"

            Case 22
                ' l is the length of B28's text. Characters(2, l - 1) covers position 2 to the
                ' end; for example, with l = 10 it spans characters 2 through 10.
                l = mujbook.Sheets("Produkty").Range("B28").Characters.Count

                ' The first character must be "(" in Wingdings, and the remaining text must be in
                ' some font other than Wingdings.
                If mujbook.Sheets("Produkty").Range("B28").Characters(1, 1).Font.Name = "Wingdings" And mujbook.Sheets("Produkty").Range("B28").Characters(2, l - 1).Font.Name <> "NULL" And mujbook.Sheets("Produkty").Range("B28").Characters(2, l - 1).Font.Name <> "Wingdings" And mujbook.Sheets("Produkty").Range("B28").Characters(1, 1).Text = "(" Then Kontrola2 = "Ano"

            Case 23
                ' a is the length of C25's text. Characters(a, 1) is the last character and
                ' Characters(a - 1, 1) the one before it. For a 4-character text, position 4 must
                ' be subscript and position 3 must not be.
                a = mujbook.Sheets("Produkty").Range("c25").Characters.Count

                If mujbook.Sheets("Produkty").Range("C25").Characters(a, 1).Font.Subscript = True And mujbook.Sheets("Produkty").Range("C25").Characters(a - 1, 1).Font.Subscript = False Then Kontrola2 = "Ano"

            Case 24
                ' The font size of C25 as a whole must be 8 points or less.
                If mujbook.Sheets("Produkty").Range("c25").font.size <= 8 Then Kontrola2 = "Ano"

            Case Else
                ' An unrecognised task number is reported with DefiniceExcel.chyba instead of the
                ' empty string.
                Kontrola2 = DefiniceExcel.chyba

        End Select

        Catch ex As Exception

        End Try

    End Function

End Module
