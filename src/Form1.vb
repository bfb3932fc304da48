' A Windows form counts oversized binary records in the cdn.danebinarne table and starts their
' conversion. Settings come from the registry through Rejestr_Odczytaj. odswiez runs the size
' query into pom_tab and returns the row count, and that count enables or disables the run button.
' Button_Wykonaj_Click passes the same pom_tab to Generuj_Dokumenty, so the rows it converts are
' those from the most recent refresh. The _load flag keeps the radio-button handlers idle until
' Form1_Load has finished setting up the controls.
Imports JK_Bibliotekax_4
Imports JK_Bibliotekax_4.JK_Module1
Imports JK_Bibliotekax_4.JK_Rejestry
Imports JK_Bibliotekax_4.Module_JK_Funkcje
Imports JK_Bibliotekax_4.Module_JK_Licencja
Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4.Module_Komunikat
Imports JK_Bibliotekax_4.Module_LOG
Imports JK_Bibliotekax_4.module_jk_progres
Public Class Form1
    ''' <summary>
    ''' Set from _Czy_Wersja_Demo during load, and used only to add the demo suffix to the window
    ''' title.
    ''' </summary>
    Public demo As Boolean
    ''' <summary>
    ''' Holds the latest query result from odswiez, and it is the input handed to Generuj_Dokumenty.
    ''' </summary>
    Private pom_tab As New DataTable

    ''' <summary>
    ''' CheckBox_Kasuj is usable only while CheckBox_Podmieniaj is checked, and unchecking it also
    ''' clears Kasuj.
    ''' </summary>
    Private Sub CheckBox_Podmieniaj_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Podmieniaj.CheckedChanged
        If CheckBox_Podmieniaj.Checked Then
            CheckBox_Kasuj.Enabled = True
        Else
            CheckBox_Kasuj.Enabled = False
            CheckBox_Kasuj.Checked = False
        End If

    End Sub

   
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SS_Dolny.Visible = True
        SS_Gorny.Visible = True
        demo = _Czy_Wersja_Demo
        Rejestr_Zapisz("Parametry2", JK_Kr(JK_Kr(Now.ToString & 12345, True, ""), True, ""), False)

        Me.Text = "Konwerter FOTO dla Optimy [ver." & My.Application.Info.Version.ToString & "]" & IIf(demo, "  wersja demo", "")
        TSL_Status.Visible = True
        TSL_Status.Text = "Gotowy do pracy"

        CheckBox_Kasuj.Enabled = False
        CheckBox_Kasuj.Checked = False
        CheckBox_Podmieniaj.Enabled = False
        CheckBox_Podmieniaj.Checked = False
        ' Setting this while _load is still True keeps RadioButton_Zamien_CheckedChanged from
        ' querying before the first count is requested below.
        RadioButton_Zamien.Checked = True
        info_ikona = JK_Nothing(JK_LastChar(Rejestr_Odczytaj("Kod nowego atrybutu (Ikony)", False).ToString.Trim, "_"), "_")
        _load = False

        ' Runs the first count through Button2_Click, which also sets the enabled state of Wykonaj
        ' and Podmieniaj.
        Button2.PerformClick()
        Label1.Text = "Liczba danych binarnych do konwersji na " & Rejestr_Odczytaj("Typ pliku <jpg/png>", False).ToString.Trim.ToUpper
        Label1.Refresh()

    End Sub

    Public Sub New()

       
        ' To wywołanie jest wymagane przez projektanta.
        InitializeComponent()

        ' Dodaj wszelkie inicjowania po wywołaniu funkcji InitializeComponent().
        MyApp_Par_Dodatkowe.AddNew("Folder obrazów", "c:\", "", Nothing, Nothing)
        MyApp_Par_Dodatkowe.AddNew("Typ pliku <jpg/png>", "PNG", "", {"JPG", "PNG"}, Nothing)
        MyApp_Par_Dodatkowe.AddNew("Zmniejszaj do rozmiaru <190000>", "190000", "", Nothing, Nothing)
        MyApp_Par_Dodatkowe.AddNew("Zmniejszaj o procent", "5", "", Nothing, Nothing)
        MyApp_Par_Dodatkowe.AddNew("Kod nowego atrybutu (Ikony)", "ZDJECIE_IKONA", "", Nothing, Nothing)

        _Bledy_Do_Logu = True
        _Bledy_Do_Statusu = True
        _Bledy_Do_Komunikatu = False
        _Wspolpraca_Z_Optima = True
        _Sprawdzac_Wersje = True
        ' Me.Tag is checked right after this call; if it compares equal to False, End stops the
        ' whole process before the form is shown.
        Ustal_Connection(Me, "KB;KP", True)


        If Me.Tag = False Then End

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
      
        ' The run button stays disabled when the count is zero, and also when odswiez failed
        ' before assigning a count.
        Button_Wykonaj.Enabled = Not odswiez() = 0
        CheckBox_Podmieniaj.Checked = False
        CheckBox_Podmieniaj.Enabled = Button_Wykonaj.Enabled
    End Sub
    ''' <summary>
    ''' Shows a progress window and builds the size threshold from the registry. It then fills
    ''' pom_tab and returns its row count. It also resets the progress bar maximum so
    ''' Generuj_Dokumenty can step through that many rows. Any exception is logged, the progress
    ''' window is hidden, and the count reached so far is returned.
    ''' </summary>
    Private Function odswiez() As Integer
        Dim Liczba_Tow As Integer
        Dim prog As New JK_Progress
        Try
            module_jk_progres.JK_Progres_Pokaz_Center_Form(Me, prog)
            My.Application.DoEvents()

            Dim Rozmiar As Integer = Rejestr_Odczytaj("Zmniejszaj do rozmiaru <190000>", False)
            ' The two subtractions cancel, so this is the percent divided by 100, rounded to two
            ' places; with 190000 and 5 the threshold is 190000 * 1.05 = 199500.
            Dim Przeliczenie As Double = Math.Round(1 - (1 - (Rejestr_Odczytaj("Zmniejszaj o procent", False) / 100)), 2)
            If RadioButton_Dodaj.Checked = True Then
                info_ikona = JK_Nothing(info_ikona, "_")
                ' In add mode, rows whose file name begins with the icon code are left out. Single
                ' quotes are doubled so the code stays a valid SQL literal. When the code reduces
                ' to "_", no name filter is applied.
                If info_ikona.Trim <> "_" Then
                    pom_tab = Tabela_Select("DAB_DABID,  DAB_RozmiarWartosci, DAB_NazwaPliku", "cdn.danebinarne as c", "(NOT " & _
                                            "(DAB_NazwaPliku LIKE N'" & info_ikona.Replace("'", "''") & "%'))  and DAB_RozmiarWartosci > " & _
                                            (Rozmiar * (1 + Przeliczenie)).ToString.Replace(",", "."), "", False, 0)
                Else
                    pom_tab = Tabela_Select("DAB_DABID,  DAB_RozmiarWartosci, DAB_NazwaPliku", "cdn.danebinarne as c", " DAB_RozmiarWartosci > " & _
                                            (Rozmiar * (1 + Przeliczenie)).ToString.Replace(",", "."), "", False, 0)
                End If


            Else
                pom_tab = Tabela_Select("DAB_DABID,  DAB_RozmiarWartosci, DAB_NazwaPliku", "cdn.danebinarne", "DAB_RozmiarWartosci > " & _
                                        (Rozmiar * (1 + Przeliczenie)).ToString.Replace(",", "."), "", False, 0)
            End If

            Liczba_Tow = pom_tab.Rows.Count()
            Label2.Text = Liczba_Tow
            Label3.Text = "Przetworzono 0" & " z " & Liczba_Tow
            progressBar1.Value = 0
            progressBar1.Maximum = Liczba_Tow

            JK_Progres_Ukryj(prog)
        Catch ex As Exception
            JK_Progres_Ukryj(prog)
            LOG_Zapisz_do_LOGu("Błąd! (odswiez()) => " & ex.Message, "", "Ścieżka do plików LOG")
        End Try
        Return Liczba_Tow

    End Function

    Private Sub Button_Wykonaj_Click(sender As Object, e As EventArgs) Handles Button_Wykonaj.Click

        ' A result of 1 means the user confirmed that a database backup exists; only then does
        ' conversion run on the pom_tab loaded by the last refresh.
        If JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Standard, JK_Funkcje_Graficzne._Ikona.Uwaga, "Uwaga", "Czy wykonano kopię bazy danych?||Operacja konwersji jest nieodwracalna!||Przerwanie operacji konwersji może uszkodzić dane!", "Tak, posiadam kopię bazy danych.", Nothing, "Nie, przerwij wykonanie.", Nothing, True, -1, DialogResult.OK, -1, "", Nothing, Nothing) = 1 Then
            My.Application.DoEvents()
            Me.Refresh()
            Generuj_Dokumenty(pom_tab)
        Else
            JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Standard, JK_Funkcje_Graficzne._Ikona.Blad, "Uwaga", "Nie wykonano kopii bazy danych!||Przerywam pracę!", "", JK_Funkcje_Graficzne._Button_Ikona.OK, "", Nothing, True, -1, DialogResult.OK, -1, "", Nothing, Nothing)
            My.Application.DoEvents()
            Me.Refresh()

        End If


        ' Recounts after either branch, so the button and checkbox reflect the rows that remain.
        Button_Wykonaj.Enabled = Not odswiez() = 0
        CheckBox_Podmieniaj.Checked = False
        CheckBox_Podmieniaj.Enabled = Button_Wykonaj.Enabled
    End Sub
    ''' <summary>
    ''' Stays True until the end of Form1_Load, which blocks both radio handlers during startup.
    ''' </summary>
    Private _load As Boolean = True
    Private Sub RadioButton_Zamien_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Zamien.CheckedChanged
        If _load Then Exit Sub
        If RadioButton_Zamien.Checked = True Then
            CheckBox_Kasuj.Enabled = CheckBox_Podmieniaj.Checked
            CheckBox_Zastepuj.Enabled = True
            Button_Wykonaj.Enabled = Not odswiez() = 0
            CheckBox_Podmieniaj.Enabled = Button_Wykonaj.Enabled
        End If
        
    End Sub

    ''' <summary>
    ''' Add mode turns off and clears all three replace-related checkboxes before recounting with
    ''' the icon-name filter.
    ''' </summary>
    Private Sub RadioButton_Dodaj_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Dodaj.CheckedChanged
        If _load Then Exit Sub
        If RadioButton_Dodaj.Checked = True Then
            CheckBox_Kasuj.Enabled = False
            CheckBox_Kasuj.Checked = False
            CheckBox_Podmieniaj.Enabled = False
            CheckBox_Podmieniaj.Checked = False
            CheckBox_Zastepuj.Checked = False
            CheckBox_Zastepuj.Enabled = False
            Button_Wykonaj.Enabled = Not odswiez() = 0
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Form As New Form2
        Form.Show()

    End Sub
End Class
