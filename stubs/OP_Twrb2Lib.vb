' Stand-in for Optima's COM library OP_Twrb2Lib (shop stations, producers and brands), on the tables
' of stubs/optima.sql. See stubs/Optima.vb.
Imports System.Runtime.InteropServices
Imports CDNTwrb1
Imports OptimaStub

Namespace OP_Twrb2Lib

    ''' <summary>Stations, producers and brands hold no attributes in this database.</summary>
    Public MustInherit Class KolekcjaBezAtrybutow(Of T As {Obiekt, New})
        Inherits Kolekcja(Of T)

        Public ReadOnly Property Atrybuty As TwrAtrybuty
            Get
                Throw New NotSupportedException(GetType(T).Name & ": brak atrybutów w tej bazie.")
            End Get
        End Property
    End Class

    <ProgId("CDN.eSklepStanowiska")>
    Public Class eSklepStanowiska
        Inherits KolekcjaBezAtrybutow(Of eSklepStanowisko)

        ''' <summary>The attachments of the station last taken with Item.</summary>
        Public ReadOnly Property Zalaczniki As DaneBinarneLinki
            Get
                Return New DaneBinarneLinki With {.Sesja = Sesja, .Wlasciciel = Ostatni}
            End Get
        End Property
    End Class

    Public Class eSklepStanowisko
        Inherits Obiekt
        Friend Overrides ReadOnly Property Tabela As String = "eSklepStanowiska"
        Friend Overrides ReadOnly Property Klucz As String = "ESS_ESSId"

        Public ReadOnly Property Nazwa As String
            Get
                Return Pole("ESS_Nazwa")
            End Get
        End Property

        Public ReadOnly Property Kod As String
            Get
                Return Pole("ESS_Kod")
            End Get
        End Property
    End Class

    <ProgId("CDN.Producenci")>
    Public Class Producenci
        Inherits KolekcjaBezAtrybutow(Of Producent)
    End Class

    Public Class Producent
        Inherits Obiekt
        Friend Overrides ReadOnly Property Tabela As String = "Producenci"
        Friend Overrides ReadOnly Property Klucz As String = "Prd_PrdId"

        Public ReadOnly Property Nazwa As String
            Get
                Return Pole("Prd_Nazwa")
            End Get
        End Property

        Public ReadOnly Property Kod As String
            Get
                Return Pole("Prd_Kod")
            End Get
        End Property

        Public WriteOnly Property Logo As Integer
            Set(value As Integer)
                Ustaw("Prd_Logo", value)
            End Set
        End Property

        Public ReadOnly Property Zalaczniki As DaneBinarneLinki
            Get
                Return New DaneBinarneLinki With {.Sesja = Sesja, .Wlasciciel = Me}
            End Get
        End Property
    End Class

    <ProgId("CDN.Marki")>
    Public Class Marki
        Inherits KolekcjaBezAtrybutow(Of Marka)
    End Class

    Public Class Marka
        Inherits Obiekt
        Friend Overrides ReadOnly Property Tabela As String = "Marki"
        Friend Overrides ReadOnly Property Klucz As String = "Mrk_MrkId"

        Public ReadOnly Property Nazwa As String
            Get
                Return Pole("Mrk_Nazwa")
            End Get
        End Property

        Public ReadOnly Property Kod As String
            Get
                Return Pole("Mrk_Kod")
            End Get
        End Property

        Public WriteOnly Property Logo As Integer
            Set(value As Integer)
                Ustaw("Mrk_Logo", value)
            End Set
        End Property

        Public ReadOnly Property Zalaczniki As DaneBinarneLinki
            Get
                Return New DaneBinarneLinki With {.Sesja = Sesja, .Wlasciciel = Me}
            End Get
        End Property
    End Class
End Namespace
