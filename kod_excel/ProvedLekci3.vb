Module ProvedLekci3
    ''' <summary>
    ''' Applies one formatting step, chosen by CisloUkolu, to the "Kalkulace" sheet of the workbook
    ''' passed in. Calls on mujbook are late-bound, so member names are resolved only at run time.
    ''' Numbers outside 1 to 19 match no case and change nothing. Most cases end by selecting the
    ''' range they changed.
    ''' </summary>
    Public Sub Proved3(ByVal CisloUkolu As Integer, ByVal mujbook As Object)
        ' Any exception, such as a missing sheet or a merge that Excel rejects, is caught and
        ' discarded, so the caller gets no sign that a step failed.
        Try
            Select Case CisloUkolu
                '3*
                '1
                Case 1
                    ' -4152 is Excel's xlRight. Below, -4131 is xlLeft and -4108 is xlCenter.
                    mujbook.Sheets("Kalkulace").Range("b6:b25").HorizontalAlignment = -4152
                    mujbook.Sheets("Kalkulace").Range("b6:b25").select
                Case 2
                    mujbook.Sheets("Kalkulace").Range("c6:c25").HorizontalAlignment = -4131
                    mujbook.Sheets("Kalkulace").Range("c6:c25").select
                Case 3
                    ' Once merged, the area is addressed through its top-left cell, which is why
                    ' alignment is set on g4 rather than on G4:H4.
                    mujbook.Sheets("Kalkulace").Range("G4:H4").merge
                    mujbook.Sheets("Kalkulace").range("g4").HorizontalAlignment = -4108
                    mujbook.Sheets("Kalkulace").range("g4").select
                Case 4
                    mujbook.Sheets("Kalkulace").Range("b2:j2").unmerge
                    ' 1 is xlGeneral, Excel's default alignment, which depends on the type of the
                    ' cell's value.
                    mujbook.Sheets("Kalkulace").Range("b2:j2").HorizontalAlignment = 1
                    mujbook.Sheets("Kalkulace").Range("b2:j2").select
                Case 5
                    mujbook.Sheets("Kalkulace").Range("b4:b5").merge
                    mujbook.Sheets("Kalkulace").range("b4").HorizontalAlignment = -4108
                    mujbook.Sheets("Kalkulace").Range("b4").select
                Case 6
                    mujbook.Sheets("Kalkulace").range("b4").HorizontalAlignment = -4108
                    mujbook.Sheets("Kalkulace").range("b4").VerticalAlignment = -4108
                    mujbook.Sheets("Kalkulace").range("b4").select
                Case 7
                    ' Each paste is preceded by its own Copy. -4122 is xlPasteFormats and
                    ' operation -4142 means none, so only the formatting of B4:B5 reaches C4:F5
                    ' and I4:J5, not its values.
                    mujbook.Sheets("Kalkulace").Range("B4:B5").Copy
                    mujbook.Sheets("Kalkulace").Range("C4:F5").PasteSpecial(Paste:=-4122, Operation:=-4142, _
                    SkipBlanks:=False, Transpose:=False)

                    mujbook.Sheets("Kalkulace").Range("B4:B5").Copy
                    mujbook.Sheets("Kalkulace").Range("I4:J5").PasteSpecial(Paste:=-4122, Operation:=-4142, _
                    SkipBlanks:=False, Transpose:=False)
                    ' Turning off CutCopyMode after the second paste ends Excel's copy mode and
                    ' removes the border around the copied cells.
                    mujbook.application.CutCopyMode = False
                    mujbook.Sheets("Kalkulace").range("I4:J5").select
                Case 8
                    mujbook.Sheets("Kalkulace").Range("c24:e24").merge
                    mujbook.Sheets("Kalkulace").Range("c25:e25").merge
                    mujbook.Sheets("Kalkulace").Range("c24:e25").select

                    '3*
                    '3
                Case 9
                    mujbook.Sheets("Kalkulace").Range("b26:j26").Merge
                    mujbook.Sheets("Kalkulace").Range("b26:j26").HorizontalAlignment = -4131
                    mujbook.Sheets("Kalkulace").Range("b26:j26").select

                    '3*
                    '5
                Case 10
                    mujbook.Sheets("Kalkulace").Range("a25").value = "Nabídka 2013"
                    mujbook.Sheets("Kalkulace").Range("a25").select


                Case 11
                    ' -4171 is xlUpward, which rotates the text in A25 so it reads from bottom to
                    ' top.
                    mujbook.Sheets("Kalkulace").Range("a25").Orientation = -4171
                    mujbook.Sheets("Kalkulace").Range("a25").select


                Case 12
                    mujbook.Sheets("Kalkulace").Range("a4:a25").merge
                    mujbook.Sheets("Kalkulace").Range("a4:a25").select

                Case 13
                    mujbook.Sheets("Kalkulace").range("a4").VerticalAlignment = -4108
                    mujbook.Sheets("Kalkulace").range("a4").HorizontalAlignment = -4108
                    mujbook.Sheets("Kalkulace").range("a4").select


                Case 14

                    mujbook.Sheets("Kalkulace").Range("f4:f5").merge
                    mujbook.Sheets("Kalkulace").range("f4").WrapText = True
                    mujbook.Sheets("Kalkulace").range("f4").select


                    '3*
                    '6

                Case 15
                    ' Chr(10) is a line feed, so the header is stored as two lines in one cell.
                    mujbook.Sheets("Kalkulace").Range("D4").value = "Obal " + Chr(10) + "v litrech"
                    mujbook.Sheets("Kalkulace").range("d4").select

                Case 16
                    mujbook.Sheets("Kalkulace").range("f4").WrapText = False
                    mujbook.Sheets("Kalkulace").range("f4").select


                    '3*
                    '7
                Case 17
                    ' Assigning an empty string empties the cell's value but keeps its formatting,
                    ' unlike case 18.
                    mujbook.Sheets("Kalkulace").Range("B26").value = ""
                    mujbook.Sheets("Kalkulace").range("b26").select


                Case 18
                    ' ClearFormats strips the formatting but leaves the values, the counterpart of
                    ' case 17.
                    mujbook.Sheets("Kalkulace").Range("B26:J26").ClearFormats
                    mujbook.Sheets("Kalkulace").Range("B26:J26").select


                    '3*
                    '8
                Case 19
                    ' Clear removes both values and formatting from the whole table block. Unlike
                    ' the other cases, nothing is selected afterwards.
                    mujbook.Sheets("Kalkulace").Range("A4:J25").clear

            End Select
        Catch
        End Try
    End Sub
End Module
