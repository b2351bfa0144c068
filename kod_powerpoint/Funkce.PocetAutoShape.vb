' Trims a presentation's shapes so that only the first given number of matching shapes stay: on
' the slide master by object type, on one slide by object type and AutoShape kind, and on the
' first design's master by both. Each function scans forward, counting matches until it meets one
' past the limit. It then deletes matching shapes backwards from the last shape down to that point
' and returns how many it kept.
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms


Partial Module Funkce
    
    ' Ponechá ve SlideMaster jen zadaný počet objektů daného typu, přebývající objekty odstraní.
    ' Funkce vrací počet ponechaných objektů daného typu.
    Public Function UpravPocetObjektuInSlideMaster(ByVal mojepres As Object, ByVal pocet As Integer, ByVal ObjectType As Integer) As Integer
        Dim rozdil As Integer = 0
        Dim _i As Integer, _j As Integer
        Dim _pocet As Integer
        Dim _y As Integer
        _y = 0
        ' When pocet is zero or negative, rozdil stays 0, so the deletion loop removes every
        ' matching shape and 0 is returned.
        If (pocet > 0) Then

            _pocet = mojepres.SlideMaster.Shapes.Count
            ' If the scan never finds one match too many, rozdil stays equal to the shape count
            ' and the deletion loop runs zero times.
            rozdil = _pocet
            _j = 1
            While _j <= _pocet
                If (mojepres.SlideMaster.Shapes(_j).Type = ObjectType) Then
                    ' Example: pocet 2 and types A,B,A,A,B,A with A wanted; matches at 1 and 3 are
                    ' counted, the match at 4 sets rozdil to 3, so shapes 6 and 4 are deleted and
                    ' 2 is returned.
                    If _y >= pocet Then
                        rozdil = _j - 1
                        Exit While
                    Else
                        _y += 1
                    End If
                End If
                _j += 1
            End While
        End If
        
        ' Walking backwards keeps the indexes of shapes not yet visited valid after each delete.
        For _i = mojepres.SlideMaster.Shapes.Count To rozdil + 1 Step -1
            If mojepres.SlideMaster.Shapes(_i).Type = ObjectType Then
                mojepres.SlideMaster.Shapes(_i).delete
            End If
            
        Next
        ' _y never exceeds pocet, because counting stops at the first extra match.
        Return _y
    End Function
    '*************************************************************************************
    'Funkce pro úpravu počtu objektů AutoShape zadaného druhu na jednom slidu,
    ' přebývající objekty odstraní
    ' vrací počet ponechaných objektů daného druhu
    '*************************************************************************************
    Public Function UpravPocetObjektuAutoShape(ByVal mojepres As Object, ByVal SlideIndex As Integer, ByVal pocet As Integer, _
                               ByVal ObjectType As Integer, ByVal AutoShapeType As Integer) As Integer
        Dim rozdil As Integer = 0
        Dim _i As Integer, _j As Integer, _pocet As Integer
        Dim _y As Integer
        _y = 0

        If (pocet > 0) Then
            _j = 1

            _pocet = mojepres.Slides(SlideIndex).Shapes.Count
            rozdil = _pocet
            While _j <= _pocet
                ' Both conditions are evaluated even when the type differs, since And does not
                ' short-circuit.
                If (mojepres.Slides(SlideIndex).Shapes(_j).Type = ObjectType And _
                    mojepres.Slides(SlideIndex).Shapes(_j).AutoShapeType = AutoShapeType) Then
                    If (_y >= pocet) Then
                        rozdil = _j - 1
                        Exit While
                    Else
                        _y += 1
                    End If
                End If
                _j += 1
            End While
        End If


        ' Only shapes after the last kept match can be deleted; earlier matches up to the limit
        ' stay.
        For _i = mojepres.Slides(SlideIndex).Shapes.Count To rozdil + 1 Step -1
            If ((mojepres.Slides(SlideIndex).Shapes(_i).Type = ObjectType) And _
            (mojepres.Slides(SlideIndex).Shapes(_i).AutoShapeType = AutoShapeType)) Then
                mojepres.Slides(SlideIndex).Shapes(_i).delete
            End If
        Next
        Return _y
    End Function

    Public Function UpravPocetObjektuAutoShapeInSlideMaster(ByVal mojepres As Object, ByVal pocet As Integer, _
                                ByVal ObjectType As Integer, ByVal AutoShapeType As Integer) As Integer
        Dim rozdil As Integer = 0
        Dim _i As Integer, _j As Integer

        Dim _y As Integer
        _y = 0
        If (pocet > 0) Then

            Dim _pocet As Integer
            ' Only the first design's slide master is examined here; masters of other designs are
            ' untouched.
            _pocet = mojepres.Designs(1).SlideMaster.Shapes.Count
            rozdil = _pocet
            _j = 1
            While _j <= _pocet
                If ((mojepres.Designs(1).SlideMaster.Shapes(_j).Type = ObjectType And _
                mojepres.Designs(1).SlideMaster.Shapes(_j).AutoShapeType = AutoShapeType)) Then
                    If _y >= pocet Then
                        rozdil = _j - 1
                        Exit While
                    Else
                        _y += 1
                    End If
                End If
                _j += 1
            End While
        End If

        For _i = mojepres.Designs(1).SlideMaster.Shapes.Count To rozdil + 1 Step -1
            If ((mojepres.Designs(1).SlideMaster.Shapes(_i).Type = ObjectType) And _
            (mojepres.Designs(1).SlideMaster.Shapes(_i).AutoShapeType = AutoShapeType)) Then
                mojepres.Designs(1).SlideMaster.Shapes(_i).delete
            End If

        Next
        Return _y
    End Function
End Module
