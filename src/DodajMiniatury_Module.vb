' Makes a thumbnail for one binary record stored in the Optima database and links that thumbnail
' to every record that used the original image. The original is written to a local folder,
' resized, and saved under a name with a prefix. The thumbnail file is then stored as a new binary
' record through a separate session. Items, e-shop stations, producers and brands whose logo or
' attribute points at the original record's ID each get an attachment or an attribute pointing at
' the new record, depending on a radio button on Form1. Settings and Optima objects live in shared
' module-level or global variables, and the main session is saved, dropped and recreated after
' each updated record.
Imports JK_Bibliotekax_4

Module DodajMiniatury_Module

    ''' <summary>
    ''' Expects pom_row to carry DAB_DABID, DAB_NazwaPliku and DAB_RozmiarWartosci, and expects the
    ''' shared values pom_path, info_ikona, _typ, pom_rozm, pom_procent, nowy_ATR, _ATR1 and
    ''' JK_OPT_Sesja to be set first. Each output name is the stored file name without its last
    ''' extension, plus "." and _typ. For example "foto.jpg" with _typ "PNG" gives "foto.PNG", and
    ''' "a.b.jpg" gives "a.b.PNG". A name with no dot makes InStrRev return 0, so Mid gets length -1
    ''' and throws.
    ''' </summary>
    Public Sub DodajMiniatury(ByRef pom_row As DataRow)
        Try
            ' The label and the log both show the name the thumbnail will get. DoEvents lets the
            ' form repaint while a batch of files is processed on the UI thread.
            Form1.TSL_Status.Text = "Dana binarna: " + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ
            Form_Status_Dodaj_Opis(Form1.TSL_Status.Text, False, "", False, False)
            My.Application.DoEvents()

            '--- Wczytuję daną binarną
            rDanabinarna = rDaneBinarne.Item("DAB_DABID=" & pom_row("DAB_DABID"))
            ' Writes the stored value to pom_path plus the original file name. The resize call
            ' below reads from that same path, so this step has to run first.
            rDanabinarna.PobierzWartoscEx(pom_path & pom_row.Item("DAB_NazwaPliku"))

            '--- Resizeuję ją 
            Try
                ' IIf compares _typ case-sensitively to "PNG". Any other value, including "png",
                ' picks the JPG mode, while the saved extension still uses _typ as it stands. The
                ' original size from DAB_RozmiarWartosci is passed together with the pom_rozm and
                ' pom_procent settings.
                Dim img As Image = JK_Funkcje_Graficzne.JK_Image_Resize(pom_rozm, pom_procent, pom_path & pom_row.Item("DAB_NazwaPliku"), pom_row.Item("DAB_RozmiarWartosci"), IIf(_typ = "PNG", JK_Bibliotekax_4.JK_Funkcje_Graficzne.JK_Image_Resize_Typ_Pliku_Enum.PNG, JK_Bibliotekax_4.JK_Funkcje_Graficzne.JK_Image_Resize_Typ_Pliku_Enum.JPG))
                ' The thumbnail goes next to the exported original, and info_ikona as a prefix
                ' keeps it from overwriting that file. The save has no error handling of its own,
                ' so a failure here jumps to the "Pomijam plik" handler and skips the whole
                ' database part.
                img.Save(pom_path + info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ)
                Form_Status_Dodaj_Opis("Zapisano plik " + pom_path + info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ + " ...", False, "", False, False)

                '--- Daną binarną zapisuję
                Try
                    ' A fresh session, separate from JK_OPT_Sesja, is used only to create the new
                    ' binary record. Saving it at once gives Danabinarna1 the ID that every link
                    ' and attribute below refers to.
                    sesja2 = JK_OPT_Login.CreateSession
                    DaneBinarne = sesja2.CreateObject("CDN.DaneBinarne")

                    Danabinarna1 = DaneBinarne.AddNew()
                    ' Nazwa and NazwaPliku get the same prefixed name. The content comes from the
                    ' thumbnail file written just above.
                    Danabinarna1.Nazwa = info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ
                    Danabinarna1.NazwaPliku = info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ
                    Danabinarna1.DodajPlik(pom_path + info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ)

                    sesja2.Save()

                    Form_Status_Dodaj_Opis("Dodano nową daną binarną (" + pom_path + info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ + ") do Optimy.", False, "", False, False)

                    '--- Uzupełniam Towary ------------------------------------------------------------
                    Towary = JK_OPT_Sesja.CreateObject("CDN.Towary")

                    Dim dt_towary As DataTable
                    ' Selects items through their attribute rows whose TwA_DABID equals the
                    ' original record's ID. An item with several such attribute rows appears more
                    ' than once and is updated once per row. An empty result just skips the loop.
                    dt_towary = Tabela_Select("TwA_DABID,TwA_TwrId", "CDN.TwrAtrybuty", "TwA_DABID = " & rDanabinarna.ID, "", False, 0)

                    For Each r As DataRow In dt_towary.Rows
                        Try

                            Dim rTowary As CDNTwrb1.Towar

                            ' Each row is reloaded by its TwR_TwRID as a full business object, so
                            ' the attachment and attribute collections can be changed and saved
                            ' through the session.
                            rTowary = Towary.Item("TwR_TwRID = " & r("TwA_TwrId"))
                            Form_Status_Dodaj_Opis("          Uzupełniam towar (akronim: " & rTowary.Akronim & ")", False, "", False, False)

                            ' The checked radio button chooses between an attachment and an
                            ' attribute. Each record gets exactly one of the two, never both.
                            If Form1.RadioButton_Linki.Checked = True Then
                                '--- Załącznik --------------
                                Try
                                    Dim link As CDNTwrb1.DaneBinarneLink

                                    ' The attachment has the type value listed as thumbnail and
                                    ' points at the new record by DABID. It carries both the file
                                    ' name and the full local path.
                                    link = rTowary.Zalaczniki.AddNew()
                                    link.WBazie = 1                                                                                                                             '--- 0 - lokalnie, 1 - w bazie
                                    link.Typ = 4                                                                                                                                '--- 1 - Logo, 2 - Zdjecie, 3 - Dokument Elektroniczny, 4 - Miniatura, 0 - inne

                                    '----- Wybierz tylko jedno !
                                    link.FileMode = 2                                                                                                                           '--- 1 - URL, 2 - LOCAL, 0 - inne
                                    link.NazwaPliku = info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ     '--- Jeżeli FileMode = URL
                                    link.Sciezka = pom_path + info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ '--- Jeżeli FileMode = LOCAL
                                    link.DABID = Danabinarna1.ID

                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania załącznika ! " + vbNewLine + vbNewLine + ex.Message, False, "", False, False)
                                End Try
                            Else
                                '--- Atrybut -----------------
                                Try
                                    ' An attribute is added only when the definition loaded into
                                    ' _ATR1 has Format 5. For any other format nothing is added,
                                    ' but the item is still saved below.
                                    If _ATR1.Format = 5 Then
                                        Atrybut1 = rTowary.Atrybuty.AddNew()
                                        Atrybut1.DefAtrybut = _ATR1
                                        Atrybut1.DABID = Danabinarna1.ID
                                    End If

                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania atrybutu ! " + vbNewLine + vbNewLine + ex.Message, False, "", False, False)
                                End Try
                            End If

                            '--- Zapis zmian w Optimie --------- 
                            Form_Status_Dodaj_Opis("          Zapis towaru (akronim: " & rTowary.Akronim & ")", False, "", False, False)
                            ' Changes are committed per record, so a later failure does not undo
                            ' records already saved. Errors inside the attachment or attribute
                            ' blocks are only logged, and execution still reaches this save.
                            JK_OPT_Sesja.Save()

                            ' After each save the session is dropped, the memory reducer runs and
                            ' a new session is opened. Objects tied to the old session must not be
                            ' used afterwards, which is why the following lines rebuild them. If
                            ' Save throws, these steps are skipped and the next record keeps using
                            ' the old session.
                            JK_OPT_Sesja = Nothing
                            Call JK_Reduktor_Pamieci.JK_Redukuj_Pamiec()
                            JK_OPT_Sesja = JK_OPT_Login.CreateSession

                            rDaneBinarne = JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")
                            ' The attribute definition is looked up again by its code, with type
                            ' 1, in the new session. The code is trimmed, upper-cased and has
                            ' single quotes doubled, so a code like O'K becomes 'O''K' inside the
                            ' filter.
                            _ATR1 = JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" & nowy_ATR.ToString.Trim.ToUpper.Replace("'", "''") & "'")
                            Towary = JK_OPT_Sesja.CreateObject("CDN.Towary")

                        Catch ex As Exception
                            ' A failure on one item is logged and the loop moves on to the next
                            ' row.
                            Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " + ex.Message, False, "", False, False)
                        End Try
                    Next

                    '--- Uzupełniam eSklepStanowiska --------------------------------------------------
                    eSklepStanowiska = JK_OPT_Sesja.CreateObject("CDN.eSklepStanowiska")

                    Dim dt_eSklepStanowiska As DataTable
                    ' E-shop stations are matched by their company logo field, ESS_DaneFirmyLogo,
                    ' against the original record's ID. The steps that follow repeat the item loop
                    ' for these stations.
                    dt_eSklepStanowiska = Tabela_Select("ESS_ESSId,ESS_DaneFirmyLogo,ESS_Nazwa", "CDN.eSklepStanowiska", "ESS_DaneFirmyLogo = " & rDanabinarna.ID, "", False, 0)

                    For Each r As DataRow In dt_eSklepStanowiska.Rows
                        Try

                            Dim reSklepStanowiska As OP_Twrb2Lib.eSklepStanowisko

                            reSklepStanowiska = eSklepStanowiska.Item("ESS_ESSId = " & r("ESS_ESSId"))
                            Form_Status_Dodaj_Opis("          Uzupełniam eSklepStanowisko (nazwa: " & reSklepStanowiska.Nazwa & ")", False, "", False, False)

                            If Form1.RadioButton_Linki.Checked = True Then
                                '--- Załącznik --------------
                                Try
                                    Dim link As CDNTwrb1.DaneBinarneLink

                                    ' The attachment settings are the same as for items, and the
                                    ' link type is the same CDNTwrb1 class even though the station
                                    ' comes from OP_Twrb2Lib.
                                    link = reSklepStanowiska.Zalaczniki.AddNew()
                                    link.WBazie = 1                                                                                                                             '--- 0 - lokalnie, 1 - w bazie
                                    link.Typ = 4                                                                                                                                '--- 1 - Logo, 2 - Zdjecie, 3 - Dokument Elektroniczny, 4 - Miniatura, 0 - inne

                                    '----- Wybierz tylko jedno !
                                    link.FileMode = 2                                                                                                                           '--- 1 - URL, 2 - LOCAL, 0 - inne
                                    link.NazwaPliku = info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ     '--- Jeżeli FileMode = URL
                                    link.Sciezka = pom_path + info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ '--- Jeżeli FileMode = LOCAL
                                    link.DABID = Danabinarna1.ID

                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania załącznika ! " + vbNewLine + vbNewLine + ex.Message, False, "", False, False)
                                End Try
                            Else
                                '--- Atrybut -----------------
                                Try
                                    If _ATR1.Format = 5 Then
                                        Atrybut1 = reSklepStanowiska.Atrybuty.AddNew()
                                        Atrybut1.DefAtrybut = _ATR1
                                        Atrybut1.DABID = Danabinarna1.ID
                                    End If

                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania atrybutu ! " + vbNewLine + vbNewLine + ex.Message, False, "", False, False)
                                End Try
                            End If

                            '--- Zapis zmian w Optimie --------- 
                            Form_Status_Dodaj_Opis("          Zapis eSklepStanowisko (akronim: " & reSklepStanowiska.Kod & ")", False, "", False, False)
                            ' The save, session reset and rebuild follow the item loop. The
                            ' rebuilt collection here is eSklepStanowiska.
                            JK_OPT_Sesja.Save()

                            JK_OPT_Sesja = Nothing
                            Call JK_Reduktor_Pamieci.JK_Redukuj_Pamiec()
                            JK_OPT_Sesja = JK_OPT_Login.CreateSession

                            rDaneBinarne = JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")
                            _ATR1 = JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" & nowy_ATR.ToString.Trim.ToUpper.Replace("'", "''") & "'")
                            eSklepStanowiska = JK_OPT_Sesja.CreateObject("CDN.eSklepStanowiska")

                        Catch ex As Exception
                            Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " + ex.Message, False, "", False, False)
                        End Try
                    Next

                    '--- Uzupełniam Producenta --------------------------------------------------------
                    Producenci = JK_OPT_Sesja.CreateObject("CDN.Producenci")

                    Dim dt_Producent As DataTable
                    ' Producers are matched by their Prd_Logo field against the original record's
                    ' ID.
                    dt_Producent = Tabela_Select("Prd_PrdId,Prd_Logo,Prd_Nazwa", "CDN.Producenci", "Prd_Logo = " & rDanabinarna.ID, "", False, 0)

                    For Each r As DataRow In dt_Producent.Rows
                        Try

                            Dim rProducent As OP_Twrb2Lib.Producent

                            rProducent = Producenci.Item("Prd_PrdId = " & r("Prd_PrdId"))
                            Form_Status_Dodaj_Opis("          Uzupełniam Producenta (nazwa: " & rProducent.Nazwa & ")", False, "", False, False)

                            If Form1.RadioButton_Linki.Checked = True Then
                                '--- Załącznik --------------
                                Try
                                    Dim link As CDNTwrb1.DaneBinarneLink

                                    link = rProducent.Zalaczniki.AddNew()
                                    link.WBazie = 1                                                                                                                             '--- 0 - lokalnie, 1 - w bazie
                                    link.Typ = 4                                                                                                                                '--- 1 - Logo, 2 - Zdjecie, 3 - Dokument Elektroniczny, 4 - Miniatura, 0 - inne

                                    '----- Wybierz tylko jedno !
                                    link.FileMode = 2                                                                                                                           '--- 1 - URL, 2 - LOCAL, 0 - inne
                                    link.NazwaPliku = info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ     '--- Jeżeli FileMode = URL
                                    link.Sciezka = pom_path + info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ '--- Jeżeli FileMode = LOCAL
                                    link.DABID = Danabinarna1.ID

                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania załącznika ! " + vbNewLine + vbNewLine + ex.Message, False, "", False, False)
                                End Try
                            Else
                                '--- Atrybut -----------------
                                Try
                                    If _ATR1.Format = 5 Then
                                        Atrybut1 = rProducent.Atrybuty.AddNew()
                                        Atrybut1.DefAtrybut = _ATR1
                                        Atrybut1.DABID = Danabinarna1.ID
                                    End If

                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania atrybutu ! " + vbNewLine + vbNewLine + ex.Message, False, "", False, False)
                                End Try
                            End If

                            '--- Zapis zmian w Optimie --------- 
                            Form_Status_Dodaj_Opis("          Zapis Marki (akronim: " & rProducent.Kod & ")", False, "", False, False)
                            ' The save and reset work as in the loops above, and the collection
                            ' rebuilt afterwards is Producenci.
                            JK_OPT_Sesja.Save()

                            JK_OPT_Sesja = Nothing
                            Call JK_Reduktor_Pamieci.JK_Redukuj_Pamiec()
                            JK_OPT_Sesja = JK_OPT_Login.CreateSession

                            rDaneBinarne = JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")
                            _ATR1 = JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" & nowy_ATR.ToString.Trim.ToUpper.Replace("'", "''") & "'")
                            Producenci = JK_OPT_Sesja.CreateObject("CDN.Producenci")

                        Catch ex As Exception
                            Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " + ex.Message, False, "", False, False)
                        End Try
                    Next

                    '--- Uzupełniam Markę ------------------------------------------------------------
                    Marki = JK_OPT_Sesja.CreateObject("CDN.Marki")

                    Dim dt_Marka As DataTable
                    ' Brands are matched by their Mrk_Logo field against the original record's ID.
                    ' This is the last of the four record kinds.
                    dt_Marka = Tabela_Select("Mrk_MrkId,Mrk_Logo,Mrk_Nazwa", "CDN.Marki", "Mrk_Logo = " & rDanabinarna.ID, "", False, 0)

                    For Each r As DataRow In dt_Marka.Rows
                        Try

                            Dim rMarki As OP_Twrb2Lib.Marka

                            rMarki = Marki.Item("Mrk_MrkId = " & r("Mrk_MrkId"))
                            Form_Status_Dodaj_Opis("          Uzupełniam Markę (nazwa: " & rMarki.Nazwa & ")", False, "", False, False)

                            If Form1.RadioButton_Linki.Checked = True Then
                                '--- Załącznik --------------
                                Try
                                    Dim link As CDNTwrb1.DaneBinarneLink

                                    link = rMarki.Zalaczniki.AddNew()
                                    link.WBazie = 1                                                                                                                             '--- 0 - lokalnie, 1 - w bazie
                                    link.Typ = 4                                                                                                                                '--- 1 - Logo, 2 - Zdjecie, 3 - Dokument Elektroniczny, 4 - Miniatura, 0 - inne

                                    '----- Wybierz tylko jedno !
                                    link.FileMode = 2                                                                                                                           '--- 1 - URL, 2 - LOCAL, 0 - inne
                                    link.NazwaPliku = info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ     '--- Jeżeli FileMode = URL
                                    link.Sciezka = pom_path + info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ '--- Jeżeli FileMode = LOCAL
                                    link.DABID = Danabinarna1.ID

                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania załącznika ! " + vbNewLine + vbNewLine + ex.Message, False, "", False, False)
                                End Try
                            Else
                                '--- Atrybut -----------------
                                Try
                                    If _ATR1.Format = 5 Then
                                        Atrybut1 = rMarki.Atrybuty.AddNew()
                                        Atrybut1.DefAtrybut = _ATR1
                                        Atrybut1.DABID = Danabinarna1.ID
                                    End If

                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania atrybutu ! " + vbNewLine + vbNewLine + ex.Message, False, "", False, False)
                                End Try
                            End If

                            '--- Zapis zmian w Optimie --------- 
                            Form_Status_Dodaj_Opis("          Zapis Marki (akronim: " & rMarki.Kod & ")", False, "", False, False)
                            ' The save and reset work as in the loops above, and the collection
                            ' rebuilt afterwards is Marki.
                            JK_OPT_Sesja.Save()

                            JK_OPT_Sesja = Nothing
                            Call JK_Reduktor_Pamieci.JK_Redukuj_Pamiec()
                            JK_OPT_Sesja = JK_OPT_Login.CreateSession

                            rDaneBinarne = JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")
                            _ATR1 = JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" & nowy_ATR.ToString.Trim.ToUpper.Replace("'", "''") & "'")
                            Marki = JK_OPT_Sesja.CreateObject("CDN.Marki")

                        Catch ex As Exception
                            Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " + ex.Message, False, "", False, False)
                        End Try
                    Next
                Catch ex As Exception
                    ' This catches errors raised outside the per-record handlers, for example
                    ' while creating sesja2 or the new binary record. After such an error no
                    ' records are linked, but the thumbnail is still shown below.
                    Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " + ex.Message, False, "", False, False)
                End Try

                '--- Zapisuję miniaturkę do kontrolki PictureBox
                If Form1.PictureBox1.Image IsNot Nothing Then Form1.PictureBox1.Image.Dispose()
                ' The previous preview is disposed before it is replaced, so the bitmaps of
                ' earlier files are not kept alive. img is not disposed here because the
                ' PictureBox now holds it.
                Form1.PictureBox1.Image = img

                Form_Status_Dodaj_Opis("     Koniec uzupełniania towarów dana binarną " + pom_path + info_ikona + Mid(pom_row.Item("DAB_NazwaPliku"), 1, InStrRev(pom_row.Item("DAB_NazwaPliku"), ".") - 1) + "." + _typ, False, "", False, False)

            Catch ex As Exception
                ' Export, resize or file-save failures skip this file with a log entry only. They
                ' do not set GenerujDokumenty_BLAD.
                Form_Status_Dodaj_Opis("#CPomijam plik " + pom_path & pom_row.Item("DAB_NazwaPliku") & vbNewLine & vbNewLine & ex.Message, False, "", False, False)

            End Try

            ' This refresh sits outside the inner Try, so it also runs after a skipped file and
            ' shows whatever preview is current.
            Form1.PictureBox1.Refresh()

        Catch ex As Exception
            ' Only errors that reach this outer handler set the shared flag, such as a missing dot
            ' in the file name or a failed lookup of the original record. When an inner exception
            ' is present, its message is logged instead of the outer one.
            GenerujDokumenty_BLAD = True
            If Not IsNothing(ex.InnerException) Then
                Form_Status_Dodaj_Opis("#CBłąd konwersji pliku!" + vbNewLine + vbNewLine + ex.InnerException.Message, False, "", False, False)
            Else
                Form_Status_Dodaj_Opis("#CBłąd konwersji pliku!" + vbNewLine + vbNewLine + ex.Message, False, "", False, False)
            End If
        End Try
    End Sub

End Module
