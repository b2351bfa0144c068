Module KontrolaLekce12
    ''' <summary>
    ''' No file says what the tasks of lesson 12 are, so none of them has a check: every task
    ''' number returns DefinicePowerPoint.chyba, as an unknown task of the other lessons does.
    ''' </summary>
    Public Function Kontrola12(ByVal CisloUkolu As Integer, ByVal mojepres As Object) As String
        Return DefinicePowerPoint.chyba
    End Function
End Module
