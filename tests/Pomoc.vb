Imports System.IO
Imports System.Threading
Imports JK_Bibliotekax_4
Imports JK_Konwerter_FOTO
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>What the tests share: the window thread, the database rows, pictures and answers.</summary>
Public Module Pomoc
    ''' <summary>
    ''' Control created on the window thread. Its handle is what Invoke posts to, and it is made
    ''' once for the whole test run.
    ''' </summary>
    Private Kontrolka As Control
    ''' <summary>
    ''' One connection, opened on first use and kept open across tests.
    ''' </summary>
    Private Polaczenie As NpgsqlConnection
    ''' <summary>
    ''' Deleted and recreated by each Okno_Glowne and stored as the image-folder setting.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "jkfoto-testy") & Path.DirectorySeparatorChar

    ''' <summary>Runs the test's code on the one window thread that holds the program's windows.</summary>
    Public Sub Na_Watku_Okien(akcja As Action)
        ' The window thread is started only once. Later calls reuse it, so every form of the
        ' program lives on the same thread.
        If Kontrolka Is Nothing Then
            Dim gotowe As New ManualResetEvent(False)
            Dim watek As New Thread(Sub()
                                        Kontrolka = New Control
                                        ' Reading Handle forces the window handle to exist before
                                        ' the event is set. Invoke fails on a control that has no
                                        ' handle.
                                        Dim uchwyt = Kontrolka.Handle
                                        gotowe.Set()
                                        ' The message loop keeps the thread alive and runs the
                                        ' forms' events and timers between tests.
                                        Application.Run()
                                    End Sub) With {.IsBackground = True}
            ' Windows Forms needs a single-threaded apartment.
            watek.SetApartmentState(ApartmentState.STA)
            watek.Start()
            gotowe.WaitOne()
        End If
        Dim blad As Exception = Nothing
        ' Invoke waits until akcja has finished. The exception is caught on the window thread and
        ' rethrown here with its original stack trace, so the test fails with its own assertion.
        Kontrolka.Invoke(Sub()
                             Try
                                 akcja()
                             Catch ex As Exception
                                 blad = ex
                             End Try
                         End Sub)
        If blad IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(blad).Throw()
    End Sub

    ''' <summary>The main window, as the program makes it, shown; the database emptied first.</summary>
    Public Function Okno_Glowne() As Form1
        ' The database and the folder are emptied before the window is shown.
        Baza_Pusta()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
        ' The default instance is kept per thread, and every test runs on the window thread, so
        ' tests share one Form1. For that reason the modes are reset below.
        Dim okno As Form1 = JK_Konwerter_FOTO.My.MyProject.Forms.Form1
        okno.Show()
        Rejestr_Zapisz("Folder obrazów", Folder)
        ' The three resize settings are written back to their defaults, so a value saved by one
        ' test does not affect the next.
        For Each nazwa In {"Typ pliku <jpg/png>", "Zmniejszaj do rozmiaru <190000>", "Zmniejszaj o procent"}
            Rejestr_Zapisz(nazwa, MyApp_Par_Dodatkowe.Znajdz(nazwa).Domyslna)
        Next
        okno.RadioButton_Zamien.Checked = True
        okno.RadioButton_Atrybuty.Checked = True
        Return okno
    End Function

    Public Function Sql(polecenie As String, ParamArray wartosci() As Object) As Object
        If Polaczenie Is Nothing Then
            Polaczenie = New NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("Optima").ConnectionString)
            Polaczenie.Open()
        End If
        Using cmd As New NpgsqlCommand(polecenie, Polaczenie)
            For i As Integer = 0 To wartosci.Length - 1
                cmd.Parameters.AddWithValue("p" & i, wartosci(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Sub Baza_Pusta()
        ' RESTART IDENTITY makes IDs start at 1 in every test. The link strings and the attribute
        ' IDs 1 and 2 that the tests compare rely on this.
        Sql("TRUNCATE cdn.DaneBinarne, cdn.DefAtrybuty, cdn.Towary, cdn.TwrAtrybuty, cdn.TwrGrupyAtrybuty, cdn.DaneBinarneLinki, cdn.Producenci, cdn.Marki, cdn.eSklepStanowiska RESTART IDENTITY")
        Sql("INSERT INTO cdn.DefAtrybuty (DeA_Kod, DeA_Nazwa, DeA_Typ, DeA_Format) VALUES ('ZDJECIE_IKONA', 'Ikona', 1, 5), ('FOTO', 'Zdjęcie', 1, 5)")
    End Sub

    ''' <summary>A picture of noise, which compresses badly: w x h pixels, in PNG.</summary>
    Public Function Obraz(w As Integer, h As Integer) As Byte()
        ' Seeding with w*h gives the same bytes for the same size. With random pixels the PNG
        ' stays close to its raw size, about 225000 bytes of colour for 300x250, which is above
        ' the 190000 limit, against 7500 for 50x50.
        Dim los As New Random(w * h)
        Using bmp As New Bitmap(w, h), dane As New MemoryStream
            For x As Integer = 0 To w - 1
                For y As Integer = 0 To h - 1
                    bmp.SetPixel(x, y, Color.FromArgb(los.Next(256), los.Next(256), los.Next(256)))
                Next
            Next
            bmp.Save(dane, Imaging.ImageFormat.Png)
            Return dane.ToArray()
        End Using
    End Function

    ''' <summary>A binary row; returns its ID.</summary>
    Public Function Dana(nazwa_pliku As String, bajty As Byte()) As Integer
        ' @p0 fills both the name and the file name. The stored size is the array's length.
        Return Sql("INSERT INTO cdn.DaneBinarne (DAB_Nazwa, DAB_NazwaPliku, DAB_RozmiarWartosci, DAB_Wartosc) VALUES (@p0, @p0, @p1, @p2) RETURNING DAB_DABId", nazwa_pliku, bajty.Length, bajty)
    End Function

    ''' <summary>A goods item whose attribute of DeA_DeAId 2 (FOTO) points at the binary; returns its ID.</summary>
    Public Function Towar(kod As String, dabid As Integer) As Integer
        Dim id As Integer = Sql("INSERT INTO cdn.Towary (Twr_Kod) VALUES (@p0) RETURNING Twr_TwrId", kod)
        Sql("INSERT INTO cdn.TwrAtrybuty (TwA_TwrId, TwA_DeAId, TwA_DABID) VALUES (@p0, 2, @p1)", id, dabid)
        Return id
    End Function

    ''' <summary>Two shop stations, two producers and two brands whose logo is the binary.</summary>
    Public Sub Wlasciciele_Logo(dabid As Integer)
        ' Each pass inserts one row into each table, so every table gets IDs 1 and 2.
        For Each nr In {"1", "2"}
            Sql("INSERT INTO cdn.eSklepStanowiska (ESS_Kod, ESS_Nazwa, ESS_DaneFirmyLogo) VALUES (@p0, @p0, @p1)", "Sklep" & nr, dabid)
            Sql("INSERT INTO cdn.Producenci (Prd_Kod, Prd_Nazwa, Prd_Logo) VALUES (@p0, @p0, @p1)", "Producent" & nr, dabid)
            Sql("INSERT INTO cdn.Marki (Mrk_Kod, Mrk_Nazwa, Mrk_Logo) VALUES (@p0, @p0, @p1)", "Marka" & nr, dabid)
        Next
    End Sub

    ''' <summary>The owners of the links to the binary, as "table id", in the order they were made.</summary>
    Public Function Linki_Do(dabid As Object) As String
        ' string_agg gives Nothing when the binary has no links.
        Return Sql("SELECT string_agg(DBL_ObiTyp::text || ' ' || DBL_ObiId, ',' ORDER BY DBL_DBLId) FROM cdn.DaneBinarneLinki WHERE DBL_DABID = @p0", dabid)
    End Function

    ''' <summary>Clicks the button and answers the message window that it opens with button nr.</summary>
    Public Sub Kliknij_I_Odpowiedz(przycisk As Button, nr As Integer)
        ' Ticks run on the window thread, so they fire only while the click's code pumps messages,
        ' as a modal message window does. Every 50 ms the tick looks for Form_Komunikat, then
        ' stops and clicks Button plus nr. If no message window opens, the timer is disposed once
        ' the click returns.
        Dim zegar As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler zegar.Tick, Sub()
                                   Dim okno As Form = Application.OpenForms("Form_Komunikat")
                                   If okno Is Nothing Then Exit Sub
                                   zegar.Stop()
                                   CType(okno.Controls("Button" & nr), Button).PerformClick()
                               End Sub
        zegar.Start()
        przycisk.PerformClick()
        zegar.Dispose()
    End Sub

    Public Function Kontrolka_Okna(Of T As Control)(okno As Form, nazwa As String) As T
        ' Searches nested controls too. Single throws when no control, or more than one, has that
        ' name.
        Return okno.Controls.Find(nazwa, True).Single()
    End Function

    Public Function Status() As String
        ' Throws when the status window is not open. Its text is in its first control.
        Return Application.OpenForms("Form_Status").Controls(0).Text
    End Function
End Module
