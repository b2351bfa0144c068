''' <summary>
''' Performs one numbered step of a spreadsheet exercise on the "Produkty" sheet of a workbook
''' passed in as a late-bound object, with the step picked by the task number. Each case edits
''' cells, rows or columns, and many then select the next cell for the user. Several cases first
''' check a cell's current text, so they act only when the sheet is in the state the earlier steps
''' leave it in. Task numbers outside 1 to 19 do nothing.
''' </summary>
Module ProvedLekci1
    Sub Proved1(ByVal CisloUkolu As Integer, ByVal mujbook As Object)
        Try
            Select Case CisloUkolu
                Case 1
                    mujbook.Sheets("Produkty").select()
                    mujbook.Sheets("Produkty").Range("c4").Select()
                Case 2
                    mujbook.Sheets("Produkty").Range("c4").Value = "Výrobek"
                    mujbook.Sheets("Produkty").Range("c5").Select()
                Case 3
                    mujbook.Sheets("Produkty").range("g5").Value = 33.6
                    mujbook.Sheets("Produkty").Range("g6").Select()
                Case 4
                    mujbook.Sheets("Produkty").range("b2").Value = "Sodovkárny a.s. - Produkty"
                    mujbook.Sheets("Produkty").Range("b3").Select()
                Case 5
                    mujbook.Sheets("Produkty").Columns("C").EntireColumn.AutoFit()
                Case 6
                    mujbook.Sheets("Produkty").Columns("D:H").EntireColumn.AutoFit()
                Case 7
                    If mujbook.Sheets("Produkty").range("C26").value = "limonáda sudová" Then
                        ' Cut with a destination moves the content, and turning off CutCopyMode
                        ' afterwards clears the pending-cut marquee.
                        mujbook.Sheets("Produkty").Range("C26").Cut(Destination:=mujbook.Sheets("Produkty").Range("C24"))
                        mujbook.Sheets("Produkty").Range("C24").Select()
                        mujbook.application.CutCopyMode = False
                    End If
                Case 8
                    If mujbook.Sheets("Produkty").range("C17").value = "sprint" Then
                        ' The value -4121 is Excel's shift-down direction, so "sprint" moves to
                        ' row 18 and row 17 becomes blank for task 9.
                        mujbook.Sheets("Produkty").Rows("17:17").Insert(Shift:=-4121)
                    End If
                Case 9
                    ' This depends on task 8 having run: the row now at 18 is copied into the
                    ' blank row 17, which keeps its formatting and values before the product name
                    ' is replaced.
                    mujbook.Sheets("Produkty").Rows("18:18").Copy()
                    mujbook.Sheets("Produkty").Rows("17:17").Select()
                    mujbook.Sheets("Produkty").Paste()
                    mujbook.Sheets("Produkty").range("c17").Value = "borůvka"
                    mujbook.application.CutCopyMode = False
                    mujbook.Sheets("Produkty").Range("C18").Select()
                Case 10
                    If mujbook.Sheets("Produkty").range("C24").value = "sprint" Then
                        ' The value -4162 shifts the rows below up, so everything from row 25
                        ' moves up by one.
                        mujbook.Sheets("Produkty").Rows("24:24").Delete(Shift:=-4162)
                    End If
                Case 11
                    ' ChrW(160) is a non-breaking space, which must match the header text exactly
                    ' for the check to pass.
                    If mujbook.Sheets("Produkty").range("g4").value = "Cena bez" & ChrW(160) & "DPH" Then
                        ' The value -4161 shifts columns right, so the old G header moves to H and
                        ' column G is free for the new heading.
                        mujbook.Sheets("Produkty").Columns("G:G").Insert(Shift:=-4161)
                        mujbook.Sheets("Produkty").Range("G4").Value = "Záruční doba"
                        mujbook.Sheets("Produkty").Range("G5").select()
                    End If
                Case 12
                    If mujbook.Sheets("Produkty").range("d5").value = "203-1" Then
                        ' The value -4159 shifts the columns that follow left by one.
                        mujbook.Sheets("Produkty").Columns("D:D").Delete(Shift:=-4159)
                    End If
                Case 13
                    mujbook.Sheets("Produkty").Columns("G:G").EntireColumn.Hidden = True
                Case 14
                    mujbook.Sheets("Produkty").Columns("G:G").EntireColumn.Hidden = False
                Case 15
                    ' Assigning one scalar to a multi-cell range writes it to every cell.
                    mujbook.Sheets("Produkty").Range("H6:H11").Value = 57.96
                    mujbook.Sheets("Produkty").Range("H6:H11").select()
                Case 16
                    mujbook.Sheets("Produkty").Range("F5:F24").Value = 6
                    mujbook.Sheets("Produkty").Range("F5:F24").select()
                Case 17
                    mujbook.Sheets("Produkty").Range("F5").Value = "6 měsíců"
                    mujbook.Sheets("Produkty").Range("F5").AutoFill(Destination:=mujbook.Sheets("Produkty").Range("F5:F24"), Type:=0)
                    mujbook.Sheets("Produkty").Range("F5:F24").select()
                Case 18
                    mujbook.Sheets("Produkty").Range("F5:F24").Value = "6 měsíců"
                    mujbook.Sheets("Produkty").Range("F5:F24").select()
                Case 19
                    mujbook.Sheets("Produkty").range("B5").value = 1
                    ' Type 2 is a series fill, so 1 in B5 becomes 1 to 20 down to B24.
                    mujbook.Sheets("Produkty").Range("B5").AutoFill(Destination:=mujbook.Sheets("Produkty").Range("B5:B24"), Type:=2)
                    mujbook.Sheets("Produkty").Range("B5:B24").select()

            End Select
        Catch ex As Exception
        End Try
    End Sub
End Module
