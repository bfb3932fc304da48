Imports System.Drawing.Imaging
Imports System.IO

Public Module JK_Funkcje_Graficzne
    Public Enum _Tlo
        Standard = 1
        Jasny_Pomaranczowy
    End Enum

    Public Enum _Ikona
        Uwaga = 16
        Blad = 20
        Ostrzezenie
    End Enum

    Public Enum _Button_Ikona
        Brak = 0
        OK = 1
        Masc
    End Enum

    Public Enum JK_Image_Resize_Typ_Pliku_Enum
        JPG
        PNG
    End Enum

    ''' <summary>
    ''' Reads the picture at sciezka and scales it by procent (0.95 = 5% smaller) until its encoding
    ''' in typ takes at most rozmiar bytes. Returns the picture decoded from that encoding.
    ''' </summary>
    Public Function JK_Image_Resize(rozmiar As Integer, procent As Double, sciezka As String, rozmiar_pliku As Integer, typ As JK_Image_Resize_Typ_Pliku_Enum) As Image
        Dim format As ImageFormat = If(typ = JK_Image_Resize_Typ_Pliku_Enum.PNG, ImageFormat.Png, ImageFormat.Jpeg)
        Dim dane As MemoryStream
        Using oryginal As Image = Image.FromFile(sciezka)
            Dim skala As Double = 1
            Do
                dane = New MemoryStream
                Using obraz As New Bitmap(oryginal, Math.Max(1, CInt(oryginal.Width * skala)), Math.Max(1, CInt(oryginal.Height * skala)))
                    obraz.Save(dane, format)
                End Using
                skala *= procent
            Loop While dane.Length > rozmiar AndAlso procent < 1 AndAlso oryginal.Width * skala >= 1 AndAlso oryginal.Height * skala >= 1
        End Using
        Return Image.FromStream(dane)
    End Function
End Module
