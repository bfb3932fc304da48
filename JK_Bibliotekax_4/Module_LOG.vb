Public Module Module_LOG

    ''' <summary>
    ''' Appends a dated line to the log file plik (default: LOG_date.txt) in the folder stored under
    ''' klucz_folderu (default: a LOG folder beside the program).
    ''' </summary>
    Public Sub LOG_Zapisz_do_LOGu(tekst As String, plik As String, klucz_folderu As String)
        Dim folder As String = Rejestr_Odczytaj(klucz_folderu).ToString.Trim
        If folder = "" Then folder = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LOG")
        If plik = "" Then plik = "LOG_" & Now.ToString("yyyyMMdd") & ".txt"
        IO.Directory.CreateDirectory(folder)
        IO.File.AppendAllText(IO.Path.Combine(folder, plik), Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & tekst & Environment.NewLine)
    End Sub
End Module
