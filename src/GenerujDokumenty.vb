' Converts the image files listed in a table of rows inside a Comarch Optima session, either
' replacing photos or adding thumbnails. After a successful login it reads the settings from the
' registry into public module fields and loads the attribute definition, then walks the rows,
' skipping entries with no file name or a .PDF extension. The radio button on Form1 decides which
' helper handles each row, and the progress bar and label advance per row. Any exception stops the
' loop, sets the error flag and logs a message, and logout and UI reset run afterwards in every
' case.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms.MenuStrip

Imports JK_Bibliotekax_4.JK_Bibliotekax_4
Imports JK_Bibliotekax_4.JK_Rejestry
Imports JK_Bibliotekax_4.JK_Cursor
Imports JK_Bibliotekax_4.JK_Module_Optima
Imports JK_Bibliotekax_4.JK_Konfiguracja
Imports JK_Bibliotekax_4.Module_JK_List
Imports JK_Bibliotekax_4.Form_Question
Imports JK_Bibliotekax_4.Module_Form_Status
Imports JK_Bibliotekax_4.Module_Form_About
Imports JK_Bibliotekax_4.Module_Funkcje_MAIL
Imports JK_Bibliotekax_4.Module_JK_BAZA
Imports JK_Bibliotekax_4.Module_JK_Funkcje
Imports System.Data
Imports System.Data.SqlClient.SqlDataAdapter


Imports System.Drawing.Image

Imports System.Net.Mail


Module GenerujDokumenty
    ''' <summary>
    ''' Set to True when processing throws; nothing here resets it to False.
    ''' </summary>
    Public GenerujDokumenty_BLAD As Boolean = False

    Private Application As CDNBase.Application = Nothing
    Public sesja2 As CDNBase.AdoSession
    Public Towary As CDNTwrb1.Towary
    Public TwrGrupyAtrybuty As CDNTwrb1.TwrGrupyAtrybuty
    Public eSklepStanowiska As OP_Twrb2Lib.eSklepStanowiska
    Public Marki As OP_Twrb2Lib.Marki
    Public Producenci As OP_Twrb2Lib.Producenci
    Public info_ikona As String
    Public pom_path As String
    Public _typ As String
    Public pom_rozm As Integer
    Public pom_procent As Double
    Public nowy_ATR As String

    Public rDaneBinarne As CDNTwrb1.DaneBinarne
    Public rDanabinarna As CDNTwrb1.DanaBinarna
    Public _ATR1 As CDNTwrb1.DefAtrybut
    Public Danabinarna1 As CDNTwrb1.DanaBinarna
    Public DaneBinarne As CDNTwrb1.DaneBinarne
    Public Atrybut1 As CDNTwrb1.TwrAtrybut

    Public Sub Generuj_Dokumenty(ByVal pom_tab As DataTable)

        Try
            'logowanie do Comarch Optima
            Dim Sch As String = "KB;HA"

            ' Rows are processed only when login succeeds; otherwise execution falls through to
            ' the logout and UI reset.
            If JK_CDN_Logowanie_OPT(Sch, Nothing, New CDNBase.Application, JK_OPT_Login, False, Nothing, False) = True Then

                JK_OPT_Sesja = JK_OPT_Login.CreateSession

                Dim dr As DataRow

                rDaneBinarne = JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")

                'pobranie parametry z rejestra
                pom_path = JK_LastChar(Rejestr_Odczytaj("Folder obrazów", False).ToString.Trim, "\")
                _typ = Rejestr_Odczytaj("Typ pliku <jpg/png>", False).ToString.Trim.ToUpper
                pom_rozm = Rejestr_Odczytaj("Zmniejszaj do rozmiaru <190000>", False)
                ' Converts a percentage into a multiplier, for example 20 becomes 1 - 20/100 =
                ' 0.8.
                pom_procent = 1 - Rejestr_Odczytaj("Zmniejszaj o procent", False) / 100
                nowy_ATR = Rejestr_Odczytaj("Kod nowego atrybutu (Ikony)", False).ToString.Trim

                rDaneBinarne = JK_OPT_Sesja.CreateObject("CDN.DaneBinarne")

                ' Loads the type 1 attribute definition whose code matches the upper-cased
                ' registry value.
                _ATR1 = JK_OPT_Sesja.CreateObject("CDN.DefAtrybuty", "DeA_Typ=1 and DeA_Kod='" + nowy_ATR.ToString.Trim.ToUpper + "'")

                For Each dr In pom_tab.Rows
                    ' Appending "" turns a DBNull name into an empty string. With no dot, InStrRev
                    ' returns 0, Math.Max raises it to 1, and the whole name is compared; for
                    ' "a.pdf" the position is 2, giving ".pdf".
                    If (dr("DAB_NazwaPliku") & "").ToString.Trim = "" OrElse Mid(dr("DAB_NazwaPliku"), Math.Max(InStrRev(dr("DAB_NazwaPliku"), "."), 1)).ToUpper = ".PDF" Then
                        Form_Status_Dodaj_Opis("Pomijam plik " & pom_path & dr("DAB_NazwaPliku"), False, "", False, False)
                    Else

                        If Form1.RadioButton_Zamien.Checked = True Then
                            ZmienFoto_Module.ZmienFoto(dr)
                        Else
                            DodajMiniatury_Module.DodajMiniatury(dr)
                        End If


                    End If

                    ' Skipped rows also advance the progress count.
                    Form1.progressBar1.Value = Form1.progressBar1.Value + 1
                    Form1.Label3.Text = "Przetworzono " & Form1.progressBar1.Value & " z " & Form1.progressBar1.Maximum

                Next
            End If

        Catch ex As Exception
            GenerujDokumenty_BLAD = True
            ' The inner exception's message is preferred when one exists, because it is usually
            ' the more specific cause.
            If IsNothing(ex.InnerException) = False Then
                Form_Status_Dodaj_Opis("#CBłąd konwersji pliku!" & vbCrLf & vbCrLf & ex.InnerException.Message, False, "", False, False)
            Else
                Form_Status_Dodaj_Opis("#CBłąd konwersji pliku!" & vbCrLf & vbCrLf & ex.Message, False, "", False, False)
            End If

        End Try

        ' Runs after success, after failure, and when login was refused.
        Wylogowanie(Nothing, False)

        Form1.PictureBox1.Image = Nothing
        Form1.PictureBox1.Refresh()
        Form1.TSL_Status.Text = "Zakończono konwersję."
        Form_Status_Dodaj_Opis(Form1.TSL_Status.Text, False, "", False, False)
    End Sub
End Module
