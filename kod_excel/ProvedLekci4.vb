''' <summary>
''' Performs one numbered step of a spreadsheet exercise on a late-bound workbook object. Each step
''' number writes a formula, value or layout change into the "Vzorce" or "Kalkulace" sheet, then
''' selects the affected cell or range so it is shown. Some steps rewrite the formula of the step
''' before them before extending it, as step 8 does for G5. Any error jumps to the end and the
''' procedure returns without a message.
''' </summary>
Module ProvedLekci4
    Sub Proved4(ByVal CisloUkolu As Integer, ByVal mujbook As Object)
        ' Any failure, for example a sheet name the workbook lacks, skips the remaining statements
        ' of the step silently.
        On Error GoTo ua
        Select Case CisloUkolu
            Case 1
                mujbook.Sheets("Vzorce").Range("D4").Formula = "=H4"
                mujbook.Sheets("Vzorce").Range("D4").select()
            Case 2
                mujbook.Sheets("Vzorce").Range("H4").value = 30
                mujbook.Sheets("Vzorce").Range("H4").select()
            Case 3
                ' D4 refers to H4 (steps 1 and 2), so with H4 = 30 this cell gives 30 + D6.
                mujbook.Sheets("Vzorce").Range("d8").formula = "=D4+D6"
                mujbook.Sheets("Vzorce").Range("D8").select()
            Case 4
                mujbook.Sheets("Vzorce").Range("d8").formula = "=D4+D6"
                mujbook.Sheets("Vzorce").Range("D8").select()
            Case 5
                mujbook.Sheets("Vzorce").Range("d12").formula = "=D8-D10"
                mujbook.Sheets("Vzorce").Range("D12").select()
            Case 6
                mujbook.Sheets("Kalkulace").Select()
            Case 7
                mujbook.Sheets("Kalkulace").Range("G5").formula = "=D5*E5"
                mujbook.Sheets("Kalkulace").Range("G5").select()
            Case 8
                mujbook.Sheets("Kalkulace").Range("G5").formula = "=D5*E5"
                ' AutoFill copies the relative formula down, so G6 becomes =D6*E6 and so on to
                ' G24.
                mujbook.Sheets("Kalkulace").Range("g5").AutoFill(Destination:=mujbook.Sheets("Kalkulace").Range("G5:G24"))

                ' Clears G25, the row just below the filled block, leaving that row empty.
                mujbook.Sheets("Kalkulace").Range("G25").value = ""
                mujbook.Sheets("Kalkulace").Range("G5:G24").select()
            Case 9
                mujbook.Sheets("Kalkulace").Range("i5").Formula = "=H5*0.21"
                mujbook.Sheets("Kalkulace").Range("I5").select()

            Case 10
                mujbook.Sheets("Kalkulace").Range("i5").Formula = "=H5*0.21"
                mujbook.Sheets("Kalkulace").Range("i5").AutoFill(Destination:=mujbook.Sheets("Kalkulace").Range("i5:i24"))

                mujbook.Sheets("Kalkulace").Range("i25").Value = ""
                mujbook.Sheets("Kalkulace").Range("I5:I24").select()
            Case 11
                ' L5 and M5 show operator precedence: with H5 = 100, L5 gives 1 + 21 = 22 while M5
                ' gives 121.
                mujbook.Sheets("Kalkulace").range("l5").formula = "=1+0.21*H5"
                mujbook.Sheets("Kalkulace").range("m5").formula = "=(1+0.21)*H5"
                mujbook.Sheets("Kalkulace").Range("M5").select()
            Case 12
                mujbook.Sheets("Kalkulace").range("m5").formula = "=(1+0.21)*H5"
                mujbook.Sheets("Kalkulace").range("l5").value = ""
                ' Cut moves the parenthesised formula into L5 and keeps its reference to H5
                ' unchanged.
                mujbook.Sheets("Kalkulace").range("m5").Cut(Destination:=mujbook.Sheets("Kalkulace").Range("L5"))

                ' Ends cut mode so the moved range is no longer marked.
                mujbook.application.CutCopyMode = False
                mujbook.Sheets("Kalkulace").Range("L5").select()
            Case 13
                ' The doubled quotes make a text literal, so with D24 = 50 the cell shows "50
                ' litrů".
                mujbook.Sheets("Kalkulace").range("G27").Formula = "=D24&"" litrů"""
                mujbook.Sheets("Kalkulace").Range("G27").select()
            Case 14
                mujbook.Sheets("Kalkulace").columns("N").EntireColumn.AutoFit()
                mujbook.Sheets("Kalkulace").columns("N").select()
            Case 15
                mujbook.Sheets("Kalkulace").range("e24").value = "sud"
                mujbook.Sheets("Kalkulace").Range("E24").select()
            Case 16
                mujbook.Sheets("Kalkulace").Range("J25").Formula = "=SUM(J5:J24)"
                mujbook.Sheets("Kalkulace").Range("J25").select()
            Case 17
                mujbook.Sheets("Kalkulace").Range("L5").formula = "=(1+0.21)*H5"
                mujbook.Sheets("Kalkulace").Range("L5").AutoFill(Destination:=mujbook.Sheets("Kalkulace").Range("L5:L24"))
                mujbook.Sheets("Kalkulace").Range("L25").value = ""
                mujbook.Sheets("Kalkulace").Range("L5:L24").select()
            Case 18
                ' Totals the twenty data rows 5 to 24 into row 25.
                mujbook.Sheets("Kalkulace").Range("K25").Formula = "=SUM(K5:K24)"
                mujbook.Sheets("Kalkulace").Range("L25").Formula = "=SUM(L5:L24)"
                mujbook.Sheets("Kalkulace").Range("K25:L25").select()
        End Select
ua:
    End Sub

End Module
