' Helpers for late-bound PowerPoint automation on one slide: trimming connectors of one connector
' type to a count, finding shapes by text, converting Office colour integers to RGB or hue,
' saturation and brightness and testing them against a hue band, and finding and removing
' main-sequence animation effects. No state is shared between the methods. The animation finders
' return ascending 1-based effect indices, which OdstranAnimace deletes from the end.
Partial Module Funkce

    ''' <summary>
    ''' Matches are autoshapes (type 1) with the connector flag -1 and the given
    ''' ConnectorFormat.Type; returns how many matches were counted before the cut point, which is
    ''' pocet when more than pocet exist.
    ''' </summary>
    Public Function UpravPocetObjektuConnector(ByVal mojepres As Object, ByVal SlideIndex As Integer, ByVal pocet As Integer, ByVal ConnectorType As Integer) As Integer
        'musím je nejprve vypočítat a poté smazat, mazáním to destruktivně posouvá ID
        Dim i As Integer
        Dim j As Integer
        Dim Vysledek As Integer = 0
        Dim smazano As Integer = 0
        If pocet > 0 Then
            For i = 1 To mojepres.Slides(SlideIndex).Shapes.Count
                If (mojepres.Slides(SlideIndex).Shapes(i)).Type = 1 And mojepres.Slides(SlideIndex).Shapes(i).connector = -1 AndAlso (mojepres.Slides(SlideIndex).Shapes(i)).ConnectorFormat.Type = ConnectorType Then
                    ' Example: pocet 2 with matches at shapes 3, 5, 7 and 8 counts 3 and 5, then
                    ' at 7 sets Vysledek to 6, so shapes 8 and 7 are deleted and 2 is returned.
                    If smazano >= pocet Then
                        Vysledek = i - 1
                        Exit For
                    Else
                        smazano = smazano + 1
                    End If

                End If
            Next
        End If

        ' Walks backwards because each delete renumbers later shapes. With pocet 0 or less,
        ' Vysledek stays 0 and every match is deleted.
        For j = mojepres.Slides(SlideIndex).Shapes.Count To Vysledek + 1 Step -1
            If (mojepres.Slides(SlideIndex).Shapes(j)).Type = 1 And mojepres.Slides(SlideIndex).Shapes(j).connector = -1 AndAlso (mojepres.Slides(SlideIndex).Shapes(j)).ConnectorFormat.Type = ConnectorType Then
                mojepres.Slides(SlideIndex).Shapes(j).delete()
            End If
        Next

        Return smazano
    End Function
    ''' <summary>
    ''' objekty holds shape indices; returns the 0-based position in objekty of the first shape
    ''' whose text Porovnej accepts, or -1.
    ''' </summary>
    Public Function NajdiObjektPodleTextu(ByVal mojepres As Object, ByVal SlideIndex As Integer, ByVal objekty As Object, ByVal text As String) As Integer
        Dim j As Integer
        NajdiObjektPodleTextu = -1
        For j = 0 To objekty.count - 1
            If Porovnej(mojepres.Slides(SlideIndex).Shapes(objekty(j)).TextFrame.TextRange.Text, text) Then
                NajdiObjektPodleTextu = j
                Exit For
            End If
        Next
    End Function
    Public Sub GetRGB(ByVal barva As Integer, ByRef R As Integer, ByRef G As Integer, ByRef B As Integer)
        ' Office keeps red in the low byte, but FromArgb(Integer) reads it as blue, hence the
        ' swap; 255 gives R 255, G 0, B 0.
        Dim E As Color = System.Drawing.Color.FromArgb(barva)
        R = E.B
        G = E.G
        B = E.R
    End Sub
    Public Sub GetHSB(ByVal barva As Integer, ByRef H As Single, ByRef S As Single, ByRef B As Single)
        Dim E As Color = System.Drawing.Color.FromArgb(barva)
        ' Rebuilds the colour with red and blue in their proper places and alpha 255.
        Dim F As Color = System.Drawing.Color.FromArgb(E.B, E.G, E.R)
        H = F.GetHue
        S = F.GetSaturation
        B = F.GetBrightness
    End Sub
    Public Function OverBarvu(ByVal barva As Integer, ByVal IntervalStart As Integer, ByVal IntervalEnd As Integer) As Boolean
        OverBarvu = False
        Dim H, S, B As Single
        ' H receives hue in degrees, S saturation and B brightness, both 0 to 1.
        GetHSB(barva, H, S, B)
        'ověřuji, zde se pracuje se škálou v degree
        If H >= (IntervalStart / 255) * 360 And H <= (IntervalEnd / 255) * 360 Then
            If S > 120 / 255 Then
                If B > 20 / 255 And B < 235 / 255 Then OverBarvu = True
            End If
        End If
    End Function
    ''' <summary>
    ''' Any exception while reading an effect's Shape.id puts its 1-based index in the list.
    ''' </summary>
    Public Function NajdiAnimaceShapeNothing(ByVal mojepres As Object, ByVal SlideIndex As Integer) As Object
        Dim j As Integer
        Dim NalezenaAnimace As Integer
        Dim vysledek As New Collections.ArrayList
        vysledek.Clear()
        For j = 1 To mojepres.Slides(SlideIndex).TimeLine.MainSequence.Count
            Try
                NalezenaAnimace = mojepres.Slides(SlideIndex).TimeLine.MainSequence(j).Shape.id
            Catch
                vysledek.Add(j)
            End Try
        Next
        Return vysledek
    End Function
    Public Function NajdiAnimace(ByVal mojepres As Object, ByVal SlideIndex As Integer, ByVal ShapeIndex As Integer) As Object
        Dim j As Integer
        Dim vysledek As New Collections.ArrayList
        vysledek.Clear()
        For j = 1 To mojepres.Slides(SlideIndex).TimeLine.MainSequence.Count
            If mojepres.Slides(SlideIndex).TimeLine.MainSequence(j).Shape.ID = mojepres.Slides(SlideIndex).Shapes(ShapeIndex).ID Then vysledek.Add(j)
        Next
        Return vysledek
    End Function
    Public Sub OdstranAnimace(ByVal mojepres As Object, ByVal SlideIndex As Integer, ByVal pole As Object)
        Dim j As Integer
        ' Deleting from the end of an ascending list keeps the indices still to be deleted valid.
        For j = pole.Count - 1 To 0 Step -1
            mojepres.Slides(SlideIndex).TimeLine.MainSequence(pole(j)).delete()
        Next
    End Sub
End Module
