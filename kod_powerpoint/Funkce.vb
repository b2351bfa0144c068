' Finds which colour scheme stored in a presentation matches the scheme on one slide by comparing
' the RGB values of all eight scheme colours. All access is late bound, so any object exposing
' ColorSchemes and Slides works.
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

Partial Module Funkce

    ''' <summary>
    ''' The slide argument is a 1-based slide index; the result is the matching scheme's index, or 0
    ''' when none matches.
    ''' </summary>
    Public Function index_barevneho_schematu(ByVal slide As Integer, ByVal mojepres As Object) As Integer
        Dim i, m As Object
        m = 0

        ' The loop never exits early, so the last match wins: if schemes 2 and 5 both match, the
        ' result is 5.
        For i = 1 To mojepres.ColorSchemes.Count ' <== PROJDE VSECHNA SCHEMATA V PREZENTACI colorschemes

            If mojepres.ColorSchemes(i).Colors(1).RGB = mojepres.Slides(slide).ColorScheme.Colors(1).RGB Then
                If mojepres.ColorSchemes(i).Colors(2).RGB = mojepres.Slides(slide).ColorScheme.Colors(2).RGB Then
                    If mojepres.ColorSchemes(i).Colors(3).RGB = mojepres.Slides(slide).ColorScheme.Colors(3).RGB Then
                        If mojepres.ColorSchemes(i).Colors(4).RGB = mojepres.Slides(slide).ColorScheme.Colors(4).RGB Then
                            If mojepres.ColorSchemes(i).Colors(5).RGB = mojepres.Slides(slide).ColorScheme.Colors(5).RGB Then
                                If mojepres.ColorSchemes(i).Colors(6).RGB = mojepres.Slides(slide).ColorScheme.Colors(6).RGB Then
                                    If mojepres.ColorSchemes(i).Colors(7).RGB = mojepres.Slides(slide).ColorScheme.Colors(7).RGB Then
                                        If mojepres.ColorSchemes(i).Colors(8).RGB = mojepres.Slides(slide).ColorScheme.Colors(8).RGB Then
                                            m = i

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next i

        Return m

    End Function
    
End Module
