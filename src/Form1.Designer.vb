<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits JK_Bibliotekax_4.Form_Pusta

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel_Wiadomosc_SMS = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton_Linki = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Atrybuty = New System.Windows.Forms.RadioButton()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.RadioButton_Dodaj = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Zamien = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CheckBox_Zastepuj = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckBox_Podmieniaj = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Kasuj = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button_Wykonaj = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel_Wiadomosc_SMS.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Form_Opcje
        '
        Me._Form_Opcje.Location = New System.Drawing.Point(116, 170)
        '
        'progressBar1
        '
        Me.progressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.progressBar1.BackColor = System.Drawing.Color.White
        Me.progressBar1.Location = New System.Drawing.Point(18, 282)
        Me.progressBar1.Size = New System.Drawing.Size(498, 33)
        Me.progressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.progressBar1.TabIndex = 43
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.InsetDouble
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel_Wiadomosc_SMS, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 40)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 371.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(537, 374)
        Me.TableLayoutPanel1.TabIndex = 17
        '
        'Panel_Wiadomosc_SMS
        '
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.Button1)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.GroupBox1)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.ProgressBar2)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.RadioButton_Dodaj)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.RadioButton_Zamien)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.Label4)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.CheckBox_Zastepuj)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.PictureBox1)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.Button2)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.Label3)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.CheckBox_Podmieniaj)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.CheckBox_Kasuj)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.Label2)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.Label1)
        Me.Panel_Wiadomosc_SMS.Controls.Add(Me.Button_Wykonaj)
        Me.Panel_Wiadomosc_SMS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Wiadomosc_SMS.Location = New System.Drawing.Point(3, 3)
        Me.Panel_Wiadomosc_SMS.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_Wiadomosc_SMS.MinimumSize = New System.Drawing.Size(0, 25)
        Me.Panel_Wiadomosc_SMS.Name = "Panel_Wiadomosc_SMS"
        Me.Panel_Wiadomosc_SMS.Size = New System.Drawing.Size(531, 368)
        Me.Panel_Wiadomosc_SMS.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton_Linki)
        Me.GroupBox1.Controls.Add(Me.RadioButton_Atrybuty)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 88)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(173, 42)
        Me.GroupBox1.TabIndex = 52
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Operacja na:"
        '
        'RadioButton_Linki
        '
        Me.RadioButton_Linki.AutoSize = True
        Me.RadioButton_Linki.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton_Linki.Location = New System.Drawing.Point(93, 18)
        Me.RadioButton_Linki.Name = "RadioButton_Linki"
        Me.RadioButton_Linki.Size = New System.Drawing.Size(62, 17)
        Me.RadioButton_Linki.TabIndex = 1
        Me.RadioButton_Linki.Text = "Linkach"
        Me.RadioButton_Linki.UseVisualStyleBackColor = True
        '
        'RadioButton_Atrybuty
        '
        Me.RadioButton_Atrybuty.AutoSize = True
        Me.RadioButton_Atrybuty.Checked = True
        Me.RadioButton_Atrybuty.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton_Atrybuty.Location = New System.Drawing.Point(11, 18)
        Me.RadioButton_Atrybuty.Name = "RadioButton_Atrybuty"
        Me.RadioButton_Atrybuty.Size = New System.Drawing.Size(75, 17)
        Me.RadioButton_Atrybuty.TabIndex = 0
        Me.RadioButton_Atrybuty.TabStop = True
        Me.RadioButton_Atrybuty.Text = "Atrybutach"
        Me.RadioButton_Atrybuty.UseVisualStyleBackColor = True
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar2.BackColor = System.Drawing.Color.White
        Me.ProgressBar2.Location = New System.Drawing.Point(18, 254)
        Me.ProgressBar2.MarqueeAnimationSpeed = 200
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(498, 33)
        Me.ProgressBar2.Step = 1
        Me.ProgressBar2.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar2.TabIndex = 51
        Me.ProgressBar2.Visible = False
        '
        'RadioButton_Dodaj
        '
        Me.RadioButton_Dodaj.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton_Dodaj.Location = New System.Drawing.Point(195, 53)
        Me.RadioButton_Dodaj.Name = "RadioButton_Dodaj"
        Me.RadioButton_Dodaj.Size = New System.Drawing.Size(173, 36)
        Me.RadioButton_Dodaj.TabIndex = 50
        Me.RadioButton_Dodaj.Text = "Dodaj nowy atrybut" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(zmniejszone zdjęcie - ikonę)"
        Me.RadioButton_Dodaj.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton_Dodaj.UseVisualStyleBackColor = True
        '
        'RadioButton_Zamien
        '
        Me.RadioButton_Zamien.AutoSize = True
        Me.RadioButton_Zamien.Checked = True
        Me.RadioButton_Zamien.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton_Zamien.Location = New System.Drawing.Point(18, 56)
        Me.RadioButton_Zamien.Name = "RadioButton_Zamien"
        Me.RadioButton_Zamien.Size = New System.Drawing.Size(136, 30)
        Me.RadioButton_Zamien.TabIndex = 49
        Me.RadioButton_Zamien.TabStop = True
        Me.RadioButton_Zamien.Text = "Operacja na istniejącym" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "obecnym atrybucie"
        Me.RadioButton_Zamien.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton_Zamien.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(386, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(115, 13)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "Podgląd danej binarnej"
        '
        'CheckBox_Zastepuj
        '
        Me.CheckBox_Zastepuj.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox_Zastepuj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CheckBox_Zastepuj.Location = New System.Drawing.Point(18, 138)
        Me.CheckBox_Zastepuj.Name = "CheckBox_Zastepuj"
        Me.CheckBox_Zastepuj.Size = New System.Drawing.Size(187, 22)
        Me.CheckBox_Zastepuj.TabIndex = 47
        Me.CheckBox_Zastepuj.Text = "Zastępuj istniejące dane binarne"
        Me.CheckBox_Zastepuj.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(385, 146)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(131, 91)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 46
        Me.PictureBox1.TabStop = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.Location = New System.Drawing.Point(385, 65)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(131, 44)
        Me.Button2.TabIndex = 45
        Me.Button2.Text = "Odśwież dane"
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 318)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(498, 18)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Przetworzono 0 z 0"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckBox_Podmieniaj
        '
        Me.CheckBox_Podmieniaj.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox_Podmieniaj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CheckBox_Podmieniaj.Location = New System.Drawing.Point(18, 166)
        Me.CheckBox_Podmieniaj.Name = "CheckBox_Podmieniaj"
        Me.CheckBox_Podmieniaj.Size = New System.Drawing.Size(350, 22)
        Me.CheckBox_Podmieniaj.TabIndex = 42
        Me.CheckBox_Podmieniaj.Text = "Automatycznie podmieniaj dane binarne w towarach"
        Me.CheckBox_Podmieniaj.UseVisualStyleBackColor = True
        '
        'CheckBox_Kasuj
        '
        Me.CheckBox_Kasuj.Enabled = False
        Me.CheckBox_Kasuj.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox_Kasuj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CheckBox_Kasuj.Location = New System.Drawing.Point(41, 194)
        Me.CheckBox_Kasuj.Name = "CheckBox_Kasuj"
        Me.CheckBox_Kasuj.Size = New System.Drawing.Size(327, 20)
        Me.CheckBox_Kasuj.TabIndex = 41
        Me.CheckBox_Kasuj.Text = "Automatycznie kasuj poprzednie dane binarne"
        Me.CheckBox_Kasuj.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(330, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(14, 13)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(245, 13)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Liczba danych binarnych do konwersji na "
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
        Me.Button_Wykonaj.Location = New System.Drawing.Point(385, 15)
        Me.Button_Wykonaj.Name = "Button_Wykonaj"
        Me.Button_Wykonaj.Size = New System.Drawing.Size(131, 44)
        Me.Button_Wykonaj.TabIndex = 35
        Me.Button_Wykonaj.Text = "Wykonaj"
        Me.Button_Wykonaj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button_Wykonaj.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(15, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 53
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(561, 458)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Konwerter FOTO dla Optimy"
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel_Wiadomosc_SMS.ResumeLayout(False)
        Me.Panel_Wiadomosc_SMS.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel_Wiadomosc_SMS As System.Windows.Forms.Panel
    Friend WithEvents Button_Wykonaj As System.Windows.Forms.Button
    Friend WithEvents CheckBox_Podmieniaj As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Kasuj As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RadioButton_Dodaj As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Zamien As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox_Zastepuj As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_Linki As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Atrybuty As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button


End Class
