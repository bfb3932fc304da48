''' <summary>A bar Value of MaxValue with Tekst drawn over it.</summary>
Public Class JK_ProgressBar_w_Text
    Inherits Control

    Public Enum TextAlign_Enum
        Srodek
        OdLewej
    End Enum

    ''' <summary>
    ''' Both values start at 0 and no range is enforced. Painting clamps Value to MaxValue.
    ''' </summary>
    Private _Value, _MaxValue As Integer
    Private _Tekst As String = ""
    Private _TextAlign As TextAlign_Enum
    Public Property AutoIncrement As Boolean

    Public Sub New()
        ' Double buffering avoids flicker, because every property setter repaints the whole
        ' control.
        DoubleBuffered = True
    End Sub

    Public Property Value As Integer
        Get
            Return _Value
        End Get
        Set(value As Integer)
            _Value = value
            Invalidate()
        End Set
    End Property

    Public Property MaxValue As Integer
        Get
            Return _MaxValue
        End Get
        Set(value As Integer)
            _MaxValue = value
            Invalidate()
        End Set
    End Property

    Public Property Tekst As String
        Get
            Return _Tekst
        End Get
        Set(value As String)
            _Tekst = value
            Invalidate()
        End Set
    End Property

    Public Property TextAlign As TextAlign_Enum
        Get
            Return _TextAlign
        End Get
        Set(value As TextAlign_Enum)
            _TextAlign = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        e.Graphics.Clear(Color.White)
        ' The fill width is Width * min(Value, MaxValue) / MaxValue. For example, width 200, Value
        ' 30 and MaxValue 120 give 50 pixels. A Value above MaxValue fills the whole bar, and a
        ' MaxValue of 0 or less draws no fill.
        If _MaxValue > 0 Then e.Graphics.FillRectangle(Brushes.LightGreen, 0, 0, CInt(Width * Math.Min(_Value, _MaxValue) / _MaxValue), Height)
        ' The border uses Width-1 and Height-1 so that its right and bottom edges stay inside the
        ' control.
        e.Graphics.DrawRectangle(Pens.Gray, 0, 0, Width - 1, Height - 1)
        Dim uklad As New StringFormat With {.LineAlignment = StringAlignment.Center,
                                            .Alignment = If(_TextAlign = TextAlign_Enum.OdLewej, StringAlignment.Near, StringAlignment.Center)}
        ' The text is always centred vertically. OdLewej aligns it left, and any other value
        ' centres it.
        e.Graphics.DrawString(_Tekst, Font, Brushes.Black, ClientRectangle, uklad)
    End Sub
End Class

Public Class JK_NumericUpDown
    Inherits NumericUpDown

    ''' <summary>True: the value can be typed.</summary>
    Public Property EditMode As Boolean
        Get
            ' EditMode is simply the inverse of ReadOnly, both when read and when set.
            Return Not [ReadOnly]
        End Get
        Set(value As Boolean)
            [ReadOnly] = Not value
        End Set
    End Property
End Class

''' <summary>A small "please wait" window.</summary>
Public Class JK_Progress
    Inherits Form

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        ' A manual start position lets JK_Progres_Pokaz_Center_Form set Location before the window
        ' is shown.
        StartPosition = FormStartPosition.Manual
        ClientSize = New Size(260, 60)
        Text = "Proszę czekać..."
        Controls.Add(New ProgressBar With {.Style = ProgressBarStyle.Marquee, .Location = New Point(15, 18), .Size = New Size(230, 24)})
    End Sub
End Class

Public Module module_jk_progres

    ''' <summary>Shows prog centred over form.</summary>
    Public Sub JK_Progres_Pokaz_Center_Form(form As Form, prog As JK_Progress)
        ' Centres the window on the form's outer bounds in screen coordinates, using integer
        ' division. For example, Left 100, form width 800 and window width 300 give x = 100 + 250
        ' = 350.
        prog.Location = New Point(form.Left + (form.Width - prog.Width) \ 2, form.Top + (form.Height - prog.Height) \ 2)
        prog.Show()
        ' Refresh paints the window at once, before the caller goes on with its work on the same
        ' thread.
        prog.Refresh()
    End Sub

    Public Sub JK_Progres_Ukryj(prog As JK_Progress)
        ' Closing a modeless form disposes it, so the same JK_Progress cannot be shown again.
        prog.Close()
    End Sub
End Module
