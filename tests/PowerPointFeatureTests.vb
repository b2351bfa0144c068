' The lesson checks that rest on animations, slide transitions, action settings and tables, and the
' Funkce helpers behind them, on a presentation that holds what the lesson file would hold.
Public Class PowerPointFeatureTests
    Implements IDisposable

    Private ReadOnly soubor As String = Path.GetTempFileName()
    Private ReadOnly obrazek As String = Path.GetTempFileName()
    Private ReadOnly pres As Object = CreateObject("PowerPoint.Application").Presentations.Open(soubor)

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(soubor)
        File.Delete(obrazek)
    End Sub

    ' Slides 1 to 5, each with a title.
    Private Sub Nadpisy()
        For i = 1 To 5
            pres.Slides(i).Shapes.AddTextbox(1, 10, 10, 300, 40).TextFrame.TextRange.Text = "Snímek " & i
        Next
    End Sub

    ' Performs the lesson's tasks before ukol, then checks ukol before and after it is performed.
    Private Sub OverUkol(lekce As Integer, ukol As Integer, Optional od As Integer = 1)
        Dim proved = Sub(u As Integer)
                         Select Case lekce
                             Case 9 : kod_powerpoint.ProvedLekci9.Proved9(u, pres)
                             Case 10 : kod_powerpoint.ProvedLekci10.Proved10(u, pres)
                             Case 11 : kod_powerpoint.ProvedLekci11.Proved11(u, pres)
                         End Select
                     End Sub
        Dim kontrola = Function() If(lekce = 9, kod_powerpoint.KontrolaLekce9.Kontrola9(ukol, pres), If(lekce = 10, kod_powerpoint.KontrolaLekce10.Kontrola10(ukol, pres), kod_powerpoint.KontrolaLekce11.Kontrola11(ukol, pres)))
        For u = od To ukol - 1
            proved(u)
        Next
        Assert.Equal("", kontrola())
        proved(ukol)
        Assert.Equal("Ano", kontrola())
    End Sub

    ' Animations: the effects are found by the shape they animate and by their position in the
    ' main sequence.
    <Fact>
    Public Sub Animace_tvaru_se_najdou_a_odstrani_jen_jeho()
        Dim tvary = pres.Slides(1).Shapes
        Dim a = tvary.AddShape(1, 0, 0, 10, 10), b = tvary.AddShape(9, 0, 0, 10, 10)
        Dim sled = pres.Slides(1).TimeLine.MainSequence
        sled.AddEffect(a, 10)
        sled.AddEffect(b, 31)
        sled.AddEffect(a, 2)
        Assert.Equal(New ArrayList From {1, 3}, Funkce.NajdiAnimace(pres, 1, 1))
        Funkce.OdstranAnimace(pres, 1, Funkce.NajdiAnimace(pres, 1, 1))
        Assert.Equal(1, sled.Count)
        Assert.Equal(31, sled(1).EffectType)
        Funkce.OdstranVsechnyAnimace(pres, 1)
        Assert.Equal(0, sled.Count)

        Dim master = pres.Designs(1).SlideMaster
        master.Shapes.AddTextbox(1, 0, 0, 10, 10)
        master.Shapes.AddTextbox(1, 0, 0, 10, 10)
        master.TimeLine.MainSequence.AddEffect(master.Shapes(2), 2)
        master.TimeLine.MainSequence.AddEffect(master.Shapes(1), 2)
        Assert.Equal(New ArrayList From {2}, Funkce.NajdiAnimaceInSlideMaster(pres, 1))
        Funkce.OdstranAnimaceInSlideMaster(pres, Funkce.NajdiAnimaceInSlideMaster(pres, 2))
        Assert.Equal(1, master.TimeLine.MainSequence.Count)
        Funkce.OdstranVsechnyAnimaceInSlideMaster(pres)
        Assert.Equal(0, master.TimeLine.MainSequence.Count)
    End Sub

    ' Lesson 11: the ovals and the striped arrow of slide 3 get their effects and timing.
    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    <InlineData(5)>
    <InlineData(6)>
    Public Sub Lekce_11_animace(ukol As Integer)
        Nadpisy()
        Dim tvary = pres.Slides(3).Shapes
        tvary.AddShape(9, 50, 100, 150, 80).TextFrame.TextRange.Text = "Okysličená voda"
        tvary.AddShape(9, 250, 100, 150, 80).TextFrame.TextRange.Text = "Limonády"
        tvary.AddShape(49, 50, 300, 150, 80)
        OverUkol(11, ukol)
    End Sub

    <Fact>
    Public Sub Lekce_11_druhy_efekt_tvaru_ukol_kazi()
        Nadpisy()
        Dim voda = pres.Slides(3).Shapes.AddShape(9, 50, 100, 150, 80)
        voda.TextFrame.TextRange.Text = "Okysličená voda"
        kod_powerpoint.ProvedLekci11.Proved11(1, pres)
        Assert.Equal("Ano", kod_powerpoint.KontrolaLekce11.Kontrola11(1, pres))
        pres.Slides(3).TimeLine.MainSequence.AddEffect(voda, 10)
        Assert.Equal("", kod_powerpoint.KontrolaLekce11.Kontrola11(1, pres))
    End Sub

    ' Lesson 11: transitions of single slides must leave the presentation's transitions mixed; task
    ' 11 shows the slide in normal view.
    <Theory>
    <InlineData(11)>
    <InlineData(12)>
    <InlineData(14)>
    <InlineData(16)>
    <InlineData(18)>
    <InlineData(19)>
    Public Sub Lekce_11_prechody(ukol As Integer)
        Nadpisy()
        OverUkol(11, ukol, 8)
    End Sub

    <Fact>
    Public Sub Lekce_11_stejny_prechod_vsech_snimku_neni_ukol_9()
        Nadpisy()
        kod_powerpoint.ProvedLekci11.Proved11(9, pres)
        Assert.Equal("Ano", kod_powerpoint.KontrolaLekce11.Kontrola11(9, pres))
        pres.Slides.Range.SlideShowTransition.EntryEffect = 1281
        Assert.Equal("", kod_powerpoint.KontrolaLekce11.Kontrola11(9, pres))
    End Sub

    ' Lesson 10: hyperlinks on lines, words, a picture and the master's buttons.
    <Theory>
    <InlineData(1)>
    <InlineData(3)>
    <InlineData(4)>
    <InlineData(5)>
    <InlineData(8)>
    <InlineData(9)>
    <InlineData(13)>
    <InlineData(19)>
    Public Sub Lekce_10_akce(ukol As Integer)
        Nadpisy()
        Dim tvary = pres.Slides(1).Shapes
        tvary.AddTextbox(1, 10, 60, 300, 200).TextFrame.TextRange.Text = "Limonády" & vbCr & "Koncentráty" & vbCr & "Voda"
        tvary.AddPicture(obrazek, 0, -1, 400, 60)
        tvary.AddTextbox(1, 10, 300, 300, 40).TextFrame.TextRange.Text = "Sodovkárny a.s."
        tvary.AddTextbox(1, 10, 350, 300, 40).TextFrame.TextRange.Text = "info@firma.example"
        pres.Designs(1).SlideMaster.Shapes.AddPicture(obrazek, 0, -1, 600, 20)
        OverUkol(10, ukol, If(ukol > 9, 12, 1))
    End Sub

    ' The link must lead where asked, and its shown text must lie within the given text; the
    ' links of the slide asked for are read.
    <Theory>
    <InlineData("257,2", "Limonády", True, 1)>
    <InlineData("257,4", "Limonády", False, 1)>
    <InlineData("257,2", "Voda", False, 1)>
    <InlineData("257,2", "Limonády", True, 2)>
    Public Sub Odkaz_se_pozna_podle_cile_a_textu(cil As String, text As String, ok As Boolean, snimek As Integer)
        Dim odkaz = pres.Slides(snimek).Shapes.AddTextbox(1, 0, 0, 10, 10).ActionSettings(1).Hyperlink
        odkaz.SubAddress = "257,2,Produkty"
        odkaz.Address = "http://www.firma.example/"
        odkaz.TextToDisplay = "Limonády"
        Assert.Equal(ok, Funkce.OverHyperlinkSubAddress(pres, snimek, cil, text))
        Assert.Equal(text = "Limonády", Funkce.OverHyperlinkAddress(pres, snimek, "firma.example", text))
    End Sub

    ' Lesson 9: the table of slide 4 (added by task 1, with the title and content boxes its layout
    ' gives) and the table of slide 3.
    <Theory>
    <InlineData(3)>
    <InlineData(5)>
    <InlineData(7)>
    <InlineData(15)>
    <InlineData(16)>
    <InlineData(19)>
    <InlineData(24)>
    Public Sub Lekce_9_tabulky(ukol As Integer)
        Tabulky()
        OverUkol(9, ukol, 2)
    End Sub

    ' Task 17 fails while any cell of the table wraps onto a second line.
    <Fact>
    Public Sub Lekce_9_zalomeni_v_kterekoli_bunce()
        Tabulky()
        kod_powerpoint.ProvedLekci9.Proved9(17, pres)
        Assert.Equal("Ano", kod_powerpoint.KontrolaLekce9.Kontrola9(17, pres))
        pres.Slides(3).Shapes(2).Table.Cell(2, 4).Shape.TextFrame.TextRange.Text = "Krabice" & vbCr & "po 6"
        Assert.Equal("", kod_powerpoint.KontrolaLekce9.Kontrola9(17, pres))
    End Sub

    Private Sub Tabulky()
        For i = 1 To 3
            pres.Slides(i).Shapes.AddTextbox(1, 10, 10, 300, 40)
        Next
        Dim tabulka = pres.Slides(3).Shapes.AddTable(3, 5, 50, 100, 600).Table
        Dim nazvy = {"Název", "Objem", "Množství", "Balení", "Cena"}
        For c = 1 To 5
            tabulka.Cell(1, c).Shape.TextFrame.TextRange.Text = nazvy(c - 1)
        Next
        kod_powerpoint.ProvedLekci9.Proved9(1, pres)
        pres.Slides(4).Shapes.AddTextbox(1, 50, 20, 600, 60)
        pres.Slides(4).Shapes.AddTextbox(1, 50, 120, 600, 300)
    End Sub

End Class
