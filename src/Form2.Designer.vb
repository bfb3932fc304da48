Partial Class Form2
    Inherits JK_Bibliotekax_4.Form_Pusta

    'UWAGA: następująca procedura jest wymagana przez Projektanta formularzy systemu Windows
    'Możesz to zmodyfikować, używając Projektanta formularzy systemu Windows.  
    'Nie należy modyfikować za pomocą edytora kodu.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.RadioButton_Kompresuj_Nowy_Atrybut = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Kompresuj_Nowy_Link = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Kompresuj_Aktuale_Dane = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj = New System.Windows.Forms.Button()
        Me.Label_Sciezka_Do_Plikow_TylkoKopiuj = New System.Windows.Forms.Label()
        Me.RadioButton_Kopiuj_DaneBinarne = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Kasuj_DaneBinarne = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button_Folder_Zapisu_Plikow = New System.Windows.Forms.Button()
        Me.Label_Sciezka_Do_Plikow = New System.Windows.Forms.Label()
        Me.CheckBox_Pozostaw_Dane_Binarne_link = New System.Windows.Forms.CheckBox()
        Me.RadioButton_Kompresuj_Aktuale_Dane_i_Przenies = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBox_Atr_Link = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox_Atr_Atrybut = New System.Windows.Forms.ComboBox()
        Me.CheckBox_Pozostaw_Dane_Binarne = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button_Odswiez = New System.Windows.Forms.Button()
        Me.Button_Wykonaj = New System.Windows.Forms.Button()
        Me.TextBox_Dodaj_Przedrostek = New System.Windows.Forms.TextBox()
        Me.TextBox_Pomijaj = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.JK_NumericUpDown1 = New JK_Bibliotekax_4.JK_NumericUpDown()
        Me.JK_ProgressBar_w_Text1 = New JK_Bibliotekax_4.JK_ProgressBar_w_Text()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.RadioButton_DuplikatyAtrybutow = New System.Windows.Forms.RadioButton()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Form_Opcje
        '
        Me._Form_Opcje.Location = New System.Drawing.Point(132, 162)
        '
        'RadioButton_Kompresuj_Nowy_Atrybut
        '
        Me.RadioButton_Kompresuj_Nowy_Atrybut.AutoSize = True
        Me.RadioButton_Kompresuj_Nowy_Atrybut.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton_Kompresuj_Nowy_Atrybut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton_Kompresuj_Nowy_Atrybut.Location = New System.Drawing.Point(40, 29)
        Me.RadioButton_Kompresuj_Nowy_Atrybut.Name = "RadioButton_Kompresuj_Nowy_Atrybut"
        Me.RadioButton_Kompresuj_Nowy_Atrybut.Size = New System.Drawing.Size(322, 17)
        Me.RadioButton_Kompresuj_Nowy_Atrybut.TabIndex = 51
        Me.RadioButton_Kompresuj_Nowy_Atrybut.Text = "Kompresuj istniejące dane do ikony i dodaj jako NOWY atrybut."
        Me.RadioButton_Kompresuj_Nowy_Atrybut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton_Kompresuj_Nowy_Atrybut.UseVisualStyleBackColor = False
        '
        'RadioButton_Kompresuj_Nowy_Link
        '
        Me.RadioButton_Kompresuj_Nowy_Link.AutoSize = True
        Me.RadioButton_Kompresuj_Nowy_Link.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton_Kompresuj_Nowy_Link.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton_Kompresuj_Nowy_Link.Location = New System.Drawing.Point(40, 112)
        Me.RadioButton_Kompresuj_Nowy_Link.Name = "RadioButton_Kompresuj_Nowy_Link"
        Me.RadioButton_Kompresuj_Nowy_Link.Size = New System.Drawing.Size(336, 17)
        Me.RadioButton_Kompresuj_Nowy_Link.TabIndex = 52
        Me.RadioButton_Kompresuj_Nowy_Link.Text = "Kompresuj istniejące dane do ikony i dodaj jako NOWY załącznik."
        Me.RadioButton_Kompresuj_Nowy_Link.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton_Kompresuj_Nowy_Link.UseVisualStyleBackColor = False
        '
        'RadioButton_Kompresuj_Aktuale_Dane
        '
        Me.RadioButton_Kompresuj_Aktuale_Dane.AutoSize = True
        Me.RadioButton_Kompresuj_Aktuale_Dane.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton_Kompresuj_Aktuale_Dane.Checked = True
        Me.RadioButton_Kompresuj_Aktuale_Dane.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton_Kompresuj_Aktuale_Dane.Location = New System.Drawing.Point(40, 194)
        Me.RadioButton_Kompresuj_Aktuale_Dane.Name = "RadioButton_Kompresuj_Aktuale_Dane"
        Me.RadioButton_Kompresuj_Aktuale_Dane.Size = New System.Drawing.Size(433, 17)
        Me.RadioButton_Kompresuj_Aktuale_Dane.TabIndex = 55
        Me.RadioButton_Kompresuj_Aktuale_Dane.TabStop = True
        Me.RadioButton_Kompresuj_Aktuale_Dane.Text = "Kompresuj istniejące dane binarne (operacja na istniejących atrybutach i załączni" & _
    "kach)"
        Me.RadioButton_Kompresuj_Aktuale_Dane.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton_Kompresuj_Aktuale_Dane.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.RadioButton_DuplikatyAtrybutow)
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj)
        Me.GroupBox3.Controls.Add(Me.Label_Sciezka_Do_Plikow_TylkoKopiuj)
        Me.GroupBox3.Controls.Add(Me.RadioButton_Kopiuj_DaneBinarne)
        Me.GroupBox3.Controls.Add(Me.RadioButton_Kasuj_DaneBinarne)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Button_Folder_Zapisu_Plikow)
        Me.GroupBox3.Controls.Add(Me.Label_Sciezka_Do_Plikow)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Pozostaw_Dane_Binarne_link)
        Me.GroupBox3.Controls.Add(Me.RadioButton_Kompresuj_Aktuale_Dane_i_Przenies)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.ComboBox_Atr_Link)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.ComboBox_Atr_Atrybut)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Pozostaw_Dane_Binarne)
        Me.GroupBox3.Controls.Add(Me.RadioButton_Kompresuj_Nowy_Atrybut)
        Me.GroupBox3.Controls.Add(Me.RadioButton_Kompresuj_Nowy_Link)
        Me.GroupBox3.Controls.Add(Me.RadioButton_Kompresuj_Aktuale_Dane)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox3.Location = New System.Drawing.Point(12, 70)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(506, 488)
        Me.GroupBox3.TabIndex = 56
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Co chcesz wykonać?"
        '
        'Button_Folder_Zapisu_Plikow_TylkoKopiuj
        '
        Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj.BackgroundImage = CType(resources.GetObject("Button_Folder_Zapisu_Plikow_TylkoKopiuj.BackgroundImage"), System.Drawing.Image)
        Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj.Image = CType(resources.GetObject("Button_Folder_Zapisu_Plikow_TylkoKopiuj.Image"), System.Drawing.Image)
        Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj.Location = New System.Drawing.Point(426, 437)
        Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj.Name = "Button_Folder_Zapisu_Plikow_TylkoKopiuj"
        Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj.Size = New System.Drawing.Size(34, 34)
        Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj.TabIndex = 74
        Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Folder_Zapisu_Plikow_TylkoKopiuj.UseVisualStyleBackColor = True
        '
        'Label_Sciezka_Do_Plikow_TylkoKopiuj
        '
        Me.Label_Sciezka_Do_Plikow_TylkoKopiuj.BackColor = System.Drawing.Color.White
        Me.Label_Sciezka_Do_Plikow_TylkoKopiuj.Location = New System.Drawing.Point(136, 437)
        Me.Label_Sciezka_Do_Plikow_TylkoKopiuj.Name = "Label_Sciezka_Do_Plikow_TylkoKopiuj"
        Me.Label_Sciezka_Do_Plikow_TylkoKopiuj.Size = New System.Drawing.Size(284, 34)
        Me.Label_Sciezka_Do_Plikow_TylkoKopiuj.TabIndex = 75
        Me.Label_Sciezka_Do_Plikow_TylkoKopiuj.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RadioButton_Kopiuj_DaneBinarne
        '
        Me.RadioButton_Kopiuj_DaneBinarne.AutoSize = True
        Me.RadioButton_Kopiuj_DaneBinarne.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton_Kopiuj_DaneBinarne.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton_Kopiuj_DaneBinarne.Location = New System.Drawing.Point(40, 417)
        Me.RadioButton_Kopiuj_DaneBinarne.Name = "RadioButton_Kopiuj_DaneBinarne"
        Me.RadioButton_Kopiuj_DaneBinarne.Size = New System.Drawing.Size(199, 17)
        Me.RadioButton_Kopiuj_DaneBinarne.TabIndex = 73
        Me.RadioButton_Kopiuj_DaneBinarne.Text = "Tylko kopiuj dane binarne do folderu:"
        Me.RadioButton_Kopiuj_DaneBinarne.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton_Kopiuj_DaneBinarne.UseVisualStyleBackColor = False
        '
        'RadioButton_Kasuj_DaneBinarne
        '
        Me.RadioButton_Kasuj_DaneBinarne.AutoSize = True
        Me.RadioButton_Kasuj_DaneBinarne.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton_Kasuj_DaneBinarne.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton_Kasuj_DaneBinarne.Location = New System.Drawing.Point(40, 386)
        Me.RadioButton_Kasuj_DaneBinarne.Name = "RadioButton_Kasuj_DaneBinarne"
        Me.RadioButton_Kasuj_DaneBinarne.Size = New System.Drawing.Size(389, 17)
        Me.RadioButton_Kasuj_DaneBinarne.TabIndex = 72
        Me.RadioButton_Kasuj_DaneBinarne.Text = "Kasuj dane binarne o wielkości powyżej ustawionej i nie powiązane w Optimie"
        Me.RadioButton_Kasuj_DaneBinarne.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton_Kasuj_DaneBinarne.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(60, 282)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 34)
        Me.Label7.TabIndex = 71
        Me.Label7.Text = "Folder zapisu " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "plików:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button_Folder_Zapisu_Plikow
        '
        Me.Button_Folder_Zapisu_Plikow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Folder_Zapisu_Plikow.BackgroundImage = CType(resources.GetObject("Button_Folder_Zapisu_Plikow.BackgroundImage"), System.Drawing.Image)
        Me.Button_Folder_Zapisu_Plikow.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Folder_Zapisu_Plikow.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Folder_Zapisu_Plikow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Folder_Zapisu_Plikow.Image = CType(resources.GetObject("Button_Folder_Zapisu_Plikow.Image"), System.Drawing.Image)
        Me.Button_Folder_Zapisu_Plikow.Location = New System.Drawing.Point(429, 282)
        Me.Button_Folder_Zapisu_Plikow.Name = "Button_Folder_Zapisu_Plikow"
        Me.Button_Folder_Zapisu_Plikow.Size = New System.Drawing.Size(34, 34)
        Me.Button_Folder_Zapisu_Plikow.TabIndex = 63
        Me.Button_Folder_Zapisu_Plikow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Folder_Zapisu_Plikow.UseVisualStyleBackColor = True
        '
        'Label_Sciezka_Do_Plikow
        '
        Me.Label_Sciezka_Do_Plikow.BackColor = System.Drawing.Color.White
        Me.Label_Sciezka_Do_Plikow.Location = New System.Drawing.Point(139, 282)
        Me.Label_Sciezka_Do_Plikow.Name = "Label_Sciezka_Do_Plikow"
        Me.Label_Sciezka_Do_Plikow.Size = New System.Drawing.Size(284, 34)
        Me.Label_Sciezka_Do_Plikow.TabIndex = 70
        Me.Label_Sciezka_Do_Plikow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckBox_Pozostaw_Dane_Binarne_link
        '
        Me.CheckBox_Pozostaw_Dane_Binarne_link.AutoSize = True
        Me.CheckBox_Pozostaw_Dane_Binarne_link.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Pozostaw_Dane_Binarne_link.Checked = True
        Me.CheckBox_Pozostaw_Dane_Binarne_link.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Pozostaw_Dane_Binarne_link.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox_Pozostaw_Dane_Binarne_link.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CheckBox_Pozostaw_Dane_Binarne_link.Location = New System.Drawing.Point(63, 319)
        Me.CheckBox_Pozostaw_Dane_Binarne_link.Name = "CheckBox_Pozostaw_Dane_Binarne_link"
        Me.CheckBox_Pozostaw_Dane_Binarne_link.Size = New System.Drawing.Size(193, 17)
        Me.CheckBox_Pozostaw_Dane_Binarne_link.TabIndex = 69
        Me.CheckBox_Pozostaw_Dane_Binarne_link.Text = "Pozostaw poprzednie dane w bazie."
        Me.CheckBox_Pozostaw_Dane_Binarne_link.UseVisualStyleBackColor = False
        '
        'RadioButton_Kompresuj_Aktuale_Dane_i_Przenies
        '
        Me.RadioButton_Kompresuj_Aktuale_Dane_i_Przenies.AutoSize = True
        Me.RadioButton_Kompresuj_Aktuale_Dane_i_Przenies.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton_Kompresuj_Aktuale_Dane_i_Przenies.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton_Kompresuj_Aktuale_Dane_i_Przenies.Location = New System.Drawing.Point(40, 249)
        Me.RadioButton_Kompresuj_Aktuale_Dane_i_Przenies.Name = "RadioButton_Kompresuj_Aktuale_Dane_i_Przenies"
        Me.RadioButton_Kompresuj_Aktuale_Dane_i_Przenies.Size = New System.Drawing.Size(392, 30)
        Me.RadioButton_Kompresuj_Aktuale_Dane_i_Przenies.TabIndex = 68
        Me.RadioButton_Kompresuj_Aktuale_Dane_i_Przenies.Text = "Kompresuj istniejące dane binarne i przenieś do załączników jako link do pliku" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(operacja na istniejących a" & _
    "trybutach i załącznikach)"
        Me.RadioButton_Kompresuj_Aktuale_Dane_i_Przenies.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton_Kompresuj_Aktuale_Dane_i_Przenies.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(60, 140)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 13)
        Me.Label5.TabIndex = 67
        Me.Label5.Text = "Dodaj atrybut:"
        '
        'ComboBox_Atr_Link
        '
        Me.ComboBox_Atr_Link.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Atr_Link.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox_Atr_Link.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ComboBox_Atr_Link.FormattingEnabled = True
        Me.ComboBox_Atr_Link.Location = New System.Drawing.Point(139, 135)
        Me.ComboBox_Atr_Link.Name = "ComboBox_Atr_Link"
        Me.ComboBox_Atr_Link.Size = New System.Drawing.Size(334, 24)
        Me.ComboBox_Atr_Link.TabIndex = 66
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(60, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 65
        Me.Label4.Text = "Dodaj atrybut:"
        '
        'ComboBox_Atr_Atrybut
        '
        Me.ComboBox_Atr_Atrybut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Atr_Atrybut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox_Atr_Atrybut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ComboBox_Atr_Atrybut.FormattingEnabled = True
        Me.ComboBox_Atr_Atrybut.Location = New System.Drawing.Point(139, 52)
        Me.ComboBox_Atr_Atrybut.Name = "ComboBox_Atr_Atrybut"
        Me.ComboBox_Atr_Atrybut.Size = New System.Drawing.Size(334, 24)
        Me.ComboBox_Atr_Atrybut.TabIndex = 65
        '
        'CheckBox_Pozostaw_Dane_Binarne
        '
        Me.CheckBox_Pozostaw_Dane_Binarne.AutoSize = True
        Me.CheckBox_Pozostaw_Dane_Binarne.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Pozostaw_Dane_Binarne.Checked = True
        Me.CheckBox_Pozostaw_Dane_Binarne.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Pozostaw_Dane_Binarne.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox_Pozostaw_Dane_Binarne.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CheckBox_Pozostaw_Dane_Binarne.Location = New System.Drawing.Point(63, 217)
        Me.CheckBox_Pozostaw_Dane_Binarne.Name = "CheckBox_Pozostaw_Dane_Binarne"
        Me.CheckBox_Pozostaw_Dane_Binarne.Size = New System.Drawing.Size(193, 17)
        Me.CheckBox_Pozostaw_Dane_Binarne.TabIndex = 64
        Me.CheckBox_Pozostaw_Dane_Binarne.Text = "Pozostaw poprzednie dane w bazie."
        Me.CheckBox_Pozostaw_Dane_Binarne.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(352, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(14, 13)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(40, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(245, 13)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "Liczba danych binarnych do kompresji na "
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(525, 347)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 13)
        Me.Label3.TabIndex = 62
        Me.Label3.Text = "Podgląd danej binarnej"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(524, 363)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(131, 91)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 61
        Me.PictureBox1.TabStop = False
        '
        'Button_Odswiez
        '
        Me.Button_Odswiez.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Odswiez.BackgroundImage = CType(resources.GetObject("Button_Odswiez.BackgroundImage"), System.Drawing.Image)
        Me.Button_Odswiez.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Odswiez.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Odswiez.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Odswiez.Image = CType(resources.GetObject("Button_Odswiez.Image"), System.Drawing.Image)
        Me.Button_Odswiez.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Odswiez.Location = New System.Drawing.Point(524, 41)
        Me.Button_Odswiez.Name = "Button_Odswiez"
        Me.Button_Odswiez.Size = New System.Drawing.Size(131, 44)
        Me.Button_Odswiez.TabIndex = 60
        Me.Button_Odswiez.Text = "Odśwież dane"
        Me.Button_Odswiez.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Odswiez.UseVisualStyleBackColor = True
        '
        'Button_Wykonaj
        '
        Me.Button_Wykonaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Wykonaj.BackgroundImage = CType(resources.GetObject("Button_Wykonaj.BackgroundImage"), System.Drawing.Image)
        Me.Button_Wykonaj.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Wykonaj.Enabled = False
        Me.Button_Wykonaj.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Wykonaj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Wykonaj.Image = CType(resources.GetObject("Button_Wykonaj.Image"), System.Drawing.Image)
        Me.Button_Wykonaj.Location = New System.Drawing.Point(524, 473)
        Me.Button_Wykonaj.Name = "Button_Wykonaj"
        Me.Button_Wykonaj.Size = New System.Drawing.Size(131, 44)
        Me.Button_Wykonaj.TabIndex = 59
        Me.Button_Wykonaj.Text = "Wykonaj"
        Me.Button_Wykonaj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Wykonaj.UseVisualStyleBackColor = True
        '
        'TextBox_Dodaj_Przedrostek
        '
        Me.TextBox_Dodaj_Przedrostek.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Dodaj_Przedrostek.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Dodaj_Przedrostek.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextBox_Dodaj_Przedrostek.Location = New System.Drawing.Point(524, 300)
        Me.TextBox_Dodaj_Przedrostek.Name = "TextBox_Dodaj_Przedrostek"
        Me.TextBox_Dodaj_Przedrostek.Size = New System.Drawing.Size(131, 19)
        Me.TextBox_Dodaj_Przedrostek.TabIndex = 63
        Me.TextBox_Dodaj_Przedrostek.Text = "#"
        '
        'TextBox_Pomijaj
        '
        Me.TextBox_Pomijaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Pomijaj.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Pomijaj.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextBox_Pomijaj.Location = New System.Drawing.Point(524, 135)
        Me.TextBox_Pomijaj.Name = "TextBox_Pomijaj"
        Me.TextBox_Pomijaj.Size = New System.Drawing.Size(131, 19)
        Me.TextBox_Pomijaj.TabIndex = 64
        Me.TextBox_Pomijaj.Text = "#"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(524, 100)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(131, 32)
        Me.Label8.TabIndex = 72
        Me.Label8.Text = "Pomijaj dane binarne z przedrostkiem w nazwie:"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(524, 248)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(131, 49)
        Me.Label9.TabIndex = 73
        Me.Label9.Text = "Dodaj przedrostek do nowych danych (plików i danych binarnych):"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(524, 167)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(131, 32)
        Me.Label10.TabIndex = 74
        Me.Label10.Text = "Próg wielkości danych binarnych w bajtach:"
        '
        'JK_NumericUpDown1
        '
        Me.JK_NumericUpDown1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JK_NumericUpDown1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.JK_NumericUpDown1.DecimalPlaces = 0
        Me.JK_NumericUpDown1.EditMode = True
        Me.JK_NumericUpDown1.Location = New System.Drawing.Point(524, 202)
        Me.JK_NumericUpDown1.Maximum = 99999999
        Me.JK_NumericUpDown1.Minimum = 5000
        Me.JK_NumericUpDown1.Name = "JK_NumericUpDown1"
        Me.JK_NumericUpDown1.Size = New System.Drawing.Size(131, 22)
        Me.JK_NumericUpDown1.TabIndex = 76
        Me.JK_NumericUpDown1.Value = 5000.0R
        '
        'JK_ProgressBar_w_Text1
        '
        Me.JK_ProgressBar_w_Text1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JK_ProgressBar_w_Text1.AutoIncrement = False
        Me.JK_ProgressBar_w_Text1.Location = New System.Drawing.Point(12, 564)
        Me.JK_ProgressBar_w_Text1.Name = "JK_ProgressBar_w_Text1"
        Me.JK_ProgressBar_w_Text1.Size = New System.Drawing.Size(643, 39)
        Me.JK_ProgressBar_w_Text1.TabIndex = 77
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(63, 82)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(196, 17)
        Me.CheckBox1.TabIndex = 76
        Me.CheckBox1.Text = "Jeżeli atrybut istnieje to go aktualizuj."
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CheckBox2.Location = New System.Drawing.Point(63, 165)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(196, 17)
        Me.CheckBox2.TabIndex = 77
        Me.CheckBox2.Text = "Jeżeli atrybut istnieje to go aktualizuj."
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'RadioButton_DuplikatyAtrybutow
        '
        Me.RadioButton_DuplikatyAtrybutow.AutoSize = True
        Me.RadioButton_DuplikatyAtrybutow.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton_DuplikatyAtrybutow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton_DuplikatyAtrybutow.Location = New System.Drawing.Point(40, 357)
        Me.RadioButton_DuplikatyAtrybutow.Name = "RadioButton_DuplikatyAtrybutow"
        Me.RadioButton_DuplikatyAtrybutow.Size = New System.Drawing.Size(206, 17)
        Me.RadioButton_DuplikatyAtrybutow.TabIndex = 78
        Me.RadioButton_DuplikatyAtrybutow.Text = "Kasuj duplikaty atrybutów na towarach"
        Me.RadioButton_DuplikatyAtrybutow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton_DuplikatyAtrybutow.UseVisualStyleBackColor = False
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(667, 649)
        Me.Controls.Add(Me.JK_ProgressBar_w_Text1)
        Me.Controls.Add(Me.JK_NumericUpDown1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBox_Pomijaj)
        Me.Controls.Add(Me.TextBox_Dodaj_Przedrostek)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button_Odswiez)
        Me.Controls.Add(Me.Button_Wykonaj)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox3)
        Me.MinimumSize = New System.Drawing.Size(673, 513)
        Me.Name = "Form2"
        Me.Text = "Form2"
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Button_Wykonaj, 0)
        Me.Controls.SetChildIndex(Me.Button_Odswiez, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.TextBox_Dodaj_Przedrostek, 0)
        Me.Controls.SetChildIndex(Me.TextBox_Pomijaj, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.JK_NumericUpDown1, 0)
        Me.Controls.SetChildIndex(Me.JK_ProgressBar_w_Text1, 0)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
