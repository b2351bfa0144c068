' Checks a late-bound PowerPoint presentation against expected hyperlinks, layout names, shape
' positions and sizes, and waits for a slide show to reach a slide. The functions keep no state
' and read the object model again on every call.
Partial Module Funkce

    Public Function OverHyperlinkAddress(ByVal mojepres As Object, ByVal slideindex As Integer, ByVal address As String, ByVal text As String) As Boolean
        Dim nalezeno As Boolean = False
        For i As Integer = 1 To mojepres.Slides(slideindex).Hyperlinks.count
            Try
                ' VB's And evaluates both operands, and any hyperlink whose properties throw is
                ' skipped by the Catch. Containment runs both ways: the address must contain the
                ' argument, but the argument text must contain TextToDisplay, so an empty
                ' TextToDisplay matches any text.
                If mojepres.Slides(slideindex).Hyperlinks(i).Address.indexof(address) >= 0 And text.IndexOf(mojepres.Slides(slideindex).Hyperlinks(i).TextToDisplay) >= 0 Then
                    nalezeno = True
                    Exit For
                End If
            Catch
            End Try
        Next
        Return nalezeno
    End Function

    Public Function GetCustomLayoutIndex(ByVal mojepres As Object, ByVal nazev As String) As Integer
        Dim retval As Integer = 0
        ' Without Exit For, the last matching layout wins. The result is 0 when none matches,
        ' because layouts are numbered from 1.
        For i As Integer = 1 To mojepres.Designs(1).SlideMaster.CustomLayouts.count
            If mojepres.Designs(1).SlideMaster.CustomLayouts(i).Name.tolower = nazev.ToLower Then retval = i
        Next
        Return retval
    End Function

    Public Function OverPozici(ByVal shape As Object, ByVal left As Double, ByVal top As Double) As Boolean
        Dim nactenyleft As Double = shape.left
        Dim nactenytop As Double = shape.top
        ' The ±3 tolerance is inclusive, so an expected left of 100 accepts anything from 97 to
        ' 103.
        Return nactenyleft >= left - 3 And nactenyleft <= left + 3 And nactenytop >= top - 3 And nactenytop <= top + 3
    End Function

    Public Function OverVelikost(ByVal shape As Object, ByVal width As Double, ByVal height As Double) As Boolean
        Dim nactenyheight As Double
        Dim nactenywidth As Double = shape.width
        nactenyheight = shape.height
        ' A width or height of 0 or less skips that check; with width 0 and height 50, only a
        ' height from 44 to 56 is tested.
        Return (width <= 0 Or (nactenywidth >= width - 6 And nactenywidth <= width + 6)) And _
        (height <= 0 Or (nactenyheight >= height - 6 And nactenyheight <= height + 6))
    End Function

    Public Sub WaitForPresentation(ByVal mojepres As Object, ByVal slide As Integer)
        Dim i As Integer = 0
        ' This busy loop polls at most 100000 times without sleeping, then returns silently
        ' whether or not the slide was reached.
        Do
            i = i + 1
        Loop While i < 100000 And mojepres.SlideShowWindow.View.CurrentShowPosition <> slide
    End Sub


End Module
