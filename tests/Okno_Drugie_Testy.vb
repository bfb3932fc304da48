Imports System.IO
Imports JK_Bibliotekax_4
Imports JK_Konwerter_FOTO

''' <summary>The jobs of the second window, Form2, opened by Button1 of the main window.</summary>
Public Class Okno_Drugie_Testy

    ''' <summary>
    ''' Clicks Button1 of the main window and takes the newest Form2 in Application.OpenForms;
    ''' Last() throws when the click opened none. A non-empty tryb names a RadioButton of Form2 that
    ''' is checked before returning.
    ''' </summary>
    Private Function Otworz(okno As Form1, Optional tryb As String = "") As Form2
        okno.Button1.PerformClick()
        Dim okno2 As Form2 = Application.OpenForms.OfType(Of Form2)().Last()
        If tryb <> "" Then Kontrolka_Okna(Of RadioButton)(okno2, tryb).Checked = True
        Return okno2
    End Function

    <Fact>
    Public Sub Otwarcie_i_liczenie_wedlug_trybu_i_przedrostka()
        ' Expected counts in Label2: with the starting contents of TextBox_Pomijaj only one of the
        ' two large rows counts, "#a.png" being left out. Once the box is emptied and the list
        ' refreshed, both large rows count. The copy mode counts all three, the 50x50 row
        ' included, without a refresh click.
        Na_Watku_Okien(Sub()
                           Dim okno = Okno_Glowne()
                           ' One byte array is stored under two names, so both rows have the same
                           ' size.
                           Dim duzy = Obraz(300, 250)
                           Dana("#a.png", duzy)
                           Dana("b.png", duzy)
                           Dana("c.png", Obraz(50, 50))
                           Dim okno2 = Otworz(okno)
                           Assert.Equal("1", okno2.Label2.Text)
                           Kontrolka_Okna(Of TextBox)(okno2, "TextBox_Pomijaj").Text = ""
                           okno2.Button_Odswiez.PerformClick()
                           Assert.Equal("2", okno2.Label2.Text)
                           Assert.True(okno2.Button_Wykonaj.Enabled)
                           Kontrolka_Okna(Of RadioButton)(okno2, "RadioButton_Kopiuj_DaneBinarne").Checked = True
                           Assert.Equal("3", okno2.Label2.Text)
                           okno2.Close()
                       End Sub)
    End Sub

    <Fact>
    Public Sub Nowy_atrybut_towarom_i_logo_producenta()
        Na_Watku_Okien(Sub()
                           ' The first row, whose name has no dot, is inserted before the good
                           ' one, so the run meets it first and must go on past it.
                           Dim okno = Okno_Glowne()
                           ' A name without a dot fails on its own and does not end the run.
                           Dana("bezkropki", Obraz(300, 250))
                           Dim id = Dana("foto.png", Obraz(300, 250))
                           Dim twr = Towar("T1", id)
                           ' The producer's logo and both shop stations point at the same binary
                           ' as the goods item's FOTO attribute, so one run has to update every
                           ' kind of owner.
                           Sql("INSERT INTO cdn.Producenci (Prd_Kod, Prd_Nazwa, Prd_Logo) VALUES ('P1', 'Producent', @p0)", id)
                           For Each sklep In {"Sklep", "Sklep B"}
                               Sql("INSERT INTO cdn.eSklepStanowiska (ESS_Kod, ESS_Nazwa, ESS_DaneFirmyLogo) VALUES ('S1', @p0, @p1)", sklep, id)
                           Next
                           Dim okno2 = Otworz(okno, "RadioButton_Kompresuj_Nowy_Atrybut")
                           ' "[FOTO] Zdjęcie", "[ZDJECIE_IKONA] Ikona": the goods item has no attribute of the second.
                           Kontrolka_Okna(Of ComboBox)(okno2, "ComboBox_Atr_Atrybut").SelectedIndex = 1
                           ' Answers the confirmation with Button1. The new row's name is the icon
                           ' code, an underscore, the name without its extension and ".PNG".
                           Kliknij_I_Odpowiedz(okno2.Button_Wykonaj, 1)
                           Dim nowy = Sql("SELECT DAB_DABId FROM cdn.DaneBinarne WHERE DAB_NazwaPliku = 'ZDJECIE_IKONA_foto.PNG'")
                           Assert.Equal(nowy, Sql("SELECT TwA_DABID FROM cdn.TwrAtrybuty WHERE TwA_TwrId = @p0 AND TwA_DeAId = 1", twr))
                           ' Producenci holds one row, so the scalar query compares that row's
                           ' logo.
                           Assert.Equal(nowy, Sql("SELECT Prd_Logo FROM cdn.Producenci"))
                           Assert.Contains("Uzupełniam eSklepStanowisko (nazwa: Sklep)", Status())
                           Assert.Contains("Uzupełniam eSklepStanowisko (nazwa: Sklep B)", Status())
                           okno2.Close()
                       End Sub)
    End Sub

    <Fact>
    Public Sub Nowy_zalacznik_jako_link_albo_atrybut()
        ' The second Form2 is opened while the main window is set to links, so the first run must
        ' make link rows rather than attributes.
        Na_Watku_Okien(Sub()
                           Dim okno = Okno_Glowne()
                           Dim id = Dana("foto.png", Obraz(300, 250))
                           Dim twr = Towar("T1", id)
                           Wlasciciele_Logo(id)
                           okno.RadioButton_Linki.Checked = True
                           Dim okno2 = Otworz(okno, "RadioButton_Kompresuj_Nowy_Link")
                           Kliknij_I_Odpowiedz(okno2.Button_Wykonaj, 1)
                           Dim nowy = Sql("SELECT DAB_DABId FROM cdn.DaneBinarne WHERE DAB_NazwaPliku = 'ZDJECIE_IKONA_foto.PNG'")
                           ' Link owners in the order they were made: the goods item first, then
                           ' each station, producer and brand with IDs 1 and 2, which RESTART
                           ' IDENTITY in Baza_Pusta guarantees.
                           Assert.Equal("Towary " & twr & ",eSklepStanowiska 1,eSklepStanowiska 2,Producenci 1,Producenci 2,Marki 1,Marki 2", Linki_Do(nowy))

                           Dim twr2 = Towar("T2", Dana("inne.png", Obraz(300, 250)))
                           ' The same Form2 is reused for a second run. The main window is
                           ' switched to attributes and the list refreshed, and the test then
                           ' expects an icon attribute on T2 instead of links.
                           okno.RadioButton_Atrybuty.Checked = True
                           Kontrolka_Okna(Of ComboBox)(okno2, "ComboBox_Atr_Link").SelectedIndex = 1
                           okno2.Button_Odswiez.PerformClick()
                           Kliknij_I_Odpowiedz(okno2.Button_Wykonaj, 1)
                           Dim nowy2 = Sql("SELECT DAB_DABId FROM cdn.DaneBinarne WHERE DAB_NazwaPliku = 'ZDJECIE_IKONA_inne.PNG'")
                           Assert.Equal(nowy2, Sql("SELECT TwA_DABID FROM cdn.TwrAtrybuty WHERE TwA_TwrId = @p0 AND TwA_DeAId = 1", twr2))
                           okno2.Close()
                       End Sub)
    End Sub

    <Fact>
    Public Sub Kasuj_tylko_niepowiazane_ponad_prog()
        Na_Watku_Okien(Sub()
                           Dim okno = Okno_Glowne()
                           Dim duzy = Obraz(300, 250)
                           Dana("wolny.png", duzy)
                           Towar("T1", Dana("towaru.png", duzy))
                           Sql("INSERT INTO cdn.Marki (Mrk_Kod, Mrk_Nazwa, Mrk_Logo) VALUES ('M1', 'Marka', @p0)", Dana("marki.png", duzy))
                           Dana("maly.png", Obraz(50, 50))
                           Dim okno2 = Otworz(okno, "RadioButton_Kasuj_DaneBinarne")
                           Assert.Equal("1", okno2.Label2.Text)
                           Kliknij_I_Odpowiedz(okno2.Button_Wykonaj, 1)
                           ' The remaining names are aggregated in sorted order so the comparison
                           ' does not depend on row order.
                           Assert.Equal("maly.png,marki.png,towaru.png", Sql("SELECT string_agg(DAB_NazwaPliku::text, ',' ORDER BY DAB_NazwaPliku) FROM cdn.DaneBinarne"))
                           okno2.Close()
                       End Sub)
    End Sub

    <Fact>
    Public Sub Kopiuj_zapisuje_kazda_dana_do_folderu()
        Na_Watku_Okien(Sub()
                           ' Both pictures are small, so the copy does not depend on the size
                           ' limit. Each file is written under its DAB_NazwaPliku and must match
                           ' the stored bytes exactly.
                           Dim okno = Okno_Glowne()
                           Dim a = Obraz(50, 50), b = Obraz(60, 60)
                           Dana("a.png", a)
                           Dana("b.png", b)
                           Dim kopia = Directory.CreateDirectory(Path.Combine(Folder, "kopia")).FullName
                           ' The target folder is read from this stored setting, and it is made
                           ' inside Folder so that Okno_Glowne deletes it for the next test.
                           Rejestr_Zapisz("Folder Plikow Tylko Kopiuj", kopia)
                           Dim okno2 = Otworz(okno, "RadioButton_Kopiuj_DaneBinarne")
                           Kliknij_I_Odpowiedz(okno2.Button_Wykonaj, 1)
                           Assert.Equal(a, File.ReadAllBytes(Path.Combine(kopia, "a.png")))
                           Assert.Equal(b, File.ReadAllBytes(Path.Combine(kopia, "b.png")))
                           okno2.Close()
                       End Sub)
    End Sub
End Class
