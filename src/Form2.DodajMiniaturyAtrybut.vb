' Makes a resized copy of an image held as a binary data record and links the objects that pointed
' at the original to the copy. DodajMiniaturyAtrybut exports the original record to a file under
' pom_path and shrinks it with JK_Image_Resize. It saves the result under a prefixed name and
' uploads it as a new record through its own session. It then finds product attributes, e-shop
' stations, producers and brands holding the original ID and updates each one in the shared
' JK_OPT_Sesja, saving and replacing that session after every object. Form fields such as
' pom_path, _typ, pom_rozm, pom_procent, rDaneBinarne and _ATR1 must be set before the call, and
' the session-bound ones are reassigned by it.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports JK_Bibliotekax_4
Imports CDNBase
Imports CDNTwrb1
Imports OP_Twrb2Lib

Partial Public Class Form2
    Inherits JK_Bibliotekax_4.Form_Pusta

    ''' <summary>
    ''' pom_row must carry DAB_DABID, DAB_NazwaPliku and DAB_RozmiarWartosci. _info_ikona is both
    ''' the prefix of the new file name and the attribute definition code used to reload _ATR1.
    ''' Inner failures are logged and processing continues. Only an exception that reaches the
    ''' outermost handler sets GenerujDokumenty_BLAD.
    ''' </summary>
    Private Sub DodajMiniaturyAtrybut(ByRef pom_row As DataRow, ByVal _info_ikona As String)

        Try
            ' The base name is everything before the last dot, so "zdj.1.jpg" with _typ "PNG" logs
            ' "zdj.1.PNG". With no dot, InStrRev gives 0, Mid receives length -1 and throws, and
            ' the outermost handler reports it.
            JK_Bibliotekax_4.Form_Status_Dodaj_Opis_Debug("Dana binarna: " & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ, False, "", False)
            ' Lets the status text repaint before the slower export, resize and upload steps.
            My.Application.DoEvents()

            ' rDanabinarna.ID is the original ID that all four later lookups search for.
            ' rDaneBinarne must belong to the current JK_OPT_Sesja.
            rDanabinarna = rDaneBinarne.Item("DAB_DABID=" & pom_row("DAB_DABID"))
            ' Writes the stored bytes to disk so the resize routine can read them from a path.
            rDanabinarna.PobierzWartoscEx(pom_path & pom_row("DAB_NazwaPliku"))

            Try 'zmiana wielkości obrazka 
                Dim pom_obrazek As Image
                ' The output is PNG only when _typ is exactly "PNG"; any other value gives JPG.
                pom_obrazek = JK_Funkcje_Graficzne.JK_Image_Resize(pom_rozm, pom_procent, pom_path & pom_row("DAB_NazwaPliku"), pom_row("DAB_RozmiarWartosci"), IIf(_typ = "PNG", JK_Funkcje_Graficzne.JK_Image_Resize_Typ_Pliku_Enum.PNG, JK_Funkcje_Graficzne.JK_Image_Resize_Typ_Pliku_Enum.JPG))

                ' With _info_ikona "MINI", file "foto.jpg" and _typ "PNG", this writes pom_path &
                ' "MINI_foto.PNG". The same name is rebuilt for Nazwa, NazwaPliku and DodajPlik
                ' below, so every copy of the expression must stay identical or DodajPlik reads a
                ' different file.
                pom_obrazek.Save(pom_path & _info_ikona & "_" & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ) 'zapis zmniejszonego obrazka
                JK_Bibliotekax_4.Form_Status_Dodaj_Opis_Debug("Zapisano plik " & pom_path & _info_ikona & "_" & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ & " ...", False, "", False)

                Try    'zapis na serwerze danej binarnej 


                    ' The new record is committed in a separate session before any referencing
                    ' object is touched, so its ID exists when the loops assign it.
                    sesja2 = JK_Module_Optima.JK_OPT_Login.CreateSession()
                    DaneBinarne = sesja2.CreateObject("CDN.DaneBinarne")
                    Danabinarna1 = DaneBinarne.AddNew
                    Danabinarna1.Nazwa = _info_ikona & "_" & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                    Danabinarna1.NazwaPliku = _info_ikona & "_" & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ
                    Danabinarna1.DodajPlik(pom_path & _info_ikona & "_" & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ)
                    ' After this Save, Danabinarna1.ID is the value written into every attribute,
                    ' logo and e-shop entry below.
                    sesja2.Save()
                    JK_Bibliotekax_4.Form_Status_Dodaj_Opis_Debug("Dodano nową daną binarną (" & pom_path & _info_ikona & "_" & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ & ") do Optimy.", False, "", False)

                    Towary = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.Towary")

                    ' The rows are read once from the table with the old ID before the loop.
                    ' Replacing the session inside the loop therefore does not change which
                    ' products are visited.
                    Dim tabela As DataTable = Module_JK_Tabele.Tabela_Select("TwA_DABID,TwA_TwrId", "CDN.TwrAtrybuty", "TwA_DABID = " & rDanabinarna.ID, "", False, 0)

                    ' Each product is saved on its own. A failure is logged by the per-row handler
                    ' and does not undo products already saved. An exception before the save also
                    ' skips the session swap, so the same session carries on to the next row.
                    For Each tab_row As DataRow In tabela.Rows
                        Try


                            Dim Towar As Towar = Towary.Item("TwR_TwRID = " & tab_row("TwA_TwrId"))

                            JK_Bibliotekax_4.Form_Status_Dodaj_Opis_Debug("          Uzupełniam towar (akronim: " & Towar.Akronim & ")", False, "", False)

                            Try ' ATRYBUT1  
                                ' Nothing is attached unless the definition's Format equals 5. In
                                ' that case the product is still saved, but unchanged.
                                If _ATR1.Format = 5 Then

                                    Try
                                        ' When checked, the product's existing attribute with this
                                        ' definition gets its DABID overwritten. When unchecked, a
                                        ' new attribute is always added. If the existing attribute
                                        ' cannot be fetched, the catch below adds a new one
                                        ' instead.
                                        If CheckBox1.Checked = True Then
                                            Atrybut1 = Towar.Atrybuty(" TwA_DeAId = " & _ATR1.ID)
                                            Atrybut1.DABID = Danabinarna1.ID
                                        Else
                                            Atrybut1 = Towar.Atrybuty.AddNew

                                            Atrybut1.DefAtrybut = _ATR1
                                            Atrybut1.DABID = Danabinarna1.ID
                                        End If

                                    Catch ex As Exception
                                        Atrybut1 = Towar.Atrybuty.AddNew

                                        Atrybut1.DefAtrybut = _ATR1
                                        Atrybut1.DABID = Danabinarna1.ID
                                    End Try

                                End If

                            Catch ex As Exception
                                JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#C          Błąd dodawania atrybutu ! " & vbNewLine & vbNewLine & ex.Message, False, "", False, False)
                            End Try

                            JK_Bibliotekax_4.Form_Status_Dodaj_Opis_Debug("          Zapis towaru (akronim: " & Towar.Akronim & ")", False, "", False)

                            ' The session is committed, dropped and the memory reducer runs before
                            ' a fresh session is created.
                            JK_Bibliotekax_4.JK_Module_Optima.JK_OPT_Sesja.Save()
                            JK_Bibliotekax_4.JK_Module_Optima.JK_OPT_Sesja = Nothing
                            JK_Bibliotekax_4.JK_Reduktor_Pamieci.JK_Redukuj_Pamiec()

                            ' Every object taken from the discarded session is stale, so
                            ' rDaneBinarne, _ATR1 and Towary are recreated from the new one. _ATR1
                            ' is reloaded by DeA_Typ=1 and a code equal to the trimmed,
                            ' upper-cased _info_ikona, with single quotes doubled for the SQL
                            ' literal.
                            JK_Module_Optima.JK_OPT_Sesja = JK_Module_Optima.JK_OPT_Login.CreateSession()

                            rDaneBinarne = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")
                            _ATR1 = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" & _info_ikona.Trim.ToUpper.Replace("'", "''") & "'")
                            Towary = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.Towary")
                        Catch ex As Exception
                            JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " & ex.Message, False, "", False, False)
                        End Try

                    Next

                    'wpisanie danej binarnej do Sklepu 
                    eSklepStanowiska = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.eSklepStanowiska")


                    Dim tabela_esklep As DataTable = Module_JK_Tabele.Tabela_Select("ESS_ESSId,ESS_DaneFirmyLogo,ESS_Nazwa", "CDN.eSklepStanowiska", "ESS_DaneFirmyLogo = " & rDanabinarna.ID, "", False, 0)

                    For Each tab_row As DataRow In tabela_esklep.Rows
                        Try

                            Dim esklepstanowisko As eSklepStanowisko = eSklepStanowiska.Item("ESS_ESSId = " & tab_row("ESS_ESSId"))

                            JK_Bibliotekax_4.Form_Status_Dodaj_Opis_Debug("          Uzupełniam eSklepStanowisko (nazwa: " & esklepstanowisko.Nazwa & ")", False, "", False)

                            Try ' ATRYBUT1  
                                If _ATR1.Format = 5 Then

                                    ' Unlike products, stations always get a new attribute;
                                    ' CheckBox1 is not consulted.
                                    Atrybut1 = esklepstanowisko.Atrybuty.AddNew
                                    Atrybut1.DefAtrybut = _ATR1
                                    Atrybut1.DABID = Danabinarna1.ID

                                End If

                            Catch ex As Exception
                                JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#C          Błąd dodawania atrybutu ! " & vbNewLine & vbNewLine & ex.Message, False, "", False, False)
                            End Try

                            JK_Bibliotekax_4.Form_Status_Dodaj_Opis_Debug("          Zapis eSklepStanowisko (akronim: " & esklepstanowisko.Kod & ")", False, "", False)

                            JK_Bibliotekax_4.JK_Module_Optima.JK_OPT_Sesja.Save()
                            JK_Bibliotekax_4.JK_Module_Optima.JK_OPT_Sesja = Nothing
                            JK_Bibliotekax_4.JK_Reduktor_Pamieci.JK_Redukuj_Pamiec()

                            JK_Module_Optima.JK_OPT_Sesja = JK_Module_Optima.JK_OPT_Login.CreateSession()

                            rDaneBinarne = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")
                            _ATR1 = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" & _info_ikona.Trim.ToUpper.Replace("'", "''") & "'")
                            eSklepStanowiska = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.eSklepStanowiska")

                        Catch ex As Exception
                            JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " & ex.Message, False, "", False, False)
                        End Try

                    Next

                    'wpisanie danej binarnej do Producentów
                    Producenci = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.Producenci")


                    ' Producers are not given an attribute. Their Logo field itself is set to the
                    ' new ID, still only when _ATR1.Format equals 5.
                    Dim tabela_Producent As DataTable = Module_JK_Tabele.Tabela_Select("Prd_Logo,Prd_Nazwa", "CDN.Producenci", "Prd_Logo = " & rDanabinarna.ID, "", False, 0)


                    For Each tab_row As DataRow In tabela_Producent.Rows
                        Try

                            ' The object is fetched by the same logo value the query matched on,
                            ' not by a producer key.
                            Dim Producent As Producent = Producenci.Item("Prd_Logo = " & tab_row("Prd_Logo"))

                            JK_Bibliotekax_4.Form_Status_Dodaj_Opis_Debug("          Uzupełniam Producenta (nazwa: " & Producent.Nazwa & ")", False, "", False)

                            Try ' ATRYBUT1  
                                If _ATR1.Format = 5 Then

                                    Producent.Logo = Danabinarna1.ID
                                End If

                            Catch ex As Exception
                                JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#C          Błąd dodawania atrybutu ! " & vbNewLine & vbNewLine & ex.Message, False, "", False, False)
                            End Try

                            JK_Bibliotekax_4.Form_Status_Dodaj_Opis_Debug("          Zapis Producenta (akronim: " & Producent.Kod & ")", False, "", False)

                            JK_Bibliotekax_4.JK_Module_Optima.JK_OPT_Sesja.Save()
                            JK_Bibliotekax_4.JK_Module_Optima.JK_OPT_Sesja = Nothing
                            JK_Bibliotekax_4.JK_Reduktor_Pamieci.JK_Redukuj_Pamiec()

                            JK_Module_Optima.JK_OPT_Sesja = JK_Module_Optima.JK_OPT_Login.CreateSession()

                            rDaneBinarne = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")
                            _ATR1 = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" & _info_ikona.Trim.ToUpper.Replace("'", "''") & "'")
                            Producenci = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.Producenci")

                        Catch ex As Exception
                            JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " & ex.Message, False, "", False, False)
                        End Try

                    Next

                    'wpisanie danej binarnej do Marek 
                    Marki = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.Marki")

                    ' Brands follow the producer pattern: Logo is replaced and the session is
                    ' saved and recreated per brand.
                    Dim tabela_Marka As DataTable = Module_JK_Tabele.Tabela_Select("Mrk_Logo,Mrk_Nazwa", "CDN.Marki", "Mrk_Logo = " & rDanabinarna.ID, "", False, 0)


                    For Each tab_row As DataRow In tabela_Marka.Rows
                        Try

                            Dim Marka As Marka = Marki.Item("Mrk_Logo = " & tab_row("Mrk_Logo"))

                            JK_Bibliotekax_4.Form_Status_Dodaj_Opis_Debug("          Uzupełniam Markę (nazwa: " & Marka.Nazwa & ")", False, "", False)

                            Try ' ATRYBUT1  
                                If _ATR1.Format = 5 Then

                                    Marka.Logo = Danabinarna1.ID
                                End If

                            Catch ex As Exception
                                JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#C          Błąd dodawania atrybutu ! " & vbNewLine & vbNewLine & ex.Message, False, "", False, False)
                            End Try

                            JK_Bibliotekax_4.Form_Status_Dodaj_Opis_Debug("          Zapis Marki (akronim: " & Marka.Nazwa & ")", False, "", False)

                            JK_Bibliotekax_4.JK_Module_Optima.JK_OPT_Sesja.Save()
                            JK_Bibliotekax_4.JK_Module_Optima.JK_OPT_Sesja = Nothing
                            JK_Bibliotekax_4.JK_Reduktor_Pamieci.JK_Redukuj_Pamiec()

                            JK_Module_Optima.JK_OPT_Sesja = JK_Module_Optima.JK_OPT_Login.CreateSession()

                            rDaneBinarne = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")
                            _ATR1 = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" & _info_ikona.Trim.ToUpper.Replace("'", "''") & "'")
                            Marki = JK_Module_Optima.JK_OPT_Sesja.CreateObject("CDN.Marki")


                        Catch ex As Exception
                            JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " & ex.Message, False, "", False, False)
                        End Try

                    Next

                Catch ex As Exception
                    ' Catches failures of the upload or the query setup. The thumbnail is still
                    ' shown below.
                    JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#C     Dana binarna NIE zapisana do bazy! " & ex.Message, False, "", False, False)
                End Try


                ' The previous picture is disposed before replacement. pom_obrazek is then held by
                ' PictureBox1, so it is not disposed here.
                If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
                PictureBox1.Image = pom_obrazek

                JK_Bibliotekax_4.Form_Status_Dodaj_Opis_Debug("     Koniec uzupełniania towarów dana binarną " & pom_path & _info_ikona & "_" & Mid(pom_row("DAB_NazwaPliku"), 1, InStrRev(pom_row("DAB_NazwaPliku"), ".") - 1) & "." & _typ, False, "", False)

            Catch ex As Exception
                ' A failed resize or file save skips this file without setting
                ' GenerujDokumenty_BLAD.
                JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CPomijam plik " & pom_path & pom_row("DAB_NazwaPliku") & vbNewLine & vbNewLine & ex.Message, False, "", False, False)
            End Try

            PictureBox1.Refresh()

        Catch ex As Exception
            ' Reached by failures outside the inner handlers, such as the lookup, the export or
            ' building the name. The inner exception's message is shown when one is present,
            ' otherwise the outer one.
            GenerujDokumenty_BLAD = True
            If IsNothing(ex.InnerException) = False Then
                JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBłąd konwersji pliku!" & vbNewLine & vbNewLine & ex.InnerException.Message, False, "", False, False)
            Else
                JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBłąd konwersji pliku!" & vbNewLine & vbNewLine & ex.Message, False, "", False, False)
            End If
        End Try


    End Sub


 
End Class
