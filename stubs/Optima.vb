' Stand-in for Optima (the ERP program that this tool works on), which can't be had here: its COM
' business objects CDNBase, CDNTwrb1 and OP_Twrb2Lib with the members that the program calls, backed
' by the PostgreSQL database (stubs/optima.sql) that stands in for Optima's company database. It reads
' the same "Optima" connection string as the program.
Imports System.Configuration
Imports System.Runtime.InteropServices
Imports Npgsql

Namespace OptimaStub

    ''' <summary>Opens connections to the company database and loads rows of its tables.</summary>
    Public Module Baza
        Friend Function Polacz() As NpgsqlConnection
            Dim pol As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Optima").ConnectionString)
            pol.Open()
            Return pol
        End Function

        Friend Function Wczytaj(sql As String, ParamArray wartosci() As Object) As DataTable
            Using pol = Polacz(), pol_cmd = Polecenie(pol, sql, wartosci)
                Dim tab As New DataTable
                tab.Load(pol_cmd.ExecuteReader())
                Return tab
            End Using
        End Function

        ''' <summary>A command whose @p0, @p1, ... take the values in that order.</summary>
        Friend Function Polecenie(pol As NpgsqlConnection, sql As String, wartosci() As Object) As NpgsqlCommand
            Dim pol_cmd As New NpgsqlCommand(sql, pol)
            For i As Integer = 0 To wartosci.Length - 1
                pol_cmd.Parameters.AddWithValue("p" & i, If(wartosci(i), DBNull.Value))
            Next
            Return pol_cmd
        End Function
    End Module

    ''' <summary>A row of one table of the company database, changed through its session.</summary>
    Public MustInherit Class Obiekt
        Friend Sesja As CDNBase.AdoSession
        Friend ReadOnly Pola As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Friend ReadOnly Zmienione As New List(Of String)
        Friend MustOverride ReadOnly Property Tabela As String
        Friend MustOverride ReadOnly Property Klucz As String

        Friend ReadOnly Property Numer As Integer
            Get
                Return Pole(Klucz)
            End Get
        End Property

        Friend Function Pole(kolumna As String) As Object
            Dim wartosc As Object = Nothing
            If Pola.TryGetValue(kolumna, wartosc) AndAlso Not IsDBNull(wartosc) Then Return wartosc
            Return Nothing
        End Function

        Friend Sub Ustaw(kolumna As String, wartosc As Object)
            Pola(kolumna) = wartosc
            If Not Zmienione.Contains(kolumna) Then Zmienione.Add(kolumna)
            If Sesja IsNot Nothing Then Sesja.Zmien(Me)
        End Sub
    End Class

    ''' <summary>The rows of one table, or of one owner's rows in it.</summary>
    Public MustInherit Class Kolekcja
        Friend Sesja As CDNBase.AdoSession
        Friend MustOverride Function Znajdz(filtr As String) As Obiekt
    End Class

    Public MustInherit Class Kolekcja(Of T As {Obiekt, New})
        Inherits Kolekcja
        Friend Wlasciciel As Obiekt
        ''' <summary>The owner's key column when the rows belong to Wlasciciel.</summary>
        Friend KolumnaWlasciciela As String = ""

        ''' <summary>The row that the filter (given SQL) finds; throws when there is none.</summary>
        Default Public ReadOnly Property Item(filtr As String) As T
            Get
                Dim obiekt As T = Znajdz(filtr)
                If obiekt Is Nothing Then Throw New KeyNotFoundException("Nie znaleziono obiektu: " & filtr)
                Return obiekt
            End Get
        End Property

        Friend Overrides Function Znajdz(filtr As String) As Obiekt
            Dim obiekt As New T With {.Sesja = Sesja}
            Dim tab As DataTable
            If KolumnaWlasciciela = "" Then
                tab = Baza.Wczytaj("SELECT * FROM cdn." & obiekt.Tabela & " WHERE " & filtr)
            Else
                tab = Baza.Wczytaj("SELECT * FROM cdn." & obiekt.Tabela & " WHERE " & KolumnaWlasciciela & " = @p0 AND (" & filtr & ")", Wlasciciel.Numer)
            End If
            If tab.Rows.Count = 0 Then Return Nothing
            For Each kol As DataColumn In tab.Columns
                obiekt.Pola(kol.ColumnName) = tab.Rows(0)(kol)
            Next
            Return obiekt
        End Function

        Friend Function Dodaj() As T
            Dim obiekt As New T With {.Sesja = Sesja}
            Sesja.Zmien(obiekt)
            If KolumnaWlasciciela <> "" Then obiekt.Ustaw(KolumnaWlasciciela, Wlasciciel.Numer)
            Return obiekt
        End Function
    End Class
