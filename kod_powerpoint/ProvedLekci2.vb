' Applies one numbered formatting or animation step, chosen by CisloUkolu, to a PowerPoint
' presentation across its first three slides. Steps 1–8 edit slide 1, steps 10–18 edit slide 2 and
' steps 20–24 edit slide 3. Steps 9 and 19 close a running slide show before moving on, and step
' 25 starts one. Most steps end by calling prejdi_na_snimek with the slide they touched. Animation
' steps first clear existing effects through OdstranVsechnyAnimace or OdstranAnimace, so repeating
' a step does not stack effects.
Imports System.Reflection
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core

Module ProvedLekci2

    ''' <summary>
    ''' mojepres is typed Object, so every member call below is late-bound and resolved at run time.
    ''' A wrong slide or shape index only shows up as an exception, which the empty Catch absorbs,
    ''' leaving the step partly applied.
    ''' </summary>
    Public Sub Proved2(ByVal CisloUkolu As Integer, ByVal mojepres As Object)

        Try


            Select Case CisloUkolu

                Case 1

                    With mojepres.Slides(1).Shapes(1).TextFrame.TextRange
                        .Font.size = 40
                        ' -1 is the Office value for True on these late-bound properties, and 0 is
                        ' False.
                        .Font.Bold = -1
                        .Font.Name = "Cambria"
                    End With

                    prejdi_na_snimek(1, mojepres)

                Case 2

                    mojepres.Slides(1).Shapes(1).TextFrame2.TextRange.Font.Shadow.Visible = -1

                    prejdi_na_snimek(1, mojepres)

                Case 3

                    mojepres.Slides(1).Shapes(1).TextFrame.TextRange.Text = "PRODUKTY SPOLEČNOSTI"

                    prejdi_na_snimek(1, mojepres)

                Case 4

                    ' Removing every effect on slide 1 first means running step 4 twice still
                    ' leaves a single entrance effect for shape 1.
                    OdstranVsechnyAnimace(mojepres, 1)
                    mojepres.Slides(1).TimeLine.MainSequence.AddEffect(mojepres.Slides(1).Shapes(1), 31)

                    prejdi_na_snimek(1, mojepres)

                Case 5

                    With mojepres.Slides(1).Shapes(2)
                        ' Shadow is set through TextFrame2 while size and font name go through
                        ' TextFrame. Both refer to the text of the same shape.
                        .TextFrame2.TextRange.Font.Shadow.Visible = -1
                        .TextFrame.TextRange.Font.Size = 32
                        .TextFrame.TextRange.Font.Name = "Calibri"
                    End With

                    prejdi_na_snimek(1, mojepres)

                Case 6

                    ' Unlike its neighbours, this step does not call prejdi_na_snimek.
                    mojepres.Slides(1).Shapes(2).TextFrame2.TextRange.Font.Spacing = 3

                Case 7

                    ' NajdiAnimace yields positions in MainSequence for shape 2 on slide 1. Steps
                    ' 8 and 17 index MainSequence with its items in the same way.
                    Dim v1 As Object = NajdiAnimace(mojepres, 1, 2)
                    OdstranAnimace(mojepres, 1, v1)

                    mojepres.Slides(1).TimeLine.MainSequence.AddEffect(shape:=mojepres.Slides(1).Shapes(2), EffectId:=48, Level:=2)

                    prejdi_na_snimek(1, mojepres)

                Case 8

                    Dim v1 As Object = NajdiAnimace(mojepres, 1, 2)
                    ' Only the first effect found, v1(0), is converted. If shape 2 has no effect,
                    ' the index fails and the Catch ends the step.
                    mojepres.Slides(1).TimeLine.MainSequence.ConvertToTextUnitEffect(mojepres.Slides(1).TimeLine.MainSequence(v1(0)), 1)

                    prejdi_na_snimek(1, mojepres)

                Case 9

                    ' The show is exited only when one is running. prejdi_na_snimek is called in
                    ' either case.
                    If zjisti_zda_bezi_prezentace(mojepres) Then

                        mojepres.SlideShowWindow.View.Exit()

                    End If

                    prejdi_na_snimek(2, mojepres)

                Case 10

                    mojepres.Slides(2).Shapes(1).TextFrame.TextRange.Text = "Okysličená voda" & Chr(174)

                    prejdi_na_snimek(2, mojepres)

                Case 11

                    mojepres.Slides(2).Shapes(1).TextFrame.TextRange.Text = "Okysličená voda" & Chr(174)
                    ' The text is rewritten first, so the range is exactly 16 characters: the 15
                    ' of "Okysličená voda" plus the appended Chr(174). Clearing subscript on the
                    ' whole range and then raising character 16 leaves only that last character
                    ' superscript.
                    mojepres.Slides(2).Shapes(1).TextFrame.TextRange.Font.Subscript = 0
                    mojepres.Slides(2).Shapes(1).TextFrame.TextRange.Characters(16).Font.Superscript = -1

                    prejdi_na_snimek(2, mojepres)

                Case 12

                    With mojepres.Slides(2).Shapes(1)
                        .TextFrame2.TextRange.Font.Shadow.Visible = -1
                        .TextFrame.TextRange.Font.Size = 44
                        .TextFrame.TextRange.Font.Name = "Cambria"
                    End With

                    prejdi_na_snimek(2, mojepres)

                Case 13

                    OdstranVsechnyAnimace(mojepres, 2)
                    ' AddEffect returns the new effect, so the With block sets its direction
                    ' directly without looking the effect up.
                    With mojepres.Slides(2).TimeLine.MainSequence.AddEffect(mojepres.Slides(2).Shapes(1), 2)
                        .EffectParameters.direction = 1
                    End With

                    prejdi_na_snimek(2, mojepres)

                Case 14

                    mojepres.Slides(2).Shapes(2).TextFrame.TextRange.Font.Size = 24
                    mojepres.Slides(2).Shapes(2).TextFrame.TextRange.Font.Name = "Calibri"

                    prejdi_na_snimek(2, mojepres)

                Case 15

                    mojepres.Slides(2).Shapes(2).TextFrame.TextRange.ParagraphFormat.Bullet.Font.Name = "Wingdings"

                    ' The bullet font is set before the character code because the code is drawn
                    ' from that font.
                    mojepres.Slides(2).Shapes(2).TextFrame.TextRange.ParagraphFormat.Bullet.Character = 164

                    prejdi_na_snimek(2, mojepres)

                Case 16

                    ' RelativeSize scales the bullet against the text size. With the 24-point text
                    ' that step 14 sets, 0.8 gives bullets of about 19.2 points.
                    mojepres.Slides(2).Shapes(2).TextFrame.TextRange.ParagraphFormat.Bullet.RelativeSize = 0.8

                    prejdi_na_snimek(2, mojepres)

                Case 17

                    Dim v1 As Object = NajdiAnimace(mojepres, 2, 2)
                    OdstranAnimace(mojepres, 2, v1)

                    With mojepres
                        .Slides(2).TimeLine.MainSequence.AddEffect(shape:=.Slides(2).Shapes(2), EffectId:=2, Level:=2)
                    End With
                    ' Depending on Level, AddEffect can add more than one effect for the shape, so
                    ' the list is fetched again and the direction is set on each entry.
                    v1 = NajdiAnimace(mojepres, 2, 2)
                    With v1
                        For k As Integer = 0 To .count - 1

                            mojepres.Slides(2).TimeLine.MainSequence(v1(k)).EffectParameters.direction = 4

                        Next
                    End With

                    prejdi_na_snimek(2, mojepres)

                Case 18

                    Dim v1 As Object = NajdiAnimace(mojepres, 2, 2)
                    OdstranAnimace(mojepres, 2, v1)

                    With mojepres
                        ' This is the same as step 17 except for Level:=1. Steps 23 and 24 repeat
                        ' the pattern on slide 3 with levels 2 and 3.
                        .Slides(2).TimeLine.MainSequence.AddEffect(shape:=.Slides(2).Shapes(2), EffectId:=2, Level:=1)
                    End With
                    v1 = NajdiAnimace(mojepres, 2, 2)
                    With v1
                        For k As Integer = 0 To .count - 1

                            mojepres.Slides(2).TimeLine.MainSequence(v1(k)).EffectParameters.direction = 4

                        Next
                    End With

                    prejdi_na_snimek(2, mojepres)

                Case 19

                    If zjisti_zda_bezi_prezentace(mojepres) Then

                        mojepres.SlideShowWindow.View.Exit()

                    End If

                    prejdi_na_snimek(3, mojepres)

                Case 20

                    With mojepres.Slides(3).Shapes(1)
                        .TextFrame2.TextRange.Font.Shadow.Visible = -1
                        .TextFrame.TextRange.Font.Size = 44
                        .TextFrame.TextRange.Font.Name = "Cambria"
                    End With

                    prejdi_na_snimek(3, mojepres)


                Case 21

                    mojepres.Slides(3).Shapes(2).TextFrame.TextRange.Font.Size = 24
                    mojepres.Slides(3).Shapes(2).TextFrame.TextRange.Font.Name = "Calibri"

                    prejdi_na_snimek(3, mojepres)

                Case 22

                    OdstranVsechnyAnimace(mojepres, 3)
                    With mojepres.Slides(3).TimeLine.MainSequence.AddEffect(mojepres.Slides(3).Shapes(1), 2)
                        .EffectParameters.direction = 1
                    End With

                    prejdi_na_snimek(3, mojepres)

                Case 23

                    Dim v1 As Object = NajdiAnimace(mojepres, 3, 2)
                    OdstranAnimace(mojepres, 3, v1)

                    With mojepres
                        .Slides(3).TimeLine.MainSequence.AddEffect(shape:=.Slides(3).Shapes(2), EffectId:=2, Level:=2)
                    End With
                    v1 = NajdiAnimace(mojepres, 3, 2)
                    With v1
                        For k As Integer = 0 To .count - 1

                            mojepres.Slides(3).TimeLine.MainSequence(v1(k)).EffectParameters.direction = 4

                        Next
                    End With

                    prejdi_na_snimek(3, mojepres)

                Case 24

                    Dim v1 As Object = NajdiAnimace(mojepres, 3, 2)
                    OdstranAnimace(mojepres, 3, v1)

                    With mojepres
                        .Slides(3).TimeLine.MainSequence.AddEffect(shape:=.Slides(3).Shapes(2), EffectId:=2, Level:=3)
                    End With
                    v1 = NajdiAnimace(mojepres, 3, 2)
                    With v1
                        For k As Integer = 0 To .count - 1

                            mojepres.Slides(3).TimeLine.MainSequence(v1(k)).EffectParameters.direction = 4

                        Next
                    End With

                    prejdi_na_snimek(3, mojepres)

                Case 25

                    ' The show is started only when none is running. Unlike the other steps, this
                    ' one does not call prejdi_na_snimek.
                    If zjisti_zda_bezi_prezentace(mojepres) = False Then

                        mojepres.SlideShowSettings.Run()

                    End If

                ' Any CisloUkolu outside 1–25 reaches this case and leaves the presentation
                ' unchanged.
                Case Else


            End Select

        Catch


        End Try

    End Sub


End Module
