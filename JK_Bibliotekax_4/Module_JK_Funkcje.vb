Public Module Module_JK_Funkcje

    ''' <summary>
    ''' Appends znak unless tekst is empty or already ends with it. "\" asks for a folder separator,
    ''' so the system's own separator is used.
    ''' </summary>
    Public Function JK_LastChar(tekst As String, znak As String) As String
        If znak = "\" Then znak = IO.Path.DirectorySeparatorChar
        If tekst = "" OrElse tekst.EndsWith(znak) Then Return tekst
        Return tekst & znak
    End Function

    ''' <summary>domyslna when the value is Nothing, DBNull or empty, else the value.</summary>
    Public Function JK_Nothing(wartosc As Object, domyslna As Object) As Object
        If wartosc Is Nothing OrElse IsDBNull(wartosc) OrElse wartosc.ToString = "" Then Return domyslna
        Return wartosc
    End Function

    ''' <summary>Encodes the text with the key, so that it is hidden from a reader.</summary>
    Public Function JK_Kr(tekst As String, koduj As Boolean, klucz As String) As String
        Dim bajty As Byte() = Text.Encoding.UTF8.GetBytes(tekst)
        Dim bajty_klucza As Byte() = Text.Encoding.UTF8.GetBytes(klucz & "JK")
        For i As Integer = 0 To bajty.Length - 1
            bajty(i) = bajty(i) Xor bajty_klucza(i Mod bajty_klucza.Length) Xor CByte(i And &HFF)
        Next
        Return Convert.ToBase64String(bajty)
    End Function

    ''' <summary>Lets the window repaint.</summary>
    Public Sub oo()
        Application.DoEvents()
    End Sub
End Module