End Namespace

Namespace CDNBase

    Public Class Application
        ''' <summary>Signs the operator in: succeeds when the company database answers.</summary>
        Public Function Login(operat As String, haslo As String) As Login
            OptimaStub.Baza.Polacz().Dispose()
            Return New Login
        End Function
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Login
        Public Function CreateSession() As AdoSession
            Return New AdoSession
        End Function
    End Class

    ''' <summary>Collects the changes made through its objects and writes them all with Save.</summary>
    Public Class AdoSession
        Private ReadOnly Zmiany As New List(Of OptimaStub.Obiekt)
        Private ReadOnly Usuniete As New List(Of OptimaStub.Obiekt)

        Friend Sub Zmien(obiekt As OptimaStub.Obiekt)
            If Not Zmiany.Contains(obiekt) Then Zmiany.Add(obiekt)
        End Sub

        Friend Sub Usun(obiekt As OptimaStub.Obiekt)
            Usuniete.Add(obiekt)
        End Sub

        ''' <summary>
        ''' A new collection of the class whose ProgId is progId, or with a filter the one item of it
        ''' that the filter finds (Nothing when none).
        ''' </summary>
        Public Function CreateObject(progId As String, Optional filtr As Object = Nothing) As Object
            Dim typ As Type = GetType(AdoSession).Assembly.GetTypes().First(
                Function(t) t.GetCustomAttributes(GetType(ProgIdAttribute), False).Cast(Of ProgIdAttribute)().Any(Function(a) a.Value = progId))
            Dim kolekcja As OptimaStub.Kolekcja = Activator.CreateInstance(typ)
            kolekcja.Sesja = Me
            If filtr Is Nothing Then Return kolekcja
            Return kolekcja.Znajdz(filtr)
        End Function

        ''' <summary>Writes new rows (giving them their ID), changed fields and deletions.</summary>
        Public Sub Save()
            Using pol = OptimaStub.Baza.Polacz(), trans = pol.BeginTransaction()
                For Each obiekt In Zmiany
                    Dim wartosci = obiekt.Zmienione.Select(Function(k) obiekt.Pola(k)).ToArray()
                    Dim sql As String
                    If obiekt.Pola.ContainsKey(obiekt.Klucz) Then
                        sql = "UPDATE cdn." & obiekt.Tabela & " SET " & String.Join(", ", obiekt.Zmienione.Select(Function(k, i) k & " = @p" & i)) &
                              " WHERE " & obiekt.Klucz & " = @p" & wartosci.Length
                        If wartosci.Length > 0 Then OptimaStub.Baza.Polecenie(pol, sql, wartosci.Concat({obiekt.Numer}).ToArray()).ExecuteNonQuery()
                    Else
                        sql = "INSERT INTO cdn." & obiekt.Tabela & " (" & String.Join(", ", obiekt.Zmienione) & ") VALUES (" &
                              String.Join(", ", obiekt.Zmienione.Select(Function(k, i) "@p" & i)) & ") RETURNING " & obiekt.Klucz
                        obiekt.Pola(obiekt.Klucz) = OptimaStub.Baza.Polecenie(pol, sql, wartosci).ExecuteScalar()
                    End If
                    obiekt.Zmienione.Clear()
                Next
                For Each obiekt In Usuniete
                    OptimaStub.Baza.Polecenie(pol, "DELETE FROM cdn." & obiekt.Tabela & " WHERE " & obiekt.Klucz & " = @p0", {obiekt.Numer}).ExecuteNonQuery()
                Next
                trans.Commit()
            End Using
            Zmiany.Clear()
            Usuniete.Clear()
        End Sub
    End Class
End Namespace
