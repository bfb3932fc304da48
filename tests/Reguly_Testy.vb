Imports System.IO
Imports JK_Bibliotekax_4
Imports JK_Bibliotekax_4.JK_Funkcje_Graficzne

''' <summary>The rules that the jobs rest on.</summary>
Public Class Reguly_Testy

    ''' <summary>
    ''' The first block checks that the result fits the target, keeps the requested format, and that
    ''' the same picture 1/0.95 times larger would not fit. Together these show that shrinking stops
    ''' at the first size that fits. The second call, with ten times the target, must leave the
    ''' 300-pixel width as it is.
    ''' </summary>
    <Theory>
    <InlineData(JK_Image_Resize_Typ_Pliku_Enum.PNG, 190000)>
    <InlineData(JK_Image_Resize_Typ_Pliku_Enum.JPG, 20000)>
    Public Sub Zmniejszanie_konczy_sie_na_docelowym_rozmiarze(typ As JK_Image_Resize_Typ_Pliku_Enum, rozmiar As Integer)
        Dim plik = Path.GetTempFileName()
        File.WriteAllBytes(plik, Obraz(300, 250))
        Dim format = If(typ = JK_Image_Resize_Typ_Pliku_Enum.PNG, Imaging.ImageFormat.Png, Imaging.ImageFormat.Jpeg)
        Using obraz = JK_Image_Resize(rozmiar, 0.95, plik, 0, typ), dane As New MemoryStream
            obraz.Save(dane, format)
            Assert.InRange(dane.Length, 1, rozmiar)
            Assert.Equal(format.Guid, obraz.RawFormat.Guid)
            ' One step less would not have fitted.
            Using oryginal = Image.FromFile(plik), wiekszy As New Bitmap(oryginal, CInt(obraz.Width / 0.95), CInt(obraz.Height / 0.95)), dane2 As New MemoryStream
                wiekszy.Save(dane2, format)
                Assert.True(dane2.Length > rozmiar)
            End Using
        End Using
        ' A picture that fits already keeps its size.
        Using obraz = JK_Image_Resize(rozmiar * 10, 0.95, plik, 0, typ)
            Assert.Equal(300, obraz.Width)
        End Using
    End Sub

    <Fact>
    Public Sub Rejestr_domyslne_i_zapisane_wartosci()
        ' A fresh GUID in the name ensures that no value is stored yet and that no earlier test
        ' affects this one.
        Dim nazwa = "Parametr testu " & Guid.NewGuid().ToString
        Assert.Equal("", Rejestr_Odczytaj(nazwa))
        ' Once the parameter is defined, its default "7" is what a read returns until a value is
        ' saved.
        MyApp_Par_Dodatkowe.AddNew(nazwa, "7", "", Nothing, Nothing)
        Assert.Equal("7", Rejestr_Odczytaj(nazwa))
        Rejestr_Zapisz(nazwa, 8)
        Assert.Equal("8", Rejestr_Odczytaj(nazwa))
        ' DopiszJakNieMa keeps a stored value and stores its default only where there is none.
        Assert.Equal("8", Rejestr_Odczytaj_DopiszJakNieMa(nazwa, "9"))
        ' The name with " 2" has no stored value, so the default is returned and also saved, as
        ' the next read shows.
        Assert.Equal("9", Rejestr_Odczytaj_DopiszJakNieMa(nazwa & " 2", "9"))
        Assert.Equal("9", Rejestr_Odczytaj(nazwa & " 2"))
    End Sub
End Class
