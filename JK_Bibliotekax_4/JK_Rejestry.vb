Imports Microsoft.Win32

''' <summary>
''' The program's parameters, stored under HKCU\Software\JK\(program's name); without a program (a
''' test runner's domain) under the library's name.
''' </summary>
Public Module JK_Rejestry

    Private Function Klucz() As RegistryKey
        Dim program As Reflection.Assembly = If(Reflection.Assembly.GetEntryAssembly(), GetType(JK_Rejestry).Assembly)
        Return Registry.CurrentUser.CreateSubKey("Software\JK\" & program.GetName().Name)
    End Function

    ''' <summary>The stored value; when none, the default registered with AddNew, else "".</summary>
    Public Function Rejestr_Odczytaj(nazwa As String, Optional globalny As Boolean = False) As Object
        Using k = Klucz()
            Dim wartosc As Object = k.GetValue(nazwa)
            If wartosc IsNot Nothing Then Return wartosc.ToString
        End Using
        Dim par As Parametr_Dodatkowy = MyApp_Par_Dodatkowe.Znajdz(nazwa)
        Return If(par Is Nothing, "", par.Domyslna)
    End Function

    Public Sub Rejestr_Zapisz(nazwa As String, wartosc As Object, Optional globalny As Boolean = False)
        Using k = Klucz()
            k.SetValue(nazwa, wartosc.ToString)
        End Using
    End Sub

    ''' <summary>Stores domyslna when nothing is stored yet, and returns the stored value.</summary>
    Public Function Rejestr_Odczytaj_DopiszJakNieMa(nazwa As String, domyslna As Object) As Object
        Using k = Klucz()
            If k.GetValue(nazwa) Is Nothing Then k.SetValue(nazwa, domyslna.ToString)
            Return k.GetValue(nazwa).ToString
        End Using
    End Function
End Module
