''' <summary>
''' Builds and shows a modal message window with an icon, the text and up to two buttons laid out
''' from right to left, then returns which button closed it. Each button keeps its number in its
''' Tag. Its click handler copies that number to the window's Tag and closes the window, and the
''' function reads the Tag once ShowDialog returns. Closing the window any other way leaves the Tag
''' empty and gives 0.
''' </summary>
Public Module Module_Komunikat

    ''' <summary>
    ''' A modal message window; "||" in the text breaks the line. A button shows when its text or
    ''' icon is given (no text: "OK"). Returns 1 for the first button, 2 for the second.
    ''' </summary>
    Public Function JK_Komunikat(tlo As JK_Funkcje_Graficzne._Tlo, ikona As JK_Funkcje_Graficzne._Ikona, tytul As String, tekst As String,
                                 przycisk1 As String, ikona1 As JK_Funkcje_Graficzne._Button_Ikona, przycisk2 As String, ikona2 As JK_Funkcje_Graficzne._Button_Ikona,
                                 b As Boolean, i As Integer, Optional wynik As DialogResult = DialogResult.OK, Optional i2 As Integer = -1,
                                 Optional s As String = "", Optional ikona3 As JK_Funkcje_Graficzne._Button_Ikona = JK_Funkcje_Graficzne._Button_Ikona.Brak, Optional o As Object = Nothing) As Integer
        Using okno As New Form With {.Name = "Form_Komunikat", .Text = tytul, .ClientSize = New Size(460, 200), .FormBorderStyle = FormBorderStyle.FixedDialog,
                                     .StartPosition = FormStartPosition.CenterScreen, .MaximizeBox = False, .MinimizeBox = False,
                                     .BackColor = If(tlo = JK_Funkcje_Graficzne._Tlo.Jasny_Pomaranczowy, Color.NavajoWhite, SystemColors.Control)}
            ' Blad gives the error icon and Uwaga the exclamation. Any other value, Ostrzezenie
            ' included, gives the warning icon.
            Dim obraz As Icon = If(ikona = JK_Funkcje_Graficzne._Ikona.Blad, SystemIcons.Error, If(ikona = JK_Funkcje_Graficzne._Ikona.Uwaga, SystemIcons.Exclamation, SystemIcons.Warning))
            okno.Controls.Add(New PictureBox With {.Image = obraz.ToBitmap, .Location = New Point(15, 20), .Size = New Size(32, 32)})
            okno.Controls.Add(New Label With {.Text = tekst.Replace("||", vbCrLf), .Location = New Point(60, 15), .Size = New Size(385, 125)})
            Dim x As Integer = 445
            ' Button 2 is listed first because placement runs leftwards from x 445, which puts
            ' button 1 to the left of button 2.
            For Each przycisk In {New With {.Tekst = przycisk2, .Ikona = ikona2, .Nr = 2}, New With {.Tekst = przycisk1, .Ikona = ikona1, .Nr = 1}}
                ' A button with neither text nor icon is left out. With both left out, the window
                ' can only be closed from its title bar, giving 0.
                If przycisk.Tekst = "" AndAlso przycisk.Ikona = JK_Funkcje_Graficzne._Button_Ikona.Brak Then Continue For
                Dim btn As New Button With {.Name = "Button" & przycisk.Nr, .Text = If(przycisk.Tekst = "", "OK", przycisk.Tekst), .Tag = przycisk.Nr, .AutoSize = True}
                AddHandler btn.Click, Sub(sender, e)
                                          okno.Tag = sender.Tag
                                          okno.Close()
                                      End Sub
                okno.Controls.Add(btn)
                ' PreferredSize is read after AutoSize is set and leaves a 10-pixel gap. For
                ' example, two buttons 75 wide land at x 360 and 275.
                x -= btn.PreferredSize.Width + 10
                btn.Location = New Point(x, 155)
            Next
            okno.ShowDialog()
            ' The Tag holds the button number 1 or 2. An empty Tag falls back to 0.
            Return If(okno.Tag, 0)
        End Using
    End Function
End Module
