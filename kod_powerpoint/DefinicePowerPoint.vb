' Drives a PowerPoint instance over COM late binding for a lesson-based training application. It
' starts or reuses PowerPoint, opens a lesson file read-only, prepares the window and the lesson's
' files, and hands the open presentation to per-lesson checking and performing routines. The
' application object is shared by every instance of the class, while the presentation and the
' calling form belong to one instance. CreateApplication must run first, because the other methods
' reach PowerPoint through Pres or App, and CloseDocument or CloseApplication release those
' references. Separate checks cover the PowerPoint version, its UI language and the metric setting
' of the locale.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

Public Class DefinicePowerPoint
    ''' <summary>
    ''' Source folder of the lesson files and the user's target folder. Both must be set before
    ''' Aktualizuj copies files for lessons 4, 5, 7 and 8 or clears old output for lesson 12.
    ''' </summary>
    Public Shared service_path As String
    Public Shared documents_path As String

    Const LOCALE_IMEASURE As Long = &HD

    ''' <summary>
    ''' Shared by every instance, so a second instance reuses the PowerPoint that the first one
    ''' started. CloseApplication sets it to Nothing, which makes the next CreateApplication start a
    ''' new one.
    ''' </summary>
    Public Shared App As Object
    Private Pres As Object
    ''' <summary>
    ''' The form passed to CreateApplication, activated before some messages are shown.
    ''' </summary>
    Private Vyuka As Object

    ' Declaration used to get metric setting
    Private Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer
    Declare Function GetClassName Lib "user32" Alias "GetClassNameA" (ByVal hWnd As IntPtr, ByVal lpClassName As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As IntPtr) As Long
    Declare Function ShowWindow Lib "user32" (ByVal hwnd As IntPtr, ByVal nCmdShow As Integer) As Integer

    ' Current list separator
    Public Shared list_separator As String = ";"

    ' Metric units
    Public Shared isMetric As Boolean = True

    Public Shared chyba As String = "Kontrola není nadefinována"

    ''' <summary>
    ''' Reads the measurement system of the current culture directly from Windows rather than from
    ''' .NET, and throws if the first lookup fails.
    ''' </summary>
    Public Shared Function _IsMetric() As Boolean
        Dim sResult As String = " "
        Dim iLCID As Integer = System.Globalization.CultureInfo.CurrentCulture.LCID
        Dim function_result As Integer

        ' With a buffer size of 0 the call returns the length the value needs, and 0 means the
        ' lookup failed. The buffer is an empty string rather than Nothing, which Mono cannot
        ' pass as a String buffer.
        function_result = GetLocaleInfo(iLCID, LOCALE_IMEASURE, "", 0)

        If function_result = 0 Then Throw New System.Exception("Could not get metric information")

        ' The buffer takes the length the first call gave, the value with its terminating null;
        ' "0" first means metric and "1" means U.S. units.
        sResult = Space(function_result)
        function_result = GetLocaleInfo(iLCID, LOCALE_IMEASURE, sResult, function_result)

        _IsMetric = Left(sResult, 1) = "0"
    End Function

    Public Shared Sub CreateFolder_edu_learning()
        If Not System.IO.Directory.Exists(documents_path) Then
            System.IO.Directory.CreateDirectory(documents_path)
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the unit check fails for lessons 3 and 5 or when the file cannot be
    ''' opened. The shared App is reused while it still answers.
    ''' </summary>
    Public Function CreateApplication(ByVal FileName As String, ByVal lekce As Integer, ByVal _me As Object) As Boolean

        Vyuka = _me

        ' Lessons 3 and 5 test the shared isMetric field, which starts as True, and do not call
        ' _IsMetric.
        If lekce = 3 Or lekce = 5 Then
            If Not OverNarodniProstredi_Jednotky() Then
                CreateApplication = False
                Exit Function
            End If
        End If

        Dim count As Integer

        Dim title As String

        Try
            ' Reading Windows.Count throws when App is Nothing or its process is gone, and that
            ' exception is what leads to starting a new instance.
            count = App.Windows.Count
        Catch
            Try
                title = "Microsoft PowerPoint - edu-learning"

                App = CreateObject("PowerPoint.Application")

                ' SetFocus rebuilds the frame window title from this caption, so the two must stay
                ' in step.
                App.Caption = title
                App.Visible = True
            Catch
            End Try
        End Try

        Try
            ' If starting PowerPoint failed above, App is still unusable, so this Open throws and
            ' the user gets the failure message.
            Pres = App.Presentations.Open(FileName, readonly:=True)
            CreateApplication = True
            Exit Function
        Catch
            _me.Activate()
            MsgBox("Nepodařilo se spustit Microsoft PowerPoint. Aplikace bude ukončena!", MsgBoxStyle.Critical, "Upozornění")
            CreateApplication = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Calls Marshal.ReleaseComObject until the wrapper's count reaches zero, so no extra
    ''' references keep PowerPoint alive. Errors, such as being passed Nothing, are swallowed, and
    ''' because the argument is ByRef the caller's variable always ends as Nothing.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef Reference As Object)
        Try
            While Marshal.ReleaseComObject(Reference) > 0
            End While
        Catch
        Finally
            Reference = Nothing
        End Try
    End Sub

    Public Sub CloseDocument()
        Try
            ' Close runs only while the presentation still has a window. The release in Finally
            ' runs either way, after which Pres is Nothing and IsOpened reports False.
            If Pres.windows.count > 0 Then Pres.Close()
        Catch
        Finally
            ReleaseComObject(Pres)
        End Try
    End Sub

    Public Sub CloseDocumentWithReleaseApp()
        CloseDocument()
    End Sub

    Public Sub CloseApplication()
        Try
            ' Puts back the default caption before the instance may be left running.
            App.Caption = "Microsoft PowerPoint"

            CloseDocument()

            ' PowerPoint is quit only when no presentation is left open and it is visible, so
            ' presentations the user opened separately keep it running.
            If App.Presentations.Count = 0 Then
                If App.Visible Then App.Quit()
            End If
        Catch
        Finally
            ' Releasing the shared App affects every instance of this class.
            ReleaseComObject(App)
            GC.SuppressFinalize(Vyuka)
            GC.SuppressFinalize(Me)

            ' Pumping messages, collecting and waiting for finalizers lets the runtime drop the
            ' remaining COM wrappers so that the PowerPoint process can end.
            Application.DoEvents()
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Brings PowerPoint to the front: the slide show window when a show is running, otherwise the
    ''' main frame window, which is also maximized. Any failure, for example a window that is not
    ''' found, is ignored.
    ''' </summary>
    Public Sub SetFocus()

        Try
            Dim classname, window_text As String
            Dim hwnd As IntPtr
            If Funkce.zjisti_zda_bezi_prezentace(Pres) Then
                'Nastaveni slidershow

                classname = "screenClass"
                ' The slide show window is found by its class together with a title built from the
                ' presentation window caption in square brackets.
                window_text = "Prezentace v aplikaci PowerPoint" + " - " + "[" + Pres.Windows(1).Caption + "]"
                hwnd = FindWindow(classname, window_text)
                SetForegroundWindow(hwnd)
            Else
                'Nastaveni kartezkeho okna

                classname = "PPTFrameClass"
                ' With the caption set in CreateApplication, this title reads that caption
                ' followed by " - PowerPoint".
                window_text = App.Caption + " - " + "PowerPoint"
                ' ShowWindow with 3 maximizes the window.
                hwnd = FindWindow(classname, window_text)
                SetForegroundWindow(hwnd)
                ShowWindow(hwnd, SW_MAXIMIZE)

                ' Once the frame is in front, the presentation's first document window is
                ' activated in it.
                Pres.Windows(1).Activate()
            End If

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Any exception while reaching the application through Pres gives False, including the case
    ''' where Pres is Nothing after CloseDocument.
    ''' </summary>
    Public Function IsOpened() As Boolean

        Try
            Dim oDummy As Integer = Pres.Application.Windows.Count
            IsOpened = True
        Catch
            IsOpened = False
        End Try
        Exit Function

    End Function

    ''' <summary>
    ''' Returns True only for PowerPoint of major version 15 with a Czech or Slovak UI language;
    ''' otherwise it shows a message. If the check itself throws, it returns False without any
    ''' message.
    ''' </summary>
    Public Function OverProstredi() As Boolean

        OverProstredi = False

        Try

            ' Val reads the leading number of the version string, so "15.0" gives 15, and Truncate
            ' drops any fraction.
            If _
            (CType(Math.Truncate(CType(Val(App.Version), Decimal)), Decimal) <> 15) Or _
            Not ((App.LanguageSettings.LanguageID(msoLanguageIDUI) = wdCzech) Or _
            (App.LanguageSettings.LanguageID(msoLanguageIDUI) = wdSlovak)) _
            Then
                Vyuka.Activate()

                Dim msg As String = "Nemáte nainstalovaný Microsoft PowerPoint 2013 v českém nebo slovenském jazyce, pro který je tato verze aplikace edu-learning určena. Aplikace bude ukončena!"

                MsgBox(msg, MsgBoxStyle.Critical, "Upozornění")
                OverProstredi = False
            Else
                OverProstredi = True
            End If

        Catch
        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Tests the isMetric field and does not query Windows.
    ''' </summary>
    Public Function OverNarodniProstredi_Jednotky() As Boolean
        If isMetric Then
            OverNarodniProstredi_Jednotky = True
            Exit Function
        Else
            Dim msg As String = "Současné nastavení národního prostředí neumožňuje spustit tuto lekci. Aplikace bude ukončena!"

            MsgBox(msg, MsgBoxStyle.Critical, "Upozornění")
            OverNarodniProstredi_Jednotky = False
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Unlike OverNarodniProstredi_Jednotky, this queries Windows on each call through _IsMetric,
    ''' so it can throw when that lookup fails.
    ''' </summary>
    Public Function _OverMetrickySystem() As Boolean

        If _IsMetric() Then
            _OverMetrickySystem = True
            Exit Function
        Else
            Dim msg As String = "Současné nastavení národního prostředí operačního systému Widnows neumožňuje spustit tuto lekci!" & vbCrLf & vbCrLf & _
            "Požadované nastavení národního prostředí lze upravit následovně:" & vbCrLf & vbCrLf & _
            " 1. Z nabídky 'Start|Nastavení' na hlavním panelu vyberte položku 'Ovládací panely'." & vbCrLf & _
            " 2. Otevřete dialogové okno 'Místní a jazykové nastavení' dvojklikem na stejnojmennou ikonu." & vbCrLf & _
            " 3. Otevřete dialogové okno 'Vlastní místní nastavení' stiskem talčítka 'Vlastní nastavení' na záložce 'Místní nastavení'." & vbCrLf & _
            " 4. Na záložce 'Číslo' dialogového okna 'Vlastní místní nastavení' vyberte z rozbalovacího seznamu 'Jednotkový systém' položku 'Metrický'."

            MsgBox(msg, MsgBoxStyle.Critical, "Upozornění")
            _OverMetrickySystem = False
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Adjusts the PowerPoint window for the lesson and prepares that lesson's files in
    ''' documents_path.
    ''' </summary>
    Public Sub Aktualizuj(ByVal lekce As Integer, ByVal ukol As Integer)

        ' With On Error Resume Next, each failing line is skipped and the rest still run, for
        ' example when a command bar name does not exist in this PowerPoint.
        On Error Resume Next
        'Nastavovaní prizpusobiniy prostredi
        Pres.Application.CommandBars("Outlining").Visible = False
        Pres.Application.CommandBars("Tables and Borders").Visible = False
        Pres.Application.CommandBars("Reviewing").visible = False
        Pres.Application.CommandBars("Revisions Pane").visible = False

        Pres.Application.DisplayGridLines = False

        Pres.Windows(1).View.DisplaySlideMiniature = msoFalse

        Dim fileInfo As Object
        Dim directoryInfo As Object

        ' Each control is executed only when FindControl finds it, judged by its state not being
        ' msoBarNotPresent.
        If Pres.application.CommandBars.FindControl(ID:=179).state <> MsoBarState.msoBarNotPresent Then Pres.application.CommandBars.FindControl(ID:=179).execute()
        If Pres.application.CommandBars.FindControl(ID:=735).state <> MsoBarState.msoBarNotPresent Then Pres.application.CommandBars.FindControl(ID:=735).execute()

        Select Case lekce
            Case 4
                CreateFolder_edu_learning()
                FileCopy(service_path & "\okyslicena.txt", documents_path & "\okyslicena.txt")

                ' Lesson 4 switches to the outline tab to work its controls, then returns to the
                ' slide tab and ends in slide sorter view.
                Funkce.SetOutlineTab(Pres)
                If Pres.application.CommandBars.FindControl(ID:=252).state = MsoBarState.msoBarChecked Then Pres.application.CommandBars.FindControl(ID:=252).execute()
                Pres.application.CommandBars.FindControl(ID:=705).execute()
                Funkce.SetSlideTab(Pres)
                Pres.Windows(1).ViewType = PowerPoint.PpViewType.ppViewSlideSorter
            Case 5
                CreateFolder_edu_learning()
                FileCopy(service_path & "\kojenecka.jpg", documents_path & "\kojenecka.jpg")
                FileCopy(service_path & "\okyslicena.jpg", documents_path & "\okyslicena.jpg")
            Case 7
                CreateFolder_edu_learning()
                FileCopy(service_path & "\logo_pozadi.gif", documents_path & "\logo_pozadi.gif")

            Case 8
                CreateFolder_edu_learning()
                FileCopy(service_path & "\logo_pozadi.gif", documents_path & "\logo_pozadi.gif")
                FileCopy(service_path & "\okyslicena_vetsi.jpg", documents_path & "\okyslicena_vetsi.jpg")
            ' Lesson 12 deletes the show file, the web page and its folder left from an earlier
            ' run, so the lesson starts without them. The folder is removed together with its
            ' contents.
            Case 12
                Pres.DisplayComments = msoFalse
                CreateFolder_edu_learning()
                fileInfo = New System.IO.FileInfo(documents_path & "\prezentace.ppsx")
                If fileInfo.Exists Then fileInfo.Delete()
                fileInfo = New System.IO.FileInfo(documents_path & "\prezentace.htm")
                If fileInfo.Exists Then fileInfo.Delete()
                directoryInfo = New System.IO.DirectoryInfo(documents_path & "\prezentace_files")
                If directoryInfo.exists Then directoryInfo.delete(True)
        End Select


    End Sub

    ''' <summary>
    ''' Dispatches to the checker for the lesson and returns its text. A lesson outside 1 to 12
    ''' returns an empty string.
    ''' </summary>
    Public Function KontrolaUkolu(ByVal lekce As Integer, ByVal CisloUkolu As Integer) As String

        Dim Chyba1 As String = ""

        Select Case lekce
            Case 1 : Chyba1 = KontrolaLekce1.Kontrola1(CisloUkolu, Pres)
            Case 2 : Chyba1 = KontrolaLekce2.Kontrola2(CisloUkolu, Pres)
            Case 3 : Chyba1 = KontrolaLekce3.Kontrola3(CisloUkolu, Pres)
            Case 4 : Chyba1 = KontrolaLekce4.Kontrola4(CisloUkolu, Pres)
            Case 5 : Chyba1 = KontrolaLekce5.Kontrola5(CisloUkolu, Pres)
            Case 6 : Chyba1 = KontrolaLekce6.Kontrola6(CisloUkolu, Pres)
            Case 7 : Chyba1 = KontrolaLekce7.Kontrola7(CisloUkolu, Pres)
            Case 8 : Chyba1 = KontrolaLekce8.Kontrola8(CisloUkolu, Pres)
            Case 9 : Chyba1 = KontrolaLekce9.Kontrola9(CisloUkolu, Pres)
            Case 10 : Chyba1 = KontrolaLekce10.Kontrola10(CisloUkolu, Pres)
            Case 11 : Chyba1 = KontrolaLekce11.Kontrola11(CisloUkolu, Pres)
            Case 12 : Chyba1 = KontrolaLekce12.Kontrola12(CisloUkolu, Pres)
        End Select

        ' Pumping messages and forcing a collection releases the COM wrappers the checker created
        ' before control returns.
        Application.DoEvents()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Application.DoEvents()
        Return Chyba1
    End Function

    ''' <summary>
    ''' Runs the lesson's routine that carries out the task in the open presentation. A lesson
    ''' outside 1 to 12 does nothing.
    ''' </summary>
    Public Sub ProvedUkol(ByVal lekce As Integer, ByVal CisloUkolu As Integer)

        Select Case lekce
            Case 1 : ProvedLekci1.Proved1(CisloUkolu, Pres)
            Case 2 : ProvedLekci2.Proved2(CisloUkolu, Pres)
            Case 3 : ProvedLekci3.Proved3(CisloUkolu, Pres)
            Case 4 : ProvedLekci4.Proved4(CisloUkolu, Pres)
            Case 5 : ProvedLekci5.Proved5(CisloUkolu, Pres)
            Case 6 : ProvedLekci6.Proved6(CisloUkolu, Pres)
            Case 7 : ProvedLekci7.Proved7(CisloUkolu, Pres)
            Case 8 : ProvedLekci8.Proved8(CisloUkolu, Pres)
            Case 9 : ProvedLekci9.Proved9(CisloUkolu, Pres)
            Case 10 : ProvedLekci10.Proved10(CisloUkolu, Pres)
            Case 11 : ProvedLekci11.Proved11(CisloUkolu, Pres)
            Case 12 : ProvedLekci12.Proved12(CisloUkolu, Pres)
        End Select

        ' As in KontrolaUkolu, the wrappers created by the routine are collected before returning.
        Application.DoEvents()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Application.DoEvents()

    End Sub

End Class
