' Trims or lists the shapes on one slide of a late-bound PowerPoint presentation. One function
' collects the 1-based indices of connector shapes of a given connector type. The three trimming
' functions each keep the first pocet matching shapes in slide order, delete every later match,
' and return how many they kept. They differ only in how a shape matches: by a given Type, by a
' name beginning with "picture", or by Type 7.
Option Explicit
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic

Partial Module Funkce


    ''' <summary>
    ''' Returns an ArrayList of 1-based shape indices in slide order, or an empty list if nothing
    ''' matches; with no declared return type the result comes back as Object.
    ''' </summary>
    Function NajdiObjektyConnector(ByVal mojepres As Object, ByVal SlideIndex As Integer, ByVal ConnectorType As Integer)
        Dim i As Integer
        Dim ArrayIndex As New ArrayList
        ArrayIndex.Clear()
        For i = 1 To mojepres.Slides(SlideIndex).Shapes.Count
            ' Office reports true as -1, so ConnectorFormat is read only for shapes that are
            ' connectors.
            If mojepres.Slides(SlideIndex).Shapes(i).connector = -1 Then
                If mojepres.Slides(SlideIndex).Shapes(i).ConnectorFormat.Type = ConnectorType Then
                    ArrayIndex.Add(i)
                End If
            End If
        Next
        NajdiObjektyConnector = ArrayIndex
    End Function

    ''' <summary>
    ''' Example: matches at shapes 1, 3, 4 and 5 with pocet 2 count shapes 1 and 3, set the boundary
    ''' to 3 at shape 4, delete shapes 5 and 4, and return 2.
    ''' </summary>
    Function UpravPocetObjektu(ByVal mojepres As Object, ByVal SlideIndex As Integer, ByVal pocet As Integer, ByVal ObjectType As Integer) As Integer
        Dim PocetOstatnichObjektu As Integer = 0
        Dim l As Integer = 0
        Dim i As Integer
        ' When pocet is zero or negative the boundary stays 0, so every match is deleted and 0 is
        ' returned; when there are no more matches than pocet, the boundary stays at Count and
        ' nothing is deleted.
        If pocet > 0 Then
            PocetOstatnichObjektu = mojepres.Slides(SlideIndex).Shapes.Count
            For i = 1 To mojepres.Slides(SlideIndex).Shapes.Count
                If mojepres.Slides(SlideIndex).Shapes(i).Type = ObjectType Then
                    If l >= pocet Then
                        ' The boundary lies just before the first match past pocet, so that match
                        ' and the matching shapes after it are deleted.
                        PocetOstatnichObjektu = i - 1
                        Exit For
                    Else
                        l = l + 1
                    End If
                End If
            Next
        End If
        ' Walking backwards keeps the indices of shapes not yet visited valid while earlier
        ' deletions shift the collection.
        For i = mojepres.Slides(SlideIndex).Shapes.Count To (PocetOstatnichObjektu + 1) Step -1
            If mojepres.Slides(SlideIndex).Shapes(i).Type = ObjectType Then
                mojepres.Slides(SlideIndex).Shapes(i).delete()
            End If
        Next
        UpravPocetObjektu = l
    End Function

    Function UpravPocetObrazku(ByVal mojepres As Object, ByVal SlideIndex As Integer, ByVal pocet As Integer) As Integer
        Dim PocetOstatnichObjektu As Integer = 0
        Dim l As Integer = 0
        Dim i As Integer
        If pocet > 0 Then
            PocetOstatnichObjektu = mojepres.Slides(SlideIndex).Shapes.Count
            For i = 1 To mojepres.Slides(SlideIndex).Shapes.Count
                ' An IndexOf result of 0 on the lowercased name means the name starts with
                ' "picture", in any letter case.
                If mojepres.Slides(SlideIndex).Shapes(i).Name.tolower.indexof("picture") = 0 Then
                    If l >= pocet Then
                        PocetOstatnichObjektu = i - 1
                        Exit For
                    Else
                        l = l + 1
                    End If
                End If
            Next
        End If
        For i = mojepres.Slides(SlideIndex).Shapes.Count To (PocetOstatnichObjektu + 1) Step -1
            If mojepres.Slides(SlideIndex).Shapes(i).Name.tolower.indexof("picture") = 0 Then
                mojepres.Slides(SlideIndex).Shapes(i).delete()
            End If
        Next
        UpravPocetObrazku = l
    End Function

    ''' <summary>
    ''' Same keep-then-delete steps as UpravPocetObjektu, with the shape type fixed at 7.
    ''' </summary>
    Function UpravPocetObjektuGraph(ByVal mojepres As Object, ByVal SlideIndex As Integer, ByVal pocet As Integer) As Integer
        Dim PocetOstatnichObjektu As Integer = 0
        Dim l As Integer = 0
        Dim i As Integer
        If pocet > 0 Then
            PocetOstatnichObjektu = mojepres.Slides(SlideIndex).Shapes.Count
            For i = 1 To mojepres.Slides(SlideIndex).Shapes.Count
                If mojepres.Slides(SlideIndex).Shapes(i).Type = 7 Then
                    If mojepres.Slides(SlideIndex).Shapes(i).Type = 7 Then
                        If l >= pocet Then
                            PocetOstatnichObjektu = i - 1
                            Exit For
                        Else
                            l = l + 1
                        End If
                    End If
                End If
            Next
        End If
        For i = mojepres.Slides(SlideIndex).Shapes.Count To (PocetOstatnichObjektu + 1) Step -1
            If mojepres.Slides(SlideIndex).Shapes(i).Type = 7 Then
                If mojepres.Slides(SlideIndex).Shapes(i).Type = 7 Then
                    mojepres.Slides(SlideIndex).Shapes(i).delete()
                End If
            End If
        Next
        UpravPocetObjektuGraph = l
    End Function
End Module
