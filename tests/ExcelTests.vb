' The Excel jobs through DefiniceExcel as the lesson form calls them, and the rules of the checks'
' helpers (_Funkce) on ranges of an opened workbook.
Public Class ExcelTests
    Inherits Zpravy
    Implements IDisposable

    Private ReadOnly lekce As String = Path.GetTempFileName()
    Private ReadOnly formular As New Form
    Private ReadOnly excel As New DefiniceExcel
    Private ReadOnly kultura As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New()
        DefiniceExcel.currency_symbol = "Kč"
        DefiniceExcel.date_separator = "."
        DefiniceExcel.isMetric = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        excel.CloseApplication()
        Thread.CurrentThread.CurrentCulture = kultura
        File.Delete(lekce)
    End Sub

    Private Sub Otevri(cislo As Integer)
        Assert.True(SeZpravami(Function() excel.CreateApplication(lekce, cislo, formular)))
    End Sub

    ' The opened workbook, to lay out what a lesson file would hold.
    Private Function Sesit() As Object
        Return GetType(DefiniceExcel).GetField("mujBook", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(excel)
    End Function

    <Fact>
    Public Sub Chybejici_soubor_se_neotevre_a_ohlasi()
        Assert.False(SeZpravami(Function() excel.CreateApplication(lekce & ".neni.xlsx", 1, formular)))
        Assert.Equal(1, zprav)
        Assert.False(excel.IsOpened())
    End Sub

    ' Lessons 5 and 11 need Kč, 6 the "." date separator, 12 metric units.
    <Theory>
    <InlineData(5, "$", ".", True)>
    <InlineData(6, "Kč", "/", True)>
    <InlineData(12, "Kč", ".", False)>
    Public Sub Lekce_odmitnuta_narodnim_prostredim(cislo As Integer, mena As String, datum As String, metricky As Boolean)
        DefiniceExcel.currency_symbol = mena
        DefiniceExcel.date_separator = datum
        DefiniceExcel.isMetric = metricky
        Assert.False(SeZpravami(Function() excel.CreateApplication(lekce, cislo, formular)))
        Assert.Equal(1, zprav)
        Assert.False(excel.IsOpened())
    End Sub

    <Theory>
    <InlineData("cs-CZ", True)>
    <InlineData("sk-SK", True)>
    <InlineData("en-US", False)>
    Public Sub OverProstredi_chce_cesky_nebo_slovensky_Excel(jazyk As String, ok As Boolean)
        Otevri(1)
        Dim puvodni = Thread.CurrentThread.CurrentUICulture
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(jazyk)
        Try
            Assert.Equal(ok, SeZpravami(Function() excel.OverProstredi()))
        Finally
            Thread.CurrentThread.CurrentUICulture = puvodni
        End Try
        Assert.Equal(If(ok, 0, 1), zprav)
    End Sub

    <Fact>
    Public Sub Aktualizuj_pripravi_lekce_14_a_15()
        Otevri(15)
        Dim prodej = Sesit().Sheets("Prodej")
        For i As Integer = 0 To 5
            prodej.Range("B" & (18 + i)).Value = "nápoj " & i
        Next
        excel.ProvedUkol(15, 16)
        Assert.Equal("Ano", excel.KontrolaUkolu(15, 16))
        ' The trainee's custom list (its first item is B18 of the active sheet) is dropped.
        excel.Aktualizuj(15, 16)
        Assert.Equal("", excel.KontrolaUkolu(15, 16))
        ' Another list, whose first item B18 can't be compared with (text against a number), stays.
        Dim list = Sesit().ActiveSheet, aplikace = Sesit().Application
        list.Range("D1").Value = "Po"
        list.Range("B18").Value = 5
        aplikace.AddCustomList(list.Range("D1"))
        excel.Aktualizuj(15, 16)
        Assert.Equal(1, aplikace.CustomListCount)

        aplikace.AutoCorrect.AutoExpandListRange = False
        aplikace.DisplayFormulaBar = False
        excel.Aktualizuj(14, 1)
        Assert.True(aplikace.AutoCorrect.AutoExpandListRange)
        Assert.True(aplikace.DisplayFormulaBar)
    End Sub

    ' Each task is checked before and after it is performed; the earlier tasks of the lesson are
    ' performed first.
    <Theory>
    <InlineData(1, 1)>
    <InlineData(1, 13)>
    <InlineData(2, 19)>
    <InlineData(2, 22)>
    <InlineData(3, 8)>
    <InlineData(3, 19)>
    <InlineData(4, 12)>
    <InlineData(5, 14)>
    <InlineData(9, 6)>
    <InlineData(10, 9)>
    <InlineData(15, 1)>
    Public Sub Provedeny_ukol_kontrola_uzna(cislo As Integer, ukol As Integer)
        Otevri(cislo)
        excel.Aktualizuj(cislo, 1)
        For predchozi As Integer = 1 To ukol - 1
            excel.ProvedUkol(cislo, predchozi)
        Next
        Assert.Equal("", excel.KontrolaUkolu(cislo, ukol))
        excel.ProvedUkol(cislo, ukol)
        Assert.Equal("Ano", excel.KontrolaUkolu(cislo, ukol))
    End Sub

    ' Task 13 copies C23's formula over C23:H28, and every cell of the block is checked.
    <Fact>
    Public Sub Kopie_vzorce_se_kontroluje_v_celem_bloku()
        Otevri(9)
        Dim podily = Sesit().Sheets("Podíly")
        For Each sloupec In "CDEFGH"
            For radek = 23 To 28
                podily.Range(sloupec & radek).Formula = "=" & sloupec & (radek - 9) & "/" & sloupec & "$19"
            Next
        Next
        Assert.Equal("Ano", excel.KontrolaUkolu(9, 13))
        podily.Range("F25").Formula = "=F16/F$20"
        Assert.Equal("", excel.KontrolaUkolu(9, 13))
    End Sub

    ' Task 7 centres the page both ways; task 8 shows page layout view (3), task 10 page break
    ' preview (2).
    <Fact>
    Public Sub Lekce_12_vystredeni_a_zobrazeni()
        Otevri(12)
        excel.ProvedUkol(12, 7)
        Assert.Equal("Ano", excel.KontrolaUkolu(12, 7))
        Sesit().Sheets("Zaměstnanci").PageSetup.CenterVertically = False
        Assert.Equal("", excel.KontrolaUkolu(12, 7))
        excel.ProvedUkol(12, 8)
        Assert.Equal(3, Sesit().Windows(1).View)
        Assert.Equal("Ano", excel.KontrolaUkolu(12, 8))
        Assert.Equal("", excel.KontrolaUkolu(12, 10))
        excel.ProvedUkol(12, 10)
        Assert.Equal(2, Sesit().Windows(1).View)
        Assert.Equal("Ano", excel.KontrolaUkolu(12, 10))
    End Sub

    <Fact>
    Public Sub Okno_sesit_a_zavreni()
        Otevri(1)
        excel.SetFocus()
        Assert.True(excel.IsOpened())
        excel.CloseDocumentWithReleaseApp()
        Assert.False(excel.IsOpened())
        ' The running Excel is used again for the next lesson; closing the application ends it.
        Otevri(2)
        Assert.True(excel.IsOpened())
        excel.CloseApplication()
        Assert.False(excel.IsOpened())
    End Sub

    ' An unknown task answers chyba, a task not done "".
    <Theory>
    <InlineData(1, 99)>
    <InlineData(12, 99)>
    <InlineData(17, 11)>
    Public Sub Neznamy_ukol_vraci_chybu(cislo As Integer, ukol As Integer)
        Otevri(cislo)
        Assert.Equal(DefiniceExcel.chyba, excel.KontrolaUkolu(cislo, ukol))
        Assert.Equal("", excel.KontrolaUkolu(cislo, 1))
    End Sub

    ' The border rules read each edge of a cell, which it shares with its neighbour.
    <Fact>
    Public Sub Ohraniceni_na_hranach_bunek()
        Otevri(2)
        Dim list = Sesit().Sheets("Produkty")
        Assert.True(_Funkce.zadne_ohraniceni(list, "C5"))
        For i As Integer = 7 To 10
            list.Range("B4:D6").Borders(i).LineStyle = 1
            list.Range("B4:D6").Borders(i).Weight = -4138
        Next
        Assert.True(_Funkce.ohraniceni_ok(list, "B4:D6", 1, -4138))
        Assert.False(_Funkce.ohraniceni_ok(list, "C5", 1, -4138))
        Assert.False(_Funkce.ohraniceni_ok(list, "B4:D6", 1, 2))
        ' The outline's bottom edge is the top edge of the cell below it.
        Assert.False(_Funkce.zadne_ohraniceni(list, "C7"))
        list.Range("C7").ClearFormats()
        Assert.False(_Funkce.ohraniceni_ok(list, "B4:D6", 1, -4138))
    End Sub

    <Fact>
    Public Sub Formaty_se_porovnavaji_po_vsech_bunkach()
        Otevri(5)
        Dim list = Sesit().Sheets("Prodej")
        list.Range("G5:G24").NumberFormat = "#,##0 [$Kč-405];[Red]-#,##0 [$Kč-405]"
        Assert.True(_Funkce.OverFormatMena(list, "G5:G24", "#,##0"))
        Assert.False(_Funkce.OverFormatMena(list, "G5:G24", "#,##0.00"))
        list.Range("G9").NumberFormat = "#,##0.00 [$Kč-405]"
        Assert.False(_Funkce.OverFormatMena(list, "G5:G24", "#,##0"))
        Assert.True(_Funkce.porovnani_formatu(list, "G5", "G6:G8"))
        Assert.False(_Funkce.porovnani_formatu(list, "G5", "G6:G10"))
        ' Another fill colour, which may have the same nearest palette colour (ColorIndex).
        list.Range("G7").Interior.Color = 13421772
        Assert.False(_Funkce.porovnani_formatu(list, "G5", "G6:G8"))

        list.Range("A4:J25").Font.Bold = True
        list.Range("C10:D11").Merge()
        Assert.False(_Funkce.bez_formatovani(Sesit(), "Prodej", "A4:J25"))
        list.Range("A4:J25").ClearFormats()
        Assert.True(_Funkce.bez_formatovani(Sesit(), "Prodej", "A4:J25"))
        list.Range("A4:J25").Borders(9).LineStyle = 1
        Assert.False(_Funkce.bez_formatovani(Sesit(), "Prodej", "A4:J25"))
    End Sub

End Class
