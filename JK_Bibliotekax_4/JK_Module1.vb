Imports System.Configuration
Imports Npgsql

Public Module JK_Module1
    ''' <summary>The program's parameters: shown in the options panel, defaults of JK_Rejestry.</summary>
    Public MyApp_Par_Dodatkowe As New Parametry_Dodatkowe

    ''' <summary>Where Tabela_Select and Tabela_WykonajPolecenie report an SQL error.</summary>
    Public _Bledy_Do_Logu As Boolean
    Public _Bledy_Do_Statusu As Boolean
    Public _Bledy_Do_Komunikatu As Boolean
    Public _Wspolpraca_Z_Optima As Boolean
    Public _Sprawdzac_Wersje As Boolean

    ''' <summary>
    ''' Opens the "Optima" connection once. form.Tag is True when it is open, else the error is
    ''' shown and form.Tag is False.
    ''' </summary>
    Public Sub Ustal_Connection(form As Form, moduly As String, pokaz_blad As Boolean)
        Try
            If Polaczenie Is Nothing Then
                Dim pol As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Optima").ConnectionString)
                pol.Open()
                Polaczenie = pol
            End If
            form.Tag = True
        Catch ex As Exception
            If pokaz_blad Then JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Standard, JK_Funkcje_Graficzne._Ikona.Blad, "Błąd", "Brak połączenia z bazą danych!||" & ex.Message, "", JK_Funkcje_Graficzne._Button_Ikona.OK, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1)
            form.Tag = False
        End Try
    End Sub
End Module

Public Class Parametr_Dodatkowy
    Public Nazwa As String
    Public Domyslna As String
    Public Opis As String
    Public Dozwolone As String()
End Class

Public Class Parametry_Dodatkowe
    Inherits List(Of Parametr_Dodatkowy)

    ''' <summary>Registers a parameter, its default and its allowed values (Nothing: any).</summary>
    Public Sub AddNew(nazwa As String, domyslna As String, opis As String, dozwolone As String(), grupa As Object)
        RemoveAll(Function(p) p.Nazwa = nazwa)
        Add(New Parametr_Dodatkowy With {.Nazwa = nazwa, .Domyslna = domyslna, .Opis = opis, .Dozwolone = dozwolone})
    End Sub

    Public Function Znajdz(nazwa As String) As Parametr_Dodatkowy
        Return Find(Function(p) p.Nazwa = nazwa)
    End Function
End Class
