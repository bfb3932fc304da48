' Converts one stored binary entry, a row of cdn.danebinarne, into a resized JPG or PNG copy, adds
' that copy as a new binary entry, and can repoint other tables to it and delete the original.
' Control runs from a filter on name, size and extension, through a check for an existing
' converted copy, to writing the stored content into pom_path, resizing it, saving it under "_" +
' base name + "." + _typ and adding it through the session. Form1 check boxes choose whether
' existing copies are redone, whether references are swapped and whether the old entry is deleted,
' and each step reports to the status log. The shared pom_path, pom_rozm, pom_procent, _typ and
' JK_OPT_Sesja must be set before a call, and the session is renewed after each successful save.
' Errors inside the conversion are caught and logged, most also setting GenerujDokumenty_BLAD.
Imports vb = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Drawing
Imports CDNBase
Imports CDNTwrb1
Imports JK_Bibliotekax_4

Module ZmienFoto_Module
    Public Sub ZmienFoto(ByRef pom_row As DataRow)
        ' Decides whether this row is converted: always when the replace option is on, otherwise
        ' only when no converted entry exists yet.
        Dim pom_zamien_plik As Boolean
        ' Becomes True only when every reference update has succeeded, and it gates deleting the
        ' original.
        Dim pom_podmieniono As Boolean = False
        Dim pom_datatable As DataTable

        ' A row goes ahead when its file name is non-empty or its size is not above pom_rozm, and
        ' its extension is not PDF in any letter case; because And is used, both sides are always
        ' evaluated. Math.Max guards a name with no dot: InStrRev returns 0, so Mid starts at 1
        ' and compares the whole name. For "scan.pdf" the dot is at 5, Mid yields ".pdf", and the
        ' row only gets the skip log at the end.
        If (Not (pom_row("DAB_NazwaPliku") & "").ToString.Trim = "" OrElse Not pom_row("DAB_RozmiarWartosci") > pom_rozm) And Not Mid(pom_row("DAB_NazwaPliku"), Math.Max(InStrRev(pom_row("DAB_NazwaPliku"), "."), 1)).ToUpper = ".PDF" Then
            Try
                pom_zamien_plik = False ' czy już był przetwarzany????????
                If Form1.CheckBox_Zastepuj.Checked = True Then
                    pom_zamien_plik = True
                Else
                    ' Without the replace option, the row is skipped if its result, an entry named
                    ' "_" + base name + "." + _typ, already exists. For example, "foto.bmp" with _typ
                    ' "JPG" is looked up as "_foto.JPG". Quotes are doubled to keep the SQL literal intact.
                    pom_datatable = Tabela_Select("DAB_NazwaPliku", "cdn.danebinarne", "(DAB_NazwaPliku ='_" & Replace(Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1), "'", "''") & "." & _typ & "')", "", False, 0)
                    pom_zamien_plik = (pom_datatable.Rows.Count = 0)
                End If
                If pom_zamien_plik = True Then
                    Form1.ProgressBar2.Visible = True
                    Form1.TSL_Status.Text = "Dana binarna: " & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                    Module_Form_Status.Form_Status_Dodaj_Opis(Form1.TSL_Status.Text, False, "", False, False)
                    ' DoEvents lets the form repaint the status text and progress bar during this
                    ' long synchronous call.
                    My.Application.DoEvents()
                    Form1.ProgressBar2.Refresh()

                    ' Loads the business object for this row by its DAB_DABID; its ID is the old
                    ' value matched later in the UPDATE and DELETE statements.
                    rDanabinarna = rDaneBinarne("DAB_DABID=" & pom_row("DAB_DABID"))

                    ' Writes the stored content to pom_path plus the file name, the path that the
                    ' preview and the resize below read back.
                    rDanabinarna.PobierzWartoscEx(pom_path & pom_row("DAB_NazwaPliku"))

                    Try
                        Module_Form_Status.Form_Status_Dodaj_Opis("Przetwarzam plik " & pom_path & pom_row("DAB_NazwaPliku") & " ...", False, "", False, False)
                        ' The previous preview image is disposed only after the new one is
                        ' assigned, so the PictureBox never holds a disposed image.
                        Dim pom_podglad As System.Drawing.Image = Form1.PictureBox1.Image
                        Form1.PictureBox1.Image = System.Drawing.Image.FromFile(pom_path & pom_row("DAB_NazwaPliku"))
                        If pom_podglad IsNot Nothing Then pom_podglad.Dispose()

                        Dim image1 As System.Drawing.Image
                        ' Any _typ other than PNG is resized with the JPG setting; the original
                        ' size is passed along with pom_rozm and pom_procent.
                        image1 = JK_Image_Resize(pom_rozm, pom_procent, pom_path & pom_row("DAB_NazwaPliku"), pom_row("DAB_RozmiarWartosci"), IIf(_typ = "PNG", JK_Funkcje_Graficzne.JK_Image_Resize_Typ_Pliku_Enum.PNG, JK_Funkcje_Graficzne.JK_Image_Resize_Typ_Pliku_Enum.JPG))

                        Try
                            ' The resized copy goes into pom_path under the same underscore name
                            ' that the existence lookup checks, so later runs find it.
                            image1.Save((pom_path & "_" & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ).Trim)
                            image1.Dispose()
                            image1 = Nothing


                            ' A new collection from the current session hosts the added entry;
                            ' Nazwa, NazwaPliku and the loaded file all use the underscore name.
                            DaneBinarne = JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")

                            Dim rDanaBinarna2 As DanaBinarna = DaneBinarne.AddNew
                            rDanaBinarna2.Nazwa = "_" & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                            rDanaBinarna2.NazwaPliku = "_" & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                            rDanaBinarna2.DodajPlik(pom_path & "_" & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ)


                            ' Committing before the reference updates means the new entry is
                            ' already in the database when other tables are pointed at its ID.
                            JK_OPT_Sesja.Save()


                            If Form1.CheckBox_Podmieniaj.Checked = True Then
                                Try
                                    Form1.TSL_Status.Text = "Podmieniam daną binarną..."
                                    Module_Form_Status.Form_Status_Dodaj_Opis("#N" & Form1.TSL_Status.Text, False, "", False, False)
                                    My.Application.DoEvents()

                                    ' The radio button picks which table holds item links:
                                    ' attribute values, or the link table, whose stored name and
                                    ' path are rewritten too with quotes doubled. The four updates
                                    ' after this branch run in both cases.
                                    If Form1.RadioButton_Atrybuty.Checked = True Then

                                        Tabela_WykonajPolecenie("UPDATE CDN.TwrAtrybuty SET TwA_DABID = " & rDanaBinarna2.ID & " WHERE (TwA_DABID = " & rDanabinarna.ID & ")", False, 0)
                                    Else

                                    Tabela_WykonajPolecenie("UPDATE CDN.DaneBinarneLinki SET DBL_NazwaPliku = '" & "_" & Replace(Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1), "'", "''") & "." & _typ & "', " & _
                                            "DBL_Sciezka = '" & Replace(pom_path, "'", "''") & "_" & Replace(Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1), "'", "''") & "." & _typ & "', " & _
                                            "DBL_DABID = " & rDanaBinarna2.ID & " " & _
                                            "WHERE (DBL_DABID = " & rDanabinarna.ID & ")", False, 0)

                                    End If


                                    ' Each statement changes only rows holding the old ID, so
                                    ' tables with no reference to it are left as they are.
                                    Tabela_WykonajPolecenie("UPDATE CDN.TwrGrupyAtrybuty SET TwGA_DABID = " & rDanaBinarna2.ID & " WHERE (TwGA_DABID = " & rDanabinarna.ID & ")", False, 0)

                                    Tabela_WykonajPolecenie("UPDATE CDN.Producenci SET Prd_Logo = " & rDanaBinarna2.ID & " WHERE (Prd_Logo = " & rDanabinarna.ID & ")", False, 0)

                                    Tabela_WykonajPolecenie("UPDATE CDN.Marki SET Mrk_Logo = " & rDanaBinarna2.ID & " WHERE (Mrk_Logo = " & rDanabinarna.ID & ")", False, 0)

                                    Tabela_WykonajPolecenie("UPDATE CDN.eSklepStanowiska SET ESS_DaneFirmyLogo = " & rDanaBinarna2.ID & " WHERE (ESS_DaneFirmyLogo = " & rDanabinarna.ID & ")", False, 0)
                                    ' Set only once all five updates have completed; an exception
                                    ' in any of them skips this line and so blocks the delete.
                                    pom_podmieniono = True


                                Catch ex As Exception
                                    ' The error flag is set and processing continues, but the
                                    ' delete step below is skipped, since records may still point
                                    ' at the old entry.
                                    GenerujDokumenty_BLAD = True
                                    ' The inner exception's message is shown when there is one,
                                    ' otherwise the outer message.
                                    If Not IsNothing(ex.InnerException) Then
                                        Module_Form_Status.Form_Status_Dodaj_Opis("#CBłąd podmiany danej binarnej!" & vbCrLf & vbCrLf & ex.InnerException.Message, False, "", False, False)
                                    Else
                                        Module_Form_Status.Form_Status_Dodaj_Opis("#CBłąd podmiany danej binarnej!" & vbCrLf & vbCrLf & ex.Message, False, "", False, False)
                                    End If
                                End Try

                                ' Deletion is offered only together with reference replacement. It
                                ' runs only after all the updates succeeded.
                                If Form1.CheckBox_Kasuj.Checked = True AndAlso pom_podmieniono Then
                                    Try
                                        Form1.TSL_Status.Text = "Kasuję daną binarną..."
                                        Module_Form_Status.Form_Status_Dodaj_Opis("#S" & Form1.TSL_Status.Text, False, "", False, False)
                                        My.Application.DoEvents()

                                        ' Removes the original row by ID with direct SQL rather
                                        ' than through the session.
                                        Tabela_WykonajPolecenie("DELETE FROM CDN.danebinarne where DAB_DABID = " & rDanabinarna.ID, False, 0)

                                    Catch ex As Exception
                                        GenerujDokumenty_BLAD = True
                                        If Not IsNothing(ex.InnerException) Then
                                            Module_Form_Status.Form_Status_Dodaj_Opis("#CBłąd kasowania danej binarnej!" & vbCrLf & vbCrLf & ex.InnerException.Message, False, "", False, False)
                                        Else
                                            Module_Form_Status.Form_Status_Dodaj_Opis("#CBłąd kasowania danej binarnej!" & vbCrLf & vbCrLf & ex.Message, False, "", False, False)
                                        End If
                                    End Try
                                End If
                            End If

                            ' Reached once the save succeeds; the object references are dropped
                            ' and a new session replaces JK_OPT_Sesja for the next row.
                            rDanaBinarna2 = Nothing

                            rDanabinarna = Nothing
                            DaneBinarne = Nothing

                            JK_OPT_Sesja = JK_OPT_Login.CreateSession

                        Catch ex As Exception
                            ' A failure while saving or adding the copy is logged as a skip and,
                            ' unlike the other handlers, leaves GenerujDokumenty_BLAD unchanged;
                            ' the session is not renewed in that case.
                            Module_Form_Status.Form_Status_Dodaj_Opis("#PPomijam plik " & pom_path & pom_row("DAB_NazwaPliku") & "  -> " & ex.Message, False, "", False, False)
                        End Try

                    Catch ex As Exception
                        ' A failure while loading or resizing the image is logged and flagged.
                        GenerujDokumenty_BLAD = True
                        Module_Form_Status.Form_Status_Dodaj_Opis("#CBłąd konwersji pliku " & pom_path & pom_row("DAB_NazwaPliku") & "!" & vbCrLf & vbCrLf & ex.Message, False, "", False, False)
                    End Try
                    ' Hidden after the conversion attempt, whether it succeeded or failed.
                    Form1.ProgressBar2.Visible = False
                End If

                Form1.PictureBox1.Refresh()
            Catch ex As Exception
                GenerujDokumenty_BLAD = True
                If Not IsNothing(ex.InnerException) Then
                    Module_Form_Status.Form_Status_Dodaj_Opis("#CBłąd konwersji pliku!" & vbCrLf & vbCrLf & ex.InnerException.Message, False, "", False, False)
                Else
                    Module_Form_Status.Form_Status_Dodaj_Opis("#CBłąd konwersji pliku!" & vbCrLf & vbCrLf & ex.Message, False, "", False, False)
                End If
            End Try
        Else
            ' Rows rejected by the first test are only logged with their stored size.
            Module_Form_Status.Form_Status_Dodaj_Opis("#PPomijam plik " & pom_path & pom_row("DAB_NazwaPliku") & " wielkość pliku:" & pom_row("DAB_RozmiarWartosci"), False, "", False, False)
        End If
    End Sub
End Module
