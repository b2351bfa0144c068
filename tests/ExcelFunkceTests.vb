' Rules of the Excel checks' text and formula comparisons (_Funkce), which need no workbook.
Public Class ExcelFunkceTests

    <Theory>
    <InlineData("Sodovkárny a.s. - Produkty", "sodovkárny a.s. - produkty", True)>
    <InlineData("+420 123 456 789", "+420123456789", True)>
    <InlineData("6 měsíců", "7 měsíců", False)>
    Public Sub Porovnej_text_ignoruje_velikost_pismen_a_mezery(text As String, vzor As String, ok As Boolean)
        Assert.Equal(ok, _Funkce.Porovnej_text(text, vzor))
    End Sub

    <Theory>
    <InlineData("=sum(leden:březen!D2)", "=SUM(leden:březen!D2)", True)>
    <InlineData("=IF(G5>0,""zisk"",""ztráta"")", "=IF(G5>0,""ZISK"",""ZTRÁTA"")", True)>
    <InlineData("=D6+D4", "=D4+D6", False)>
    <InlineData("=SUM( D5:D11)", "=SUM(D5:D11)", False)>
    <InlineData("D19", "$D$19", False)>
    Public Sub Porovnej_formula_ignoruje_jen_velikost_pismen(text As String, vzor As String, ok As Boolean)
        Assert.Equal(ok, _Funkce.Porovnej_formula(text, vzor))
    End Sub

    <Fact>
    Public Sub Null_ani_Nothing_neprojde()
        ' Excel gives Null for a multi-cell Text with differing cells; VB would take Nothing = "".
        Assert.False(_Funkce.Porovnej_text(DBNull.Value, ""))
        Assert.False(_Funkce.Porovnej_text(Nothing, ""))
        Assert.False(_Funkce.Porovnej_formula(DBNull.Value, ""))
        Assert.False(_Funkce.Porovnej_formula(Nothing, ""))
    End Sub

End Class
