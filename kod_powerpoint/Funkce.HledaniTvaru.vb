Option Explicit On
Imports System.Windows.Forms
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports System
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Partial Module Funkce
    ''' <summary>
    ''' Funkce najde v aktivním snímku všechny objekty, které odpovídají objekttype a vrací indexy objektů v ArrayList
    ''' </summary>
    ''' <param name="mojepres">Presentation</param>
    ''' <param name="SlideIndex">Index snímku</param>
    ''' <param name="ObjectType">Typ objektu jako integer</param>
    ''' <returns>ArrayList</returns>
    Function NajdiObjekty(ByVal mojepres As Object, ByVal SlideIndex As Integer, ByVal ObjectType As Integer)
        Dim I As Integer
        Dim pom As New System.Collections.ArrayList
        pom.Clear()
        ' Shapes is 1-based, so the list holds 1-based positions. They stay valid only while no
        ' shape is added or removed. An empty slide gives an empty list.
        For I = 1 To mojepres.Slides(SlideIndex).Shapes.Count
            If mojepres.Slides(SlideIndex).Shapes(I).Type = ObjectType Then
                pom.Add(I)
            End If
        Next
        ' The return type is not declared, so callers get an Object holding an ArrayList of
        ' Integer.
        Return pom
    End Function
    ''' <summary>
    ''' Funkce najde v aktivním snímku všechny obrázky a vrací indexy objektů v ArrayList
    ''' </summary>
    ''' <param name="mojepres">Presentation</param>
    ''' <param name="SlideIndex">Index snímku</param>
    ''' <returns>ArrayList</returns>
    Function NajdiObrazky(ByVal mojepres As Object, ByVal SlideIndex As Integer)
        Dim I As Integer
        Dim pom As New System.Collections.ArrayList
        pom.Clear()
        For I = 1 To mojepres.Slides(SlideIndex).Shapes.Count
            ' IndexOf = 0 means the lower-cased name starts with "picture". A shape named "My
            ' picture" does not match, and neither does a renamed one.
            If mojepres.Slides(SlideIndex).Shapes(I).Name.tolower.indexof("picture") = 0 Then
                pom.Add(I)
            End If
        Next
        Return pom
    End Function
    ''' <summary>
    ''' Funkce najde v zadaném customlayoutu v SlideMaster první master všechny objekty, ktere rozpozna za obrázky (name picture x)
    ''' </summary>
    ''' <param name="mojepres">Presentation</param>
    ''' <param name="Layout">Index layoutu</param>
    ''' <returns>ArrayList</returns>
    Function NajdiObrazkyInCustomLayout(ByVal mojepres As Object, ByVal Layout As Integer)
        Dim I As Integer
        Dim pom As New System.Collections.ArrayList
        pom.Clear()
        ' Only the master of the first design is searched. Layout is a 1-based index into its
        ' CustomLayouts.
        For I = 1 To mojepres.Designs(1).SlideMaster.CustomLayouts(Layout).Shapes.Count
            If mojepres.Designs(1).SlideMaster.CustomLayouts(Layout).Shapes(I).Name.tolower.indexof("picture") = 0 Then
                pom.Add(I)
            End If
        Next
        Return pom
    End Function
    ''' <summary>
    ''' Funkce najde v prvním mastru všechny objekty daného typu a vrací indexy objektů v ArrayList
    ''' </summary>
    ''' <param name="mojepres">Presentation</param>
    ''' <param name="ObjectType">Objekttype</param>
    ''' <returns>ArrayList</returns>
    Function NajdiObjektyInSlideMaster(ByVal mojepres As Object, ByVal ObjectType As Integer)
        Dim I As Integer
        Dim pom As New System.Collections.ArrayList
        pom.Clear()
        ' Only the shapes placed on the first slide master are counted, not those on its layouts.
        For I = 1 To mojepres.Designs(1).SlideMaster.Shapes.Count
            If mojepres.Designs(1).SlideMaster.Shapes(I).Type = ObjectType Then
                pom.Add(I)
            End If
        Next
        Return pom
    End Function
    ''' <summary>
    ''' Funkce najde v aktivním snímku všechny objekty, které jsou grafy a vrací indexy objektů v ArrayList
    ''' </summary>
    ''' <param name="mojepres">Presentation</param>
    ''' <param name="SlideIndex">Index snímku</param>
    ''' <returns>ArrayList</returns>
    Function NajdiObjektyGraph(ByVal mojepres As Object, ByVal SlideIndex As Integer)
        Dim I As Integer
        Dim pom As New System.Collections.ArrayList
        pom.Clear()
        For I = 1 To mojepres.Slides(SlideIndex).Shapes.Count
            ' Type 7 is msoEmbeddedOLEObject. Only embedded OLE shapes go on to the application
            ' name check, which must equal "Microsoft Graph" exactly.
            If mojepres.Slides(SlideIndex).Shapes(I).Type = 7 Then
                ' Reading the OLE object can throw, for example when its server cannot be started.
                ' Such a shape is skipped and the search goes on.
                Try
                    If mojepres.Slides(SlideIndex).Shapes(I).OLEFormat.object.application.name = "Microsoft Graph" Then
                        pom.Add(I)
                    End If
                Catch
                End Try
            End If
        Next
        Return pom
    End Function
    ''' <summary>
    ''' Funkce najde v aktivním snímku všechny objekty, které odpovídají objekttype a autoshapetype a vrací indexy objektů v ArrayList
    ''' </summary>
    ''' <param name="mojepres">Presentation</param>
    ''' <param name="SlideIndex">Index snímku</param>
    ''' <param name="ObjectType">Typ objektu jako integer</param>
    ''' <param name="AutoShapeType">AutoShapeType jako integer</param>
    ''' <returns>ArrayList</returns>
    Function NajdiObjektyAutoShape(ByVal mojepres As Object, ByVal SlideIndex As Integer, ByVal ObjectType As Integer, ByVal AutoShapeType As Integer)
        Dim I As Integer
        Dim pom As New System.Collections.ArrayList
        pom.Clear()
        For I = 1 To mojepres.Slides(SlideIndex).Shapes.Count
            ' And evaluates both sides, so AutoShapeType is read on every shape, not only on those
            ' of the given type.
            If mojepres.Slides(SlideIndex).Shapes(I).Type = ObjectType And mojepres.Slides(SlideIndex).Shapes(I).AutoShapeType = AutoShapeType Then
                pom.Add(I)
            End If
        Next
        Return pom
    End Function
    ''' <summary>
    ''' Funkce najde v prvním slidemasteru všechny objekty, které odpovídají objekttype a autoshapetype a vrací indexy objektů v ArrayList
    ''' </summary>
    ''' <param name="mojepres">Presentation</param>
    ''' <param name="ObjectType">Typ objektu jako integer</param>
    ''' <param name="AutoShapeType">AutoShapeType jako integer</param>
    ''' <returns>ArrayList</returns>
    Function NajdiObjektyAutoShapeInSlideMaster(ByVal mojepres As Object, ByVal ObjectType As Integer, ByVal AutoShapeType As Integer)
        Dim I As Integer
        Dim pom As New System.Collections.ArrayList
        pom.Clear()
        For I = 1 To mojepres.Designs(1).SlideMaster.Shapes.Count
            If mojepres.Designs(1).SlideMaster.Shapes(I).Type = ObjectType And mojepres.Designs(1).SlideMaster.Shapes(I).AutoShapeType = AutoShapeType Then
                pom.Add(I)
            End If
        Next
        Return pom
    End Function
End Module
