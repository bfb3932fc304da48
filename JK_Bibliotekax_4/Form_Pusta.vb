''' <summary>
''' The base window: a strip at the top with "Opcje", a status strip at the bottom, a progress bar and
''' the options panel that edits the parameters registered in MyApp_Par_Dodatkowe.
''' </summary>
Public Class Form_Pusta
    Inherits Form

    ''' <summary>
    ''' Holds the single "Opcje" button; clicking it rebuilds and shows the options panel.
    ''' </summary>
    Public WithEvents SS_Gorny As New ToolStrip With {.Dock = DockStyle.Top}
    Public SS_Dolny As New StatusStrip With {.Dock = DockStyle.Bottom}
    Public TSL_Status As New ToolStripStatusLabel
    Public TS_ProgressBar As New ToolStripProgressBar With {.Visible = False, .Style = ProgressBarStyle.Marquee}
    Public progressBar1 As New ProgressBar With {.Dock = DockStyle.Bottom}
    Public _Form_Opcje As New Panel With {.Visible = False, .BorderStyle = BorderStyle.FixedSingle, .BackColor = SystemColors.Info}

    Public Sub New()
        SS_Gorny.Items.Add("Opcje", Nothing, AddressOf Pokaz_Opcje)
        SS_Dolny.Items.AddRange({TSL_Status, TS_ProgressBar})
        Controls.AddRange({_Form_Opcje, progressBar1, SS_Gorny, SS_Dolny})
    End Sub

    ''' <summary>One row a parameter with its value; a drop-down where allowed values are given.</summary>
    Private Sub Pokaz_Opcje(sender As Object, e As EventArgs)
        ' Clearing first drops the rows of an earlier opening, so that reopening does not add them
        ' twice.
        _Form_Opcje.Controls.Clear()
        Dim y As Integer = 10
        For Each par As Parametr_Dodatkowy In MyApp_Par_Dodatkowe
            _Form_Opcje.Controls.Add(New Label With {.Text = par.Nazwa, .Location = New Point(10, y + 3), .Size = New Size(200, 20)})
            Dim pole As Control
            ' A parameter with no allowed values gets free text. Otherwise it gets a DropDownList,
            ' so only listed values can be picked.
            If par.Dozwolone Is Nothing Then
                pole = New TextBox
            Else
                Dim lista As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
                lista.Items.AddRange(par.Dozwolone)
                pole = lista
            End If
            pole.Name = par.Nazwa
            ' The Tag marks value fields. Labels and the Zapisz button have no Tag, so
            ' Zapisz_Opcje skips them.
            pole.Tag = par.Nazwa
            pole.Location = New Point(215, y)
            pole.Width = 150
            pole.Text = Rejestr_Odczytaj(par.Nazwa).ToString
            _Form_Opcje.Controls.Add(pole)
            ' Rows are 28 pixels apart. For example, three parameters start at 10, 38 and 66, so y
            ' ends at 94, the button sits at 99 and the panel is 134 high.
            y += 28
        Next
        Dim zapisz As New Button With {.Name = "Button_Zapisz", .Text = "Zapisz", .Location = New Point(290, y + 5)}
        AddHandler zapisz.Click, AddressOf Zapisz_Opcje
        _Form_Opcje.Controls.Add(zapisz)
        _Form_Opcje.Size = New Size(380, y + 40)
        _Form_Opcje.Visible = True
        _Form_Opcje.BringToFront()
    End Sub

    Private Sub Zapisz_Opcje(sender As Object, e As EventArgs)
        For Each pole As Control In _Form_Opcje.Controls
            ' Every tagged field is written back as text, changed or not.
            If pole.Tag IsNot Nothing Then Rejestr_Zapisz(pole.Tag, pole.Text)
        Next
        _Form_Opcje.Visible = False
    End Sub
End Class
