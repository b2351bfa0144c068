''' <summary>
''' Performs one numbered step of a scripted PowerPoint exercise on a late-bound presentation
''' object, with CisloUkolu choosing the step. Each case changes slides or text (duplicate, move,
''' delete, add, set layout or text), then calls SetSlideTab or SetOutlineTab and usually
''' prejdi_na_snimek with a slide number. Steps depend on earlier ones having run in order; for
''' example, step 9 writes into slide 3, which step 7 creates. Most structural changes are guarded
''' by slide, shape or paragraph counts, so rerunning a step skips the change but still reapplies
''' the view calls. Any exception is caught and ignored, so a failing step can leave the
''' presentation partly changed with no report.
''' </summary>
Module ProvedLekci4
    Sub Proved4(ByVal CisloUkolu As Integer, ByVal mojepres As Object)
        Try
            Select Case CisloUkolu
                Case 1
                    SetSlideTab(mojepres)
                Case 2

                    ' Duplicating slide 2 places the copy at position 3 and raises the count to 3,
                    ' so a repeated run skips this.
                    If mojepres.slides.count = 2 Then
                        mojepres.slides(2).Duplicate()
                    End If
                    SetSlideTab(mojepres)
                    prejdi_na_snimek(3, mojepres)
                Case 3

                    ' The first-shape texts of slides 2 and 3 match only when slide 3 is the
                    ' duplicate from step 2. The non-short-circuit And reads slide 3 even when the
                    ' count differs, and an error there ends the case early.
                    If mojepres.slides.count = 3 And mojepres.slides(2).shapes(1).TextFrame.TextRange.Text = mojepres.slides(3).shapes(1).TextFrame.TextRange.Text Then
                        mojepres.slides(3).MoveTo(1)
                    End If
                    SetSlideTab(mojepres)
                    prejdi_na_snimek(1, mojepres)
                Case 4

                    ' Deleting only at three slides brings the count back to 2 and makes a rerun
                    ' harmless.
                    If mojepres.slides.count = 3 Then
                        mojepres.slides(3).Delete()
                    End If
                    SetSlideTab(mojepres)
                    prejdi_na_snimek(3, mojepres)
                Case 5

                    ' The theme file comes from the folder held in service_path.
                    mojepres.ApplyTemplate(FileName:=service_path & "\Ion.thmx")
                    SetSlideTab(mojepres)
                Case 6

                    SetOutlineTab(mojepres)
                Case 7

                    If mojepres.slides.count = 2 Then
                        ' The added slide's layout is then replaced by the master's custom layout
                        ' whose index GetCustomLayoutIndex finds by name.
                        mojepres.Slides.Add(Index:=3, Layout:=ppLayoutObject)
                        mojepres.slides(3).CustomLayout = mojepres.Designs(1).SlideMaster.CustomLayouts.Item(GetCustomLayoutIndex(mojepres, "Produkt 1"))

                    End If

                    ' The title assignment sits outside the guard, so a rerun rewrites the title
                    ' even when the slide already exists.
                    mojepres.Slides(3).Shapes(1).TextFrame.TextRange.Text = "Představení společnosti"
                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(3, mojepres)
                Case 8

                    SetOutlineTab(mojepres)


                    ' Executes the command-bar control with this ID on the hosting application.
                    ' Nothing guards it, so each run repeats it.
                    mojepres.application.CommandBars.FindControl(ID:=706).execute
                Case 9

                    ' This step relies on slide 3 having a second placeholder, which the layout
                    ' applied in step 7 provides.
                    mojepres.Slides(3).Shapes(2).TextFrame.TextRange.Text = "Sodovkárny a.s."
                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(3, mojepres)
                Case 10

                    mojepres.Slides(3).Layout = ppLayoutTitle
                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(3, mojepres)
                Case 11

                    ' Slide 3 moves to the front only when Kontrola_pocet_snimku returns True for
                    ' these arguments.
                    If Kontrola_pocet_snimku(3, 3, ppLayoutTitle, mojepres) Then
                        mojepres.slides(3).MoveTo(1)
                    End If

                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(3, mojepres)
                Case 12

                    If mojepres.slides.count = 3 Then

                        mojepres.Slides.Add(Index:=4, Layout:=ppLayoutObject)
                        mojepres.slides(4).CustomLayout = mojepres.Designs(1).SlideMaster.CustomLayouts.Item(GetCustomLayoutIndex(mojepres, "Produkt 1"))

                    End If

                    mojepres.Slides(4).Shapes(1).TextFrame.TextRange.Text = "Produkty"
                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 13

                    ' Chr(13) separates paragraphs, so this gives the three paragraphs that step
                    ' 15 checks for.
                    mojepres.Slides(4).Shapes(2).TextFrame.TextRange.Text = "Limonády" & Chr(13) & "Koncentráty" & Chr(13) & "Voda"
                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 14

                    mojepres.Slides(4).Layout = ppLayoutObject
                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 15

                    ' A count of 3 means the insert has not run yet. Afterwards the count is 6 and
                    ' a rerun skips it, while the indent loop below still applies level 2 to
                    ' paragraphs 4 to 6.
                    If mojepres.Slides(4).Shapes(2).TextFrame.TextRange.paragraphs.count = 3 Then

                        mojepres.Slides(4).Shapes(2).TextFrame.TextRange.InsertAfter(Chr(13) & "Sodová" & Chr(13) & "Okysličená" & Chr(13) & "Kojenecká")
                    End If
                    For i As Integer = 4 To 6
                        mojepres.Slides(4).Shapes(2).TextFrame.TextRange.paragraphs(i).IndentLevel = 2
                    Next
                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 16

                    ' This takes the count from 6 to 8. Paragraphs 7 and 8 are then set back to
                    ' level 1.
                    If mojepres.Slides(4).Shapes(2).TextFrame.TextRange.paragraphs.count = 6 Then

                        mojepres.Slides(4).Shapes(2).TextFrame.TextRange.InsertAfter(Chr(13) & "Energetické nápoje" & Chr(13) & "Cola")
                    End If
                    For i As Integer = 7 To 8
                        mojepres.Slides(4).Shapes(2).TextFrame.TextRange.paragraphs(i).IndentLevel = 1
                    Next i
                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 17

                    ' The two-object layout supplies Shapes(3), which step 18 pastes into.
                    mojepres.Slides(4).Layout = ppLayoutTwoObjects
                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 18

                    If mojepres.Slides(4).Shapes(2).TextFrame.TextRange.paragraphs.count = 8 Then

                        ' paragraphs(7, 2) is the range of two paragraphs starting at paragraph 7.
                        ' Cutting it leaves 6 paragraphs in shape 2 and moves the last two into
                        ' shape 3.
                        mojepres.Slides(4).Shapes(2).TextFrame.TextRange.paragraphs(7, 2).Cut()
                        mojepres.Slides(4).Shapes(3).TextFrame.TextRange.Paste()
                    End If
                    For i As Integer = 1 To 2
                        mojepres.Slides(4).Shapes(3).TextFrame.TextRange.paragraphs(i).IndentLevel = 1
                    Next
                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 19

                    ' Four slides become three, which is the count step 20 expects.
                    If mojepres.slides.count = 4 Then
                        mojepres.slides(2).Delete()
                    End If

                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 20

                    If mojepres.slides.count = 3 Then

                        ' A blank slide has no shapes, and step 21 relies on that.
                        mojepres.Slides.Add(Index:=4, Layout:=ppLayoutBlank)
                    End If

                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 21

                    If mojepres.slides(4).shapes.count = 0 Then

                        ' The arguments are orientation 1 (horizontal), left, top, width and
                        ' height in points. On the empty slide the new textbox becomes Shapes(1).
                        mojepres.Slides(4).Shapes.AddTextbox(1, 261, 255, 197, 100)
                        mojepres.Slides(4).Shapes(1).TextFrame.TextRange.Text = "Děkujeme za pozornost"
                    End If

                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 22

                    If mojepres.slides.count = 4 Then
                        ' The copy lands at position 4, giving 5 slides.
                        mojepres.slides(3).Duplicate()
                    End If

                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 23

                    ' Slides 3 and 4 share first-shape text only after the duplicate in step 22,
                    ' so this moves the original slide to position 2.
                    If mojepres.slides.count = 5 And mojepres.slides(3).shapes(1).TextFrame.TextRange.Text = mojepres.slides(4).shapes(1).TextFrame.TextRange.Text Then
                        mojepres.slides(3).MoveTo(2)
                    End If

                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(2, mojepres)
                Case 24

                    ' Deleting slide 4 returns the count to 4.
                    If mojepres.slides.count = 5 Then
                        mojepres.slides(4).Delete()
                    End If

                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 25

                    If mojepres.slides.count = 4 Then

                        ' Slides built from the text file in documents_path are inserted after
                        ' slide 3. The resulting count stops a rerun.
                        mojepres.Slides.InsertFromFile(FileName:=documents_path & "\okyslicena.txt", index:=3)
                    End If

                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 26

                    ' Layout 18 is taken by fixed index from the first design's master, with no
                    ' guard.
                    mojepres.slides(4).CustomLayout = mojepres.Designs(1).SlideMaster.CustomLayouts.Item(18)

                    SetOutlineTab(mojepres)
                    prejdi_na_snimek(4, mojepres)
                Case 27

                    SetOutlineTab(mojepres)


                    ' Runs another command-bar control in the same way as step 8, also with no
                    ' guard.
                    mojepres.application.CommandBars.FindControl(ID:=705).execute
            End Select

        Catch

        End Try
    End Sub
End Module
