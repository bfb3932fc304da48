' Runs the batch operation picked by the radio buttons over a table of binary-data rows from the
' Optima database, and keeps the mode-dependent controls in step with that choice.
' Generuj_Dokumenty1 logs in through the CDN API and opens a session. It stores the DaneBinarne
' collection and the run settings in shared GenerujDokumenty fields, which the thumbnail helpers
' read. It then makes thumbnails for each non-PDF row, deletes the rows, or exports them to a
' folder, updating the progress bar and status log per row. The folder buttons save registry
' values and labels that a later run reads back. Every run, successful or not, ends with logout
' and a status line on Form1.
Imports JK_Bibliotekax_4
Imports JK_Bibliotekax_4.JK_Funkcje_Graficzne
Imports JK_Bibliotekax_4.JK_Rejestry
Imports JK_Bibliotekax_4.JK_Funkcje
Imports JK_Bibliotekax_4.JK_Module_Optima
Imports JK_Bibliotekax_4.JK_Funkcje_Optima
Imports JK_Bibliotekax_4.Module_Form_Status
Imports JK_Bibliotekax_4.Module_JK_Funkcje
Imports JK_Bibliotekax_4.Module_Komunikat
Imports CDNBase
Imports CDNTwrb1
Partial Public Class Form2
    Inherits JK_Bibliotekax_4.Form_Pusta

