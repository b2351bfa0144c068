' Runs one numbered step of a guided exercise against a late-bound PowerPoint presentation. Most
' steps change the first design's slide master layouts, and a few assign those layouts to slides.
' Each step ends by showing the layout or slide it touched. The steps build on one another: layout
' 4 is created, cleared, renamed and filled, then layout 5 gains placeholders at shape indexes 5
' and 6 that later steps resize. Count checks stop a repeated step from adding a second layout or
' shape.
Option Strict Off
Option Explicit On
Module ProvedLekci8


    Public Sub Proved8(ByVal CisloUkolu As Integer, ByVal mojepres As Object)
        ' Any exception in a step is caught and ignored. A step run before the layout or shape it
        ' indexes exists stops at the failing call, and the calls before it in that step stay
        ' applied.
        Try
            ' Holds a late-bound layout or shape so the following lines can set several of its
            ' properties.
            Dim obj As Object

            Select Case CisloUkolu
                Case 1
                    SelectSlideLayout(mojepres, 1)

                Case 2
                    ' The layout is added only when exactly three exist, so running step 2 again
                    ' adds nothing. Add at count + 1 puts the new layout at index 4, which the
                    ' next line names.
                    If mojepres.Designs(1).SlideMaster.CustomLayouts.count = 3 Then
                        mojepres.Designs(1).SlideMaster.CustomLayouts.Add(mojepres.Designs(1).SlideMaster.CustomLayouts.count + 1)
                        mojepres.Designs(1).SlideMaster.CustomLayouts(4).Name = "Vlastní rozložení"
                    End If
                    SelectSlideLayout(mojepres, 4)

                Case 3
                    ' Always deleting Shapes(1) works because the collection renumbers after each
                    ' delete. The loop ends when the layout is empty, and does nothing if it
                    ' already is.
                    Do While mojepres.Designs(1).SlideMaster.CustomLayouts(4).Shapes.Count > 0
                        mojepres.Designs(1).SlideMaster.CustomLayouts(4).Shapes(1).Delete()
                    Loop
                    SelectSlideLayout(mojepres, 4)

                Case 4
                    mojepres.Designs(1).SlideMaster.CustomLayouts(4).Name = "Prázdný snímek"
                    SelectSlideLayout(mojepres, 4)

                Case 5
                    ' Steps 5, 13 and 22 share this pattern: run the command bar control, return
                    ' to normal view, then go to the slide that the next step changes.
                    mojepres.application.CommandBars.FindControl(ID:=1567).execute()
                    mojepres.Windows(1).ViewType = ppViewNormal
                    mojepres.Windows(1).View.GotoSlide(2)

                Case 6
                    mojepres.slides(2).CustomLayout = _
                                mojepres.Designs(1).SlideMaster.CustomLayouts.Item(4)
                    mojepres.Windows(1).View.GotoSlide(2)

                Case 7
                    SelectSlideLayout(mojepres, 2)

                Case 8
                    If mojepres.Designs(1).SlideMaster.CustomLayouts.count = 4 Then
                        ' Layout 2 is deleted only at a count of four and only while its name
                        ' matches. The former layouts 3 and 4 then move down, leaving three.
                        If mojepres.Designs(1).SlideMaster.CustomLayouts(2).Name = "Záhlaví části" Then
                            mojepres.Designs(1).SlideMaster.CustomLayouts(2).Delete()
                        End If
                    End If
                    SelectSlideLayout(mojepres, 2)

                Case 9
                    If mojepres.Designs(1).SlideMaster.CustomLayouts.count = 3 Then
                        ' Runs only at three layouts, so the copy raises the count to four and is
                        ' addressed as layout 4 from here on.
                        mojepres.Designs(1).SlideMaster.CustomLayouts(3).Duplicate()
                    End If
                    SelectSlideLayout(mojepres, 4)

                Case 10
                    mojepres.Designs(1).SlideMaster.CustomLayouts(4).Name = "Logo a nadpis"
                    SelectSlideLayout(mojepres, 4)

                Case 11
                    obj = mojepres.Designs(1).SlideMaster.CustomLayouts(4)
                    ' The new placeholder is Shapes(1) only if the layout was empty, as the
                    ' clearing in step 3 left it.
                    obj.Shapes.AddPlaceholder(1)
                    obj.Shapes(1).Top = 397
                    obj.Shapes(1).TextFrame.TextRange.ParagraphFormat.Alignment = 2
                    obj = Nothing
                    SelectSlideLayout(mojepres, 4)

                Case 12
                    ' The picture is added only when the lookup finds no picture in layout 4, so
                    ' repeating the step doesn't stack copies.
                    If NajdiObrazkyInCustomLayout(mojepres, 4).count = 0 Then
                        ' LinkToFile 0 and SaveWithDocument -1 embed the image in the presentation
                        ' rather than linking to the file.
                        mojepres.Designs(1).SlideMaster.CustomLayouts(4).Shapes.AddPicture(FileName:=documents_path & "\logo_pozadi.gif", LinkToFile:=0, SaveWithDocument:=-1, Left:=285, top:=195)
                    End If
                    SelectSlideLayout(mojepres, 4)

                Case 13
                    mojepres.application.CommandBars.FindControl(ID:=1567).execute()
                    mojepres.Windows(1).ViewType = ppViewNormal
                    mojepres.Windows(1).View.GotoSlide(1)

                Case 14
                    ' Slides 1 and 4 both switch to layout 4, and the view then moves to slide 4.
                    mojepres.slides(1).CustomLayout = _
                                mojepres.Designs(1).SlideMaster.CustomLayouts.Item(4)
                    mojepres.slides(4).CustomLayout = _
                                mojepres.Designs(1).SlideMaster.CustomLayouts.Item(4)
                    mojepres.Windows(1).View.GotoSlide(4)

                Case 15
                    SelectSlideLayout(mojepres, 4)

                Case 16
                    If mojepres.Designs(1).SlideMaster.CustomLayouts.count = 4 Then
                        ' Same guard as step 2: adds a layout only at a count of four, so the new
                        ' one is index 5.
                        mojepres.Designs(1).SlideMaster.CustomLayouts.Add(mojepres.Designs(1).SlideMaster.CustomLayouts.count + 1)
                        mojepres.Designs(1).SlideMaster.CustomLayouts(5).Name = "Produkt"
                    End If
                    SelectSlideLayout(mojepres, 5)

                Case 17
                    ' The placeholder is added only while the layout holds four shapes, so it
                    ' becomes Shapes(5), which steps 18 and 19 edit.
                    If mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes.count = 4 Then
                        mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes.AddPlaceholder(2)
                    End If
                    SelectSlideLayout(mojepres, 5)

                Case 18
                    mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes(5).width = 425.1968
                    mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes(5).height = 340.1575
                    SelectSlideLayout(mojepres, 5)

                Case 19
                    mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes(5).TextFrame.TextRange.ParagraphFormat.Bullet.Visible = 0
                    mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes(5).TextFrame.TextRange.ParagraphFormat.Alignment = 4
                    SelectSlideLayout(mojepres, 5)

                Case 20
                    If mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes.count = 5 Then
                        ' Added only at five shapes, so it becomes Shapes(6), which the lines
                        ' below place and size.
                        mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes.AddPlaceholder(18)

                        obj = mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes(6)
                        obj.left = 511.8761
                        obj.top = 140.4378
                        obj.width = 140
                        obj.height = 260
                        obj = Nothing
                    End If
                    SelectSlideLayout(mojepres, 5)

                Case 21
                    ' Keeps the position from step 20 and changes only the size.
                    obj = mojepres.Designs(1).SlideMaster.CustomLayouts(5).Shapes(6)
                    obj.width = 170.0787
                    obj.height = 340.1575
                    obj.left = 511.8761
                    obj.top = 140.4378
                    obj = Nothing
                    SelectSlideLayout(mojepres, 5)

                Case 22
                    mojepres.application.CommandBars.FindControl(ID:=1567).execute()
                    mojepres.Windows(1).ViewType = ppViewNormal
                    mojepres.Windows(1).View.GotoSlide(3)

                Case 23
                    mojepres.slides(3).CustomLayout = _
                                mojepres.Designs(1).SlideMaster.CustomLayouts.Item(5)
                    mojepres.Windows(1).View.GotoSlide(3)

                Case 24
                    ' The picture is added only when slide 3's third shape does not report
                    ' contained type 13. It is placed at that shape's left and top, and this step
                    ' does not change the view.
                    If Not mojepres.slides(3).shapes(3).PlaceholderFormat.ContainedType = 13 Then
                        mojepres.slides(3).Shapes.AddPicture(FileName:=documents_path & "\okyslicena_vetsi.jpg", LinkToFile:=0, SaveWithDocument:=-1, _
                                    Left:=mojepres.slides(3).shapes(3).left, Top:=mojepres.slides(3).shapes(3).top)
                    End If

            End Select

        Catch ex As Exception
        End Try
    End Sub


End Module
