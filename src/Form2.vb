' Holds the Windows Forms designer part of a window derived from Form_Pusta. It declares the
' window's controls, a working DataTable and the disposal logic. The constructor builds the
' controls through InitializeComponent. Dispose releases the designer's component container before
' handing off to the base form.
Imports System.Data.SqlClient

Imports System
Imports System.Security.Cryptography
Imports system.Convert

Imports JK_Bibliotekax_4.JK_ZAPISY
Imports JK_Bibliotekax_4.Dokumenty

Imports JK_Bibliotekax_4

Imports JK_Bibliotekax_4.JK_MODUL_GLOWNY_1

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form2
    Inherits JK_Bibliotekax_4.Form_Pusta

    ''' <summary>
    ''' The table is created empty with every instance, so it is never Nothing when the form's
    ''' members reach it.
    ''' </summary>
    Dim pom_tab As New DataTable

    ''' <summary>
    ''' InitializeComponent must run before any control field is touched; until then those fields
    ''' are Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Formularz przesłania metodę dispose, aby wyczyścić listę komponentów.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base form is disposed even if releasing the components throws.
        Try
            ' Components are released only on explicit disposal, not from the finalizer, and only
            ' when the container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wymagane przez Projektanta formularzy systemu Windows
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button_Odswiez As System.Windows.Forms.Button
    Friend WithEvents Button_Wykonaj As System.Windows.Forms.Button
    Friend WithEvents Button_Folder_Zapisu_Plikow As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents JK_ProgressBar_w_Text1 As JK_Bibliotekax_4.JK_ProgressBar_w_Text
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Button_Folder_Zapisu_Plikow_TylkoKopiuj As System.Windows.Forms.Button

End Class
