' Carries out one numbered step of an Excel workbook exercise on a late-bound workbook object:
' adding, renaming, deleting, moving and copying sheets, copying ranges, writing formulas and
' autofilling. Each step ends by selecting the sheet or range it changed. Later steps rely on
' earlier ones having run: step 2 renames the sheet step 1 added, step 5 pastes into that renamed
' sheet, step 14 fills from step 13's formula, and step 17 fills from steps 15 and 16. The outer
' Catch discards any exception, so a step that fails partway leaves the workbook as far as it got.
Imports Microsoft.Office.Interop

Module ProvedLekci10
    Public Sub Proved10(ByVal CisloUkolu As Integer, _
                        ByVal mujbook As Object)
        ' Names of the three month sheets. Passing this array to Sheets selects all three together
        ' as a group in steps 8 to 11.
        Dim Sheets(2) As String
        Sheets(0) = "leden"
        Sheets(1) = "únor"
        Sheets(2) = "březen"

        Try
            Select Case CisloUkolu
                Case 1
                    ' vložte list za list s názvem 'únor'
                    If mujbook.Sheets.Count = 6 Then mujbook.Sheets.Add(after:=mujbook.sheets(6))
                    mujbook.Sheets(7).select()
                Case 2
                    ' přejmenujte přidaný list na květen
                    mujbook.Sheets(7).Name = "květen"
                    mujbook.Sheets(7).select()
                Case 3
                    ' smažte list prosinec
                    mujbook.Application.DisplayAlerts = False
                    Try
                        mujbook.Sheets("prosinec").Delete()
                    Finally
                        mujbook.Application.DisplayAlerts = True
                    End Try
                    mujbook.Sheets("Celkem za čtvrtletí").select()
                Case 4
                    ' zkopírování cele tabulky do listu duben
                    mujbook.Sheets("leden").Range("A1:E8").Copy()
                    ' Worksheet.Paste without a destination pastes at the current selection, which
                    ' is why duben and its cell A1 are selected first.
                    mujbook.Sheets("duben").select()
                    mujbook.Sheets("duben").range("A1").select()
                    mujbook.Sheets("duben").Paste()
                    ' Clearing CutCopyMode ends the copy marquee left by Copy.
                    mujbook.application.CutCopyMode = False
                Case 5
                    ' kopie bez vložení
                    mujbook.Sheets("leden").Cells.Copy()
                    mujbook.Sheets("květen").select()
                    mujbook.Sheets("květen").paste()
                    mujbook.application.CutCopyMode = False
                Case 6
                    ' přesun listu do jiné pozice
                    mujbook.Sheets("Celkem za čtvrtletí").Move(Before:=mujbook.Sheets(4))
                    mujbook.Sheets("Celkem za čtvrtletí").select()
                Case 7
                    ' vložení listu na konec s předělaným názvem
                    If mujbook.Sheets.count = 6 Then
                        mujbook.Sheets("leden").Copy(After:=mujbook.Sheets(6))
                        mujbook.Sheets(7).Name = "červen"
                        mujbook.Sheets(7).select()
                        mujbook.application.CutCopyMode = False
                    End If
                Case 8
                    mujbook.Sheets(Sheets).Select()
                Case 9
                    ' kopírování výrazu a vzorce
                    mujbook.Sheets("leden").Range("D9").Formula = "Celkem"
                    mujbook.Sheets("únor").Range("D9").Formula = "Celkem"
                    mujbook.Sheets("březen").Range("D9").Formula = "Celkem"

                    mujbook.Sheets(Sheets).Select()
                    mujbook.Sheets("leden").Range("D10").select()
                    mujbook.Sheets("únor").Range("D10").select()
                    mujbook.Sheets("březen").Range("D10").select()
                Case 10
                    ' kopírování a kopírování specifickým způsobem
                    mujbook.Sheets("leden").Range("A1").Copy()
                    ' Copies A1 into D9 on each month sheet using PasteSpecial with numeric
                    ' constants for Paste and Operation.
                    mujbook.Sheets("leden").Range("D9").PasteSpecial(Paste:=-4122,
                                                                     Operation:=-4142,
                                                                     SkipBlanks:=False,
                                                                     Transpose:=False)
                    mujbook.Sheets("únor").Range("A1").Copy()
                    mujbook.Sheets("únor").Range("D9").PasteSpecial(Paste:=-4122,
                                                                    Operation:=-4142,
                                                                    SkipBlanks:=False,
                                                                    Transpose:=False)
                    mujbook.Sheets("březen").Range("A1").Copy()
                    mujbook.Sheets("březen").Range("D9").PasteSpecial(Paste:=-4122,
                                                                      Operation:=-4142,
                                                                      SkipBlanks:=False,
                                                                      Transpose:=False)
                    mujbook.application.CutCopyMode = False

                    mujbook.Sheets(Sheets).Select()
                    mujbook.Sheets("leden").Range("D9").select()
                    mujbook.Sheets("únor").Range("D9").select()
                    mujbook.Sheets("březen").Range("D9").select()
                Case 11
                    ' přepis vzorců pro více listů
                    mujbook.Sheets("leden").Range("E9").Formula = "=SUM(E2:E8)"
                    mujbook.Sheets("únor").Range("E9").Formula = "=SUM(E2:E8)"
                    mujbook.Sheets("březen").Range("E9").Formula = "=SUM(E2:E8)"
                    mujbook.Sheets(Sheets).Select()
                    mujbook.Sheets("leden").Range("E2:E9").select()
                    mujbook.Sheets("únor").Range("E2:E9").select()
                    mujbook.Sheets("březen").Range("E2:E9").select()
                Case 12
                    mujbook.Sheets("Celkem za čtvrtletí").select()
                Case 13
                    ' A relative reference, so step 14's autofill shifts it: A8 becomes =leden!A8,
                    ' and filling across gives C8 =leden!C8.
                    mujbook.Sheets("Celkem za čtvrtletí").range("A2").formula = "=leden!A2"
                    mujbook.Sheets("Celkem za čtvrtletí").range("A3").select()
                Case 14
                    ' vyplneni na rozmezi
                    mujbook.Sheets("Celkem za čtvrtletí").Range("A2").AutoFill(Destination:=mujbook.Sheets("Celkem za čtvrtletí").Range("A2:A8"), Type:=Excel.XlAutoFillType.xlFillDefault)
                    mujbook.Sheets("Celkem za čtvrtletí").Range("A2:A8").AutoFill(Destination:=mujbook.Sheets("Celkem za čtvrtletí").Range("A2:C8"), Type:=Excel.XlAutoFillType.xlFillDefault)
                    mujbook.Sheets("Celkem za čtvrtletí").range("A2:C8").select()
                Case 15
                    ' A 3D sum over every sheet lying between leden and březen in tab order, so it
                    ' depends on sheet positions.
                    mujbook.Sheets("Celkem za čtvrtletí").range("D2").formula = "=SUM('leden:březen'!D2)"
                    mujbook.Sheets("Celkem za čtvrtletí").range("D3").select()
                Case 16
                    ' Step 17 fills D2:E2 down, so E8 becomes =C8*D8 and D8 becomes
                    ' =SUM('leden:březen'!D8).
                    mujbook.Sheets("Celkem za čtvrtletí").range("E2").formula = "=C2*D2"
                    mujbook.Sheets("Celkem za čtvrtletí").range("E3").select()
                Case 17
                    mujbook.Sheets("Celkem za čtvrtletí").Range("D2:E2").AutoFill(Destination:=mujbook.Sheets("Celkem za čtvrtletí").Range("D2:E8"), Type:=Excel.XlAutoFillType.xlFillDefault)
                    mujbook.Sheets("Celkem za čtvrtletí").Range("D2:E8").select()
            End Select
        Catch
        End Try
    End Sub
End Module
