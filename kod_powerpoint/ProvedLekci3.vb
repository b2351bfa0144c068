' Applies one numbered step of a formatting exercise to a late-bound PowerPoint presentation,
' changing alignment, anchoring, bullets, ruler margins, spacing, layout, list text and animations
' on slides 1 to 4. Proved3 picks the step by CisloUkolu and, in most steps, then passes the
' changed slide number to prejdi_na_snimek. Animation steps look up a shape's existing effects
' with NajdiAnimace and pass them to OdstranAnimace before adding a new effect. Some steps build
' on earlier ones; step 21 starts the right list at 7, which follows the six items written to the
' left list in step 19.
Imports Microsoft.Office.Core.MsoTriState
Imports Microsoft.Office.Core.MsoBulletType
Imports Microsoft.Office.Interop.PowerPoint.PpParagraphAlignment
Module ProvedLekci3
    ''' <summary>
    ''' Any exception is caught and dropped, so a step that fails partway keeps the changes made
    ''' before the failure and the caller sees no error; a CisloUkolu outside 1 to 26 matches no
    ''' case and changes nothing.
    ''' </summary>
    Public Sub Proved3(ByVal CisloUkolu As Integer, ByVal mojepres As Object)
        ' Holds what NajdiAnimace returns, used as a collection with a count, indexed from 0,
        ' whose items are themselves indexes into the slide's MainSequence.
        Dim Efekt As Object
        Dim i As Integer, j As Integer
        Try

            Select Case CisloUkolu
                Case 1
                    mojepres.Slides(1).Shapes(1).TextFrame.TextRange.ParagraphFormat.Alignment = ppAlignLeft
                    mojepres.Slides(1).Shapes(2).TextFrame.TextRange.ParagraphFormat.Alignment = ppAlignLeft
                    prejdi_na_snimek(1, mojepres)

                Case 2
                    ' The two placeholders on slide 1 get different vertical anchors, given as raw
                    ' numeric values.
                    mojepres.Slides(1).Shapes(1).TextFrame.VerticalAnchor = 4
                    mojepres.Slides(1).Shapes(2).TextFrame.VerticalAnchor = 1
                    prejdi_na_snimek(1, mojepres)
                Case 3
                    prejdi_na_snimek(2, mojepres)
                Case 4
                    mojepres.Slides(2).Shapes(2).TextFrame.TextRange.ParagraphFormat.Alignment = ppAlignJustify
                    prejdi_na_snimek(2, mojepres)
                Case 5
                    mojepres.Slides(2).Shapes(2).TextFrame.TextRange.ParagraphFormat.Bullet.Visible = msoFalse
                    ' Once the bullet is hidden, copying FirstMargin into LeftMargin makes wrapped
                    ' lines start where the first line starts, so no hanging indent is left
                    ' behind.
                    mojepres.Slides(2).Shapes(2).TextFrame.Ruler.Levels(1).LeftMargin = mojepres.Slides(2).Shapes(2).TextFrame.Ruler.Levels(1).FirstMargin
                    prejdi_na_snimek(2, mojepres)
                Case 6
                    ' The control is executed only when its state is not already on, so repeating
                    ' this step does not switch it back off.
                    If mojepres.application.CommandBars.FindControl(ID:=179).state <> msoTrue Then mojepres.application.CommandBars.FindControl(ID:=179).execute
                Case 7
                    ' Both margins at 0 put every line of the paragraph flush with the frame's
                    ' left edge.
                    mojepres.Slides(2).Shapes(2).TextFrame.Ruler.Levels(1).FirstMargin = 0
                    mojepres.Slides(2).Shapes(2).TextFrame.Ruler.Levels(1).LeftMargin = 0
                    prejdi_na_snimek(2, mojepres)
                Case 8
                    mojepres.Slides(2).Shapes(2).TextFrame.TextRange.ParagraphFormat.SpaceWithin = 1.5
                    prejdi_na_snimek(2, mojepres)
                Case 9
                    ' Existing effects on shape 2 are removed first, so after this step only the
                    ' newly added effect comes from this code.
                    Efekt = NajdiAnimace(mojepres, 2, 2)
                    OdstranAnimace(mojepres, 2, Efekt)
                    With mojepres.Slides(2).TimeLine.MainSequence.AddEffect _
                    (mojepres.Slides(2).Shapes(2), 10)
                        ' Duration is in seconds, so the effect plays over 2 seconds.
                        .Timing.Duration = 2
                    End With
                    prejdi_na_snimek(2, mojepres)
                Case 10
                    prejdi_na_snimek(3, mojepres)
                Case 11
                    mojepres.Slides(3).Shapes(2).TextFrame.TextRange.ParagraphFormat.Bullet.Visible = msoFalse
                    mojepres.Slides(3).Shapes(2).TextFrame.Ruler.Levels(1).LeftMargin = mojepres.Slides(3).Shapes(2).TextFrame.Ruler.Levels(1).FirstMargin
                    prejdi_na_snimek(3, mojepres)
                Case 12
                    mojepres.Slides(3).Shapes(2).TextFrame.TextRange.ParagraphFormat.Alignment = ppAlignJustify
                    prejdi_na_snimek(3, mojepres)
                Case 13
                    mojepres.Slides(3).Shapes(2).TextFrame.Ruler.Levels(1).FirstMargin = 0
                    mojepres.Slides(3).Shapes(2).TextFrame.Ruler.Levels(1).LeftMargin = 0
                    prejdi_na_snimek(3, mojepres)
                Case 14
                    ' The first line starts 45 points to the right of the following lines, giving
                    ' a first-line indent.
                    mojepres.Slides(3).Shapes(2).TextFrame.Ruler.Levels(1).FirstMargin = 45
                    mojepres.Slides(3).Shapes(2).TextFrame.Ruler.Levels(1).LeftMargin = 0
                    prejdi_na_snimek(3, mojepres)
                Case 15
                    mojepres.Slides(3).Shapes(2).TextFrame.TextRange.ParagraphFormat.SpaceWithin = 1.3
                    prejdi_na_snimek(3, mojepres)
                Case 16
                    ' Adds 12 points of space after each paragraph of the body text.
                    mojepres.Slides(3).Shapes(2).TextFrame.TextRange.ParagraphFormat.SpaceAfter = 12
                    prejdi_na_snimek(3, mojepres)
                Case 17
                    prejdi_na_snimek(4, mojepres)
                Case 18
                    mojepres.Slides(4).Layout = ppLayoutTwoObjects
                    prejdi_na_snimek(4, mojepres)
                Case 19
                    ' Chr(13) separates paragraphs, so the left box gets six list items and the
                    ' right box five.
                    mojepres.Slides(4).Shapes(2).TextFrame.TextRange.Text = _
                    "Kojenecká voda" & Chr(13) & "Okysličená voda" & Chr(13) & "Sodová voda" & Chr(13) & "Koncentráty" & Chr(13) & "Ovocné šťávy" & Chr(13) & "Energetické nápoje"
                    mojepres.Slides(4).Shapes(3).TextFrame.TextRange.Text = _
                    "Limonáda Oranž" & Chr(13) & "Limonáda Cola" & Chr(13) & "Limonáda Grep" & Chr(13) & "Limonáda Citron" & Chr(13) & "Limonáda Mandarinka"
                    prejdi_na_snimek(4, mojepres)
                Case 20
                    mojepres.Slides(4).Shapes(2).TextFrame.TextRange.ParagraphFormat.Bullet.Type = msoBulletNumbered
                    mojepres.Slides(4).Shapes(3).TextFrame.TextRange.ParagraphFormat.Bullet.Type = msoBulletNumbered
                    ' FirstMargin 0 with LeftMargin 40.5 makes a hanging indent: the number sits
                    ' at the edge and the text starts 40.5 points in.
                    mojepres.Slides(4).Shapes(2).TextFrame.Ruler.Levels(1).FirstMargin = 0
                    mojepres.Slides(4).Shapes(2).TextFrame.Ruler.Levels(1).LeftMargin = 40.5
                    mojepres.Slides(4).Shapes(3).TextFrame.Ruler.Levels(1).FirstMargin = 0
                    mojepres.Slides(4).Shapes(3).TextFrame.Ruler.Levels(1).LeftMargin = 40.5
                    prejdi_na_snimek(4, mojepres)
                Case 21
                    ' The left list has six items from step 19, so starting the right list's
                    ' numbering at 7 continues the count across both boxes.
                    mojepres.Slides(4).Shapes(3).TextFrame.TextRange.Lines(1).ParagraphFormat.Bullet.StartValue = 7
                    prejdi_na_snimek(4, mojepres)
                Case 22
                    Efekt = NajdiAnimace(mojepres, 4, 2)
                    OdstranAnimace(mojepres, 4, Efekt)
                    mojepres.Slides(4).TimeLine.MainSequence.AddEffect _
                    (shape:=mojepres.Slides(4).Shapes(2), EffectId:=2, Level:=2)
                    ' Effects are looked up again after AddEffect, because the new effects and
                    ' their positions in MainSequence are known only after adding.
                    Efekt = NajdiAnimace(mojepres, 4, 2)
                    ' Each found effect gets the same direction, so all effects on the shape move
                    ' the same way.
                    For j = 0 To Efekt.count - 1
                        mojepres.Slides(4).TimeLine.MainSequence _
                        (Efekt(j)).EffectParameters.direction = 4
                    Next j
                    prejdi_na_snimek(4, mojepres)
                Case 23
                    Efekt = NajdiAnimace(mojepres, 4, 2)
                    OdstranAnimace(mojepres, 4, Efekt)
                    ' Same as step 22 except Level is 1 instead of 2.
                    mojepres.Slides(4).TimeLine.MainSequence.AddEffect _
                    (shape:=mojepres.Slides(4).Shapes(2), EffectId:=2, Level:=1)
                    Efekt = NajdiAnimace(mojepres, 4, 2)
                    For j = 0 To Efekt.count - 1
                        mojepres.Slides(4).TimeLine.MainSequence _
                        (Efekt(j)).EffectParameters.direction = 4
                    Next j
                    prejdi_na_snimek(4, mojepres)
                Case 24
                    ' Mirrors steps 22 and 23 for the right-hand shape 3, using direction 2
                    ' instead of 4.
                    Efekt = NajdiAnimace(mojepres, 4, 3)
                    OdstranAnimace(mojepres, 4, Efekt)
                    mojepres.Slides(4).TimeLine.MainSequence.AddEffect _
                    (shape:=mojepres.Slides(4).Shapes(3), EffectId:=2, Level:=2)
                    Efekt = NajdiAnimace(mojepres, 4, 3)
                    For i = 0 To Efekt.count - 1
                        mojepres.Slides(4).TimeLine.MainSequence _
                        (Efekt(i)).EffectParameters.direction = 2
                    Next i
                    prejdi_na_snimek(4, mojepres)
                Case 25
                    Efekt = NajdiAnimace(mojepres, 4, 3)
                    OdstranAnimace(mojepres, 4, Efekt)
                    mojepres.Slides(4).TimeLine.MainSequence.AddEffect _
                    (shape:=mojepres.Slides(4).Shapes(3), EffectId:=2, Level:=1)
                    Efekt = NajdiAnimace(mojepres, 4, 3)
                    For i = 0 To Efekt.count - 1
                        mojepres.Slides(4).TimeLine.MainSequence _
                        (Efekt(i)).EffectParameters.direction = 2
                    Next i
                    prejdi_na_snimek(4, mojepres)
                Case 26
                    ' The slide show is started only when zjisti_zda_bezi_prezentace reports none
                    ' running, so repeating this step does not start a second show.
                    If zjisti_zda_bezi_prezentace(mojepres) = False Then
                        mojepres.SlideShowSettings.Run
                    End If

            End Select

        Catch
        End Try
    End Sub
End Module
