''' <summary>
''' Performs one numbered step of a spreadsheet exercise on a workbook passed in as a late-bound
''' object, mostly on the Prodej and Report sheets. Proved15 picks the step by number, changes the
''' workbook and then selects the affected cells so the result is visible. Several steps depend on
''' earlier ones: the B9 comment from step 1 is edited in step 6 and removed in step 15, and
''' protection set in step 19 is lifted in step 21.
''' </summary>
Module ProvedLekci15

    ''' <summary>
    ''' CisloUkolu selects the step, and numbers outside 1 to 21 change nothing. Because mujbook is
    ''' late-bound, member names are only checked when a line runs.
    ''' </summary>
    Public Sub Proved15(ByVal CisloUkolu As Integer, ByVal mujbook As Object)

        ' The empty Catch hides any failure, such as a missing sheet or a Find that matches
        ' nothing, and keeps whatever that step had already done.
        Try
            'objekt Excel.Application umožňuje přístup k datům a fukncím aplikace
            Select Case CisloUkolu
                Case 1
                    mujbook.Sheets("Prodej").Range("B9").AddComment()
                    mujbook.Sheets("Prodej").Range("B9").Comment.Text("Počet prodaných balení nesouhlasí")
                    ' The comment's font is reached through its shape.
                    mujbook.Sheets("Prodej").Range("B9").Comment.Shape.OLEFormat.Object.Font.Bold = False
                    mujbook.Sheets("Prodej").Range("B9").select()
                Case 2
                    mujbook.Sheets("Prodej").Cells.Find(What:="3008").Activate()
                Case 3
                    mujbook.Sheets("Prodej").Range("E5:E24").Cells.Replace(What:="6m", Replacement:="6 měsíců", LookAt:=2, SearchOrder:=1, MatchCase:=False)
                    mujbook.Sheets("Prodej").Range("E5:E24").select()
                Case 4
                    mujbook.Sheets("Prodej").Range("E6:E24").ClearComments()
                    mujbook.Sheets("Prodej").Range("E6:E24").select()
                Case 5
                    mujbook.Sheets("Prodej").Range("G5:G24").Cells.Replace(What:=" ks", Replacement:="", LookAt:=2, SearchOrder:=1, MatchCase:=False)
                    mujbook.Sheets("Prodej").Range("G5:G24").select()
                Case 6
                    ' This needs the comment created in step 1. If B9 has none, Comment is Nothing
                    ' and the call fails into the empty Catch.
                    mujbook.Sheets("Prodej").Range("B9").Comment.Text("Počet prodaných balení nesouhlasí, zisk má být 3500")
                    mujbook.Sheets("Prodej").Range("B9").select()
                Case 7
                    mujbook.Sheets("Prodej").Range("C5:C24").Cells.Replace(What:=".", Replacement:=",", LookAt:=2, SearchOrder:=1, MatchCase:=False)
                    mujbook.Sheets("Prodej").Range("C5:C24").select()
                Case 8
                    ' The sheet is activated first because Excel only selects a range on the
                    ' active sheet.
                    mujbook.Sheets("Prodej").Select()
                    mujbook.Sheets("Prodej").Range("B4").select()
                Case 9
                    mujbook.Sheets("Report").Select()
                    mujbook.Sheets("Report").Cells.Find(What:="Přehled prodeje").Activate()
                Case 10
                    mujbook.Sheets("Prodej").Range("H25").Copy()
                    mujbook.Sheets("Report").Range("B5").PasteSpecial(Paste:=-4163, Operation:=-4142, SkipBlanks:=False, Transpose:=False)
                    ' Clearing CutCopyMode ends copy mode for the source cells.
                    mujbook.Application.CutCopyMode = False
                    mujbook.Sheets("Report").Select()
                    mujbook.Sheets("Report").Range("B5").select()
                Case 11
                    mujbook.Sheets("Prodej").Range("I25:J25").Copy()
                    ' Transpose turns the horizontal pair I25:J25 into the vertical pair B6:B7
                    ' that is selected below.
                    mujbook.Sheets("Report").Range("B6").PasteSpecial(Paste:=-4163, Operation:=-4142, SkipBlanks:=False, Transpose:=True)
                    mujbook.Application.CutCopyMode = False
                    mujbook.Sheets("Report").Select()
                    mujbook.Sheets("Report").Range("B6:B7").select()
                Case 12
                    mujbook.Sheets("Prodej").Select()
                    mujbook.Sheets("Prodej").Cells.SpecialCells(-4123, 23).Select()
                    ' The style goes to whatever SpecialCells selected. If no cell matches,
                    ' SpecialCells raises an error and no style is applied.
                    mujbook.application.Selection.Style = "Výpočet"
                Case 13
                    mujbook.Sheets("Prodej").Columns("I:J").ColumnWidth = mujbook.Sheets("Prodej").Columns("H").ColumnWidth
                    mujbook.Sheets("Prodej").Columns("I:J").select()
                Case 14

                    mujbook.Sheets("Prodej").Range("H9").formula = "=F9*G9"
                    mujbook.Sheets("Prodej").Range("J9").formula = "=H9-I9"

                    ' This solves for the price so that J9 = F9*G9 - I9 comes to 3500. With I9 =
                    ' 500 and F9 = 10, G9 = 4000 / 10 = 400, so H9 = 4000 and J9 = 3500. Val turns
                    ' an empty cell into 0.
                    mujbook.Sheets("Prodej").Range("G9").value = (3500 + Val(mujbook.Sheets("Prodej").Range("I9").value)) / Val(mujbook.Sheets("Prodej").Range("F9").value)
                    mujbook.Sheets("Prodej").Range("J9").select()
                Case 15
                    mujbook.Sheets("Prodej").Range("B9").ClearComments()
                    mujbook.Sheets("Prodej").Range("B9").select()
                Case 16
                    mujbook.Application.AddCustomList(ListArray:=mujbook.Sheets("Prodej").Range("B18:B23"))
                    mujbook.Sheets("Prodej").Range("B18:B23").select()
                Case 17
                    ' Deleting A27:K27 removes cells left by an earlier run before the text is
                    ' filled across B27:G27.
                    mujbook.Sheets("Prodej").Range("A27:K27").delete()
                    mujbook.Sheets("Prodej").Range("B27").value = "sodová voda"
                    mujbook.Sheets("Prodej").Range("B27").AutoFill(Destination:=mujbook.Sheets("Prodej").Range("B27:G27"), Type:=0)
                    mujbook.Sheets("Prodej").Range("B27:G27").select()
                Case 18
                    ' Unlocked cells stay editable after step 19 protects the sheet, so step 20
                    ' can still write G5.
                    mujbook.Sheets("Prodej").Range("G5:G24").Locked = False
                    mujbook.Sheets("Prodej").Range("G5:G24").select()
                Case 19

                    mujbook.Sheets("Prodej").Protect(DrawingObjects:=True, Contents:=True, Scenarios:=True)
                Case 20
                    mujbook.Sheets("Prodej").Range("G5").value = 200
                    mujbook.Sheets("Prodej").Range("G5").select()
                Case 21
                    ' Unprotect passes no password, and step 19 set none.
                    mujbook.Sheets("Prodej").Unprotect()
                Case Else


            End Select
        Catch
        End Try


    End Sub

End Module
