' Applies one numbered step of an Excel exercise to the late-bound workbook passed in. Most steps
' build form controls on the "Formulář" sheet: a checkbox, a spinner and a drop-down, each placed
' over a cell and linked to a cell. Two steps write formulas that read those linked cells. The
' steps depend on each other, so they must run in order: 2 before 3 and 4, 5 before 6, and 8
' before 9. Step 7 needs D19 from step 4 and D11 from step 6. Step 10 needs D20 from step 9.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Module ProvedLekci17
    Public Sub Proved17(ByVal CisloUkolu As Integer, ByVal mujbook As Object)
        Dim levy
        Dim vrch
        Dim sirka
        Dim vyska
        Try
            ' Any task number outside 1 to 10 matches no case, so the call changes nothing.
            Select Case CisloUkolu
                Case 1
                    mujbook.Application.ShowDevTools = True
                    mujbook.Application.GenerateTableRefs = 1
                Case 2
                    ' Always deleting item 2 works because the collection re-indexes after each
                    ' delete. For example, three checkboxes take two passes and leave only the
                    ' first one.
                    While mujbook.Sheets("Formulář").checkboxes.count > 1
                        mujbook.Sheets("Formulář").checkboxes(2).delete
                    End While
                    levy = mujbook.Sheets("Formulář").Range("D9").left
                    vrch = mujbook.Sheets("Formulář").Range("D9").top
                    sirka = mujbook.Sheets("Formulář").Range("D9").width
                    vyska = mujbook.Sheets("Formulář").Range("D9").height
                    ' An existing checkbox is moved to cover D9 exactly, so rerunning the step
                    ' does not create duplicates; if there is none, a new one is added in that
                    ' place.
                    If mujbook.Sheets("Formulář").checkboxes.count = 1 Then
                        mujbook.Sheets("Formulář").checkboxes(1).left = levy
                        mujbook.Sheets("Formulář").checkboxes(1).top = vrch
                        mujbook.Sheets("Formulář").checkboxes(1).width = sirka
                        mujbook.Sheets("Formulář").checkboxes(1).height = vyska
                        mujbook.Sheets("Formulář").checkboxes(1).select
                    Else
                        mujbook.Sheets("Formulář").CheckBoxes.Add(levy, vrch, sirka, vyska).select
                    End If
                Case 3
                    mujbook.Sheets("Formulář").checkboxes(1).caption = "Prémie"
                Case 4
                    mujbook.Sheets("Formulář").checkboxes(1).linkedcell = "$D$19"
                    ' This sets the control's value to 1, which is written to the linked cell D19.
                    mujbook.Sheets("Formulář").checkboxes(1) = 1
                Case 5
                    While mujbook.Sheets("Formulář").Spinners.count > 1
                        mujbook.Sheets("Formulář").Spinners(2).delete
                    End While
                    levy = mujbook.Sheets("Formulář").Range("E11").left
                    vrch = mujbook.Sheets("Formulář").Range("E11").top
                    vyska = mujbook.Sheets("Formulář").Range("E11").height
                    If mujbook.Sheets("Formulář").Spinners.count = 1 Then
                        mujbook.Sheets("Formulář").Spinners(1).left = levy
                        mujbook.Sheets("Formulář").Spinners(1).top = vrch
                        ' The spinner takes E11's position and height, but its width is fixed at
                        ' 12 points.
                        mujbook.Sheets("Formulář").Spinners(1).width = 12
                        mujbook.Sheets("Formulář").Spinners(1).height = vyska
                        mujbook.Sheets("Formulář").Spinners(1).select
                    Else
                        mujbook.Sheets("Formulář").Spinners.Add(levy, vrch, 12, vyska).Select
                    End If
                Case 6
                    mujbook.Sheets("Formulář").spinners(1).linkedcell = "$D$11"
                    mujbook.Sheets("Formulář").spinners(1).smallchange = 500
                Case 7
                    ' D13 is D7 plus D11 when D19, the checkbox's linked cell, is true, and plain
                    ' D7 otherwise.
                    mujbook.Sheets("Formulář").range("d13").formula = "=IF(D19,D7+D11,D7)"
                Case 8
                    While mujbook.Sheets("Formulář").dropdowns.count > 1
                        mujbook.Sheets("Formulář").dropdowns(2).delete
                    End While
                    levy = mujbook.Sheets("Formulář").Range("E15").left
                    vrch = mujbook.Sheets("Formulář").Range("E15").top
                    sirka = mujbook.Sheets("Formulář").Range("E15").width
                    If mujbook.Sheets("Formulář").dropdowns.count = 1 Then
                        mujbook.Sheets("Formulář").dropdowns(1).left = levy
                        mujbook.Sheets("Formulář").dropdowns(1).top = vrch
                        mujbook.Sheets("Formulář").dropdowns(1).width = sirka
                        ' The drop-down uses E15's position and width, with a fixed height of 15
                        ' points.
                        mujbook.Sheets("Formulář").dropdowns(1).height = 15
                        mujbook.Sheets("Formulář").dropdowns(1).select
                    Else
                        mujbook.Sheets("Formulář").DropDowns.Add(levy, vrch, sirka, 15).Select
                    End If
                Case 9
                    mujbook.Sheets("Formulář").dropdowns(1).linkedcell = "$D$20"
                    mujbook.Sheets("Formulář").dropdowns(1).listfillrange = "$F$22:$F$25"
                    ' Selects the first list entry, so D20 holds 1.
                    mujbook.Sheets("Formulář").dropdowns(1) = 1
                Case 10
                    ' D20 holds the position of the selected entry; for example, 3 returns E24.
                    mujbook.Sheets("Formulář").range("d15").formula = "=INDEX(E22:E25,D20)"
            End Select
        Catch
        End Try
    End Sub
End Module
