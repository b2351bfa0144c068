Module ProvedLekci12
    ''' <summary>
    ''' No file says what the tasks of lesson 12 are, so no task is performed and the presentation
    ''' is left as it is.
    ''' </summary>
    Public Sub Proved12(ByVal CisloUkolu As Integer, ByVal mojepres As Object)
    End Sub
End Module
