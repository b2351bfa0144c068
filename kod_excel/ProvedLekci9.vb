''' <summary>
''' Applies one numbered step of a spreadsheet exercise to a late-bound Excel workbook, writing
''' formulas, names and number formats on the "Podíly" sheet and then selecting the cells involved.
''' CisloUkolu picks the step, and values outside 1 to 15 change nothing. Some steps depend on
''' earlier ones: step 7 uses the name SAZBA1 that step 6 defines.
''' </summary>
Module ProvedLekci9
    Public Sub Proved9(ByVal CisloUkolu As Integer, ByVal mujbook As Object)
        ' Any exception, such as a missing sheet or a missing "Rozpočet" name in step 11, is
        ' caught and discarded, so the call returns silently with whatever cells were already
        ' changed.
        Try 'nemacknout excel
            Select Case CisloUkolu
                Case 1
                    mujbook.Sheets("Podíly").Range("B14").Formula = "=B5"

                    ' Type 0 is the default fill, which copies the formula and shifts its relative
                    ' reference, so B15 through B18 get =B6 through =B9.
                    mujbook.Sheets("Podíly").Range("B14").AutoFill(Destination:=mujbook.Sheets("Podíly").Range("B14:B18"), Type:=0)

                    mujbook.Sheets("Podíly").Range("B14:B18").select()
                Case 2
                    mujbook.Sheets("Podíly").Range("D5").Formula = "=C5+C5*H5"
                    mujbook.Sheets("Podíly").Range("D6").select()
                Case 3
                    mujbook.Sheets("Podíly").Range("D5").Formula = "=C5+C5*H5"
                    ' With a relative H5, the fill gives D6 =C6+C6*H6, so each row reads a
                    ' different rate cell; steps 4 and 5 lock it as $H$5 instead.
                    mujbook.Sheets("Podíly").Range("D5").AutoFill(Destination:=mujbook.Sheets("Podíly").Range("D5:D9"), Type:=0)
                    mujbook.Sheets("Podíly").Range("D5:D9").select()
                Case 4
                    mujbook.Sheets("Podíly").Range("D5").Formula = "=C5+C5*$H$5"
                    mujbook.Sheets("Podíly").Range("D6").select()
                Case 5
                    mujbook.Sheets("Podíly").Range("D5").Formula = "=C5+C5*$H$5"
                    mujbook.Sheets("Podíly").Range("D5").AutoFill(Destination:=mujbook.Sheets("Podíly").Range("D5:D9"), Type:=0)
                    mujbook.Sheets("Podíly").Range("D5:D9").select()
                Case 6
                    ' R5C8 in R1C1 notation is cell H5, the same rate cell that steps 4 and 5
                    ' reference absolutely.
                    mujbook.Names.Add(Name:="SAZBA1", RefersToR1C1:="=Podíly!R5C8")
                    mujbook.Sheets("Podíly").Range("H5").select()
                Case 7
                    mujbook.Sheets("Podíly").Range("F5").Formula = "=E5+E5*SAZBA1"
                    mujbook.Sheets("Podíly").Range("F5").AutoFill(Destination:=mujbook.Sheets("Podíly").Range("F5:F9"), Type:=0)
                    mujbook.Sheets("Podíly").Range("F5:F9").select()
                Case 8
                    mujbook.Sheets("Podíly").Range("C10").Formula = "=SUM(C5:C9)"
                    mujbook.Sheets("Podíly").Range("D10").Formula = "=SUM(D5:D9)"
                    mujbook.Sheets("Podíly").Range("E10").Formula = "=SUM(E5:E9)"
                    mujbook.Sheets("Podíly").Range("F10").Formula = "=SUM(F5:F9)"
                    mujbook.Sheets("Podíly").Range("C5:F10").select()
                Case 9
                    ' Top:=True makes names from the labels in row 13, each referring to the cells
                    ' in rows 14 to 18 below its label.
                    mujbook.Sheets("Podíly").Range("C13:I18").CreateNames(Top:=True, Left:=False, Bottom:=False, Right:=False)
                    mujbook.Sheets("Podíly").Range("C13:I18").select()
                Case 10
                    mujbook.Sheets("Podíly").Range("I19").formula = "=SUM(celkem)"
                    mujbook.Sheets("Podíly").Range("I20").select()
                Case 11
                    mujbook.Names("Rozpočet").Delete()
                Case 12
                    ' The percent format turns a share such as 0.25 into 25%.
                    mujbook.Sheets("Podíly").Range("C23").numberformat = "0%"
                    ' C$19 locks only the row, so filling gives C24 =C15/C$19 and D23 =D14/D$19.
                    mujbook.Sheets("Podíly").Range("C23").Formula = "=C14/C$19"
                    mujbook.Sheets("Podíly").Range("C23").select()
                Case 13
                    mujbook.Sheets("Podíly").Range("C23").numberformat = "0%"
                    mujbook.Sheets("Podíly").Range("C23").Formula = "=C14/C$19"
                    mujbook.Sheets("Podíly").Range("C23").AutoFill(Destination:=mujbook.Sheets("Podíly").Range("C23:C28"), Type:=0)
                    ' Filling down first and then right covers the whole C23:H28 block.
                    mujbook.Sheets("Podíly").Range("C23:C28").AutoFill(Destination:=mujbook.Sheets("Podíly").Range("C23:H28"), Type:=0)
                    mujbook.Sheets("Podíly").Range("C23:H28").select()
                Case 14
                    mujbook.Sheets("Podíly").Range("C32").numberformat = "0%"
                    ' $I14 locks only the column, so every share in a row divides by that row's
                    ' column I, for example D33 =D15/$I15.
                    mujbook.Sheets("Podíly").Range("C32").Formula = "=C14/$I14"
                    mujbook.Sheets("Podíly").Range("C32").select()
                Case 15
                    mujbook.Sheets("Podíly").Range("C32").numberformat = "0%"
                    mujbook.Sheets("Podíly").Range("C32").Formula = "=C14/$I14"
                    mujbook.Sheets("Podíly").Range("C32").AutoFill(Destination:=mujbook.Sheets("Podíly").Range("C32:I32"), Type:=0)
                    mujbook.Sheets("Podíly").Range("C32:I32").AutoFill(Destination:=mujbook.Sheets("Podíly").Range("C32:I36"), Type:=0)
                    mujbook.Sheets("Podíly").Range("C32:I36").select()
            End Select
        Catch ex As Exception
        End Try
    End Sub
End Module
