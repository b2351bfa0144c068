''' <summary>
''' Carries out one numbered step of a PowerPoint lesson on a late-bound presentation object:
''' Proved1 picks the step by its number and sets slide text, adds, copies, moves or deletes slides,
''' places and animates a text effect, switches views, applies a theme or runs the slide show. Later
''' steps address slides and shapes by fixed position, so they rely on the earlier steps having run
''' in order. Funkce helpers find shapes and animations and move to a slide, and the empty Catch
''' silently ends any step that throws.
''' </summary>
Module ProvedLekci1
	Sub Proved1(ByVal CisloUkolu As Integer,ByVal mojepres As Object)
		Try
			Select case CisloUkolu
				Case 1
					mojepres.Slides(1).Shapes(1).TextFrame.TextRange.text = "Představení společnosti"
				Case 2
					mojepres.Slides(1).Shapes(2).TextFrame.TextRange.text = "Sodovkárny a.s."
				Case 3
					' The slide is added only while the deck has one slide, so repeating the step
					' does not insert a second blank slide.
					If mojepres.Slides.Count = 1 Then
						mojepres.Slides.Add (Index:=2, Layout:=ppLayoutBlank)
					End If
					Funkce.prejdi_na_snimek(2,mojepres)
				Case 4
					Dim vystupni_shapes as Object:vystupni_shapes = Funkce.NajdiObjektyAutoShape(mojepres,2, 1,1)
					' The text effect is added only when the search on slide 2 finds nothing, so
					' repeated runs do not stack copies.
					If vystupni_shapes.Count = 0 Then
						mojepres.Slides(2).Shapes.AddTextEffect(0, "Vítejte", "Calibri", _
						                                        54, 0, 0, 175, 234).TextEffect.PresetTextEffect = 0
					End If
					Funkce.prejdi_na_snimek(2,mojepres)
				Case 5
					Dim vystupni_shape as Object:vystupni_shape = Funkce.NajdiObjektyAutoShape(mojepres,2, 1,1)
					' This uses the first match without checking the count; with no match, the
					' indexing throws and the Catch quietly ends the step.
					mojepres.Slides(2).Shapes(vystupni_shape(0)).TextEffect.FontSize = 80
					Funkce.prejdi_na_snimek(2,mojepres)
				Case 6
					Dim vystup_shape as Object:vystup_shape = Funkce.NajdiObjektyAutoShape(mojepres,2, 1,1)
					If vystup_shape.count > 0 Then
						Dim SlideWidth As Object:SlideWidth = mojepres.PageSetup.SlideWidth
						Dim SlideHeight As Object:SlideHeight = mojepres.PageSetup.SlideHeight
						Dim width As Object:width = mojepres.Slides(2).Shapes(vystup_shape(0)). width
						Dim height As Object:height = mojepres.Slides(2).Shapes(vystup_shape(0)). height
						' This centres the shape on the slide, e.g. a slide width of 720 and a
						' shape width of 200 give Left = 360 - 100 = 260.
						mojepres.Slides(2).Shapes(vystup_shape(0)). Left = (SlideWidth / 2) - (width / 2)
						mojepres.Slides(2).Shapes(vystup_shape(0)). Top = (SlideHeight / 2) - (height / 2)
					End If
					Funkce.prejdi_na_snimek(2,mojepres)

				Case 7
					Dim vystup_shape as Object:vystup_shape = Funkce.NajdiObjektyAutoShape(mojepres,2, 1,1)
					If vystup_shape.count > 0 Then
						Dim shape_anim As Object:shape_anim = Funkce.NajdiAnimace(mojepres, 2, vystup_shape(0))
						' The shape's existing animations are removed first, so a rerun leaves one
						' added effect rather than a growing list.
						Funkce.OdstranAnimace(mojepres, 2, shape_anim)
						mojepres.Slides(2).TimeLine.MainSequence.AddEffect(mojepres.Slides(2).Shapes( _
							vystup_shape(0)), 10)
					End If
					Funkce.prejdi_na_snimek(2,mojepres)
			Case 8
				If zjisti_zda_bezi_prezentace(mojepres) = False Then
					mojepres.SlideShowSettings.Run()
				End If
				' After a show is started or found running, it is sent back to slide 1 before the
				' wait begins.
				If mojepres.SlideShowWindow.View.CurrentShowPosition <> 1 Then
					mojepres.SlideShowWindow.View.GotoSlide(1)
				End If
				Funkce.WaitForPresentation (mojepres, 1)
			Case 9
				' The running show is closed before the document window's view is changed.
				If zjisti_zda_bezi_prezentace(mojepres) = True Then
					mojepres.SlideShowWindow.View.Exit()
				End If
				mojepres.Windows(1).ViewType = ppViewSlideSorter
			Case 10
				mojepres.ApplyTemplate(FileName:=service_path & "\Flow.thmx")
			Case 11
				' The copy is made only at exactly two slides, so slide 3 becomes the copy that
				' step 14 later retitles.
				If mojepres.Slides.count = 2 Then
					mojepres.Slides(2).Duplicate
				End If
			Case 12
				If mojepres.Slides(1).Layout = ppLayoutTitle Then
					mojepres.Slides(2).MoveTo(1)
				End If
			Case 13
				mojepres.Windows(1).ViewType = ppViewNormal
				Funkce.prejdi_na_snimek(3,mojepres)
			Case 14
				Dim vystup_shape as Object:vystup_shape = Funkce.NajdiObjektyAutoShape(mojepres,3, 1,1)
				mojepres.Slides(3).Shapes(vystup_shape(0)).TextEffect.Text = "Konec"
				Funkce.prejdi_na_snimek(3,mojepres)
			Case 15
				If mojepres.Slides.Count = 3 Then
					mojepres.Slides.Add (Index:=4, Layout:=ppLayoutObject)
				End If
				Funkce.prejdi_na_snimek(4,mojepres)

			Case 16
				mojepres.Slides(4).Shapes(1).TextFrame.TextRange.text = "Produkty"
				Funkce.prejdi_na_snimek(4,mojepres)
			Case 17
				mojepres.Slides(4).Shapes(2).TextFrame.TextRange.text = "Okysličená voda" & vbCr & "Kojenecká voda"
				Funkce.prejdi_na_snimek(4,mojepres)
			Case 18
				mojepres.Windows(1).ViewType = ppViewSlideSorter
			Case 19
				' Slide 3 is moved behind slide 4 only while slide 4 holds the object layout added
				' in step 15.
				If mojepres.Slides(4).Layout = ppLayoutObject Then
					mojepres.Slides(3).MoveTo(4)
				End If
			Case 20
				If mojepres.Slides(3).Layout = ppLayoutObject Then
					mojepres.Slides(3).Duplicate()
				End If

			Case 21
				' A slide is deleted only at exactly five slides, so a rerun of this step cannot
				' remove further slides.
				If mojepres.slides.count = 5 Then
					mojepres.Slides(4).Delete
				End If

			Case 22
				mojepres.PageSetup.SlideSize = 1

			Case 23
				If zjisti_zda_bezi_prezentace(mojepres) = False Then
					mojepres.SlideShowSettings.Run()
				End If

			End Select
		Catch
		End Try
	End Sub
End Module
