Module KontrolaLekce12

    ''' <summary>
    ''' Returns "Ano" when the task's effect on the window or the page setup of "Zaměstnanci" is
    ''' there, "" when not, and DefiniceExcel.chyba for an unknown task number. Any exception is
    ''' swallowed and leaves the result empty.
    ''' </summary>
    Public Function Kontrola12(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String
        Dim vysledek As String = ""
        Try
            Select Case CisloUkolu
                Case 1, 20
                    ' 2 is xlPageBreakPreview.
                    If mujbook.Windows(1).View = 2 Then vysledek = "Ano"
                Case 2
                    If mujbook.Windows(1).View = 2 And mujbook.Sheets("Zaměstnanci").PageSetup.PrintArea = "$B$3:$O$200" Then vysledek = "Ano"
                Case 3, 8
                    ' 3 is xlPageLayoutView.
                    If mujbook.Windows(1).View = 3 Then vysledek = "Ano"
                Case 4
                    ' 2 is landscape.
                    If mujbook.Sheets("Zaměstnanci").PageSetup.Orientation = 2 Then vysledek = "Ano"
                Case 5
                    ' Margins are in points: 1.5 cm is 42.52 and 2 cm is 56.69. Half a point of
                    ' tolerance allows for rounding.
                    Dim s As Object = mujbook.Sheets("Zaměstnanci").PageSetup
                    If Math.Abs(s.LeftMargin - 42.52) < 0.5 And Math.Abs(s.RightMargin - 42.52) < 0.5 And Math.Abs(s.TopMargin - 56.69) < 0.5 And Math.Abs(s.BottomMargin - 56.69) < 0.5 Then vysledek = "Ano"
                Case 6
                    If mujbook.Sheets("Zaměstnanci").PageSetup.Zoom = 80 Then vysledek = "Ano"
                Case 7
                    If mujbook.Sheets("Zaměstnanci").PageSetup.CenterHorizontally = True And mujbook.Sheets("Zaměstnanci").PageSetup.CenterVertically = True Then vysledek = "Ano"
                Case 9
                    ' A horizontal break lies above its Location cell, so only the row counts.
                    If mujbook.Sheets("Zaměstnanci").HPageBreaks(1).Location.Address.EndsWith("$54") And mujbook.Sheets("Zaměstnanci").HPageBreaks(2).Location.Address.EndsWith("$104") And mujbook.Sheets("Zaměstnanci").HPageBreaks(3).Location.Address.EndsWith("$154") Then vysledek = "Ano"
                Case 10
                    If mujbook.Windows(1).View = 2 And mujbook.Windows(1).Zoom = 80 Then vysledek = "Ano"
                Case 11
                    If mujbook.Sheets("Zaměstnanci").PageSetup.CenterHeader = "Přehled zaměstnanců" Then vysledek = "Ano"
                Case 12
                    If mujbook.Sheets("Zaměstnanci").PageSetup.CenterHeader = "&""Arial CE,Tučné""&12Přehled zaměstnanců" Then vysledek = "Ano"
                Case 13
                    ' Page number / number of pages.
                    If mujbook.Sheets("Zaměstnanci").PageSetup.RightFooter = "&P/&N" Then vysledek = "Ano"
                Case 14
                    If mujbook.Sheets("Zaměstnanci").PageSetup.LeftFooter = "&D" Then vysledek = "Ano"
                Case 15
                    If mujbook.Sheets("Zaměstnanci").PageSetup.PrintTitleRows = "$3:$3" Then vysledek = "Ano"
                Case 16, 17 'ukázka bez změny v sešitu nevyžaduje kontrolu
                    vysledek = "Ano"
                Case 18
                    ' 1 is portrait.
                    If mujbook.Sheets("Zaměstnanci").PageSetup.Orientation = 1 Then vysledek = "Ano"
                Case 19
                    If mujbook.Sheets("Zaměstnanci").PageSetup.PrintTitleColumns = "$D:$E" Then vysledek = "Ano"
                Case 21
                    If mujbook.Sheets("Zaměstnanci").PageSetup.PrintArea = "$B$3:$O$33" Then vysledek = "Ano"
                Case 22
                    ' Dragging the vertical break off the page leaves the sheet one page wide.
                    If mujbook.Sheets("Zaměstnanci").VPageBreaks.Count = 0 Then vysledek = "Ano"
                Case 23
                    If mujbook.Sheets("Zaměstnanci").PageSetup.PrintArea = "" Then vysledek = "Ano"
                Case Else
                    vysledek = DefiniceExcel.chyba
            End Select
        Catch
        End Try
        Return vysledek
    End Function

End Module
