Module ProvedLekci8
    ''' <summary>
    ''' Carries out lesson step CisloUkolu on the sheets "Kalkulace" and "Hrací kostka" of the
    ''' late-bound mujbook. Formulas are written with English function names. Numbers outside 1 to
    ''' 17 do nothing.
    ''' </summary>
    Public Sub Proved8(ByVal CisloUkolu As Integer, ByVal mujbook As Object)
        Dim i As Integer
        ' Any error, such as a missing sheet, is swallowed; steps already done stay applied. The
        ' closing Select fails when the sheet is not the active one, and is skipped.
        Try
            Select Case CisloUkolu
                Case 1
                    mujbook.Sheets("Kalkulace").Range("H2").Formula = "=TODAY()"
                    mujbook.Sheets("Kalkulace").Range("H2").Select()
                Case 2
                    mujbook.Sheets("Kalkulace").Range("H3").Formula = "=NOW()"
                    mujbook.Sheets("Kalkulace").Range("H3").Select()
                Case 3
                    mujbook.Sheets("Kalkulace").Range("D14").Formula = "=AVERAGE(D5:D11)"
                    mujbook.Sheets("Kalkulace").Range("D14").Select()
                Case 4
                    mujbook.Sheets("Kalkulace").Range("D16").Formula = "=MAX(D5:D11)"
                    mujbook.Sheets("Kalkulace").Range("D16").Select()
                Case 5
                    ' Each row rounds its own D cell to whole numbers.
                    For i = 5 To 11
                        mujbook.Sheets("Kalkulace").Range("E" & i).Formula = "=ROUND(D" & i & ",0)"
                    Next
                    mujbook.Sheets("Kalkulace").Range("E5:E11").Select()
                Case 6
                    mujbook.Sheets("Kalkulace").Range("D12").Formula = "=SUM(D5:D11)"
                    mujbook.Sheets("Kalkulace").Range("E12").Formula = "=SUM(E5:E11)"
                    mujbook.Sheets("Kalkulace").Range("D12:E12").Select()
                Case 7
                    ' -3 rounds to thousands.
                    For i = 5 To 11
                        mujbook.Sheets("Kalkulace").Range("H" & i).Formula = "=ROUND(G" & i & ",-3)"
                    Next
                    mujbook.Sheets("Kalkulace").Range("H5:H11").Select()
                Case 8
                    For i = 5 To 11
                        mujbook.Sheets("Kalkulace").Range("I" & i).Formula = "=IF(G" & i & ">0,""ZISK"",""ZTRÁTA"")"
                    Next
                    mujbook.Sheets("Kalkulace").Range("I5:I11").Select()
                Case 9
                    ' -2 rounds the total to hundreds.
                    mujbook.Sheets("Kalkulace").Range("G12").Formula = "=ROUND(SUM(G5:G11),-2)"
                    mujbook.Sheets("Kalkulace").Range("G12").Select()
                Case 10
                    mujbook.Sheets("Kalkulace").Range("F14").Formula = "=SUM(F5:F11)"
                    mujbook.Sheets("Kalkulace").Range("F14").Select()
                Case 11
                    mujbook.Sheets("Kalkulace").Range("F16").Formula = "=AVERAGE(F5:F11)"
                    mujbook.Sheets("Kalkulace").Range("F16").Select()
                Case 12
                    ' The final 0 makes VLOOKUP require an exact match of D34.
                    mujbook.Sheets("Kalkulace").Range("D36").Formula = "=VLOOKUP(D34,C5:D11,2,0)"
                    mujbook.Sheets("Kalkulace").Range("D36").Select()
                Case 13
                    mujbook.Sheets("Kalkulace").Range("D34").Value = "cola"
                    mujbook.Sheets("Kalkulace").Range("D34").Select()
                Case 14
                    mujbook.Sheets("Hrací kostka").Select()
                Case 15
                    mujbook.Sheets("Hrací kostka").Range("F4").Formula = "=RAND()"
                    mujbook.Sheets("Hrací kostka").Range("F4").Select()
                Case 16
                    mujbook.Sheets("Hrací kostka").Range("F6").Formula = "=F4*5+1"
                    mujbook.Sheets("Hrací kostka").Range("F6").Select()
                Case 17
                    mujbook.Sheets("Hrací kostka").Range("C9").Formula = "=ROUND(F6,0)"
                    mujbook.Sheets("Hrací kostka").Range("C9").Select()
            End Select
        Catch
        End Try
    End Sub
End Module
