' Does the lesson form's part: sets the regional settings, opens a lesson file, prepares the lesson,
' then checks, performs and checks again each task given, and closes.
'   example excel <lesson file> <lesson> <task>...
'   example powerpoint <lesson file> <lesson> <task>...

Module Program

    Function Main(args As String()) As Integer
        ' Fewer than four arguments means no task was given. Return codes: 2 for usage, 1 for a
        ' failed start, 0 for success.
        If args.Length < 4 Then
            Console.WriteLine("example excel|powerpoint <lesson file> <lesson> <task>...")
            Return 2
        End If
        ' CInt throws on a lesson or task argument that is not a number, before any application is
        ' started.
        Dim lekce As Integer = CInt(args(2))
        Dim ukoly = args.Skip(3).Select(Function(a) CInt(a)).ToArray()
        Dim culture = CultureInfo.CurrentCulture
        Dim dokument As Object

        ' Any first argument other than "excel" selects PowerPoint. The shared regional fields are
        ' set before CreateApplication because its lesson checks read them.
        If args(0) = "excel" Then
            DefiniceExcel.currency_symbol = culture.NumberFormat.CurrencySymbol
            DefiniceExcel.date_separator = culture.DateTimeFormat.DateSeparator
            DefiniceExcel.list_separator = culture.TextInfo.ListSeparator
            DefiniceExcel.isMetric = RegionInfo.CurrentRegion.IsMetric
            dokument = New DefiniceExcel()
        Else
            DefinicePowerPoint.service_path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "service")
            DefinicePowerPoint.documents_path = Path.Combine(Path.GetTempPath(), "example_documents")
            DefinicePowerPoint.list_separator = culture.TextInfo.ListSeparator
            DefinicePowerPoint.isMetric = DefinicePowerPoint._IsMetric()
            dokument = New DefinicePowerPoint()
        End If

        ' dokument is typed Object, so every call on it is resolved late at run time.
        Using vyuka As New Form()
            If Not dokument.CreateApplication(Path.GetFullPath(args(1)), lekce, vyuka) Then
                Console.WriteLine("CreateApplication: False")
                Return 1
            End If
            Console.WriteLine("OverProstredi: " & dokument.OverProstredi())
            ' Preparation runs once, with only the first task number.
            dokument.Aktualizuj(lekce, ukoly(0))
            For Each ukol In ukoly
                ' Reading the check before and after performing the task shows whether ProvedUkol
                ' changed the result.
                Dim pred As String = dokument.KontrolaUkolu(lekce, ukol)
                dokument.ProvedUkol(lekce, ukol)
                Console.WriteLine("task " & ukol & ": before """ & pred & """, after """ & dokument.KontrolaUkolu(lekce, ukol) & """")
            Next
            dokument.SetFocus()
            Console.WriteLine("IsOpened: " & dokument.IsOpened())
            dokument.CloseApplication()
            ' Printing IsOpened after CloseApplication shows whether the document was released.
            Console.WriteLine("IsOpened after CloseApplication: " & dokument.IsOpened())
        End Using
        Return 0
    End Function

End Module
