' Stand-in for Optima's COM library CDNTwrb1 (binary data, attributes, goods and their
' attachments), on the tables of stubs/optima.sql. See stubs/Optima.vb.
Imports System.IO
Imports System.Runtime.InteropServices
Imports OptimaStub

Namespace CDNTwrb1

    <ProgId("CDN.DaneBinarne")>
    Public Class DaneBinarne
        Inherits Kolekcja(Of DanaBinarna)

        Public Function AddNew() As DanaBinarna
            Return Dodaj()
        End Function

        ''' <summary>Deletes the row that the filter finds when the session is saved.</summary>
        Public Sub Delete(filtr As String)
            Sesja.Usun(Item(filtr))
        End Sub
    End Class

    Public Class DanaBinarna
        Inherits Obiekt
        Friend Overrides ReadOnly Property Tabela As String = "DaneBinarne"
        Friend Overrides ReadOnly Property Klucz As String = "DAB_DABId"

        Public ReadOnly Property ID As Integer
            Get
                Return Numer
            End Get
        End Property

        Public WriteOnly Property Nazwa As String
            Set(value As String)
                Ustaw("DAB_Nazwa", value)
            End Set
        End Property

        Public WriteOnly Property NazwaPliku As String
            Set(value As String)
                Ustaw("DAB_NazwaPliku", value)
            End Set
        End Property

        ''' <summary>Reads the file in as the stored value.</summary>
        Public Sub DodajPlik(sciezka As String)
            Dim bajty As Byte() = File.ReadAllBytes(sciezka)
            Ustaw("DAB_Wartosc", bajty)
            Ustaw("DAB_RozmiarWartosci", bajty.Length)
        End Sub

        ''' <summary>Writes the stored value out to the file.</summary>
        Public Sub PobierzWartoscEx(sciezka As String)
            File.WriteAllBytes(sciezka, Pole("DAB_Wartosc"))
        End Sub
    End Class

    <ProgId("CDN.DefAtrybuty")>
    Public Class DefAtrybuty
        Inherits Kolekcja(Of DefAtrybut)
    End Class

    Public Class DefAtrybut
        Inherits Obiekt
        Friend Overrides ReadOnly Property Tabela As String = "DefAtrybuty"
        Friend Overrides ReadOnly Property Klucz As String = "DeA_DeAId"

        Public ReadOnly Property ID As Integer
            Get
                Return Numer
            End Get
        End Property

        Public ReadOnly Property Format As Integer
            Get
                Return Pole("DeA_Format")
            End Get
        End Property
    End Class

    <ProgId("CDN.Towary")>
    Public Class Towary
        Inherits Kolekcja(Of Towar)
    End Class

    Public Class Towar
        Inherits Obiekt
        Friend Overrides ReadOnly Property Tabela As String = "Towary"
        Friend Overrides ReadOnly Property Klucz As String = "Twr_TwrId"

        Public ReadOnly Property Akronim As String
            Get
                Return Pole("Twr_Kod")
            End Get
        End Property

        Public ReadOnly Property Atrybuty As TwrAtrybuty
            Get
                Return New TwrAtrybuty With {.Sesja = Sesja, .Wlasciciel = Me, .KolumnaWlasciciela = "TwA_TwrId"}
            End Get
        End Property

        Public ReadOnly Property Zalaczniki As DaneBinarneLinki
            Get
                Return New DaneBinarneLinki With {.Sesja = Sesja, .Wlasciciel = Me}
            End Get
        End Property
    End Class

    ''' <summary>The attributes of one goods item.</summary>
    Public Class TwrAtrybuty
        Inherits Kolekcja(Of TwrAtrybut)

        Public Function AddNew() As TwrAtrybut
            Return Dodaj()
        End Function
    End Class

    Public Class TwrAtrybut
        Inherits Obiekt
        Friend Overrides ReadOnly Property Tabela As String = "TwrAtrybuty"
        Friend Overrides ReadOnly Property Klucz As String = "TwA_TwAId"

        Public WriteOnly Property DefAtrybut As DefAtrybut
            Set(value As DefAtrybut)
                Ustaw("TwA_DeAId", value.ID)
            End Set
        End Property

        Public WriteOnly Property DABID As Integer
            Set(value As Integer)
                Ustaw("TwA_DABID", value)
            End Set
        End Property
    End Class

    ''' <summary>The attachments of one owner (goods item, shop station, producer or brand).</summary>
    Public Class DaneBinarneLinki
        Inherits Kolekcja(Of DaneBinarneLink)

        Public Function AddNew() As DaneBinarneLink
            Dim link As DaneBinarneLink = Dodaj()
            link.Ustaw("DBL_ObiTyp", Wlasciciel.Tabela)
            link.Ustaw("DBL_ObiId", Wlasciciel.Numer)
            Return link
        End Function
    End Class

    Public Class DaneBinarneLink
        Inherits Obiekt
        Friend Overrides ReadOnly Property Tabela As String = "DaneBinarneLinki"
        Friend Overrides ReadOnly Property Klucz As String = "DBL_DBLId"

        Public WriteOnly Property WBazie As Integer
            Set(value As Integer)
                Ustaw("DBL_WBazie", value)
            End Set
        End Property

        Public WriteOnly Property Typ As Integer
            Set(value As Integer)
                Ustaw("DBL_Typ", value)
            End Set
        End Property

        Public WriteOnly Property FileMode As Integer
            Set(value As Integer)
                Ustaw("DBL_FileMode", value)
            End Set
        End Property

        Public WriteOnly Property NazwaPliku As String
            Set(value As String)
                Ustaw("DBL_NazwaPliku", value)
            End Set
        End Property

        Public WriteOnly Property Sciezka As String
            Set(value As String)
                Ustaw("DBL_Sciezka", value)
            End Set
        End Property

        Public WriteOnly Property DABID As Integer
            Set(value As Integer)
                Ustaw("DBL_DABID", value)
            End Set
        End Property
    End Class

    Public Class TwrGrupyAtrybuty
    End Class
End Namespace
