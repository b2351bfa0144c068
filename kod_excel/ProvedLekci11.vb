Module ProvedLekci11
    ''' <summary>
    ''' The lesson defines no step, so no task number changes the workbook.
    ''' </summary>
    Public Sub Proved11(ByVal CisloUkolu As Integer, ByVal mujbook As Object)
    End Sub
End Module
