' Applies one numbered step of an Excel conditional-formatting exercise to a workbook that is
' passed in as a late-bound object. Proved7 chooses the step by its number, edits format
' conditions on ranges of the Finance and HR sheets, and usually ends by selecting the changed
' range. The steps expect to run in ascending order, because later steps reach conditions by index
' (FormatConditions(1), (2)) that earlier steps created. Steps 2 and 13 write cell values so that
' rules set earlier are evaluated again. Steps 1 to 14 work on Finance, and step 15 switches to HR
' before steps 16 to 20.
Imports Excel = Microsoft.Office.Interop.Excel

Module ProvedLekci7

    Sub x(ByRef iSet As Excel.IconSet, iSet2 As Excel.IconSet)
        iSet = iSet2
    End Sub

    ''' <summary>
    ''' Runs the step numbered CisloUkolu against mujbook. Because mujbook is typed Object, every
    ''' member call is resolved at run time, so a wrong sheet name or member shows up only as an
    ''' exception. Any exception is caught and dropped, and changes made before it stay in the
    ''' workbook. Numbers outside 1 to 20 reach Case Else and change nothing.
    ''' </summary>
    Sub Proved7(CisloUkolu As Integer, mujbook As Object)
        Try
            Select Case CisloUkolu
                Case 1
                    ' Clearing C4:H4 first makes the icon set added next the only condition on the
                    ' range, which is why the lines below reach it as FormatConditions(1).
                    mujbook.Sheets("Finance").range("C4:H4").FormatConditions.Delete()
                    Dim icC4 As Excel.IconSetCondition
                    icC4 = mujbook.Sheets("Finance").range("C4:H4").FormatConditions.AddIconSetCondition()
                    ' Takes the first entry of the workbook's IconSets collection for this rule.
                    icC4.IconSet = mujbook.IconSets(1)
                    ' nemusel bych to delat pres promenne a mohl bych to prepsat az na dve cary
                    Dim z As Object
                    z = mujbook.Sheets("Finance").range("C4:H4").FormatConditions(1)
                    ' Each helper variable is set to Nothing after use, which drops the local
                    ' reference to that COM object.
                    z.ReverseOrder = False
                    z.ShowIconOnly = False
                    z = Nothing
                    Dim y As Object
                    ' The three icon criteria share Type 5 and Operator 7 and differ only in
                    ' Value, which gives thresholds of 0, 33 and 67, one for each icon.
                    y = mujbook.Sheets("Finance").range("C4:H4").FormatConditions(1).IconCriteria(1)
                    y.Type = 5
                    y.Value = 0
                    y.Operator = 7
                    y = Nothing
                    Dim x As Object
                    x = mujbook.Sheets("Finance").range("C4:H4").FormatConditions(1).IconCriteria(2)
                    x.Type = 5
                    x.Value = 33
                    x.Operator = 7
                    x = Nothing
                    Dim c As Object
                    c = mujbook.Sheets("Finance").range("C4:H4").FormatConditions(1).IconCriteria(3)
                    c.Type = 5
                    c.Value = 67
                    c.Operator = 7
                    c = Nothing
                    ' Select works only while Finance is the active sheet. If it fails, the catch
                    ' ends the step, but the formatting above has already been applied.
                    mujbook.Sheets("Finance").range("C4:H4").select()

                Case 2
                    ' G4 lies inside C4:H4, so writing 40 makes the icon rule from step 1 evaluate
                    ' that cell again. G5 is selected afterwards, not G4.
                    mujbook.Sheets("Finance").range("G4").value = 40
                    mujbook.Sheets("Finance").range("G5").select()
                Case 3
                    mujbook.Sheets("Finance").range("C8:I11").FormatConditions.Delete()
                    ' C8:I11 spans seven columns and four rows. The data bar is added right after
                    ' Delete, so it is condition 1.
                    mujbook.Sheets("Finance").range("C8:I11").FormatConditions.AddDatabar()
                    mujbook.Sheets("Finance").range("C8:I11").FormatConditions(1).ShowValue = True
                    Dim x As Object
                    x = mujbook.Sheets("Finance").range("C8:I11").FormatConditions(1)
                    ' Modify is called with only a new type (6 for the lower end, 7 for the upper
                    ' end), and no value is passed.
                    x.MinPoint.Modify(newtype:=6)
                    x.MaxPoint.Modify(newtype:=7)
                    x = Nothing
                    Dim b As Object
                    b = mujbook.Sheets("Finance").range("C8:I11").FormatConditions(1).BarColor
                    b.Color = 13012579
                    b.TintAndShade = 0
                    b = Nothing
                    mujbook.Sheets("Finance").range("C8:I11").select()
                Case 4
                    mujbook.Sheets("Finance").range("I8:I11").FormatConditions.Delete()
                    mujbook.Sheets("Finance").range("I8:I11").select()
                Case 5
                    ' zopakun z minula
                    mujbook.Sheets("Finance").range("I8:I11").FormatConditions.Delete()
                    mujbook.Sheets("Finance").range("I8:I11").FormatConditions.AddDatabar()
                    mujbook.Sheets("Finance").range("I8:I11").FormatConditions(1).ShowValue = True
                    Dim x As Object
                    x = mujbook.Sheets("Finance").range("I8:I11").FormatConditions(1)
                    x.MinPoint.Modify(newtype:=6)
                    x.MaxPoint.Modify(newtype:=7)
                    x = Nothing
                    Dim b As Object
                    b = mujbook.Sheets("Finance").range("I8:I11").FormatConditions(1).BarColor
                    b.Color = 2668287
                    b.TintAndShade = 0
                    b = Nothing
                    mujbook.Sheets("Finance").range("I8:I11").select()
                Case 6
                    ' No Delete comes first, so the three-point scale joins whatever C15:C18
                    ' already holds. The code takes the new rule to be the last one, at index
                    ' Count, and SetFirstPriority moves it to index 1, where the following lines
                    ' configure it.
                    mujbook.Sheets("Finance").range("C15:C18").FormatConditions.AddColorScale(ColorScaleType:=3)
                    mujbook.Sheets("Finance").range("C15:C18").FormatConditions(mujbook.Sheets("Finance").range("C15:C18").FormatConditions.Count).SetFirstPriority()

                    Dim x As Object
                    ' Criteria 1 to 3 are the low, middle and high points of the scale. Only the
                    ' middle one gets a Value (50), the two ends set only a Type, and each point
                    ' has its own color.
                    x = mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria(1)
                    x.Type = 1
                    Dim y As Object
                    y = mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria(1).FormatColor
                    y.Color = 7039480
                    y.TintAndShade = 0
                    y = Nothing
                    Dim z As Object
                    z = mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria(2)
                    z.Type = 5
                    z.Value = 50
                    Dim c As Object
                    c = mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria(2).FormatColor
                    c.Color = 8711167
                    c.TintAndShade = 0
                    c = Nothing
                    Dim v As Object
                    v = mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria(3)
                    v.Type = 2
                    Dim b As Object
                    b = mujbook.Sheets("Finance").range("C15:C18").FormatConditions(1).ColorScaleCriteria(3).FormatColor
                    b.Color = 8109667
                    b.TintAndShade = 0
                    b = Nothing
                    mujbook.Sheets("Finance").range("C15:C18").select()

                Case 7
                    ' Copies C15 and paste-specials it over C15:H18, a block of four rows by six
                    ' columns that includes C15 itself. Switching CutCopyMode off afterwards ends
                    ' the copy state.
                    mujbook.Sheets("Finance").range("C15").Copy()
                    mujbook.Sheets("Finance").range("C15:H18").PasteSpecial(Paste:=-4122, Operation:=-4142, SkipBlanks:=False, Transpose:=False)
                    mujbook.Application.CutCopyMode = False
                    mujbook.Sheets("Finance").range("C15:H18").select()
                Case 8
                    ' The two-point scale is added without clearing the range, so it joins the
                    ' rules already on C15:H18. The same Count-then-SetFirstPriority step moves it
                    ' to index 1, and its two criteria then get the theme colors Dark1 and
                    ' Accent1.
                    mujbook.Sheets("Finance").range("C15:H18").FormatConditions.AddColorScale(ColorScaleType:=2)
                    ' nastaveni razni odstin ve sloupich
                    mujbook.Sheets("Finance").range("C15:H18").FormatConditions(mujbook.Sheets("Finance").range("C15:H18").FormatConditions.Count).SetFirstPriority()
                    Dim x As Object
                    x = mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(1)
                    x.Type = 1
                    Dim y As Object
                    y = mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(1).FormatColor
                    y.ThemeColor = Excel.XlThemeColor.xlThemeColorDark1
                    y.TintAndShade = 0
                    y = Nothing
                    Dim z As Object
                    z = mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(2)
                    z.Type = 2
                    Dim c As Object
                    c = mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).ColorScaleCriteria(2).FormatColor
                    c.ThemeColor = Excel.XlThemeColor.xlThemeColorAccent1
                    c.TintAndShade = 0
                    c = Nothing
                    mujbook.Sheets("Finance").range("C15:H18").select()

                Case 9
                    ' Needs at least two rules on C15:H18. After step 8, index 2 holds the rule
                    ' that was first before that step, so this call promotes it back above the new
                    ' scale.
                    mujbook.Sheets("Finance").range("C15:H18").FormatConditions(2).SetFirstPriority()
                    mujbook.Sheets("Finance").range("C15:H18").select()
                Case 10
                    ' Deletes whichever rule is first after step 9, which is the one that step
                    ' promoted. If no rule is left, the indexing raises and the step ends without
                    ' selecting.
                    mujbook.Sheets("Finance").range("C15:H18").FormatConditions(1).Delete()
                    mujbook.Sheets("Finance").range("C15:H18").select()
                Case 11
                    ' Starts C22:H22 with a single rule so that step 12 can rely on it being at
                    ' index 1. Formula1 is the string "0", so cells are compared with zero using
                    ' operator 6.
                    mujbook.Sheets("Finance").range("C22:H22").FormatConditions.Delete()
                    mujbook.Sheets("Finance").range("C22:H22").FormatConditions.Add(Type:=1, Operator:=6, Formula1:="0")
                    Dim x As Object
                    x = mujbook.Sheets("Finance").range("C22:H22").FormatConditions(1).Font
                    x.Color = 393372
                    x.TintAndShade = 0
                    x = Nothing
                    Dim z As Object
                    z = mujbook.Sheets("Finance").range("C22:H22").FormatConditions(1).Interior
                    z.Color = 13551615
                    z.TintAndShade = 0
                    z = Nothing
                    mujbook.Sheets("Finance").range("C22:H22").FormatConditions(1).StopIfTrue = False
                    mujbook.Sheets("Finance").range("C22:H22").select()
                Case 12
                    ' With step 11's rule at index 1, the code expects the new rule to be at index
                    ' 2. SetFirstPriority moves it to index 1, so the Font and Interior edits
                    ' below style the 3000 rule rather than the zero rule.
                    mujbook.Sheets("Finance").range("C22:H22").FormatConditions.Add(Type:=1, Operator:=5, Formula1:="3000")
                    mujbook.Sheets("Finance").range("C22:H22").FormatConditions(2).SetFirstPriority()
                    Dim x As Object
                    x = mujbook.Sheets("Finance").range("C22:H22").FormatConditions(1).Font
                    x.Color = 24832
                    x.TintAndShade = 0
                    x = Nothing
                    Dim z As Object
                    z = mujbook.Sheets("Finance").range("C22:H22").FormatConditions(1).Interior
                    z.Color = 13561798
                    z.TintAndShade = 0
                    z = Nothing
                    mujbook.Sheets("Finance").range("C22:H22").FormatConditions(1).StopIfTrue = False
                    mujbook.Sheets("Finance").range("C22:H22").select()

                Case 13
                    ' E22 lies inside C22:H22, so writing 4000 changes which of the rules from
                    ' steps 11 and 12 match that cell.
                    mujbook.Sheets("Finance").range("E22").value = 4000
                    mujbook.Sheets("Finance").range("E23").select()

                Case 14
                    ' Clears every conditional format on the whole Finance sheet, including those
                    ' from steps 1 to 13. Nothing is selected here.
                    mujbook.Sheets("Finance").cells.formatconditions.delete()

                Case 15
                    ' Makes HR the active sheet, which the Select calls at the end of steps 16 to
                    ' 20 need. Without it those calls raise, and the catch skips only the
                    ' selection.
                    mujbook.Sheets("HR").select()
                Case 16
                    mujbook.Sheets("HR").range("I2:I58").FormatConditions.Delete()
                    ' I2:I58 covers 57 rows. The rule's type and date period are given as the
                    ' numbers 11 and 8, and the font and fill are then set on it as condition 1.
                    mujbook.Sheets("HR").range("I2:I58").FormatConditions.Add(Type:=11, DateOperator:=8)
                    Dim x As Object
                    x = mujbook.Sheets("HR").range("I2:I58").FormatConditions(1).Font
                    x.Color = 26012
                    x.TintAndShade = 0
                    x = Nothing

                    Dim z As Object
                    z = mujbook.Sheets("HR").range("I2:I58").FormatConditions(1).Interior
                    z.Color = 10284031
                    z.TintAndShade = 0
                    z = Nothing

                    mujbook.Sheets("HR").range("I2:I58").FormatConditions(1).StopIfTrue = False
                    mujbook.Sheets("HR").range("I2:I58").select()

                Case 17
                    mujbook.Sheets("HR").Range("B2:B58").FormatConditions.Delete()
                    ' AddUniqueValues creates a rule whose DupeUnique setting decides which kind
                    ' of value in B2:B58 is highlighted. Here that setting is 1.
                    mujbook.Sheets("HR").Range("B2:B58").FormatConditions.AddUniqueValues()
                    mujbook.Sheets("HR").Range("B2:B58").FormatConditions(1).DupeUnique = 1
                    Dim x As Object
                    x = mujbook.Sheets("HR").Range("B2:B58").FormatConditions(1).Font
                    x.Color = 24832
                    x.TintAndShade = 0
                    x = Nothing

                    Dim z As Object
                    z = mujbook.Sheets("HR").Range("B2:B58").FormatConditions(1).Interior
                    z.Color = 13561798
                    z.TintAndShade = 0
                    z = Nothing

                    mujbook.Sheets("HR").Range("B2:B58").FormatConditions(1).StopIfTrue = False
                    mujbook.Sheets("HR").range("B2:B58").select()
                Case 18
                    mujbook.Sheets("HR").Range("F2:F58").FormatConditions.Delete()
                    ' Matches cells of F2:F58 against the text "Beta" with TextOperator 0. Unlike
                    ' the other steps, this one sets only a font color and no fill.
                    mujbook.Sheets("HR").Range("F2:F58").FormatConditions.Add(Type:=9, String:="Beta", TextOperator:=0)
                    Dim x As Object
                    x = mujbook.Sheets("HR").Range("F2:F58").FormatConditions(1).Font
                    x.Color = 393372
                    x.TintAndShade = 0
                    x = Nothing
                    mujbook.Sheets("HR").Range("F2:F58").FormatConditions(1).StopIfTrue = False
                    mujbook.Sheets("HR").range("F2:F58").select()
                Case 19
                    mujbook.Sheets("HR").Range("G2:G58").FormatConditions.Delete()
                    mujbook.Sheets("HR").Range("G2:G58").FormatConditions.AddAboveAverage()
                    ' AboveBelow 0 picks which side of the G2:G58 average the rule marks.
                    mujbook.Sheets("HR").Range("G2:G58").FormatConditions(1).AboveBelow = 0
                    Dim x As Object
                    x = mujbook.Sheets("HR").Range("G2:G58").FormatConditions(1).Font
                    x.Color = 393372
                    x.TintAndShade = 0
                    x = Nothing
                    Dim z As Object
                    z = mujbook.Sheets("HR").Range("G2:G58").FormatConditions(1).Interior
                    z.Color = 13551615
                    z.TintAndShade = 0
                    z = Nothing
                    mujbook.Sheets("HR").Range("G2:G58").FormatConditions(1).StopIfTrue = False
                    mujbook.Sheets("HR").Range("G2:G58").select()

                Case 20
                    mujbook.Sheets("HR").Range("H2:H58").FormatConditions.delete()
                    ' Rank 10 with Percent set to True makes the rank a percentage of the 57 cells
                    ' in H2:H58 rather than a count of ten cells. TopBottom picks which end is
                    ' highlighted.
                    mujbook.Sheets("HR").Range("H2:H58").FormatConditions.AddTop10()
                    Dim x As Object
                    x = mujbook.Sheets("HR").Range("H2:H58").FormatConditions(1)
                    x.TopBottom = 0
                    x.Rank = 10
                    x.Percent = True
                    x = Nothing
                    Dim zz As Object
                    zz = mujbook.Sheets("HR").Range("H2:H58").FormatConditions(1).Font
                    zz.Color = 24832
                    zz.TintAndShade = 0
                    zz = Nothing
                    Dim zzz As Object
                    zzz = mujbook.Sheets("HR").Range("H2:H58").FormatConditions(1).Interior
                    zzz.Color = 13561798
                    zzz.TintAndShade = 0
                    zzz = Nothing
                    mujbook.Sheets("HR").Range("H2:H58").FormatConditions(1).StopIfTrue = False
                    mujbook.Sheets("HR").Range("H2:H58").select()

                ' Step numbers without a case leave the workbook untouched.
                Case Else

            End Select
        Catch ex As Exception
        End Try

    End Sub

End Module
