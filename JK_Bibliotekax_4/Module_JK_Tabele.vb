Imports Npgsql

Public Module Module_JK_Tabele
    ''' <summary>The "Optima" connection that Ustal_Connection opens.</summary>
    Friend Polaczenie As NpgsqlConnection

    ''' <summary>SELECT kolumny FROM tabela [WHERE warunek] [ORDER BY sortowanie].</summary>
    Public Function Tabela_Select(kolumny As String, tabela As String, warunek As String, Optional sortowanie As String = "", Optional b As Boolean = False, Optional i As Integer = 0) As DataTable
        ' The query is plain string concatenation, so callers pass ready SQL fragments with their
        ' own quoting.
        Dim sql As String = "SELECT " & kolumny & " FROM " & tabela
        ' A blank or whitespace-only condition or sort leaves that clause out.
        If warunek.Trim <> "" Then sql &= " WHERE " & warunek
        If sortowanie.Trim <> "" Then sql &= " ORDER BY " & sortowanie
        Dim tab As New DataTable
        Try
            ' Runs on the shared Polaczenie that Ustal_Connection opens.
            Using adapter As New NpgsqlDataAdapter(sql, Polaczenie)
                adapter.Fill(tab)
            End Using
        Catch ex As Exception
            ' The error is reported through the configured channels and then rethrown unchanged,
            ' so the caller still sees the failure.
            Zglos_Blad(sql, ex)
            Throw
        End Try
        Return tab
    End Function

    Public Function Tabela_WykonajPolecenie(sql As String, Optional b As Boolean = False, Optional i As Integer = 0) As Integer
        Try
            Using polecenie As New NpgsqlCommand(sql, Polaczenie)
                ' The result is the count of affected rows, as ExecuteNonQuery reports it.
                Return polecenie.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Zglos_Blad(sql, ex)
            Throw
        End Try
    End Function

    Private Sub Zglos_Blad(sql As String, ex As Exception)
        Dim tekst As String = "Błąd SQL: " & ex.Message & " (" & sql & ")"
        ' Each flag is checked on its own, so any combination works. With none set, the error is
        ' only rethrown.
        If _Bledy_Do_Logu Then LOG_Zapisz_do_LOGu(tekst, "", "Ścieżka do plików LOG")
        If _Bledy_Do_Statusu Then Form_Status_Dodaj_Opis("#C" & tekst)
        If _Bledy_Do_Komunikatu Then JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Standard, JK_Funkcje_Graficzne._Ikona.Blad, "Błąd", tekst, "", JK_Funkcje_Graficzne._Button_Ikona.OK, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1)
    End Sub
End Module
