' Stand-in for Optima's COM library OP_Twrb2Lib (shop stations, producers and brands), on the tables
' of stubs/optima.sql. See stubs/Optima.vb.
Imports System.Runtime.InteropServices
Imports CDNTwrb1
Imports OptimaStub

Namespace OptimaStub

    ''' <summary>A station, producer or brand: the columns (prefix)_Nazwa and (prefix)_Kod, its attachments.</summary>
    Public MustInherit Class ObiektNazwany
        Inherits Obiekt
        Friend MustOverride ReadOnly Property Przedrostek As String

        Public ReadOnly Property Nazwa As String
            Get
                Return Pole(Przedrostek & "_Nazwa")
            End Get
        End Property

        Public ReadOnly Property Kod As String
            Get
                Return Pole(Przedrostek & "_Kod")
            End Get
        End Property

        Public ReadOnly Property Zalaczniki As DaneBinarneLinki
            Get
                Return New DaneBinarneLinki With {.Sesja = Sesja, .Wlasciciel = Me}
            End Get
        End Property

        ''' <summary>Stations, producers and brands hold no attributes in this database.</summary>
        Public ReadOnly Property Atrybuty As TwrAtrybuty
            Get
                Throw New NotSupportedException(Me.GetType().Name & ": brak atrybutów w tej bazie.")
            End Get
        End Property
    End Class

    ''' <summary>A producer or a brand: its logo (prefix)_Logo.</summary>
    Public MustInherit Class ObiektZLogo
        Inherits ObiektNazwany

        Public WriteOnly Property Logo As Integer
            Set(value As Integer)
                Ustaw(Przedrostek & "_Logo", value)
            End Set
        End Property
    End Class
End Namespace

Namespace OP_Twrb2Lib

    <ProgId("CDN.eSklepStanowiska")>
    Public Class eSklepStanowiska
        Inherits Kolekcja(Of eSklepStanowisko)
    End Class

    Public Class eSklepStanowisko
        Inherits ObiektNazwany
        Friend Overrides ReadOnly Property Tabela As String = "eSklepStanowiska"
        Friend Overrides ReadOnly Property Klucz As String = "ESS_ESSId"
        Friend Overrides ReadOnly Property Przedrostek As String = "ESS"
    End Class

    <ProgId("CDN.Producenci")>
    Public Class Producenci
        Inherits Kolekcja(Of Producent)
    End Class

    Public Class Producent
        Inherits ObiektZLogo
        Friend Overrides ReadOnly Property Tabela As String = "Producenci"
        Friend Overrides ReadOnly Property Klucz As String = "Prd_PrdId"
        Friend Overrides ReadOnly Property Przedrostek As String = "Prd"
    End Class

    <ProgId("CDN.Marki")>
    Public Class Marki
        Inherits Kolekcja(Of Marka)
    End Class

    Public Class Marka
        Inherits ObiektZLogo
        Friend Overrides ReadOnly Property Tabela As String = "Marki"
        Friend Overrides ReadOnly Property Klucz As String = "Mrk_MrkId"
        Friend Overrides ReadOnly Property Przedrostek As String = "Mrk"
    End Class
End Namespace
