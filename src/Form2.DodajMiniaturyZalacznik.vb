' Makes a thumbnail from one stored binary file and links it to every record that uses the
' original. The file is exported to disk, resized, saved under a prefixed name and stored as a new
' binary object through a separate session. Goods, e-shop stations, producers and brands that
' point at the original ID then get an attachment link or an attribute pointing at the new one.
' After each record is saved, the shared main session is dropped and rebuilt. The form's status
' log and picture box report progress.
Imports JK_Bibliotekax_4
Imports JK_Bibliotekax_4.JK_Funkcje_Graficzne

Partial Public Class Form2
    Inherits JK_Bibliotekax_4.Form_Pusta

    ''' <summary>
    ''' Expects pom_row to carry DAB_NazwaPliku, DAB_DABID and DAB_RozmiarWartosci. It also relies
    ''' on form-level state set beforehand: pom_path, info_ikona, _typ, pom_rozm, pom_procent,
    ''' nowy_ATR, _ATR1, rDaneBinarne and a live JK_OPT_Sesja. Errors are handled at three levels:
    ''' one record, the database stage and the whole file.
    ''' </summary>
    Sub DodajMiniaturyZalacznik(ByRef pom_row As DataRow)

        ' Only this outermost handler sets GenerujDokumenty_BLAD. Failures caught by the inner
        ' handlers are logged but leave that flag untouched.
        Try
            ' Mid with InStrRev(...) - 1 keeps the name up to its last dot, then adds _typ as the
            ' new extension. For example, "foto.old.jpg" with _typ "PNG" gives "foto.old.PNG". A
            ' name with no dot gives InStrRev 0 and a length of -1, so Mid throws and this outer
            ' handler catches it.
            Form1.TSL_Status.Text = "Dana binarna: " & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
            Form_Status_Dodaj_Opis(Form1.TSL_Status.Text)

            ' Lets the status label repaint before the slow export and resize steps block the UI
            ' thread.
            My.Application.DoEvents()

            ' Looks the original binary up by its DAB_DABID in the current session's collection.
            ' Its ID is reused below to find every record that references it.
            rDanabinarna = rDaneBinarne("DAB_DABID=" & pom_row("DAB_DABID"))

            ' Writes the stored value to pom_path plus the original file name, the same path the
            ' resize call reads next.
            rDanabinarna.PobierzWartoscEx(pom_path & pom_row("DAB_NazwaPliku"))

            Try

                Dim pom_img As Drawing.Image

                ' The stored size is passed along with the file path. IIf picks PNG encoding only
                ' when _typ equals "PNG"; any other value gets JPG, while the extension is still
                ' built from _typ.
                pom_img = JK_Image_Resize(pom_rozm, pom_procent, pom_path & pom_row("DAB_NazwaPliku"), pom_row("DAB_RozmiarWartosci"), IIf(_typ = "PNG", JK_Image_Resize_Typ_Pliku_Enum.PNG, JK_Image_Resize_Typ_Pliku_Enum.JPG))


                ' pom_img is declared inside this Try. If resizing fails, control skips to the
                ' "Pomijam plik" handler and the preview is never replaced.
                pom_img.Save(pom_path & info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ)

                ' The thumbnail file now sits beside the exported original, named with the
                ' info_ikona prefix.
                Form_Status_Dodaj_Opis("Zapisano plik " & pom_path & info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ & " ...")

                Try

                    ' The new binary object lives in its own session sesja2, not JK_OPT_Sesja.
                    ' Saving it does not depend on the per-record saves below.
                    sesja2 = JK_OPT_Login.CreateSession
                    DaneBinarne = sesja2.CreateObject("CDN.DaneBinarne")


                    Danabinarna1 = DaneBinarne.AddNew

                    Danabinarna1.Nazwa = info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                    Danabinarna1.NazwaPliku = info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ

                    ' The thumbnail file written above is attached as the content of the new
                    ' object.
                    Danabinarna1.DodajPlik(pom_path & info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ)

                    ' Danabinarna1.ID is only read after this save, when every link and attribute
                    ' below is pointed at it.
                    sesja2.Save()

                    Form_Status_Dodaj_Opis("Dodano nową daną binarną (" & pom_path & info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ & ") do Optimy.")

                    'Dodawanie danaj binarnej do 
                    Towary = JK_OPT_Sesja.CreateObject("CDN.Towary")
                    ' Finds goods whose attribute rows hold the original binary's ID, so only
                    ' those goods receive the thumbnail.
                    Dim _dt_Towary As DataTable = Tabela_Select("TwA_DABID,TwA_TwrId", "CDN.TwrAtrybuty", "TwA_DABID = " & rDanabinarna.ID)
                    ' Each record has its own Try, so one failing record is logged and the loop
                    ' carries on. An exception raised before the session rebuild leaves the
                    ' current session and collections in use for the next row.
                    For Each _row As DataRow In _dt_Towary.Rows
                        Try
                            Dim Towar As CDNTwrb1.Towar
                            ' Loads the full goods object through the collection's filter indexer,
                            ' using the ID from the selected row.
                            Towar = Towary("TwR_TwRID = " & _row("TwA_TwrId"))
                            Form_Status_Dodaj_Opis("          Uzupełniam towar (akronim: " & Towar.Akronim & ")")

                            ' The radio button chooses the mode for the whole run: a file
                            ' attachment link when checked, otherwise a binary attribute.
                            If Form1.RadioButton_Linki.Checked Then

                                Try
                                    Dim Zalacznik As CDNTwrb1.DaneBinarneLink


                                    ' The link stores both the file name and the full disk path,
                                    ' and also references the new binary through DABID. WBazie,
                                    ' Typ and FileMode are set to fixed codes.
                                    Zalacznik = Towar.Zalaczniki.AddNew
                                    Zalacznik.WBazie = 1
                                    Zalacznik.Typ = 4
                                    Zalacznik.FileMode = 2
                                    Zalacznik.NazwaPliku = info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                                    Zalacznik.Sciezka = pom_path & info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                                    Zalacznik.DABID = Danabinarna1.ID
                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania załącznika ! " & vbCrLf & vbCrLf & ex.Message)
                                End Try
                            Else
                                Try
                                    ' The attribute is added only when the definition's Format is
                                    ' 5. For any other format nothing is added, but the record is
                                    ' still saved below.
                                    If _ATR1.Format = 5 Then
                                        Atrybut1 = Towar.Atrybuty.AddNew
                                        Atrybut1.DefAtrybut = _ATR1
                                        Atrybut1.DABID = Danabinarna1.ID
                                    End If
                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania atrybutu ! " & vbCrLf & vbCrLf & ex.Message)
                                End Try
                            End If

                            Form_Status_Dodaj_Opis("          Zapis towaru (akronim: " & Towar.Akronim & ")")
                            ' Saves each record at once, then discards the session, runs the
                            ' memory-reduction helper and opens a fresh one. Because of this, the
                            ' cached objects below must be fetched again.
                            JK_OPT_Sesja.Save()
                            JK_OPT_Sesja = Nothing
                            JK_Redukuj_Pamiec()
                            JK_OPT_Sesja = JK_OPT_Login.CreateSession

                            ' rDaneBinarne, _ATR1 and the collection belong to the discarded
                            ' session and are re-created from the new one. Skipping this would
                            ' leave the next iteration using objects from a released session.
                            rDaneBinarne = JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")
                            ' The attribute definition is found again by code: nowy_ATR is trimmed
                            ' and upper-cased, so " logo " becomes 'LOGO', limited to DeA_Typ=1.
                            _ATR1 = JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" & nowy_ATR.ToString.Trim.ToUpper & "'")
                            Towary = JK_OPT_Sesja.CreateObject("CDN.Towary")

                        Catch ex As Exception
                            Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " & ex.Message)
                        End Try

                    Next

                    'eSklepStanowiska
                    eSklepStanowiska = JK_OPT_Sesja.CreateObject("CDN.eSklepStanowiska")
                    ' E-shop stations qualify when their company-logo column equals the original
                    ' binary's ID. Each one then goes through the same add, save and rebuild cycle
                    ' as the goods.
                    Dim _dt_eSklepStanowiska As DataTable = Tabela_Select("ESS_ESSId,ESS_DaneFirmyLogo,ESS_Nazwa", "CDN.eSklepStanowiska", "ESS_DaneFirmyLogo = " & rDanabinarna.ID)
                    For Each _row As DataRow In _dt_eSklepStanowiska.Rows
                        Try
                            Dim eSklepStanowisko As OP_Twrb2Lib.eSklepStanowisko
                            ' The collection is re-created at the end of every iteration, so this
                            ' lookup always uses the current session's object.
                            eSklepStanowisko = eSklepStanowiska("ESS_ESSId = " & _row("ESS_ESSId"))
                            Form_Status_Dodaj_Opis("          Uzupełniam eSklepStanowisko (nazwa: " & eSklepStanowisko.Nazwa & ")")

                            If Form1.RadioButton_Linki.Checked Then

                                Try
                                    Dim Zalacznik As CDNTwrb1.DaneBinarneLink


                                    ' Attachment fields and the new DABID are set exactly as for
                                    ' goods.
                                    Zalacznik = eSklepStanowisko.Zalaczniki.AddNew
                                    Zalacznik.WBazie = 1
                                    Zalacznik.Typ = 4
                                    Zalacznik.FileMode = 2
                                    Zalacznik.NazwaPliku = info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                                    Zalacznik.Sciezka = pom_path & info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                                    Zalacznik.DABID = Danabinarna1.ID
                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania załącznika ! " & vbCrLf & vbCrLf & ex.Message)
                                End Try
                            Else
                                Try
                                    ' The attribute again depends on the refreshed _ATR1 having
                                    ' Format 5.
                                    If _ATR1.Format = 5 Then
                                        Atrybut1 = eSklepStanowisko.Atrybuty.AddNew
                                        Atrybut1.DefAtrybut = _ATR1
                                        Atrybut1.DABID = Danabinarna1.ID
                                    End If
                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania atrybutu ! " & vbCrLf & vbCrLf & ex.Message)
                                End Try
                            End If

                            Form_Status_Dodaj_Opis("          Zapis eSklepStanowisko (akronim: " & eSklepStanowisko.Kod & ")")
                            ' The same per-record save and session rebuild as in the goods loop,
                            ' ending with a fresh eSklepStanowiska collection.
                            JK_OPT_Sesja.Save()
                            JK_OPT_Sesja = Nothing
                            JK_Redukuj_Pamiec()
                            JK_OPT_Sesja = JK_OPT_Login.CreateSession

                            rDaneBinarne = JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")
                            _ATR1 = JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" & nowy_ATR.ToString.Trim.ToUpper & "'")
                            eSklepStanowiska = JK_OPT_Sesja.CreateObject("CDN.eSklepStanowiska")

                        Catch ex As Exception
                            Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " & ex.Message)
                        End Try

                    Next

                    'Producenci
                    Producenci = JK_OPT_Sesja.CreateObject("CDN.Producenci")
                    ' Producers are matched on their logo column against the original binary's ID.
                    Dim _dt_Producenci As DataTable = Tabela_Select("Prd_PrdId,Prd_Logo,Prd_Nazwa", "CDN.Producenci", "Prd_Logo = " & rDanabinarna.ID)
                    For Each _row As DataRow In _dt_Producenci.Rows
                        Try
                            Dim Producent As OP_Twrb2Lib.Producent
                            ' The producer is fetched from the collection re-created after the
                            ' previous iteration.
                            Producent = Producenci("Prd_PrdId = " & _row("Prd_PrdId"))
                            Form_Status_Dodaj_Opis("          Uzupełniam Producenta (nazwa: " & Producent.Nazwa & ")")

                            If Form1.RadioButton_Linki.Checked Then

                                Try
                                    Dim Zalacznik As CDNTwrb1.DaneBinarneLink


                                    ' The attachment link points at the new thumbnail binary by
                                    ' its ID.
                                    Zalacznik = Producent.Zalaczniki.AddNew
                                    Zalacznik.WBazie = 1
                                    Zalacznik.Typ = 4
                                    Zalacznik.FileMode = 2
                                    Zalacznik.NazwaPliku = info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                                    Zalacznik.Sciezka = pom_path & info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                                    Zalacznik.DABID = Danabinarna1.ID
                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania załącznika ! " & vbCrLf & vbCrLf & ex.Message)
                                End Try
                            Else
                                Try
                                    ' The attribute is only added when the definition's Format is
                                    ' 5.
                                    If _ATR1.Format = 5 Then
                                        Atrybut1 = Producent.Atrybuty.AddNew
                                        Atrybut1.DefAtrybut = _ATR1
                                        Atrybut1.DABID = Danabinarna1.ID
                                    End If
                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania atrybutu ! " & vbCrLf & vbCrLf & ex.Message)
                                End Try
                            End If

                            Form_Status_Dodaj_Opis("          Zapis Marki (akronim: " & Producent.Kod & ")")
                            ' Save, then drop the session, reduce memory and rebuild the session,
                            ' attribute definition and producer collection.
                            JK_OPT_Sesja.Save()
                            JK_OPT_Sesja = Nothing
                            JK_Redukuj_Pamiec()
                            JK_OPT_Sesja = JK_OPT_Login.CreateSession

                            rDaneBinarne = JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")
                            _ATR1 = JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" & nowy_ATR.ToString.Trim.ToUpper & "'")
                            Producenci = JK_OPT_Sesja.CreateObject("CDN.Producenci")

                        Catch ex As Exception
                            Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " & ex.Message)
                        End Try

                    Next

                    'Marki
                    Marki = JK_OPT_Sesja.CreateObject("CDN.Marki")
                    ' Brands are matched on their logo column against the original binary's ID,
                    ' the last of the four record kinds handled.
                    Dim _dt_Marki As DataTable = Tabela_Select("Mrk_MrkId,Mrk_Logo,Mrk_Nazwa", "CDN.Marki", "Mrk_Logo = " & rDanabinarna.ID)
                    For Each _row As DataRow In _dt_Marki.Rows
                        Try
                            Dim Marka As OP_Twrb2Lib.Marka
                            ' Loaded from the Marki collection re-created at the end of each
                            ' iteration.
                            Marka = Marki("Mrk_MrkId = " & _row("Mrk_MrkId"))
                            Form_Status_Dodaj_Opis("          Uzupełniam Markę (nazwa: " & Marka.Nazwa & ")")

                            If Form1.RadioButton_Linki.Checked Then

                                Try
                                    Dim Zalacznik As CDNTwrb1.DaneBinarneLink


                                    ' The same attachment setup as the other three record kinds.
                                    Zalacznik = Marka.Zalaczniki.AddNew
                                    Zalacznik.WBazie = 1
                                    Zalacznik.Typ = 4
                                    Zalacznik.FileMode = 2
                                    Zalacznik.NazwaPliku = info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                                    Zalacznik.Sciezka = pom_path & info_ikona & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                                    Zalacznik.DABID = Danabinarna1.ID
                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania załącznika ! " & vbCrLf & vbCrLf & ex.Message)
                                End Try
                            Else
                                Try
                                    ' The attribute is only added when the definition's Format is
                                    ' 5.
                                    If _ATR1.Format = 5 Then
                                        Atrybut1 = Marka.Atrybuty.AddNew
                                        Atrybut1.DefAtrybut = _ATR1
                                        Atrybut1.DABID = Danabinarna1.ID
                                    End If
                                Catch ex As Exception
                                    Form_Status_Dodaj_Opis("#C          Błąd dodawania atrybutu ! " & vbCrLf & vbCrLf & ex.Message)
                                End Try
                            End If

                            Form_Status_Dodaj_Opis("          Zapis Marki (akronim: " & Marka.Kod & ")")
                            ' Each brand is saved on its own, followed by the same session
                            ' rebuild.
                            JK_OPT_Sesja.Save()
                            JK_OPT_Sesja = Nothing
                            JK_Redukuj_Pamiec()
                            JK_OPT_Sesja = JK_OPT_Login.CreateSession

                            rDaneBinarne = JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")
                            _ATR1 = JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" & nowy_ATR.ToString.Trim.ToUpper & "'")
                            Marki = JK_OPT_Sesja.CreateObject("CDN.Marki")

                        Catch ex As Exception
                            Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " & ex.Message)
                        End Try

                    Next

                Catch ex As Exception
                    ' Catches failures outside the per-record handlers, such as creating sesja2 or
                    ' running the selects. The thumbnail is still shown afterwards.
                    Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " & ex.Message)
                End Try

                ' The previous preview is disposed before being replaced to release its image
                ' resources. pom_img itself stays alive because the picture box now owns it.
                If Form1.PictureBox1.Image IsNot Nothing Then Form1.PictureBox1.Image.Dispose()
                Form1.PictureBox1.Image = pom_img
                Form_Status_Dodaj_Opis("     Koniec uzupełniania towarów dana binarną " & pom_path & info_ikona & _
                                       Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ)
            Catch ex As Exception
                ' A failure in export, resize or thumbnail save skips only this file. Control then
                ' reaches the refresh below without setting the error flag.
                Form_Status_Dodaj_Opis("#CPomijam plik " & pom_path & pom_row("DAB_NazwaPliku") & vbCrLf & vbCrLf & ex.Message)
            End Try

            ' Runs whether or not the thumbnail stage succeeded, so the picture box shows whatever
            ' image it now holds.
            Form1.PictureBox1.Refresh()
        Catch ex As Exception
            ' Marks the run as failed for the caller. The inner exception's message is shown in
            ' preference to the outer one when present.
            GenerujDokumenty_BLAD = True
            If Not IsNothing(ex.InnerException) Then
                Form_Status_Dodaj_Opis("#CBłąd konwersji pliku!" & vbCrLf & vbCrLf & ex.InnerException.Message)
            Else
                Form_Status_Dodaj_Opis("#CBłąd konwersji pliku!" & vbCrLf & vbCrLf & ex.Message)
            End If
        End Try

    End Sub

End Class
