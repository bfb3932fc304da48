' Lets the user pick an operation on the rows of cdn.DaneBinarne and previews how many rows it
' would touch before running it. On load the form fills two attribute pickers, prepares the text
' progress bar, and restores the size threshold and folder paths from the registry. odswiez builds
' the form-level pom_tab selection from the checked mode, the skip prefix and the threshold. It
' shows that selection's row count and returns it, so the click handlers enable Button_Wykonaj
' only when there is something to process. Button_Wykonaj asks the user to confirm a database
' backup, hands pom_tab to Generuj_Dokumenty1, then recounts; odswiez must run after any settings
' change for pom_tab to match the current settings.
Imports System.Data.SqlClient
Imports ICDNBase.Konfiguracja
Imports ICDNTwrb1.DeklaracjaInstrukcji
Imports ICDNBase
Imports JK_Bibliotekax_4.JK_Funkcje_Graficzne
Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4
Imports JK_Bibliotekax_4.Module_JK_Konwersje
Imports JK_Bibliotekax_4.Module_LOG
Imports JK_Bibliotekax_4.Module_Komunikat
Imports JK_Bibliotekax_4.Module_JK_Funkcje


Partial Public Class Form2
    Inherits JK_Bibliotekax_4.Form_Pusta

    Private WithEvents RadioButton_Kompresuj_Nowy_Atrybut As System.Windows.Forms.RadioButton
    Private WithEvents RadioButton_Kompresuj_Nowy_Link As System.Windows.Forms.RadioButton
    Private WithEvents RadioButton_Kompresuj_Aktuale_Dane As System.Windows.Forms.RadioButton
    Private WithEvents ComboBox_Atr_Link As System.Windows.Forms.ComboBox
    Private WithEvents ComboBox_Atr_Atrybut As System.Windows.Forms.ComboBox
    Private WithEvents CheckBox_Pozostaw_Dane_Binarne As System.Windows.Forms.CheckBox
    Private WithEvents Label_Sciezka_Do_Plikow As System.Windows.Forms.Label
    Private WithEvents CheckBox_Pozostaw_Dane_Binarne_link As System.Windows.Forms.CheckBox
    Private WithEvents RadioButton_Kompresuj_Aktuale_Dane_i_Przenies As System.Windows.Forms.RadioButton
    Private WithEvents TextBox_Dodaj_Przedrostek As System.Windows.Forms.TextBox
    Private WithEvents TextBox_Pomijaj As System.Windows.Forms.TextBox
    Private WithEvents JK_NumericUpDown1 As JK_Bibliotekax_4.JK_NumericUpDown
    ''' <summary>
    ''' RadioButton_Kasuj_DaneBinarne and RadioButton_Kopiuj_DaneBinarne each give odswiez its own
    ''' query; any mode other than these and RadioButton_DuplikatyAtrybutow uses the
    ''' size-threshold-plus-margin query.
    ''' </summary>
    Private WithEvents RadioButton_Kasuj_DaneBinarne As System.Windows.Forms.RadioButton
    Private WithEvents Label_Sciezka_Do_Plikow_TylkoKopiuj As System.Windows.Forms.Label
    Private WithEvents RadioButton_Kopiuj_DaneBinarne As System.Windows.Forms.RadioButton
    Private WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Private WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Private WithEvents RadioButton_DuplikatyAtrybutow As System.Windows.Forms.RadioButton

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim pom_tab As DataTable
        ' Loads active attributes with DeA_Format 5, labelled "[code] name" and sorted by that
        ' label; this local pom_tab shadows the form-level table that odswiez fills and
        ' Button_Wykonaj processes.
        pom_tab = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("'[' + DeA_Kod + '] ' + DeA_Nazwa as atrybut, Dea_DeaID", "cdn.DefAtrybuty", "DeA_Format = 5 and DeA_Nieaktywny = 0", "'[' + DeA_Kod + '] ' + DeA_Nazwa", False, 0)
        ComboBox_Atr_Atrybut.DataSource = pom_tab
        ComboBox_Atr_Atrybut.DisplayMember = "atrybut"
        ComboBox_Atr_Atrybut.ValueMember = "dea_deaid"

        ' Both combos are bound to the same DataTable object, so through the form's shared
        ' BindingContext they share one current position, and choosing an item in one moves the
        ' other.
        ComboBox_Atr_Link.DataSource = pom_tab
        ComboBox_Atr_Link.DisplayMember = "atrybut"
        ComboBox_Atr_Link.ValueMember = "dea_deaid"


        ' The bar is driven by explicit values over a 0 to 100 range and shows a prompt until work
        ' starts.
        JK_ProgressBar_w_Text1.AutoIncrement = False
        JK_ProgressBar_w_Text1.Tekst = "Ustaw parametry i kliknij wykonaj aby rozpocząć."
        JK_ProgressBar_w_Text1.TextAlign = JK_ProgressBar_w_Text.TextAlign_Enum.OdLewej
        JK_ProgressBar_w_Text1.MaxValue = 100
        JK_ProgressBar_w_Text1.Value = 0
        Me.Controls.Add(JK_ProgressBar_w_Text1)
        JK_ProgressBar_w_Text1.Show()


        ' This registry threshold is the base for both size filters in odswiez.
        JK_NumericUpDown1.Value = JK_Rejestry.Rejestr_Odczytaj("Zmniejszaj do rozmiaru <190000>", False)


        ' Both folder paths are read from the registry, which stores an empty value when the key
        ' is absent, and are passed through JK_LastChar with a backslash before display.
        Label_Sciezka_Do_Plikow.Text = JK_LastChar(JK_Rejestry.Rejestr_Odczytaj_DopiszJakNieMa("Folder obrazów", "").ToString.Trim, "\")
        Label_Sciezka_Do_Plikow_TylkoKopiuj.Text = JK_LastChar(JK_Rejestry.Rejestr_Odczytaj_DopiszJakNieMa("Folder Plikow Tylko Kopiuj", ""), "\")

        ' The first count uses the size-based branches whatever radio button is checked, and its
        ' result does not touch Button_Wykonaj.
        odswiez(False)
        Button_Odswiez.Focus()

    End Sub

    Private Sub Button_Odswiez_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Odswiez.Click

        ' Passing the copy mode's state makes odswiez skip the size filter in copy mode; a zero
        ' count, or an error (which also returns 0), disables Button_Wykonaj.
        Button_Wykonaj.Enabled = Not (odswiez(RadioButton_Kopiuj_DaneBinarne.Checked) = 0)

    End Sub

    Private Sub Button_Wykonaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Wykonaj.Click

        ' Only a return of 1 from the dialog starts processing; DoEvents and Refresh let the form
        ' repaint after the dialog closes and before the long operation begins.
        If JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Standard, JK_Funkcje_Graficzne._Ikona.Uwaga, "Uwaga", "Czy wykonano kopię bazy danych?||Operacja konwersji jest nieodwracalna!||Przerwanie operacji konwersji może uszkodzić dane!", "Tak, posiadam kopię bazy danych.", JK_Funkcje_Graficzne._Button_Ikona.Brak, "Nie, przerwij wykonanie.", JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, Nothing) = 1 Then
            My.Application.DoEvents()
            Me.Refresh()
            ' Processes the pom_tab left by the last odswiez call, not a fresh query.
            Generuj_Dokumenty1(pom_tab)
        Else
            JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Standard, JK_Funkcje_Graficzne._Ikona.Blad, "Uwaga", "Nie wykonano kopii bazy danych!||Przerywam pracę!", "", JK_Funkcje_Graficzne._Button_Ikona.OK, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, Nothing)
            My.Application.DoEvents()
            Me.Refresh()
        End If

        ' Recounts after either branch, so the button reflects what remains to process.
        Button_Wykonaj.Enabled = Not (odswiez(RadioButton_Kopiuj_DaneBinarne.Checked) = 0)

    End Sub

    Private Function odswiez(ByVal bez_uwzgledniania_rozmiaru As Boolean) As Integer


        Dim pom As Integer
        Dim procent_prog As Double
        Dim zmniejsz_do_rozmiaru As Integer
        Dim pom_str As String
        Try

            TS_ProgressBar.Visible = True
            My.Application.DoEvents()


            zmniejsz_do_rozmiaru = JK_NumericUpDown1.Value
            ' 1 - (1 - p/100) reduces to p/100, rounded to two places: a stored 10 gives 0.1, so
            ' with a threshold of 190000 the default filter below selects rows larger than about
            ' 209000.
            procent_prog = Math.Round(1 - (1 - (JK_Rejestry.Rejestr_Odczytaj("Zmniejszaj o procent", False) / 100)), 2)



            If bez_uwzgledniania_rozmiaru Then
                ' The prefix's single quotes are doubled so it stays inside the SQL literal; rows
                ' whose file name starts with the prefix are excluded.
                If Not (TextBox_Pomijaj.Text.Trim = "") Then
                    pom_tab = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("DAB_DABID,  DAB_RozmiarWartosci, DAB_NazwaPliku", "cdn.danebinarne as c", "(NOT (DAB_NazwaPliku LIKE '" & TextBox_Pomijaj.Text.Trim.Replace("'", "''") & "%'))  ", "", False, 0)
                Else
                    pom_tab = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("DAB_DABID,  DAB_RozmiarWartosci, DAB_NazwaPliku", "cdn.danebinarne", "", "", False, 0)
                End If
            Else
                ' Delete mode compares against the bare threshold, with no percent margin.
                If RadioButton_Kasuj_DaneBinarne.Checked Then
                    pom_str = ""
                    If Not (TextBox_Pomijaj.Text.Trim = "") Then pom_str = " ( NOT (DAB_NazwaPliku LIKE '" & TextBox_Pomijaj.Text.Trim.Replace("'", "''") & "%') ) and "
                    ' Only rows above the set size go, as the mode's label says.
                    pom_str = pom_str & " DAB_RozmiarWartosci > " & zmniejsz_do_rozmiaru & " and "

                    ' Together with the following lines these are six checks; a row is kept only
                    ' if no attribute, link, group attribute, producer logo, brand logo or e-shop
                    ' station logo refers to it.
                    pom_str = pom_str & "     not EXISTS (select * from cdn.TwrAtrybuty where TwA_DABID = DAB_DABId) "

                    pom_str = pom_str & " and not EXISTS (select * from cdn.DaneBinarneLinki where DBL_DABID= DAB_DABId )"
                    pom_str = pom_str & " and not EXISTS (select * from cdn.TwrGrupyAtrybuty where TwGA_DABID= DAB_DABId)"
                    pom_str = pom_str & " and not EXISTS (select * from cdn.Producenci where Prd_Logo = DAB_DABId)"
                    pom_str = pom_str & " and not EXISTS (select * from cdn.Marki where Mrk_Logo = DAB_DABId)"
                    pom_str = pom_str & " and not EXISTS (select * from cdn.eSklepStanowiska where ESS_DaneFirmyLogo = DAB_DABId)"

                    pom_tab = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("DAB_DABID,  DAB_RozmiarWartosci, DAB_NazwaPliku", "cdn.danebinarne", pom_str, "", False, 0)


                ElseIf RadioButton_DuplikatyAtrybutow.Checked Then

                Else
                    ' The default mode adds the percent margin, so rows only slightly above the
                    ' target size are not selected.
                    If Not (TextBox_Pomijaj.Text.Trim = "") Then
                        pom_tab = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("DAB_DABID,  DAB_RozmiarWartosci, DAB_NazwaPliku", "cdn.danebinarne as c", "(NOT (DAB_NazwaPliku LIKE '" & TextBox_Pomijaj.Text.Trim.Replace("'", "''") & "%'))  and DAB_RozmiarWartosci > " & (zmniejsz_do_rozmiaru * (1 + procent_prog)).ToString.Replace(",", "."), "", False, 0)
                    Else
                        ' Double.ToString follows the current culture, so a decimal comma is
                        ' replaced with a dot for SQL.
                        pom_tab = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("DAB_DABID,  DAB_RozmiarWartosci, DAB_NazwaPliku", "cdn.danebinarne", "DAB_RozmiarWartosci > " & (zmniejsz_do_rozmiaru * (1 + procent_prog)).ToString.Replace(",", "."), "", False, 0)
                    End If
                End If



            End If

            ' The count feeds Label2 and sets the range of progressBar1, resetting its value to 0
            ' first.
            pom = pom_tab.Rows.Count
            Label2.Text = pom
            progressBar1.Value = 0
            progressBar1.Maximum = pom
        Catch ex As Exception
            ' Any failure is logged under the log-path registry key and reported to callers as a
            ' count of 0.
            LOG_Zapisz_do_LOGu("Błąd! (odswiez()) => " & ex.Message, "", "Ścieżka do plików LOG")
            TS_ProgressBar.Visible = False
            pom = 0
            Return pom
        End Try
        ' On success the toolbar progress bar is hidden here, matching the catch path.
        TS_ProgressBar.Visible = False

        Return pom
    End Function

End Class
