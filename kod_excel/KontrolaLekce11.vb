Module KontrolaLekce11
    ''' <summary>
    ''' The lesson defines no check, so every task number gives DefiniceExcel.chyba.
    ''' </summary>
    Public Function Kontrola11(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String
        Return DefiniceExcel.chyba
    End Function
End Module
