' The lesson checks that rest on conditional formats (lesson 7), tables (14), pivot tables and charts
' (16) and form controls (17): what makes them pass, and what must make them fail.
Public Class ExcelFeatureTests
    Implements IDisposable

    Private ReadOnly soubor As String = Path.GetTempFileName()
    Private ReadOnly kniha As Object = CreateObject("Excel.Application").Workbooks.Open(soubor)

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(soubor)
    End Sub

    Private Sub Proved(lekce As Integer, ParamArray ukoly As Integer())
        For Each u In ukoly
            Select Case lekce
                Case 7 : kod_excel.ProvedLekci7.Proved7(u, kniha)
                Case 14 : kod_excel.ProvedLekci14.Proved14(u, kniha)
                Case 16 : kod_excel.ProvedLekci16.Proved16(u, kniha)
                Case 17 : kod_excel.ProvedLekci17.Proved17(u, kniha)
            End Select
        Next
    End Sub

    Private Function Kontrola(lekce As Integer, ukol As Integer) As String
        Select Case lekce
            Case 7 : Return kod_excel.KontrolaLekce7.Kontrola7(ukol, kniha)
            Case 14 : Return kod_excel.KontrolaLekce14.Kontrola14(ukol, kniha)
            Case 16 : Return kod_excel.KontrolaLekce16.Kontrola16(ukol, kniha)
            Case Else : Return kod_excel.KontrolaLekce17.Kontrola17(ukol, kniha)
        End Select
    End Function

    ' Icon set through the typed IconSetCondition / IconSet variables, a rule cut off part of its
    ' range, two rules in priority order, the whole sheet cleared, a rule with no fill (Null).
    <Theory>
    <InlineData(1)>
    <InlineData(4, 3)>
    <InlineData(12, 11)>
    <InlineData(14, 11)>
    <InlineData(18)>
    Public Sub Podminene_formatovani_projde_az_po_provedeni(ukol As Integer, ParamArray predtim As Integer())
        Proved(7, predtim)
        Assert.Equal("", Kontrola(7, ukol))
        Proved(7, ukol)
        Assert.Equal("Ano", Kontrola(7, ukol))
    End Sub

    <Fact>
    Public Sub Podminene_formatovani_jineho_rozsahu_poradi_nebo_vyplne_neprojde()
        Dim finance = kniha.Sheets("Finance")
        finance.Range("C4:I4").FormatConditions.AddIconSetCondition().IconSet = kniha.IconSets(1)
        Assert.Equal("", Kontrola(7, 1))

        Proved(7, 11, 12)
        Assert.Equal("", Kontrola(7, 11))
        finance.Range("C22:H22").FormatConditions(2).SetFirstPriority()
        Assert.Equal("", Kontrola(7, 12))

        Proved(7, 15, 18)
        kniha.Sheets("HR").Range("F2:F58").FormatConditions(1).Interior.Color = 255
        Assert.Equal("", Kontrola(7, 18))
    End Sub

    ' GetListObjectIndex finds a table only by its exact address, which grows with the totals row;
    ' task 10 passes once no table is left there.
    <Fact>
    Public Sub Tabulka_se_najde_jen_podle_presne_adresy()
        Assert.Equal(0, _Funkce.GetListObjectIndex("$A$1:$G$6", "Rozpočet", kniha))
        Proved(14, 1, 2)
        kniha.Sheets("Rozpočet").ListObjects.Add(SourceType:=1, Source:=kniha.Sheets("Rozpočet").Range("K1:L3"), XlListObjectHasHeaders:=1)
        Assert.Equal(1, _Funkce.GetListObjectIndex("$A$1:$G$6", "Rozpočet", kniha))
        Assert.Equal(2, _Funkce.GetListObjectIndex("$K$1:$L$3", "Rozpočet", kniha))
        Proved(14, 4, 7)
        Assert.Equal(0, _Funkce.GetListObjectIndex("$A$1:$H$6", "Rozpočet", kniha))
        Assert.Equal("", Kontrola(14, 10))
        Proved(14, 10)
        Assert.Equal(0, _Funkce.GetListObjectIndex("$A$1:$H$7", "Rozpočet", kniha))
        Assert.Equal("Ano", Kontrola(14, 10))
    End Sub

    ' Only the sixth column may be filtered, to "=Prodej".
    <Fact>
    Public Sub Filtr_tabulky_jen_v_jednom_sloupci()
        Proved(14, 11, 12, 18)
        Assert.Equal("", Kontrola(14, 22))
        Proved(14, 22)
        Assert.Equal("Ano", Kontrola(14, 22))
        kniha.Sheets("Personal").ListObjects(1).Range.AutoFilter(Field:=2, Criteria1:="Novák")
        Assert.Equal("", Kontrola(14, 22))
    End Sub

    ' Two row fields pass in either order in RowFields, but Pracoviště must be outermost.
    <Fact>
    Public Sub Radkova_pole_musi_mit_spravne_pozice()
        Proved(16, 1, 2, 3, 4)
        Assert.Equal("Ano", Kontrola(16, 4))
        kniha.Sheets("Statistika").PivotTables(1).PivotFields("Stav").Position = 1
        Assert.Equal("", Kontrola(16, 4))
    End Sub

    ' A chart not made from the pivot table is skipped, and a later pivot chart still counts.
    <Fact>
    Public Sub Graf_se_hleda_mezi_vsemi_tvary()
        Proved(16, 1)
        kniha.Sheets("Statistika").Range("A1").Select()
        kniha.Sheets("Statistika").Shapes.AddChart().Select()
        kniha.ActiveChart.ChartType = -4102
        Assert.Equal("", Kontrola(16, 13))
        Proved(16, 13)
        Assert.Equal("Ano", Kontrola(16, 13))
    End Sub

    ' A control passes only as the single one of its kind, with its top left corner in its cell.
    <Fact>
    Public Sub Ovladaci_prvek_jediny_a_v_bunce()
        Proved(17, 2)
        Assert.Equal("Ano", Kontrola(17, 2))
        Dim formular = kniha.Sheets("Formulář")
        formular.CheckBoxes(1).Left = formular.Range("D9").Left + formular.Range("D9").Width + 1
        Assert.Equal("", Kontrola(17, 2))
        Proved(17, 2)
        formular.CheckBoxes.Add(0, 0, 10, 10)
        Assert.Equal("", Kontrola(17, 2))
    End Sub

    ' The drop-down passes with its link and list only once an item is chosen.
    <Fact>
    Public Sub Rozbalovaci_seznam_musi_mit_vybranou_polozku()
        Proved(17, 8)
        Dim seznam = kniha.Sheets("Formulář").DropDowns(1)
        seznam.LinkedCell = "D20"
        seznam.ListFillRange = "$F$22:$F$25"
        Assert.Equal("", Kontrola(17, 9))
        Proved(17, 9)
        Assert.Equal("Ano", Kontrola(17, 9))
    End Sub

End Class
