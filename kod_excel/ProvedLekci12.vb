Module ProvedLekci12
    ''' <summary>
    ''' Applies one lesson step, chosen by CisloUkolu, to the sheet "Zaměstnanci" of mujbook; any
    ''' other number changes nothing.
    ''' </summary>
    Sub Proved12(ByVal CisloUkolu As Integer, ByVal mujbook As Object)
        ' Any error, such as a missing sheet or too few page breaks, is swallowed, so a failed
        ' step gives no sign.
        Try
        Select Case CisloUkolu
            Case 1
                ' In Excel's XlWindowView, 2 is page break preview and 3 is page layout view.
                mujbook.Windows(1).view = 2 'přepínání mezi rozvrzením stránky a náhledem
            Case 2
                mujbook.Windows(1).View = 2
                'nastavení, tisknutelné oblasti
                mujbook.Sheets("Zaměstnanci").pagesetup.printarea = _
                    "$B$3:$O$200"
            Case 3
                mujbook.Windows(1).view = 3 'přepínání mezi rozvrzením stránky a náhledem
            Case 4
                mujbook.Sheets("Zaměstnanci").pagesetup.orientation = 2 'na šířku
            Case 5
                'nastaveni okraju stranky
                Dim s
                s = mujbook.Sheets("Zaměstnanci").pagesetup
                ' 0.590551181102362 inches is 1.5 cm, about 42.5 points.
                s.LeftMargin = mujbook.Application.InchesToPoints(0.590551181102362)
                s.RightMargin = mujbook.Application.InchesToPoints(0.590551181102362)
                ' 0.78740157480315 inches is 2 cm, about 56.7 points.
                s.TopMargin = mujbook.Application.InchesToPoints(0.78740157480315)
                s.BottomMargin = mujbook.Application.InchesToPoints(0.78740157480315)
                s = Nothing

            Case 6
                'zobrazeni podle velikosti
                mujbook.Sheets("Zaměstnanci").pagesetup.Zoom = 80
            Case 7

                'zarovnaní do prostred - obidva smery
                mujbook.Sheets("Zaměstnanci").pagesetup.CenterHorizontally = True
                mujbook.Sheets("Zaměstnanci").pagesetup.CenterVertically = True

            Case 8
                'prepinanie do rozlozenia stranky
                mujbook.Windows(1).view = 3

            Case 9
                'pridanie ridenia stranky
                mujbook.Sheets("Zaměstnanci").HPageBreaks(1).Location = _
                    mujbook.Sheets("Zaměstnanci").Range("B54")
                mujbook.Sheets("Zaměstnanci").HPageBreaks(2).Location = _
                    mujbook.Sheets("Zaměstnanci").Range("B104")
                mujbook.Sheets("Zaměstnanci").HPageBreaks(3).Location = _
                    mujbook.Sheets("Zaměstnanci").Range("B154")
        Case 10
            'prepinanie do nahladu zalomenia strany
            mujbook.Windows(1).View = 2

            'nastavenie velkosti - sjednotenie velkosti o aktualnu s nahladom a tlacou
            mujbook.Windows(1).Zoom = 80

        Case 11
            'pridanie hlavicky stranky
            mujbook.Sheets("Zaměstnanci").pagesetup.CenterHeader = _
                "Přehled zaměstnanců"
        Case 12
            'formatovanie textu hlavicky stranky
            mujbook.Sheets("Zaměstnanci").pagesetup.CenterHeader = _
                "&""Arial CE,Tučné""&12Přehled zaměstnanců"

        Case 13
            'pridanie paty stranky - vlozeni vpravo dole
            mujbook.Sheets("Zaměstnanci").pagesetup.RightFooter = _
                "&P/&N"
        Case 14
            'vlozeni vlevo dole
            mujbook.Sheets("Zaměstnanci").pagesetup.LeftFooter = _
                 "&D"

            'tisk na vice strankach

        Case 15

                'opakujici se radek hlavicky
                mujbook.Sheets("Zaměstnanci").pagesetup.PrintTitleRows = "$3:$3"
                'mozno nastavit aj za hlavicky stlpcov
            Case 16 'zarovnani stranky
        Case 17
        Case 18
                ' aktivace [tisk pro stranu na celou sirku]

                'orientace
                mujbook.Sheets("Zaměstnanci").pagesetup.Orientation = 1

        Case 19
            'nastavení opakujících sloupců
            mujbook.Sheets("Zaměstnanci").pagesetup.PrintTitleColumns = "$D:$E"
        Case 20

                'vlastnosti tisku aktivní hárek
                've vychozi - hlavicky riadkov a stlpcov
                mujbook.Windows(1).view = 2

        Case 21
            'hlavicky riadkov a poznamky

            'vlastnosti tisknu list
            mujbook.Sheets("Zaměstnanci").pagesetup.PrintArea = "$B$3:$O$33"
        Case 22
            'zruseni strankoveho zalomeni
            mujbook.Sheets("Zaměstnanci").VPageBreaks(1).DragOff(Direction:=-4161, RegionIndex:=1)
        Case 23
            mujbook.Sheets("Zaměstnanci").pagesetup.PrintArea = ""


        End Select
        Catch

        End Try
    End Sub
End Module
