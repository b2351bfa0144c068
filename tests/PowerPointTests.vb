' The PowerPoint jobs through DefinicePowerPoint as the lesson form calls them, and the rules of the
' Funkce helpers on the shapes and slides of an opened presentation.
Public Class PowerPointTests
    Inherits Zpravy
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own folder named by a new GUID under the temp path. All files the
    ''' tests make live there, and Dispose deletes the whole tree.
    ''' </summary>
    Private ReadOnly slozka As String = Path.Combine(Path.GetTempPath(), "ppt_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly lekce As String = Path.Combine(slozka, "lekce.pptx")
    Private ReadOnly formular As New Form
    Private ReadOnly ppt As New DefinicePowerPoint

    ''' <summary>
    ''' The service path, documents path and isMetric are Shared, so every test resets them here. A
    ''' test that sets isMetric to False cannot carry that into the next test. The service folder
    ''' gets three empty picture files, and the lesson file is created empty.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Path.Combine(slozka, "sluzby"))
        For Each soubor In {"kojenecka.jpg", "okyslicena.jpg", "logo_pozadi.gif"}
            File.WriteAllText(Path.Combine(slozka, "sluzby", soubor), "")
        Next
        File.WriteAllText(lekce, "")
        DefinicePowerPoint.service_path = Path.Combine(slozka, "sluzby")
        DefinicePowerPoint.documents_path = Path.Combine(slozka, "dokumenty")
        DefinicePowerPoint.isMetric = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' App is Shared and CloseApplication leaves it Nothing. The guard skips a second close
        ' after a test that already closed PowerPoint.
        If DefinicePowerPoint.App IsNot Nothing Then ppt.CloseApplication()
        Directory.Delete(slozka, True)
    End Sub

    ''' <summary>
    ''' Sets both cultures to the named one for the single call only. Finally restores the earlier
    ''' pair even if the call throws, so the culture never leaks into later tests on this thread.
    ''' </summary>
    Private Function VKulture(Of T)(kultura As String, volani As Func(Of T)) As T
        Dim vlakno = Thread.CurrentThread
        Dim puvodni = {vlakno.CurrentCulture, vlakno.CurrentUICulture}
        vlakno.CurrentCulture = New Globalization.CultureInfo(kultura)
        vlakno.CurrentUICulture = vlakno.CurrentCulture
        Try
            Return volani()
        Finally
            vlakno.CurrentCulture = puvodni(0)
            vlakno.CurrentUICulture = puvodni(1)
        End Try
    End Function

    <Fact>
    Public Sub Chybejici_soubor_se_neotevre_a_ohlasi()
        ' The missing file makes CreateApplication return False and report exactly one message,
        ' counted in zprav.
        Assert.False(SeZpravami(Function() ppt.CreateApplication(Path.Combine(slozka, "neni.pptx"), 1, formular)))
        Assert.Equal(1, zprav)
    End Sub

    <Fact>
    Public Sub Lekce_3_bez_metrickych_jednotek_se_neotevre()
        DefinicePowerPoint.isMetric = False
        Assert.False(SeZpravami(Function() ppt.CreateApplication(lekce, 3, formular)))
        Assert.Equal(1, zprav)
    End Sub

    <Theory>
    <InlineData("cs-CZ", True)>
    <InlineData("en-US", False)>
    Public Sub OverProstredi_chce_ceske_nebo_slovenske_prostredi(kultura As String, ok As Boolean)
        ' The file is opened under the thread's own culture; only OverProstredi runs under the
        ' given one, and it reports one message when it refuses.
        Assert.True(ppt.CreateApplication(lekce, 1, formular))
        Assert.Equal(ok, VKulture(kultura, Function() SeZpravami(Function() ppt.OverProstredi())))
        Assert.Equal(If(ok, 0, 1), zprav)
    End Sub

    <Theory>
    <InlineData("cs-CZ", True)>
    <InlineData("en-US", False)>
    Public Sub OverMetrickySystem_podle_jednotek_prostredi(kultura As String, ok As Boolean)
        ' No presentation is opened: the metric check depends only on the culture the call runs
        ' under.
        Assert.Equal(ok, VKulture(kultura, Function() SeZpravami(Function() ppt._OverMetrickySystem())))
        Assert.Equal(If(ok, 0, 1), zprav)
    End Sub

    <Fact>
    Public Sub Aktualizuj_pripravi_soubory_lekce()
        Dim dokumenty = DefinicePowerPoint.documents_path
        Assert.True(ppt.CreateApplication(lekce, 5, formular))
        ' Lesson 5's update copies the two pictures from the service folder into the documents
        ' folder. That folder is not made by the constructor, so it exists afterwards only through
        ' this step.
        ppt.Aktualizuj(5, 1)
        Assert.True(File.Exists(Path.Combine(dokumenty, "kojenecka.jpg")))
        Assert.True(File.Exists(Path.Combine(dokumenty, "okyslicena.jpg")))

        File.WriteAllText(Path.Combine(dokumenty, "prezentace.ppsx"), "")
        File.WriteAllText(Path.Combine(dokumenty, "prezentace.htm"), "")
        Directory.CreateDirectory(Path.Combine(dokumenty, "prezentace_files"))
        File.WriteAllText(Path.Combine(dokumenty, "prezentace_files", "slide1.htm"), "")
        ' Lesson 12's update removes an earlier saved show, the web page and its _files folder
        ' together with its contents.
        ppt.Aktualizuj(12, 1)
        Assert.False(File.Exists(Path.Combine(dokumenty, "prezentace.ppsx")))
        Assert.False(File.Exists(Path.Combine(dokumenty, "prezentace.htm")))
        Assert.False(Directory.Exists(Path.Combine(dokumenty, "prezentace_files")))
    End Sub

    ' Each task is checked before and after it is performed; the earlier tasks are performed first.
    <Theory>
    <InlineData(1, 3)>
    <InlineData(1, 11)>
    <InlineData(5, 1)>
    <InlineData(6, 19)>
    <InlineData(7, 21)>
    <InlineData(10, 16)>
    Public Sub Provedeny_ukol_kontrola_uzna(lekceCislo As Integer, ukol As Integer)
        Assert.True(ppt.CreateApplication(lekce, lekceCislo, formular))
        ' For lesson 6 task 19, tasks 1 to 18 run after this update, then 19 is checked as
        ' failing, performed and checked as passing.
        ppt.Aktualizuj(lekceCislo, 1)
        For predchozi = 1 To ukol - 1
            ppt.ProvedUkol(lekceCislo, predchozi)
        Next
        Assert.Equal("", ppt.KontrolaUkolu(lekceCislo, ukol))
        ppt.ProvedUkol(lekceCislo, ukol)
        Assert.Equal("Ano", ppt.KontrolaUkolu(lekceCislo, ukol))
    End Sub

    ' The second task of a pair differs from the first only in the text unit, the text level or the
    ' layout shown in master view, which its check reads back.
    <Theory>
    <InlineData(2, 7, 8)>
    <InlineData(2, 17, 18)>
    <InlineData(2, 23, 24)>
    <InlineData(3, 22, 23)>
    <InlineData(3, 24, 25)>
    <InlineData(8, 1, 7)>
    <InlineData(8, 7, 15)>
    Public Sub Druhy_ukol_dvojice_neprojde_po_prvnim(lekceCislo As Integer, prvni As Integer, druhy As Integer)
        Assert.True(ppt.CreateApplication(lekce, lekceCislo, formular))
        ' Pres is private, so it is read by reflection to lay out what the paired tasks act on.
        Dim pres = GetType(DefinicePowerPoint).GetField("Pres", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ppt)
        ' Slides 1 to 4 each get three two-paragraph text boxes, and a custom layout is added for
        ' each, so text units, text levels and layouts all have something to tell apart.
        For snimek = 1 To 4
            For i = 1 To 3
                pres.Slides(snimek).Shapes.AddTextbox(1, 10, 60 * i, 300, 40).TextFrame.TextRange.Text = "Odstavec 1" & vbCr & "Odstavec 2"
            Next
            pres.Designs(1).SlideMaster.CustomLayouts.Add(snimek)
        Next
        ppt.ProvedUkol(lekceCislo, prvni)
        ' The second task's check must still fail after only the first task. This proves it reads
        ' the unit, level or layout that distinguishes the pair.
        Assert.Equal("", ppt.KontrolaUkolu(lekceCislo, druhy))
        ppt.ProvedUkol(lekceCislo, druhy)
        Assert.Equal("Ano", ppt.KontrolaUkolu(lekceCislo, druhy))
    End Sub

    ' Lesson 6 task 15 keeps three of the connectors already there.
    <Fact>
    Public Sub Lekce_6_spojnice_navic_se_odstrani()
        Assert.True(ppt.CreateApplication(lekce, 6, formular))
        For predchozi = 1 To 14
            ppt.ProvedUkol(6, predchozi)
        Next
        Dim pres = GetType(DefinicePowerPoint).GetField("Pres", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ppt)
        ' Five extra connectors on slide 1 beyond those left by tasks 1 to 14; task 15 must still
        ' pass.
        For i = 1 To 5
            pres.Slides(1).Shapes.AddConnector(1, 0, 0, 10, 10)
        Next
        ppt.ProvedUkol(6, 15)
        Assert.Equal("Ano", ppt.KontrolaUkolu(6, 15))
    End Sub

    <Fact>
    Public Sub Nezadany_ukol_hlasi_chybu()
        Assert.True(ppt.CreateApplication(lekce, 1, formular))
        Assert.Equal(DefinicePowerPoint.chyba, ppt.KontrolaUkolu(1, 99))
    End Sub

    <Fact>
    Public Sub Okno_otevreni_a_zavreni()
        Assert.True(ppt.CreateApplication(lekce, 1, formular))
        ppt.SetFocus()
        Assert.True(ppt.IsOpened())
        ' Task 23 is performed so the document is closed after a change has been made.
        ppt.ProvedUkol(1, 23)
        ppt.SetFocus()
        ppt.CloseDocument()
        Assert.False(ppt.IsOpened())
        ' CloseDocument leaves PowerPoint running with no presentation; only CloseApplication
        ' clears the Shared App.
        Assert.Equal(0, DefinicePowerPoint.App.Presentations.Count)
        ppt.CloseApplication()
        Assert.Null(DefinicePowerPoint.App)
        ' A second presentation starts PowerPoint anew.
        Assert.True(New DefinicePowerPoint().CreateApplication(lekce, 1, formular))
    End Sub

    ' A presentation of the lesson file, opened in PowerPoint as the code opens it.
    Private Function Prezentace() As Object
        ' Opens the empty lesson file, giving the Funkce helpers a presentation to work on.
        Return CreateObject("PowerPoint.Application").Presentations.Open(lekce)
    End Function

    ''' <summary>
    ''' Slide 1 holds an oval, a rectangle and two more ovals. Asking for 5 ovals keeps the 3 there
    ''' and adds none. Asking for 0 removes all three, and asking for 1 keeps only the first.
    ''' </summary>
    <Theory>
    <InlineData(1, 1)>
    <InlineData(0, 0)>
    <InlineData(5, 3)>
    Public Sub UpravPocetObjektuAutoShape_necha_prvni_tvary(pocet As Integer, ponechano As Integer)
        Dim pres = Prezentace()
        Dim tvary = pres.Slides(1).Shapes
        Dim prvni = tvary.AddShape(9, 0, 0, 10, 10)
        Dim obdelnik = tvary.AddShape(1, 0, 0, 10, 10)
        tvary.AddShape(9, 0, 0, 10, 10)
        tvary.AddShape(9, 0, 0, 10, 10)
        Assert.Equal(ponechano, Funkce.UpravPocetObjektuAutoShape(pres, 1, pocet, 1, 9))
        Assert.Equal(ponechano + 1, tvary.Count)
        ' The rectangle is untouched whatever pocet is, and it is still found as the first shape
        ' of its own kind.
        Assert.Equal(obdelnik.Id, tvary(Funkce.NajdiObjektyAutoShape(pres, 1, 1, 1)(0)).Id)
        If ponechano > 0 Then Assert.Equal(prvni.Id, tvary(1).Id)
    End Sub

    ' The routines keep the first pocet shapes of their kind and delete the rest.
    <Fact>
    Public Sub UpravPocet_necha_pocet_tvaru_sveho_druhu()
        Dim pres = Prezentace()
        Dim tvary = pres.Slides(1).Shapes
        For i = 1 To 3
            tvary.AddShape(1, 0, 0, 10, 10)
            tvary.AddPicture(Path.Combine(DefinicePowerPoint.service_path, "kojenecka.jpg"), 0, -1, 0, 0)
            ' Nine shapes are added. The three calls keep 2, 1 and 1 of their kinds, so 4 remain.
            tvary.AddShape(1, 0, 0, 10, 10).Type = 7
        Next
        Assert.Equal(2, Funkce.UpravPocetObjektu(pres, 1, 2, 1))
        Assert.Equal(1, Funkce.UpravPocetObrazku(pres, 1, 1))
        Assert.Equal(1, Funkce.UpravPocetObjektuGraph(pres, 1, 1))
        Assert.Equal(4, tvary.Count)
    End Sub

    <Fact>
    Public Sub Obrazky_se_poznaji_podle_jmena_a_v_mastru_podle_typu()
        Dim pres = Prezentace()
        Dim obrazek = Path.Combine(DefinicePowerPoint.service_path, "kojenecka.jpg")
        Dim tvary = pres.Slides(1).Shapes
        tvary.AddPicture(obrazek, 0, -1, 0, 0)
        tvary.AddPicture(obrazek, 0, -1, 0, 0).Name = "Logo"
        tvary.AddTextbox(1, 0, 0, 10, 10).Name = "Pictures"
        ' On a slide, pictures are found by name: the unnamed picture (1) and the text box named
        ' Pictures (3) are found, but not the picture renamed Logo.
        Assert.Equal(New ArrayList From {1, 3}, Funkce.NajdiObrazky(pres, 1))

        Dim master = pres.SlideMaster.Shapes
        master.AddPicture(obrazek, 0, -1, 0, 0).Name = "Logo"
        master.AddTextbox(1, 0, 0, 10, 10)
        master.AddPicture(obrazek, 0, -1, 0, 0)
        ' In the master, kind 13 is matched by type, so both pictures (1 and 3) are found whatever
        ' their name, and the text box is not. Keeping 0 deletes both.
        Assert.Equal(New ArrayList From {1, 3}, Funkce.NajdiObjektyInSlideMaster(pres, 13))
        Assert.Equal(0, Funkce.UpravPocetObjektuInSlideMaster(pres, 0, 13))
        Assert.Equal(1, master.Count)
    End Sub

    <Fact>
    Public Sub Tvar_se_najde_podle_textu()
        Dim pres = Prezentace()
        Dim tvary = pres.Slides(1).Shapes
        tvary.AddShape(9, 20, 20, 200, 80).TextFrame.TextRange.Text = "Výroba"
        tvary.AddShape(9, 20, 20, 200, 80).TextFrame.TextRange.Text = "Obchod" & vbCr
        Dim ovaly = Funkce.NajdiObjektyAutoShape(pres, 1, 1, 9)
        ' Case and the trailing vbCr are ignored. The result is the position within ovaly (here 1
        ' for the second oval), and -1 when no shape's text matches.
        Assert.Equal(1, Funkce.NajdiObjektPodleTextu(pres, 1, ovaly, "obchod"))
        Assert.Equal(-1, Funkce.NajdiObjektPodleTextu(pres, 1, ovaly, "Marketing"))
    End Sub

    <Fact>
    Public Sub Rozlozeni_se_najde_podle_jmena()
        Dim pres = Prezentace()
        Dim rozlozeni = pres.Designs(1).SlideMaster.CustomLayouts
        rozlozeni.Add(1).Name = "Produkt 1"
        rozlozeni.Add(2).Name = "Titulní snímek"
        ' The whole name is compared without regard to case, so "Produkt" does not match "Produkt
        ' 1", and 0 means no layout was found.
        Assert.Equal(1, Funkce.GetCustomLayoutIndex(pres, "produkt 1"))
        Assert.Equal(0, Funkce.GetCustomLayoutIndex(pres, "Produkt"))
    End Sub

End Class
