' Grades the exercises of lesson 15 in an open Excel workbook. Kontrola15 takes a task number and
' the workbook, then inspects the sheets "Prodej" and "Report": cell values and displayed text,
' comments, formulas, styles, column widths, locking and protection, custom lists, and the active
' cell. It returns "Ano" when that task's condition holds. Every other outcome returns an empty
' string, including an exception raised while reading the workbook, because the outer Try swallows
' errors. A task number outside 1 to 21 returns DefiniceExcel.chyba. The workbook is passed as
' Object, so every member call is resolved only at run time.
#Region "Imports"

Imports Microsoft.Office.Interop

#End Region

Module KontrolaLekce15

    Function Kontrola15(ByVal CisloUkolu As Integer, ByVal mujbook As Object) As String
        ' The result starts empty, and only a passing check sets it to "Ano". A failed check or a
        ' caught exception therefore both leave "".
        Dim vysledek_testu As String = ""

        Try
            Select Case CisloUkolu
                Case 1
                    ' When B9 has no comment, Comment is Nothing and reading Shape throws, so the
                    ' outer Catch leaves the result empty. LastIndexOf >= 0 works here as a
                    ' "contains" test.
                    If mujbook.Sheets("Prodej").Range("B9").Comment.Shape.AlternativeText.LastIndexOf("Počet prodaných balení nesouhlasí") >= 0 Then vysledek_testu = "Ano"
                Case 2
                    ' This reads the active cell of the Excel application, not a fixed cell of the
                    ' workbook.
                    If mujbook.application.activecell.Value = 3008 Then vysledek_testu = "Ano"
                Case 3
                    ' Rows 12 and 18 are skipped. Text of a multi-cell range gives a single string
                    ' only when every cell displays the same text, so each block must read "6
                    ' měsíců" throughout.
                    If _Funkce.Porovnej_text(mujbook.Sheets("Prodej").range("E6:E11").text, "6 měsíců") = True And _
                        _Funkce.Porovnej_text(mujbook.Sheets("Prodej").range("E13:E17").text, "6 měsíců") And _
                        _Funkce.Porovnej_text(mujbook.Sheets("Prodej").range("E19:E24").text, "6 měsíců") Then vysledek_testu = "Ano"
                Case 4
                    ' The check passes when no cell in E6:E24 has a comment. A cell without a
                    ' comment throws inside the inner Try and the loop moves on. The first
                    ' readable comment clears the flag and stops the loop.
                    Dim i_vypnuti As Boolean = True

                    For i As Integer = 6 To 24
                        Try
                            _Funkce.OdstranMezery(mujbook.Sheets("Prodej").Range("E" & i.ToString).Comment.Shape.AlternativeText)
                            i_vypnuti = False

                            Exit For
                        Catch
                        End Try
                    Next

                    If i_vypnuti = True Then vysledek_testu = "Ano"
                Case 5
                    Dim i_odemceno As Boolean = True

                    ' Displayed text is checked, so a unit shown through formatting also fails.
                    ' For example, "200 ks" fails and "200" passes.
                    For i As Integer = 5 To 24
                        If mujbook.Sheets("Prodej").range("G" & i.ToString).text.LastIndexOf(" ") >= 0 Or mujbook.Sheets("Prodej").range("G" & i.ToString).text.LastIndexOf("ks") >= 0 Then
                            i_odemceno = False

                            Exit For
                        End If
                    Next

                    If i_odemceno = True Then vysledek_testu = "Ano"
                Case 6
                    ' This is the same test as task 1, with a longer phrase that also contains the
                    ' expected profit.
                    If mujbook.Sheets("Prodej").Range("B9").Comment.Shape.AlternativeText.LastIndexOf("Počet prodaných balení nesouhlasí, zisk má být 3500") >= 0 Then vysledek_testu = "Ano"
                Case 7
                    Dim vypnuta As Boolean = True

                    For i As Integer = 5 To 24
                        ' The check passes only if no cell in C5:C24 shows a period in its
                        ' displayed text.
                        If mujbook.Sheets("Prodej").range("C" & i.ToString).text.LastIndexOf(".") >= 0 Then
                            vypnuta = False

                            Exit For
                        End If
                    Next

                    If vypnuta = True Then vysledek_testu = "Ano"
                Case 8
                    ' Address returns the absolute form, so the comparison string includes the
                    ' dollar signs.
                    If mujbook.application.activecell.Address = "$B$4" Then vysledek_testu = "Ano"
                Case 9
                    If mujbook.application.activecell.Text = "Přehled prodeje" Then vysledek_testu = "Ano"
                Case 10
                    If mujbook.Sheets("Prodej").Range("H25").value = mujbook.Sheets("Report").Range("B5").value Then vysledek_testu = "Ano"
                Case 11
                    If mujbook.Sheets("Prodej").Range("I25").value = mujbook.Sheets("Report").Range("B6").value And mujbook.Sheets("Prodej").Range("J25").value = mujbook.Sheets("Report").Range("B7").value Then vysledek_testu = "Ano"
                Case 12
                    If mujbook.Sheets("Prodej").Range("H5:H25").style.name = "Výpočet" And mujbook.Sheets("Prodej").Range("J5:J25").style.name = "Výpočet" And mujbook.Sheets("Prodej").Range("I25").style.name = "Výpočet" Then vysledek_testu = "Ano"
                Case 13
                    Dim sirka_sloupce As Object
                    ' Column H (8) is the reference width, and columns I (9) and J (10) must equal
                    ' it.
                    sirka_sloupce = mujbook.Sheets("Prodej").columns(8).columnwidth

                    If mujbook.Sheets("Prodej").columns(9).columnwidth = sirka_sloupce And mujbook.Sheets("Prodej").columns(10).columnwidth = sirka_sloupce Then vysledek_testu = "Ano"
                Case 14
                    ' H9 is accepted with its factors in either order. J9 must subtract I9 from H9
                    ' and also evaluate to exactly 3500.
                    If (_Funkce.Porovnej_formula(mujbook.Sheets("Prodej").Range("H9").formula, "=F9*G9") Or _
                        _Funkce.Porovnej_formula(mujbook.Sheets("Prodej").Range("H9").formula, "=G9*F9")) And _
                        _Funkce.Porovnej_formula(mujbook.Sheets("Prodej").Range("J9").formula, "=H9-I9") And Convert.ToDecimal(mujbook.Sheets("Prodej").Range("J9").value) = 3500 Then vysledek_testu = "Ano"
                Case 15
                    ' The logic is inverted here: the task passes only when reading B9's comment
                    ' throws, which happens when the comment has been removed.
                    Try
                        _Funkce.OdstranMezery(mujbook.Sheets("Prodej").Range("B9").Comment.Shape.AlternativeText)
                    Catch
                        vysledek_testu = "Ano"
                    End Try

                Case 16
                    Dim listcount As Integer
                    listcount = mujbook.Application.CustomListCount() 'pocet seznamu
                    Dim i As Integer = 1
                    Dim myarray As Object

                    ' Custom lists are numbered from 1 up to CustomListCount. The loop stops at
                    ' the first matching list.
                    While i <= listcount
                        myarray = mujbook.Application.GetCustomListContents(i)

                        ' An error while comparing one list skips only that list, and the loop
                        ' continues with the next.
                        Try
                            ' The code reads indexes 1 to 6, so only a list whose upper bound is 6
                            ' is compared, in order, with B18:B23.
                            If UBound(myarray) = 6 Then
                                If (myarray(1) = mujbook.Sheets("Prodej").Range("B18").Value) And (myarray(2) = mujbook.Sheets("Prodej").Range("B19").Value) And (myarray(3) = mujbook.Sheets("Prodej").Range("B20").Value) And (myarray(4) = mujbook.Sheets("Prodej").Range("B21").Value) And (myarray(5) = mujbook.Sheets("Prodej").Range("B22").Value) And (myarray(6) = mujbook.Sheets("Prodej").Range("B23").Value) Then

                                    vysledek_testu = "Ano"
                                    Exit While
                                End If
                            End If
                        Catch

                        End Try

                        i = i + 1
                    End While


                Case 17
                    Dim j As Integer
                    Dim myarray As Object
                    j = mujbook.Application.CustomListCount() ' pocet seznamu

                    ' A27 and H27 must stay empty, so that the filled series occupies exactly
                    ' B27:G27.
                    If mujbook.Sheets("Prodej").Range("A27").Value = "" And mujbook.Sheets("Prodej").Range("H27").Value = "" Then
                        j = mujbook.Application.CustomListCount()

                        ' The lists are walked from last to first, with no early exit. Any list
                        ' that starts with B18's value and matches B27:G27 sets "Ano". A shorter
                        ' list throws inside the inner Try and is ignored.
                        While 1 <= j
                            myarray = mujbook.Application.GetCustomListContents(j)
                            If myarray(1) = mujbook.Sheets("Prodej").Range("B18").Value Then

                                Try

                                    If mujbook.Sheets("Prodej").Range("B27").value = myarray(1) And mujbook.Sheets("Prodej").Range("C27").value = myarray(2) And mujbook.Sheets("Prodej").Range("D27").value = myarray(3) And mujbook.Sheets("Prodej").Range("E27").value = myarray(4) And mujbook.Sheets("Prodej").Range("F27").value = myarray(5) And mujbook.Sheets("Prodej").Range("G27").value = myarray(6) Then
                                        vysledek_testu = "Ano"
                                    End If
                                Catch

                                End Try

                            End If

                            j = j - 1
                        End While
                    End If

                Case 18
                    ' Locked of a multi-cell range is False only when every cell in it is
                    ' unlocked.
                    If mujbook.Sheets("Prodej").Range("G5:G24").Locked = False Then vysledek_testu = "Ano"
                Case 19
                    ' Task 19 requires sheet protection to be on, and task 21 below requires the
                    ' same two flags to be off.
                    If mujbook.Sheets("Prodej").protectcontents = True And mujbook.Sheets("Prodej").protectdrawingobjects = True Then vysledek_testu = "Ano"
                Case 20
                    If mujbook.Sheets("Prodej").Range("G5").value = 200 Then vysledek_testu = "Ano"
                Case 21
                    If mujbook.Sheets("Prodej").protectcontents = False And mujbook.Sheets("Prodej").protectdrawingobjects = False Then vysledek_testu = "Ano"
                Case Else
                    ' Any unrecognised task number returns the shared error value instead of "" or
                    ' "Ano".
                    vysledek_testu = DefiniceExcel.chyba
            End Select


        Catch

        End Try

        Kontrola15 = vysledek_testu
    End Function
End Module
