Imports JK_Bibliotekax_4

''' <summary>The jobs of the main window, Form1.</summary>
Public Class Okno_Glowne_Testy

    <Fact>
    Public Sub Start_i_liczenie_wedlug_trybu()
        ' With the defaults, both 300x250 rows count in Zamien mode and the 50x50 row does not.
        ' The title is checked only at its start and end because the version in between is not
        ' fixed.
        Na_Watku_Okien(Sub()
                           Dim okno = Okno_Glowne()
                           Dim duzy = Obraz(300, 250)
                           Dana("a.png", duzy)
                           Dana("ZDJECIE_IKONA_a.png", duzy)
                           Dana("maly.png", Obraz(50, 50))
                           okno.Button2.PerformClick()
                           Assert.StartsWith("Konwerter FOTO dla Optimy [ver.", okno.Text)
                           Assert.EndsWith("]  wersja demo", okno.Text)
                           Assert.Equal("2", okno.Label2.Text)
                           ' Dodaj leaves out the names that begin with the icon code.
                           okno.RadioButton_Dodaj.Checked = True
                           Assert.Equal("1", okno.Label2.Text)
                       End Sub)
    End Sub

    <Fact>
    Public Sub Zamien_podmienia_i_kasuje()
        Na_Watku_Okien(Sub()
                           ' Podmieniaj and Kasuj together are expected to point the attribute at
                           ' the new row and delete the old one. The new name is "_" plus the base
                           ' name with ".PNG".
                           Dim okno = Okno_Glowne()
                           Dim id = Dana("foto.jpg", Obraz(300, 250))
                           Dim twr = Towar("T1", id)
                           okno.Button2.PerformClick()
                           okno.CheckBox_Podmieniaj.Checked = True
                           okno.CheckBox_Kasuj.Checked = True
                           Kliknij_I_Odpowiedz(okno.Button_Wykonaj, 1)
                           Dim nowy = Sql("SELECT DAB_DABId FROM cdn.DaneBinarne WHERE DAB_NazwaPliku = '_foto.PNG'")
                           ' The converted row must be non-empty and no larger than the default
                           ' target of 190000 bytes.
                           Assert.InRange(CInt(Sql("SELECT DAB_RozmiarWartosci FROM cdn.DaneBinarne WHERE DAB_DABId = @p0", nowy)), 1, 190000)
                           Assert.Equal(nowy, Sql("SELECT TwA_DABID FROM cdn.TwrAtrybuty WHERE TwA_TwrId = @p0", twr))
                           Assert.Equal(0L, Sql("SELECT count(*) FROM cdn.DaneBinarne WHERE DAB_DABId = @p0", id))
                           ' After the run no row is left above the limit, since the original was
                           ' deleted and the new one fits.
                           Assert.Equal("0", okno.Label2.Text)
                       End Sub)
    End Sub

    <Fact>
    Public Sub Dodaj_daje_towarowi_atrybut_z_ikona()
        Na_Watku_Okien(Sub()
                           ' ZDJECIE_IKONA is inserted first in Baza_Pusta, so it has DeA id 1 and
                           ' FOTO has id 2. The original FOTO attribute must be left pointing at
                           ' the old row.
                           Dim okno = Okno_Glowne()
                           Dim id = Dana("foto.png", Obraz(300, 250))
                           Dim twr = Towar("T1", id)
                           okno.RadioButton_Dodaj.Checked = True
                           okno.Button2.PerformClick()
                           Kliknij_I_Odpowiedz(okno.Button_Wykonaj, 1)
                           Dim nowy = Sql("SELECT DAB_DABId FROM cdn.DaneBinarne WHERE DAB_NazwaPliku = 'ZDJECIE_IKONA_foto.PNG'")
                           Assert.Equal(nowy, Sql("SELECT TwA_DABID FROM cdn.TwrAtrybuty WHERE TwA_TwrId = @p0 AND TwA_DeAId = 1", twr))
                           Assert.Equal(id, Sql("SELECT TwA_DABID FROM cdn.TwrAtrybuty WHERE TwA_TwrId = @p0 AND TwA_DeAId = 2", twr))
                       End Sub)
    End Sub

    <Fact>
    Public Sub Zamien_nie_kasuje_po_bledzie_podmiany_i_drugi_raz_pomija()
        Na_Watku_Okien(Sub()
                           ' No goods item is made, so the replacement reaches the brands' table,
                           ' which is renamed away for the first run.
                           Dim okno = Okno_Glowne()
                           Dim id = Dana("foto.jpg", Obraz(300, 250))
                           okno.Button2.PerformClick()
                           okno.CheckBox_Podmieniaj.Checked = True
                           okno.CheckBox_Kasuj.Checked = True
                           ' Without the brands' table the replacement fails part way.
                           Sql("ALTER TABLE cdn.Marki RENAME TO Marki_x")
                           ' The table is renamed back in Finally even when the click throws,
                           ' since later steps and tests need it.
                           Try
                               Kliknij_I_Odpowiedz(okno.Button_Wykonaj, 1)
                           Finally
                               Sql("ALTER TABLE cdn.Marki_x RENAME TO Marki")
                           End Try
                           Assert.Contains("Błąd podmiany danej binarnej!", Status())
                           ' The original row survives because deletion is skipped when the
                           ' replacement fails. It still counts, so Label2 shows 1.
                           Assert.Equal(1L, Sql("SELECT count(*) FROM cdn.DaneBinarne WHERE DAB_DABId = @p0", id))
                           ' Without Zastępuj a second run leaves the converted row alone.
                           Assert.Equal("1", okno.Label2.Text)
                           Kliknij_I_Odpowiedz(okno.Button_Wykonaj, 1)
                           Assert.Equal(1L, Sql("SELECT count(*) FROM cdn.DaneBinarne WHERE DAB_NazwaPliku = '_foto.PNG'"))
                       End Sub)
    End Sub

    <Fact>
    Public Sub Dodaj_jako_link_kazdemu_wlascicielowi_logo()
        Na_Watku_Okien(Sub()
                           ' No goods item exists here, so the links go only to the six logo
                           ' owners, each made with IDs 1 and 2.
                           Dim okno = Okno_Glowne()
                           Wlasciciele_Logo(Dana("foto.png", Obraz(300, 250)))
                           okno.RadioButton_Dodaj.Checked = True
                           okno.RadioButton_Linki.Checked = True
                           Kliknij_I_Odpowiedz(okno.Button_Wykonaj, 1)
                           Dim nowy = Sql("SELECT DAB_DABId FROM cdn.DaneBinarne WHERE DAB_NazwaPliku = 'ZDJECIE_IKONA_foto.PNG'")
                           Assert.Equal("eSklepStanowiska 1,eSklepStanowiska 2,Producenci 1,Producenci 2,Marki 1,Marki 2", Linki_Do(nowy))
                       End Sub)
    End Sub

    <Fact>
    Public Sub Opcje_zapisany_parametr_czyta_nastepne_liczenie()
        Na_Watku_Okien(Sub()
                           ' New Byte(104999) has 105000 elements and New Byte(105000) has 105001,
                           ' since VB array bounds are upper indexes. Neither is over the default
                           ' limit, so the count starts at 0.
                           Dim okno = Okno_Glowne()
                           Dana("rowno.png", New Byte(104999) {})
                           Dana("wiecej.png", New Byte(105000) {})
                           okno.Button2.PerformClick()
                           Assert.Equal("0", okno.Label2.Text)
                           ' The first item of the top strip opens the options window. Its field
                           ' for the target size is found by the setting's name, and saving hides
                           ' the window.
                           okno.SS_Gorny.Items(0).PerformClick()
                           Assert.True(okno._Form_Opcje.Visible)
                           okno._Form_Opcje.Controls("Zmniejszaj do rozmiaru <190000>").Text = "100000"
                           CType(okno._Form_Opcje.Controls("Button_Zapisz"), Button).PerformClick()
                           Assert.False(okno._Form_Opcje.Visible)
                           ' 100000 and 5 percent: only rows over 105000 bytes.
                           okno.Button2.PerformClick()
                           Assert.Equal("1", okno.Label2.Text)
                       End Sub)
    End Sub

    <Fact>
    Public Sub Nieudane_logowanie_nie_rusza_wierszy_i_konczy()
        Na_Watku_Okien(Sub()
                           Dim okno = Okno_Glowne()
                           Dana("foto.png", Obraz(300, 250))
                           ' The list is counted before the database is closed to new connections,
                           ' so the run has a row to work on.
                           okno.Button2.PerformClick()
                           ' The company database refuses new connections, so the login fails.
                           Sql("ALTER DATABASE optima CONNECTION LIMIT 0")
                           Npgsql.NpgsqlConnection.ClearAllPools()
                           Try
                               Kliknij_I_Odpowiedz(okno.Button_Wykonaj, 1)
                           Finally
                               Sql("ALTER DATABASE optima CONNECTION LIMIT -1")
                           End Try
                           ' The only row is still there, which shows that a failed login changes
                           ' nothing. The run still reaches its closing status message.
                           Assert.Equal(1L, Sql("SELECT count(*) FROM cdn.DaneBinarne"))
                           Assert.Contains("Błąd logowania do Optimy!", Status())
                           Assert.EndsWith("Zakończono konwersję." & vbLf, Status())
                           Assert.Equal("Zakończono konwersję.", okno.TSL_Status.Text)
                       End Sub)
    End Sub

    <Fact>
    Public Sub Dana_bez_obrazu_jest_pomijana_a_nastepna_konwertowana()
        Na_Watku_Okien(Sub()
                           ' Seed 1 makes the 250001 random bytes the same on every run. The row
                           ' is large enough to count but holds no readable image.
                           Dim okno = Okno_Glowne()
                           Dim bajty(250000) As Byte
                           Call New Random(1).NextBytes(bajty)
                           Dana("zly.jpg", bajty)
                           ' A name without a dot fails on its own and does not end the run.
                           Dana("bezkropki", bajty)
                           Dana("dobry.jpg", Obraz(300, 250))
                           okno.Button2.PerformClick()
                           Kliknij_I_Odpowiedz(okno.Button_Wykonaj, 1)
                           ' No converted row may exist for the unreadable data, while the valid
                           ' picture after it is still converted.
                           Assert.Equal(0L, Sql("SELECT count(*) FROM cdn.DaneBinarne WHERE DAB_NazwaPliku = '_zly.PNG'"))
                           Assert.Equal(1L, Sql("SELECT count(*) FROM cdn.DaneBinarne WHERE DAB_NazwaPliku = '_dobry.PNG'"))
                       End Sub)
    End Sub
End Class
