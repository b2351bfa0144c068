' Rules of the PowerPoint checks' helpers (Funkce) that need no presentation.
Public Class PowerPointFunkceTests

    ''' <summary>
    ''' Case, a trailing vbCr, and outer or inner spaces (including a vertical tab) do not matter. A
    ''' letter swapped or a whole extra word still fails.
    ''' </summary>
    <Theory>
    <InlineData("Užitková voda", "užitková voda", True)>
    <InlineData("Produkty" & vbCr, "Produkty", True)>
    <InlineData(" Okysličená" & vbVerticalTab & "voda ", "Okysličená voda", True)>
    <InlineData("Konec", "Konce", False)>
    <InlineData("Limonády Koncentráty", "Limonády", False)>
    Public Sub Porovnej_ignoruje_velikost_pismen_a_mezery(text As String, vzor As String, ok As Boolean)
        Assert.Equal(ok, Funkce.Porovnej(text, vzor))
    End Sub

    ''' <summary>
    ''' 6299648 is &amp;H602000: the low byte 0 is red, the next byte &amp;H20 = 32 is green, and
    ''' the high byte &amp;H60 = 96 is blue.
    ''' </summary>
    <Theory>
    <InlineData(255, 255, 0, 0)>
    <InlineData(6299648, 0, 32, 96)>
    Public Sub GetRGB_cte_cervenou_z_nejnizsiho_bajtu(barva As Integer, r As Integer, g As Integer, b As Integer)
        Dim cervena, zelena, modra As Integer
        ' GetRGB hands the three components back through its last three arguments.
        Funkce.GetRGB(barva, cervena, zelena, modra)
        Assert.Equal({r, g, b}, {cervena, zelena, modra})
    End Sub

    ''' <summary>
    ''' With red read from the low byte, &amp;HFF0000 is pure blue and 8421504 (&amp;H808080) is mid
    ''' grey.
    ''' </summary>
    <Theory>
    <InlineData(255, True)>
    <InlineData(&HFF0000, False)>
    <InlineData(8421504, False)>
    <InlineData(20, False)>
    Public Sub OverBarvu_chce_sytou_barvu_v_rozsahu_odstinu(barva As Integer, ok As Boolean)
        ' Red passes hues 0 to 15 (of 255); blue, grey and near-black do not.
        Assert.Equal(ok, Funkce.OverBarvu(barva, 0, 15))
    End Sub

    ''' <summary>
    ''' A plain object with the four properties that OverPozici and OverVelikost read, so both
    ''' checks run without PowerPoint.
    ''' </summary>
    Private Class Tvar
        Public Property Left As Double
        Public Property Top As Double
        Public Property Width As Double
        Public Property Height As Double
    End Class

    ''' <summary>
    ''' 103 and 97 are each 3 points from the target 100 and pass; 103.5 is past the tolerance.
    ''' </summary>
    <Theory>
    <InlineData(103, 97, True)>
    <InlineData(103.5, 100, False)>
    Public Sub OverPozici_dovoli_tri_body(left As Double, top As Double, ok As Boolean)
        Assert.Equal(ok, Funkce.OverPozici(New Tvar With {.Left = left, .Top = top}, 100, 100))
    End Sub

    ''' <summary>
    ''' 194 and 106 are each 6 points off and pass. With a target height of 0 the height is skipped,
    ''' so a height of 50 passes. 193.5 fails.
    ''' </summary>
    <Theory>
    <InlineData(194, 106, 100, True)>
    <InlineData(206, 50, 0, True)>
    <InlineData(193.5, 100, 100, False)>
    Public Sub OverVelikost_dovoli_sest_bodu_a_nula_rozmer_vynecha(width As Double, height As Double, vyska As Double, ok As Boolean)
        Assert.Equal(ok, Funkce.OverVelikost(New Tvar With {.Width = width, .Height = height}, 200, vyska))
    End Sub

End Class
