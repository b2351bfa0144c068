Module ProvedLekci6

    ''' <summary>
    ''' mujbook is late-bound, so members are resolved at run time. A missing "Kniha" sheet fails
    ''' only here and is swallowed. A CisloUkolu outside 1 to 16 matches no case and changes
    ''' nothing.
    ''' </summary>
    Sub Proved6(ByVal CisloUkolu As Integer, ByVal mujbook As Object)
        'prepínač na začátku procedury, který podle čísla vybraného úkolu provede příslušný kód
        'pro každý úkol vypisy kód, který jsem si nahrál a tak, aby mi standartně fungoval (postupně si ho odladím)
        'Přes bloček try catch ošetřím chyby, které vzniknou při práci s listem
        Try
            ' Range.Select raises an error when "Kniha" is not the active sheet. The Catch then
            ' swallows it, so the values and formats written earlier in the same case stay.
            Select Case CisloUkolu
                Case 1
                    'formátuje danou buňku podle amerického standartu (Měsíc/den/rok)
                    mujbook.Sheets("Kniha").Range("C3").numberformat = "m/d/yyyy"
                    'aplikuje na buňku číslo 41281, které program vyhodnotí jako datum a zobrazí buňku ve formátu datum
                    mujbook.Sheets("Kniha").Range("C3").Formula = 41281
                    'slouží k tomu, aby se dala buňka aplikovat na další srovnatelnou procedůru
                    mujbook.Sheets("Kniha").Range("C4").select()
                Case 2
                    've verzi Autofil vyplňuje určitý rozsah buněk daty, ve verzi DateSeries vyplňuje datumy od daného data řadou
                    'jeden volitelný příklad (každý pracovní den, pondělky, den, týden, měcíc, rok) a (možnost použít přeskočení neděle a soboty)
                    mujbook.Sheets("Kniha").Range("C3").numberformat = "m/d/yyyy"
                    mujbook.Sheets("Kniha").Range("C3").Formula = 41281
                    ' The fill source C3 must be the top cell of the destination. Type 0 lets
                    ' Excel pick the series, so a single date counts up by one day per row.
                    mujbook.Sheets("Kniha").Range("C3").AutoFill(Destination:=mujbook.Sheets("Kniha").Range("C3:C16"), Type:=0)
                    mujbook.Sheets("Kniha").Range("C3:C16").select()

                Case 3
                    'jednoduše nasvítí danou plochu, ukazuje jak lze použít úkoly, které jsem naprogramoval v lekci 5 (označení, kopírování, kopírování s prepnutia, odstranení), 
                    'jako jiné použití lze vnímat i možnost formátu "Transpose" při kopírování, který otočí data v buňce
                    mujbook.Sheets("Kniha").Range("B8:J9").Interior.ThemeColor = 5
                    mujbook.Sheets("Kniha").Range("B8:J9").Interior.TintAndShade = 0.6
                    mujbook.Sheets("Kniha").Range("B15:J16").Interior.ThemeColor = 5
                    mujbook.Sheets("Kniha").Range("B15:J16").Interior.TintAndShade = 0.6
                    mujbook.Sheets("Kniha").Range("B15:J16").select()

                Case 4
                    'V ukázce autofill je formátovaný rozsah prenesen na další řádky až po řádek 27
                    mujbook.Sheets("Kniha").Range("B10:J16").AutoFill(Destination:=mujbook.Sheets("Kniha").Range("B10:J27"), Type:=0)
                    mujbook.Sheets("Kniha").Range("B10:J27").select()

                Case 5
                    'pro spravné zobrazení času je nutné nastavit buňku na časový formát, jinak program v pozadí nastaví buňku na datum 1900 a konkrétní času
                    'podobne tak automaticky aktualizuje automaticky aktuální datum podle nastaveného formátu (24 hod 7day, 24 hod no day, 12hod)
                    mujbook.Sheets("Kniha").Range("I1").numberformat = "m/d/yyyy"
                    ' TODAY recalculates, so I1 changes with the current day.
                    mujbook.Sheets("Kniha").Range("I1").formula = "=TODAY()"
                    mujbook.Sheets("Kniha").Range("I2").select()

                Case 6
                    'zápis data jako textu s tečkami
                    mujbook.Sheets("Kniha").Range("H3").formula = "15.1."
                    mujbook.Sheets("Kniha").Range("H4").select()
                Case 7
                    'formát den-měsíc a zápis data
                    mujbook.Sheets("Kniha").Range("H3").numberformat = "d-mmm"
                    mujbook.Sheets("Kniha").Range("H3").formula = "1/15"
                    mujbook.Sheets("Kniha").Range("H4").select()
                Case 8
                    mujbook.Sheets("Kniha").Range("H4").numberformat = "d-mmm"
                    mujbook.Sheets("Kniha").Range("H4").formula = "2/1"
                    mujbook.Sheets("Kniha").Range("H5").select()
                Case 9
                    'kopírování formátu
                    mujbook.Sheets("Kniha").Range("C3").Copy()
                    'vkládá formát buňky C3 do rozsahu H3:H7
                    mujbook.Sheets("Kniha").Range("H3:H7").PasteSpecial(Paste:=-4122, Operation:=-4142, SkipBlanks:=False, Transpose:=False)
                    ' This ends copy mode, so C3 loses its copy border.
                    mujbook.application.CutCopyMode = False
                Case 10
                    'formát data pro celý sloupec rozsahu
                    mujbook.Sheets("Kniha").Range("J3:J7").numberformat = "m/d/yyyy"
                    mujbook.Sheets("Kniha").Range("J3:J7").select()
                Case 11
                    'zápis vzorce do buňky
                    mujbook.Sheets("Kniha").Range("G3").Formula = "=C3+F3"
                    mujbook.Sheets("Kniha").Range("G4").select()
                Case 12
                    'kopírování vzorce skrz autofill
                    mujbook.Sheets("Kniha").Range("G3").Formula = "=C3+F3"
                    ' The relative references shift as the fill goes down, so G4 gets =C4+F4 and
                    ' G7 gets =C7+F7.
                    mujbook.Sheets("Kniha").Range("G3").AutoFill(Destination:=mujbook.Sheets("Kniha").Range("G3:G7"), Type:=0)
                    mujbook.Sheets("Kniha").Range("G3:G7").select()
                Case 13
                    'zde došlo k chybenému prepočtu, kdy stejný datovej formát nasčítával jak sekundy, minuty, hodiny, dny
                    'proto je nutné vždy buňky preformátovat do general, které zastaví automatický prepočet data a spustí čisty prepočet
                    mujbook.Sheets("Kniha").Range("I3").Formula = "=H3-G3"
                    ' The format is set after the formula, so the date format that Excel gives a
                    ' General cell for a difference of dates is replaced.
                    mujbook.Sheets("Kniha").Range("I3").numberformat = "General"
                    mujbook.Sheets("Kniha").Range("I4").select()
                Case 14
                    'kopírování vzorce skrz function autofill, stejná situace jako u kopírování vzorce (viz vyše)
                    mujbook.Sheets("Kniha").Range("I3:I7").NumberFormat = "0"
                    mujbook.Sheets("Kniha").Range("I3").Formula = "=H3-G3"
                    mujbook.Sheets("Kniha").Range("I3").AutoFill(Destination:=mujbook.Sheets("Kniha").Range("I3:I7"), Type:=0)
                    mujbook.Sheets("Kniha").Range("I3:I7").select()
                Case 15
                    'formát cisla, zobrazení názvu dne
                    'vyberu oblast, oznazím
                    mujbook.Sheets("Kniha").Range("I1:J1").numberformat = "dddd"
                    mujbook.Sheets("Kniha").Range("I1:J1").select()
                Case 16
                    mujbook.Sheets("Kniha").Range("I1:J1").NumberFormat = "dddd d/m/yyyy"
                    mujbook.Sheets("Kniha").Range("I1:J1").select()
            End Select
        Catch
            'ošetření chyby při práci s listem
        End Try
    End Sub
End Module
