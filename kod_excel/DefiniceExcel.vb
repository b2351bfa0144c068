Option Explicit On

Imports Microsoft.Office.Interop

Public Class DefiniceExcel
    'Nastavení národního prostředí
    Public Shared list_separator As String = ";"
    Public Shared currency_symbol As String = "Kč"
    Public Shared date_separator As String = "."
    Public Shared isMetric As Boolean = True

    Public Shared service_path As String = ""
    Public Shared documents_path As String = ""
    Public Shared chyba As String = "Kontrola není nadefinována"
    'Aplikace Excel
    Private App              'Objekt excel application
    Private mujBook          'Objekt pracovních knih
    Private Vyuka            'Objekt Formulář Výuka
    Private CurrentCulture   'Objekt s nastavením regionálních tabulek uživatele
    Private AppHwnd As IntPtr  'Proměnná popisuje hwnd okna c Excel

    'API funkce pro FindWindow
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    'API funkce pro SetForeGround (Settingfocus)
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As IntPtr) As Long
    Public Declare Function ShowWindow Lib "user32" (ByVal hwnd As IntPtr, ByVal nCmdShow As Integer) As Integer

    'API funkce pro zjištění informací oknu
    Public Declare Function GetWindowText Lib "user32" Alias _
        "GetWindowTextA" (ByVal hWnd As IntPtr, _
            ByVal sWndTitle As System.Text.StringBuilder, ByVal cLen As Int32) As Int32

    'API funkce pro vytvoření seznamu oken
    Public Declare Function GetDesktopWindow Lib "user32" () As IntPtr
    ' lpsz2 is passed as a plain input string, so that Nothing (any window title) reaches the call
    ' as a null pointer on every runtime.
    Public Declare Function FindWindowEx Lib "user32" Alias _
        "FindWindowExA" (ByVal hWnd1 As IntPtr, ByVal hWnd2 As IntPtr, _
            ByVal lpsz1 As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpsz2 As String) As IntPtr

    'API funkce pro získání délky textu okna
    Private Declare Function GetWindowTextLength Lib "user32" _
    Alias "GetWindowTextLengthA" (ByVal hwnd As Integer) As Integer

    Public Function GetText(ByVal hWnd As IntPtr) As String
        ' A zero or negative handle yields Nothing instead of a call into user32.
        If hWnd.ToInt32 <= 0 Then
            Return Nothing
        End If
        Dim length As Integer = GetWindowTextLength(hWnd)
        ' Windows with no title give Nothing, and GetCaption skips those entries.
        If length = 0 Then
            Return Nothing
        End If
        '   Add 1 because of trailing null char
        Dim result As New System.Text.StringBuilder("", length + 1)
        GetWindowText(hWnd, result, result.Capacity)
        Return result.ToString
    End Function

    'Pokud je volána z Formulář Vyuka, probíhá dohledání všech spuštěných okno Excel a 
    '   pokud již je jedno z nich nadefinováno lekcí, je přidán další v pořadí index 
    '   Z těchto informací je vytvořen název okna pro Excel
    Private Function GetCaption() As String
        Dim hWnd As IntPtr
        Dim hDesktop As IntPtr
        Dim WndCaption As String
        Dim DocCaption As String
        Dim OneLooped As Boolean
        Dim ListOfWindow As New ArrayList
        Dim index As Long
        Dim i As Long

        WndCaption = "Microsoft Excel - edu-learning"
        DocCaption = WndCaption
        GetCaption = ""
        'Začíná cyklus
        'Promazávání seznamu oken
        ListOfWindow.Clear()
        'Plnění seznamu oken
        hDesktop = GetDesktopWindow()
        Do
            ' Passing the previous handle continues the enumeration from that window. hWnd starts
            ' as zero, so the first call returns the first top-level XLMAIN window, and a zero
            ' result ends the loop.
            hWnd = FindWindowEx(hDesktop, hWnd, "XLMAIN", Nothing)
            If hWnd.ToInt32 > 0 Then
                ListOfWindow.Add(GetText(hWnd))
            End If
        Loop While hWnd.ToInt32 <> 0
        index = 0
        ' The scan restarts after each bump because a window matching the new caption may sit
        ' earlier in the list. With windows titled "…edu-learning" and "…edu-learning (1)", the
        ' result is "…edu-learning (2)".
        Do
            OneLooped = False
            For i = 0 To ListOfWindow.Count - 1
                'Jestliže je okno již existující
                If ListOfWindow.Item(i) <> "" Then
                    ' LastIndexOf is a substring test, so the bare base caption also matches
                    ' numbered titles such as "…edu-learning (1)".
                    If ((ListOfWindow.Item(i).LastIndexOf(DocCaption)) >= 0) Then
                        OneLooped = True
                        index = index + 1
                        DocCaption = WndCaption & " (" & (index).ToString & ")"
                        Exit For
                    End If
                End If
            Next
        Loop While OneLooped = True
        GetCaption = DocCaption
    End Function
    Public Function CreateApplication(ByVal FileName As String, ByVal lekce As Integer, ByVal _me As Object) As Boolean
        'Jesliže se nepodaří spustit Excel, vrací funkce false
        CreateApplication = True
        'Proměnné pro celou třídu
        Vyuka = _me
        'Kontroly jednotlivých lekcí, zda je možné je projít
        ' Saved only once, so a later lesson on the same instance does not save the en-US set below.
        If CurrentCulture Is Nothing Then CurrentCulture = System.Threading.Thread.CurrentThread.CurrentCulture
        'Nastavení amerického datového formátu
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        ' A failed regional check returns False before Excel is started or reused.
        Select Case lekce
            Case 5, 11
                If OverNarodniProstredi_Mena() = False Then
                    CreateApplication = False
                    Exit Function
                End If
            Case 6
                If OverNarodniProstredi_Datum() = False Then
                    CreateApplication = False
                    Exit Function
                End If
            Case 12
                If OverNarodniProstredi_Jednotky() = False Then
                    CreateApplication = False
                    Exit Function
                End If
        End Select
        Dim CheckNumber As Integer
        Try
            ' This throws when App is Nothing or the Excel process is gone; only then is a new
            ' instance started. Otherwise the running instance is reused.
            CheckNumber = App.Windows.Count()
        Catch
            'Pokouším se provolat Application a testuji, jestli je v paměti už jedna
            'Pokud není, je vždy spuštěna nová, protože jsem v Caption v App nechal původní
            'název, který ukazuje na Microsoft Excel. Kdybych nechal spouštět, tak se
            'nová instance nespustí, protože je tam již jedna a já nevím jak ji odfiltrovat
            Try
                Dim DocCaption As String
                DocCaption = GetCaption()
                App = CreateObject("Excel.Application")
                ' The unique caption is set before the window is shown, so FindWindow below can
                ' pick this instance out from other Excel windows.
                App.Caption = DocCaption
                App.Visible = True
            Catch
            End Try
        End Try
        'Spouští se samotný Excel
        Try
            ' Read-only, so lesson files on disk are never changed by the user's work.
            mujBook = App.Workbooks.Open(FileName, readonly:=True)

            'Jedinečný název okna v pracovním prostoru
            AppHwnd = FindWindow("XLMAIN", CStr(App.Caption))
        Catch
            ' The form is brought forward first so the message box is not hidden behind other
            ' windows.
            _me.Activate()
            MsgBox("Nepodařilo se spustit Microsoft Excel. Aplikace bude ukončena!", MsgBoxStyle.Critical, "Upozornění")
            CreateApplication = False
        End Try
    End Function
    'Procedura, která se pokouší uvolnit paměť
    Private Sub ReleaseComObject(ByRef Reference As Object)
        Try
            ' ReleaseComObject returns the remaining reference count, so this loops until the
            ' wrapper is fully released. Errors are ignored, and Reference is always cleared.
            While System.Runtime.InteropServices.Marshal.ReleaseComObject(Reference) > 0
            End While
        Catch
        Finally
            Reference = Nothing
        End Try
    End Sub

    Public Sub CloseDocument()
        'Funkce zavře otevřený dokument
        Try
            'Zrušení schránky
            mujBook.application.CutCopyMode = False
            ' Close is called only while the workbook still has a window.
            If mujBook.windows.count() > 0 Then
                ' Lesson workbooks are never saved.
                mujBook.Close(savechanges:=False)
            End If
        Catch
        Finally
            ' Runs even when closing failed, so the workbook wrapper never stays referenced.
            ReleaseComObject(mujBook)
            System.Windows.Forms.Application.DoEvents()
            ' Collect, then wait for finalizers, so released COM wrappers are finalized now rather
            ' than holding Excel open.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub

    Public Sub CloseDocumentWithReleaseApp()
        'Metoda volaná od aplikací, kdy je ukončován standardně protžebuje externí soubor
        CloseDocument()
    End Sub

    Public Sub CloseApplication()
        'Ukončí připojení k Excelu
        Try
            'Zabránění zobrazování modálního okna po zavolání Quit metody
            'nastavení titulku aplikace
            App.Caption = "Microsoft Excel"
            'ukládat se tento dokument nebude
            CloseDocument()
            'Ukončení Excel v případě, že není žádný jeho dokument otevřen
            'Je nutné pro ukončení cyklu QA - Quit Application
            If App.Workbooks.Count = 0 Then
                App.Quit()
            End If
            ' Restores the culture saved in CreateApplication. This is skipped if an earlier step
            ' in the Try throws.
            System.Threading.Thread.CurrentThread.CurrentCulture = CurrentCulture
        Catch
        Finally
            'Jestliže je zavolán koncový destruktor pro App, tak je zavolán destruktor v tomhle vrstvě
            ReleaseComObject(App)
            GC.SuppressFinalize(Vyuka)
            GC.SuppressFinalize(Me)
            System.Windows.Forms.Application.DoEvents()
            GC.Collect()
            GC.WaitForPendingFinalizers()
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub
    Public Sub SetFocus()
        '(Settingu focus se jedná o nastavení pro zobrazování aplikace v druhém screenu)
        Try
            SetForegroundWindow(AppHwnd)
            ' 3 is SW_MAXIMIZE.
            ShowWindow(AppHwnd, 3)
            mujBook.activate()
        Catch
        End Try
    End Sub

    Public Function IsOpened() As Boolean
        Try
            Dim x As Integer
            ' Any exception, for example from a released or Nothing mujBook, reports the document
            ' as not open.
            x = mujBook.Application.Windows.Count()
            IsOpened = True
        Catch
            'Pokud dokument neexistuje, je chyta a provádí nastavení
            IsOpened = False
        End Try
    End Function
    Public Function OverProstredi() As Boolean
        OverProstredi = False
        'Převede Version na decimal číslo podle US zápisu (nezávise na nastavení OS a prostředí Excel)
        Try
            ' Val always reads "." as the decimal point, so "15.0" gives 15 whatever the regional
            ' settings. LanguageID(2) is the user interface language; 1029 and 1051 are the Czech
            ' and Slovak locale IDs. Any exception leaves the result False.
            If ((Decimal.Truncate(Val(App.Version)) <> 15) Or Not (App.LanguageSettings.LanguageID(2) = 1029 Or App.LanguageSettings.LanguageID(2) = 1051)) Then
                Vyuka.Activate()
                MsgBox("Nemáte nainstalovaný Microsoft Excel 2013 v českém nebo slovenském jazyce," & _
                        " pro který je tato verze aplikace edu-learning určena. Aplikace bude ukončena!", MsgBoxStyle.Critical, "Upozornění")
                OverProstredi = False
            Else
                OverProstredi = True
            End If
        Catch
        End Try

    End Function
    Public Function OverNarodniProstredi_Mena() As Boolean
        'Kontrola prostředí pro nátodní měnu
        If (currency_symbol = "Kč") Then
            Return True
        Else
            MsgBox("Současné nastavení národního prostředí neumožňuje spustit tuto lekci. Aplikace bude ukončena!", MsgBoxStyle.Critical, "Upozornění")
            Return False
        End If
    End Function

    Public Function OverNarodniProstredi_Datum() As Boolean
        'Kontrola prostředí pro nátodní datum
        If (date_separator = ".") Then
            Return True
        Else
            MsgBox("Současné nastavení národního prostředí neumožňuje spustit tuto lekci. Aplikace bude ukončena!", MsgBoxStyle.Critical, "Upozornění")
            Return False
        End If
    End Function
    Public Function OverNarodniProstredi_Jednotky() As Boolean
        'Kontrola prostředí pro nátodní jednotky
        If isMetric Then
            Return True
        Else
            MsgBox("Současné nastavení národního prostředí neumožňuje spustit tuto lekci. Aplikace bude ukončena!", MsgBoxStyle.Critical, "Upozornění")
            Return False
        End If
    End Function
    Public Sub Aktualizuj(ByVal lekce As Integer, ByVal ukol As Integer)
        'voláno při Open i při Check a je prováděno z formu
        'testování všech úloh a pouze jejich zobrazení
        'doplnění různých příprav pro ukázku
        Dim ContentArray As Object
        Dim index As Integer
        Dim Shoda As Boolean
        ' Every failing step below is silently skipped, including calls on a released mujBook.
        On Error Resume Next
        mujBook.Application.DisplayStatusBar = True
        mujBook.Application.DisplayFormulaBar = True

        'Ošetření aktivit pro lekci 14
        If lekce = 14 Then
            mujBook.Application.AutoCorrect.AutoExpandListRange = True
            mujBook.Application.AutoCorrect.AutoFillFormulasInLists = True
        End If

        'Ošetření aktivit pro lekci 15
        If lekce = 15 Then
            'Vymazání uživatelského seznamu
            ' Counts down so that deleting a list does not shift the indexes still to be visited.
            For index = mujBook.Application.CustomListCount To 1 Step -1
                ContentArray = mujBook.Application.GetCustomListContents(index)
                ' A custom list is deleted when its first entry equals B18 on the active sheet; a
                ' comparison that fails leaves Shoda False, so the list stays.
                Shoda = False
                Shoda = ContentArray(1) = mujBook.ActiveSheet.Range("B18").Value
                If Shoda Then
                    mujBook.Application.DeleteCustomList(index)
                End If
            Next
        End If
    End Sub
    Public Function KontrolaUkolu(ByVal lekce As Integer, ByVal CisloUkolu As Integer) As String
        ' Lessons outside 1–17 return an empty string.
        KontrolaUkolu = ""
        Select Case lekce
            Case 1 : KontrolaUkolu = KontrolaLekce1.Kontrola1(CisloUkolu, mujBook)
            Case 2 : KontrolaUkolu = KontrolaLekce2.Kontrola2(CisloUkolu, mujBook)
            Case 3 : KontrolaUkolu = KontrolaLekce3.Kontrola3(CisloUkolu, mujBook)
            Case 4 : KontrolaUkolu = KontrolaLekce4.Kontrola4(CisloUkolu, mujBook)
            Case 5 : KontrolaUkolu = KontrolaLekce5.Kontrola5(CisloUkolu, mujBook)
            Case 6 : KontrolaUkolu = KontrolaLekce6.Kontrola6(CisloUkolu, mujBook)
            Case 7 : KontrolaUkolu = KontrolaLekce7.Kontrola7(CisloUkolu, mujBook)
            Case 8 : KontrolaUkolu = KontrolaLekce8.Kontrola8(CisloUkolu, mujBook)
            Case 9 : KontrolaUkolu = KontrolaLekce9.Kontrola9(CisloUkolu, mujBook)
            Case 10 : KontrolaUkolu = KontrolaLekce10.Kontrola10(CisloUkolu, mujBook)
            Case 11 : KontrolaUkolu = KontrolaLekce11.Kontrola11(CisloUkolu, mujBook)
            Case 12 : KontrolaUkolu = KontrolaLekce12.Kontrola12(CisloUkolu, mujBook)
            Case 13 : KontrolaUkolu = KontrolaLekce13.Kontrola13(CisloUkolu, mujBook)
            Case 14 : KontrolaUkolu = KontrolaLekce14.Kontrola14(CisloUkolu, mujBook)
            Case 15 : KontrolaUkolu = KontrolaLekce15.Kontrola15(CisloUkolu, mujBook)
            Case 16 : KontrolaUkolu = KontrolaLekce16.Kontrola16(CisloUkolu, mujBook)
            Case 17 : KontrolaUkolu = KontrolaLekce17.Kontrola17(CisloUkolu, mujBook)
        End Select
        ' Releases COM wrappers the check code left behind before control returns to the form.
        System.Windows.Forms.Application.DoEvents()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        System.Windows.Forms.Application.DoEvents()
    End Function
    Public Sub ProvedUkol(ByVal lekce As Integer, ByVal CisloUkolu As Integer)
        Select Case lekce
            Case 1 : ProvedLekci1.Proved1(CisloUkolu, mujBook)
            Case 2 : ProvedLekci2.Proved2(CisloUkolu, mujBook)
            Case 3 : ProvedLekci3.Proved3(CisloUkolu, mujBook)
            Case 4 : ProvedLekci4.Proved4(CisloUkolu, mujBook)
            Case 5 : ProvedLekci5.Proved5(CisloUkolu, mujBook)
            Case 6 : ProvedLekci6.Proved6(CisloUkolu, mujBook)
            Case 7 : ProvedLekci7.Proved7(CisloUkolu, mujBook)
            Case 8 : ProvedLekci8.Proved8(CisloUkolu, mujBook)
            Case 9 : ProvedLekci9.Proved9(CisloUkolu, mujBook)
            Case 10 : ProvedLekci10.Proved10(CisloUkolu, mujBook)
            Case 11 : ProvedLekci11.Proved11(CisloUkolu, mujBook)
            Case 12 : ProvedLekci12.Proved12(CisloUkolu, mujBook)
            Case 13 : ProvedLekci13.Proved13(CisloUkolu, mujBook)
            Case 14 : ProvedLekci14.Proved14(CisloUkolu, mujBook)
            Case 15 : ProvedLekci15.Proved15(CisloUkolu, mujBook)
            Case 16 : ProvedLekci16.Proved16(CisloUkolu, mujBook)
            Case 17 : ProvedLekci17.Proved17(CisloUkolu, mujBook)
        End Select
        System.Windows.Forms.Application.DoEvents()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
