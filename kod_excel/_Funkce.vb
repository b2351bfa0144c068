Module _Funkce
    ' Pomocné funkce kontrol. Vše, co čtou, je late-bound (Object), takže Excel Null (DBNull) nebo
    ' Nothing může přijít místo textu; takový vstup nikdy neprojde porovnáním.

    ''' <summary>
    ''' Returns the text without spaces, "" for Nothing or Null. It never throws on its argument, so
    ''' a caller that only evaluates an Excel member through it fails only when that member throws.
    ''' </summary>
    Function OdstranMezery(ByVal text As Object) As String
        If text Is Nothing Or IsDBNull(text) Then Return ""
        Return text.ToString().Replace(" ", "")
    End Function

    ''' <summary>
    ''' Text comparison ignoring case and spaces: "+420 123 456 789" matches "+420123456789".
    ''' Null (a multi-cell Text with differing cells) or Nothing never matches.
    ''' </summary>
    Function Porovnej_text(ByVal text As Object, ByVal vzor As String) As Boolean
        If text Is Nothing Or IsDBNull(text) Then Return False
        Return OdstranMezery(text).ToLower = OdstranMezery(vzor).ToLower
    End Function

    ''' <summary>
    ''' Formula comparison ignoring case only ("=sum(leden:březen!D2)" matches "=SUM(leden:březen!D2)").
    ''' Operand order, spaces, number form and $ all count, so callers list each accepted variant.
    ''' </summary>
    Function Porovnej_formula(ByVal text As Object, ByVal vzor As String) As Boolean
        If text Is Nothing Or IsDBNull(text) Then Return False
        Return text.ToString().ToLower = vzor.ToLower
    End Function

    ' Excel vrací Null pro vícebuněčnou oblast s různými hodnotami: ta se neshoduje s ničím.
    Private Function Stejne(ByVal a As Object, ByVal b As Object) As Boolean
        If IsDBNull(a) Or IsDBNull(b) Then Return False
        Return a = b
    End Function

    ''' <summary>
    ''' True when the whole range has a currency format (Kč in NumberFormat, or the locale currency
    ''' that Excel writes as $ while NumberFormatLocal shows Kč) whose first section has exactly the
    ''' digit pattern vzor, so "#,##0" and "#,##0.00" are told apart.
    ''' </summary>
    Function OverFormatMena(ByVal list As Object, ByVal adresa As String, ByVal vzor As String) As Boolean
        Dim f As Object = list.Range(adresa).NumberFormat
        If IsDBNull(f) Then Return False
        Dim format As String = f.ToString()
        If format.IndexOf("Kč") < 0 And list.Range(adresa).NumberFormatLocal.IndexOf("Kč") < 0 Then Return False
        ' Číselný vzor prvního oddílu: bez [$Kč-405], textů v uvozovkách a ostatních znaků.
        Return System.Text.RegularExpressions.Regex.Replace(format.Split(";"c)(0), "\[[^\]]*\]|""[^""]*""|[^#0,.]", "") = vzor
    End Function

    ''' <summary>
    ''' True when the target range (one cell or a block) has the source cell's format, as a paste of
    ''' formats leaves it: number format, font and its colour, fill colour and pattern, alignment,
    ''' merging and the four edges.
    ''' </summary>
    Function porovnani_formatu(ByVal list As Object, ByVal zdroj As String, ByVal cil As String) As Boolean
        Dim z As Object = list.Range(zdroj)
        Dim c As Object = list.Range(cil)
        If Not (Stejne(z.NumberFormat, c.NumberFormat) And Stejne(z.Font.Name, c.Font.Name) And Stejne(z.Font.Size, c.Font.Size) _
            And Stejne(z.Font.Bold, c.Font.Bold) And Stejne(z.Font.Italic, c.Font.Italic) And Stejne(z.Font.Color, c.Font.Color) _
            And Stejne(z.Interior.Color, c.Interior.Color) And Stejne(z.Interior.Pattern, c.Interior.Pattern) _
            And Stejne(z.HorizontalAlignment, c.HorizontalAlignment) And Stejne(z.VerticalAlignment, c.VerticalAlignment) _
            And Stejne(z.WrapText, c.WrapText) And Stejne(z.MergeCells, c.MergeCells)) Then Return False
        ' 7 až 10 jsou levý, horní, dolní a pravý okraj.
        For i As Integer = 7 To 10
            If Not (Stejne(z.Borders(i).LineStyle, c.Borders(i).LineStyle) And Stejne(z.Borders(i).Weight, c.Borders(i).Weight)) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' True when all four edges (7 to 10) of the cell, or the outline of a block, have the line
    ''' style and weight given.
    ''' </summary>
    Function ohraniceni_ok(ByVal list As Object, ByVal adresa As String, ByVal styl As Integer, ByVal tloustka As Integer) As Boolean
        For i As Integer = 7 To 10
            If Not (Stejne(list.Range(adresa).Borders(i).LineStyle, styl) And Stejne(list.Range(adresa).Borders(i).Weight, tloustka)) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' True when the cell has no line: diagonals 5 and 6 and edges 7 to 10 all have LineStyle
    ''' -4142 (xlNone).
    ''' </summary>
    Function zadne_ohraniceni(ByVal list As Object, ByVal adresa As String) As Boolean
        For i As Integer = 5 To 10
            If Not Stejne(list.Range(adresa).Borders(i).LineStyle, -4142) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' True when the whole range has Excel's default formatting, as ClearFormats or Clear leaves
    ''' it: General number format, general/bottom alignment (1, -4107), horizontal text (-4128), no
    ''' wrap, no merge, no bold or italic, no fill (-4142) and no border (zadne_ohraniceni).
    ''' </summary>
    Function bez_formatovani(ByVal sesit As Object, ByVal list As String, ByVal adresa As String) As Boolean
        Dim r As Object = sesit.Sheets(list).Range(adresa)
        Return Stejne(r.NumberFormat, "General") And Stejne(r.HorizontalAlignment, 1) And Stejne(r.VerticalAlignment, -4107) _
            And Stejne(r.Orientation, -4128) And Stejne(r.WrapText, False) And Stejne(r.MergeCells, False) _
            And Stejne(r.Font.Bold, False) And Stejne(r.Font.Italic, False) And Stejne(r.Interior.ColorIndex, -4142) _
            And zadne_ohraniceni(sesit.Sheets(list), adresa)
    End Function

    ''' <summary>
    ''' Returns the 1-based index of the table (ListObject) on the sheet whose range has exactly the
    ''' absolute address given (e.g. "$A$1:$G$6"), or 0 when there is none.
    ''' </summary>
    Function GetListObjectIndex(ByVal adresa As String, ByVal list As String, ByVal sesit As Object) As Integer
        Dim tabulky As Object = sesit.Sheets(list).ListObjects
        For i As Integer = 1 To tabulky.Count
            If tabulky(i).Range.Address = adresa Then Return i
        Next
        Return 0
    End Function

End Module
