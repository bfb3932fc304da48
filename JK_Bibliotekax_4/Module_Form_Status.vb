Public Module Module_Form_Status
    Private Okno As Form
    Private Lista As RichTextBox

    ''' <summary>
    ''' Adds a line to the status window, shown on first use. A leading #C, #P, #N or #S colours the
    ''' line red, orange, blue or grey and is not shown.
    ''' </summary>
    Public Sub Form_Status_Dodaj_Opis(tekst As String, Optional b1 As Boolean = False, Optional s As String = "", Optional b2 As Boolean = False, Optional b3 As Boolean = False)
        If Okno Is Nothing OrElse Okno.IsDisposed Then
            Okno = New Form With {.Name = "Form_Status", .Text = "Status", .Size = New Size(600, 400), .ShowInTaskbar = False}
            Lista = New RichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True}
            Okno.Controls.Add(Lista)
            Okno.Show()
        End If
        Dim kolor As Color = Color.Black
        Select Case Left(tekst, 2)
            Case "#C" : kolor = Color.Red
            Case "#P" : kolor = Color.Orange
            Case "#N" : kolor = Color.Blue
            Case "#S" : kolor = Color.Gray
        End Select
        If kolor <> Color.Black Then tekst = Mid(tekst, 3)
        Lista.SelectionStart = Lista.TextLength
        Lista.SelectionColor = kolor
        Lista.AppendText(tekst & vbLf)
        Lista.ScrollToCaret()
        Okno.Refresh()
    End Sub

    Public Sub Form_Status_Dodaj_Opis_Debug(tekst As String, b1 As Boolean, s As String, b2 As Boolean)
        Form_Status_Dodaj_Opis(tekst)
    End Sub
End Module