#Region "Szczegóła dokumentu"
    ''' <summary>
    ''' Each row of pom_tab must have DAB_NazwaPliku and DAB_DABID columns. An exception not caught
    ''' inside a branch ends the whole run, sets GenerujDokumenty_BLAD and still reaches the logout
    ''' and status code below.
    ''' </summary>
    Public Sub Generuj_Dokumenty1(ByVal pom_tab As System.Data.DataTable)

        Try
            Dim ob_ As Object = Nothing
            Dim pom_Operator As String = "AB;CD"


            Dim rApp As New ApplicationClass

            ' If login fails, no branch runs, but the logout and Form1 status update after the Try
            ' still run.
            If JK_CDN_Logowanie_OPT(pom_Operator, Nothing, rApp, JK_OPT_Login, False, ob_, False) = True Then

                ' The session is kept in the shared JK_OPT_Sesja, because every branch saves
                ' through it and the thumbnail helpers rely on it.
                JK_OPT_Sesja = JK_OPT_Login.CreateSession

                ' Created here, before the mode is chosen, so the delete and export branches can
                ' index and delete through it.
                GenerujDokumenty.rDaneBinarne = JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")

                If RadioButton_Kompresuj_Nowy_Atrybut.Checked = True OrElse RadioButton_Kompresuj_Nowy_Link.Checked = True Then
                    Dim pom_Kod_Atrybutu As String
                    ' The NOWY załącznik mode takes its code from its own combo box.
                    Dim pom_Combo As ComboBox = If(RadioButton_Kompresuj_Nowy_Atrybut.Checked, ComboBox_Atr_Atrybut, ComboBox_Atr_Link)
                    Dim pom_Opis As String = If(RadioButton_Kompresuj_Nowy_Atrybut.Checked, "nowy atrybut", "nowy załącznik")
                    ' The combo text must start with the code in brackets. For "[FOTO] Zdjęcie",
                    ' InStr finds "]" at 6, so Mid takes 4 characters from position 2, giving
                    ' "FOTO". Text with no "]" gives a length of -2, Mid throws, and the outer
                    ' Catch ends the run.
                    pom_Kod_Atrybutu = Mid(pom_Combo.Text.Trim, 2, InStr(pom_Combo.Text.Trim, "]") - 2)

                    'WSZYSTKIE PLIKI OPRÓCZ PDF
                    JK_ProgressBar_w_Text1.Tekst = "Kompresja i dodanie ikony jako " & pom_Opis & " 0 z " & pom_tab.Rows.Count
                    ' The maximum equals the row count. On an empty table it is 0, the loop does
                    ' nothing, and only the end message is shown.
                    JK_ProgressBar_w_Text1.MaxValue = pom_tab.Rows.Count
                    JK_ProgressBar_w_Text1.Value = 0
                    JK_ProgressBar_w_Text1.Refresh()
                    ' DoEvents lets the form repaint and respond during the long loop, which runs
                    ' on the UI thread.
                    My.Application.DoEvents()


                    ' Reads the folder that Button_Folder_Zapisu_Plikow_Click saves under the same
                    ' registry key.
                    GenerujDokumenty.pom_path = Module_JK_Funkcje.JK_LastChar(JK_Rejestry.Rejestr_Odczytaj("Folder obrazów", False).ToString.Trim, "\")
                    GenerujDokumenty._typ = JK_Rejestry.Rejestr_Odczytaj("Typ pliku <jpg/png>", False).ToString.Trim.ToUpper

                    GenerujDokumenty.pom_rozm = JK_NumericUpDown1.Value
                    ' A stored 30 gives 1 - 30/100 = 0.7, the factor the helpers read from
                    ' pom_procent.
                    GenerujDokumenty.pom_procent = 1 - (JK_Rejestry.Rejestr_Odczytaj("Zmniejszaj o procent", False) / 100)

                    GenerujDokumenty.rDaneBinarne = JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")
                    ' The code is uppercased and each apostrophe is doubled, so a quote in the
                    ' code cannot end the string literal in the filter early.
                    GenerujDokumenty._ATR1 = JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" & pom_Kod_Atrybutu.Trim.ToUpper.Replace("'", "''") & "'")
                    ' DodajMiniaturyZalacznik looks _ATR1 up again by nowy_ATR after each save.
                    GenerujDokumenty.nowy_ATR = pom_Kod_Atrybutu

                    Dim p As Integer = 0
                    For Each pomRow As DataRow In pom_tab.Rows
                        p += 1
                        JK_ProgressBar_w_Text1.Value = p
                        ' Rows with an empty name or a ".PDF" extension are skipped. For
                        ' "skan.pdf", InStrRev returns 5 and Mid gives ".pdf", so the row is
                        ' skipped. A name with no dot makes InStrRev return 0, Math.Max raises
                        ' that to 1, and the whole name is compared, so such files are processed.
                        If (pomRow("DAB_NazwaPliku") & "").ToString.Trim = "" OrElse Mid(pomRow("DAB_NazwaPliku"), Math.Max(InStrRev(pomRow("DAB_NazwaPliku"), "."), 1)).ToUpper = ".PDF" Then
                            JK_ProgressBar_w_Text1.Tekst = "Pomijam plik " & p & " z " & pom_tab.Rows.Count & vbCrLf & pomRow("DAB_NazwaPliku")
                            JK_ProgressBar_w_Text1.Refresh()
                            Form_Status_Dodaj_Opis("Pomijam plik " & GenerujDokumenty.pom_path & pomRow("DAB_NazwaPliku"))
                        Else
                            JK_ProgressBar_w_Text1.Tekst = "Kompresja i dodanie ikony jako " & pom_Opis & " " & p & " z " & pom_tab.Rows.Count & vbCrLf & pomRow("DAB_NazwaPliku")
                            JK_ProgressBar_w_Text1.Refresh()
                            ' The same loop serves both modes. The radio button decides whether
                            ' the helper gets the attribute code or relies on the shared nowy_ATR.
                            If RadioButton_Kompresuj_Nowy_Atrybut.Checked Then
                                DodajMiniaturyAtrybut(pomRow, pom_Kod_Atrybutu)
                            Else
                                DodajMiniaturyZalacznik(pomRow)
                            End If
                        End If

                    Next


                    JK_ProgressBar_w_Text1.Tekst = "Koniec kompresji i dodania ikony jako " & pom_Opis & " " & p & " z " & pom_tab.Rows.Count
                    ' Fills the bar to its maximum even though skipped rows also advanced p, so
                    ' the end state matches the other branches.
                    JK_ProgressBar_w_Text1.Value = JK_ProgressBar_w_Text1.MaxValue
                    JK_ProgressBar_w_Text1.Refresh()
                    My.Application.DoEvents()
                ElseIf RadioButton_Kompresuj_Aktuale_Dane.Checked = True Then


                    Module_JK_Funkcje.oo()

                ElseIf RadioButton_Kompresuj_Aktuale_Dane_i_Przenies.Checked = True Then

                    Module_JK_Funkcje.oo()

                ElseIf RadioButton_DuplikatyAtrybutow.Checked = True Then

                    Module_JK_Funkcje.oo()

                ElseIf RadioButton_Kasuj_DaneBinarne.Checked = True Then

                    JK_ProgressBar_w_Text1.Tekst = "Kasowanie danych binarnych 0 z " & pom_tab.Rows.Count
                    JK_ProgressBar_w_Text1.MaxValue = pom_tab.Rows.Count
                    JK_ProgressBar_w_Text1.Value = 0
                    JK_ProgressBar_w_Text1.Refresh()
                    My.Application.DoEvents()


                    Dim p As Integer = 0
                    For Each pomRow As DataRow In pom_tab.Rows
                        p += 1
                        JK_ProgressBar_w_Text1.Tekst = "Kasowanie danych binarnych " & p & " z " & pom_tab.Rows.Count & vbCrLf & pomRow("DAB_NazwaPliku")
                        JK_ProgressBar_w_Text1.Value = p
                        JK_ProgressBar_w_Text1.Refresh()

                        'kasowanie pliku binarnego
                        Form_Status_Dodaj_Opis("(" & p & " z " & pom_tab.Rows.Count & ") Kasowanie danych binarnych: " & pomRow("DAB_NazwaPliku"))
                        ' Each delete is saved right away. The inner Catch logs a failed row with
                        ' the "#P" prefix and moves on, so one bad row does not stop the rest.
                        Try
                            GenerujDokumenty.rDaneBinarne.Delete("DAB_DABID=" & pomRow("DAB_DABID"))
                            JK_OPT_Sesja.Save()
                        Catch ex As Exception
                            Form_Status_Dodaj_Opis("#PBłąd kasowania: " & ex.Message)
                        End Try

                        My.Application.DoEvents()

                    Next


                    JK_ProgressBar_w_Text1.Tekst = "Koniec kasowania danych binarnych " & p & " z " & pom_tab.Rows.Count
                    JK_ProgressBar_w_Text1.Value = JK_ProgressBar_w_Text1.MaxValue
                    JK_ProgressBar_w_Text1.Refresh()
                    My.Application.DoEvents()

                ElseIf RadioButton_Kopiuj_DaneBinarne.Checked = True Then


                    ' The export target comes from the label, not from the registry. With no
                    ' existing folder, only a warning is shown and nothing is exported.
                    If System.IO.Directory.Exists(Label_Sciezka_Do_Plikow_TylkoKopiuj.Text.Trim) = False Then

                        JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Jasny_Pomaranczowy, JK_Funkcje_Graficzne._Ikona.Ostrzezenie, "", "||Wskaż folder do eksportu!", "", JK_Funkcje_Graficzne._Button_Ikona.Masc, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1)

                    Else

                        JK_ProgressBar_w_Text1.Tekst = "Eksport danych do folderu 0 z " & pom_tab.Rows.Count
                        JK_ProgressBar_w_Text1.MaxValue = pom_tab.Rows.Count
                        JK_ProgressBar_w_Text1.Value = 0
                        JK_ProgressBar_w_Text1.Refresh()
                        My.Application.DoEvents()


                        Dim p As Integer = 0
                        For Each pomRow As DataRow In pom_tab.Rows
                            p += 1
                            JK_ProgressBar_w_Text1.Tekst = "Eksport danych do folderu " & p & " z " & pom_tab.Rows.Count & vbCrLf & pomRow("DAB_NazwaPliku")
                            JK_ProgressBar_w_Text1.Value = p
                            JK_ProgressBar_w_Text1.Refresh()

                            'eksport do folderu
                            Form_Status_Dodaj_Opis("(" & p & " z " & pom_tab.Rows.Count & ") Eksport danych do folderu: " & pomRow("DAB_NazwaPliku"))
                            ' Unlike the delete loop, this loop has no per-row Catch, so one
                            ' failed fetch or write ends the whole export through the outer
                            ' handler.
                            GenerujDokumenty.rDanabinarna = GenerujDokumenty.rDaneBinarne("DAB_DABID=" & pomRow("DAB_DABID"))
                            ' The label path is joined directly to the file name, so it must end
                            ' with a separator for the file to land inside that folder.
                            GenerujDokumenty.rDanabinarna.PobierzWartoscEx(Label_Sciezka_Do_Plikow_TylkoKopiuj.Text & pomRow("DAB_NazwaPliku"))
                            My.Application.DoEvents()

                        Next

                        JK_ProgressBar_w_Text1.Tekst = "Koniec eksportu danych do folderu " & p & " z " & pom_tab.Rows.Count
                        JK_ProgressBar_w_Text1.Value = JK_ProgressBar_w_Text1.MaxValue
                        JK_ProgressBar_w_Text1.Refresh()
                        My.Application.DoEvents()

                    End If


                End If

                Module_JK_Funkcje.oo()
            End If

        Catch ex As Exception
            ' The flag is raised on any uncaught error in any branch, so callers can tell that the
            ' run did not finish.
            GenerujDokumenty.GenerujDokumenty_BLAD = True

            ' The inner exception's message is preferred when there is one, because it usually
            ' carries the more specific cause.
            If IsNothing(ex.InnerException) = False Then
                Form_Status_Dodaj_Opis("#CBłąd konwersji pliku!" & vbCrLf & vbCrLf & ex.InnerException.Message)

            Else
                Form_Status_Dodaj_Opis("#CBłąd konwersji pliku!" & vbCrLf & vbCrLf & ex.Message)

            End If
        End Try

        ' Runs after both success and failure, so the session is closed and Form1 is reset however
        ' the Try ended.
        Wylogowanie(Nothing, False)
        Form1.PictureBox1.Image = Nothing
        Form1.PictureBox1.Refresh()
        Form1.TSL_Status.Text = "Zakończono konwersję."
        Module_Form_Status.Form_Status_Dodaj_Opis(Form1.TSL_Status.Text)
    End Sub
#End Region

#Region "Zdarzenia"
    Private Sub Button_Folder_Zapisu_Plikow_Click(sender As System.Object, e As System.EventArgs) Handles Button_Folder_Zapisu_Plikow.Click

        FolderBrowserDialog1.ShowNewFolderButton = True
        ' Opens the dialog at the folder stored under "Folder obrazów". The run later reads that
        ' same key as pom_path.
        FolderBrowserDialog1.SelectedPath = Module_JK_Funkcje.JK_LastChar(Rejestr_Odczytaj("Folder obrazów").ToString.Trim, "\")
        FolderBrowserDialog1.Description = "Wskaż folder eksportu danych binarnych"

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The registry and the label both get the chosen path, so the next run and the form
            ' show the same folder.
            Rejestr_Zapisz("Folder obrazów", Module_JK_Funkcje.JK_LastChar(FolderBrowserDialog1.SelectedPath, "\"))
            Label_Sciezka_Do_Plikow.Text = Module_JK_Funkcje.JK_LastChar(FolderBrowserDialog1.SelectedPath, "\")
        End If
    End Sub

    Private Sub JK_NumericUpDown1_LostFocus(sender As Object, e As System.EventArgs) Handles JK_NumericUpDown1.LostFocus
        ' Leaving the size field recalculates, passing True only when the export mode is active,
        ' the same flag the export radio button passes.
        odswiez(RadioButton_Kopiuj_DaneBinarne.Checked)
    End Sub

    Private Sub Button_Folder_Zapisu_Plikow_TylkoKopiuj_Click(sender As System.Object, e As System.EventArgs) Handles Button_Folder_Zapisu_Plikow_TylkoKopiuj.Click

        ' No SelectedPath is set here. Because FolderBrowserDialog1 is shared, the dialog opens at
        ' whatever path the last use left.
        FolderBrowserDialog1.ShowNewFolderButton = True
        FolderBrowserDialog1.Description = "Wskaż folder eksportu danych binarnych"

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' This key and label are separate from "Folder obrazów", so the export folder and the
            ' image folder can differ.
            Rejestr_Zapisz("Folder Plikow Tylko Kopiuj", Module_JK_Funkcje.JK_LastChar(FolderBrowserDialog1.SelectedPath, "\"))
            Label_Sciezka_Do_Plikow_TylkoKopiuj.Text = Module_JK_Funkcje.JK_LastChar(FolderBrowserDialog1.SelectedPath, "\")
        End If

    End Sub


    Private Sub RadioButton_Kopiuj_DaneBinarne_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_Kopiuj_DaneBinarne.CheckedChanged
        ' CheckedChanged also fires when a button is cleared, so the work is done only for the
        ' newly checked one.
        If RadioButton_Kopiuj_DaneBinarne.Checked = True Then
            Label3.Visible = False
            PictureBox1.Visible = False
            Label9.Visible = False
            TextBox_Dodaj_Przedrostek.Visible = False

            ' Only the export mode calls odswiez with True. Wykonaj is enabled only when odswiez
            ' returns a non-zero value.
            Button_Wykonaj.Enabled = Not odswiez(True) = 0

        End If
    End Sub

    Private Sub RadioButton_DuplikatyAtrybutow_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_DuplikatyAtrybutow.CheckedChanged
        If RadioButton_DuplikatyAtrybutow.Checked = True Then
            ' Modes that create no thumbnails hide the preview and prefix controls, which the
            ' thumbnail modes show again.
            Label3.Visible = False
            PictureBox1.Visible = False
            Label9.Visible = False
            TextBox_Dodaj_Przedrostek.Visible = False

            Button_Wykonaj.Enabled = Not odswiez(False) = 0

        End If
    End Sub

    Private Sub RadioButton_Kasuj_DaneBinarne_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_Kasuj_DaneBinarne.CheckedChanged
        If RadioButton_Kasuj_DaneBinarne.Checked = True Then
            Label3.Visible = False
            PictureBox1.Visible = False
            Label9.Visible = False
            TextBox_Dodaj_Przedrostek.Visible = False
            Button_Wykonaj.Enabled = Not odswiez(False) = 0

        End If
    End Sub

    Private Sub RadioButton_Kompresuj_Aktuale_Dane_i_Przenies_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_Kompresuj_Aktuale_Dane_i_Przenies.CheckedChanged
        If RadioButton_Kompresuj_Aktuale_Dane_i_Przenies.Checked = True Then
            ' The thumbnail modes show Label3, PictureBox1, Label9 and the prefix box, then set
            ' Wykonaj from odswiez(False) like the other non-export modes.
            Label3.Visible = True
            PictureBox1.Visible = True
            Label9.Visible = True
            TextBox_Dodaj_Przedrostek.Visible = True
            Button_Wykonaj.Enabled = Not odswiez(False) = 0
        End If

    End Sub

    Private Sub RadioButton_Kompresuj_Aktuale_Dane_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_Kompresuj_Aktuale_Dane.CheckedChanged
        If RadioButton_Kompresuj_Aktuale_Dane.Checked = True Then
            Label3.Visible = True
            PictureBox1.Visible = True
            Label9.Visible = True
            TextBox_Dodaj_Przedrostek.Visible = True
            Button_Wykonaj.Enabled = Not odswiez(False) = 0
        End If
    End Sub

    Private Sub RadioButton_Kompresuj_Nowy_Link_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_Kompresuj_Nowy_Link.CheckedChanged
        If RadioButton_Kompresuj_Nowy_Link.Checked = True Then
            Label3.Visible = True
            PictureBox1.Visible = True
            Label9.Visible = True
            TextBox_Dodaj_Przedrostek.Visible = True
            Button_Wykonaj.Enabled = Not odswiez(False) = 0
        End If
    End Sub

    Private Sub RadioButton_Kompresuj_Nowy_Atrybut_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_Kompresuj_Nowy_Atrybut.CheckedChanged
        If RadioButton_Kompresuj_Nowy_Atrybut.Checked = True Then
            Label3.Visible = True
            PictureBox1.Visible = True
            Label9.Visible = True
            TextBox_Dodaj_Przedrostek.Visible = True
            Button_Wykonaj.Enabled = Not odswiez(False) = 0
        End If
    End Sub


#End Region


End Class
