' Stand-in for JK_Bibliotekax_4, the maker's library, which can't be had here: a small working
' replacement with only the members that JK_Zmien_RO calls, written from their calls (see README).
Imports Microsoft.Win32
Imports Npgsql
Imports System.Text.RegularExpressions

''' <summary>A parameter of the program: its name, default, group and allowed values.</summary>
Public Class Parametr_Dodatkowy
    Public Nazwa As String
    Public Domyslna As String
    Public Grupa As String
    Public Dozwolone As String()
End Class

Public Class Parametry_Dodatkowe_Class
    Inherits List(Of Parametr_Dodatkowy)

    Public Sub AddNew(Nazwa As String, Domyslna As String, Grupa As String, Optional Dozwolone As String() = Nothing)
        Add(New Parametr_Dodatkowy With {.Nazwa = Nazwa, .Domyslna = Domyslna, .Grupa = Grupa, .Dozwolone = Dozwolone})
    End Sub
End Class

Public Module JK_Funkcje_Common
    Public MyApp_Par_Dodatkowe As New Parametry_Dodatkowe_Class
    Public _Czy_Wersja_Demo As Boolean = True
    Public JK_OPT_Login As CDNBase.Login
    Public JK_OPT_Sesja As CDNBase.AdoSession

    ''' <summary>The program's key: HKEY_CURRENT_USER, or HKEY_LOCAL_MACHINE when shared by all users.</summary>
    Private Function Klucz_Rejestru(Czy_Wspolny As Boolean) As RegistryKey
        Return If(Czy_Wspolny, Registry.LocalMachine, Registry.CurrentUser).CreateSubKey("Software\JK\" & Application.ProductName)
    End Function

    ''' <summary>The stored value of a parameter, else the default it was registered with.</summary>
    Public Function Rejestr_Odczytaj(Nazwa As String, Czy_Wspolny As Boolean) As Object
        Dim Parametr = MyApp_Par_Dodatkowe.Find(Function(p) p.Nazwa = Nazwa)
        Using Klucz = Klucz_Rejestru(Czy_Wspolny)
            Return Klucz.GetValue(Nazwa, If(Parametr Is Nothing, "", Parametr.Domyslna))
        End Using
    End Function

    Public Sub Rejestr_Zapisz(Nazwa As String, Wartosc As Object, Czy_Wspolny As Boolean)
        Using Klucz = Klucz_Rejestru(Czy_Wspolny)
            Klucz.SetValue(Nazwa, Wartosc)
        End Using
    End Sub

    ''' <summary>Encodes a text with a key (the bytes XOR-ed with it, then Base64). Only encoding is
    ''' provided here.</summary>
    Public Function JK_Kr(Tekst As String, Koduj As Boolean, Klucz As String) As String
        If Not Koduj Then Throw New NotSupportedException("JK_Kr: only encoding is provided.")
        Dim Bajty = Text.Encoding.UTF8.GetBytes(Tekst)
        Dim Bajty_Klucza = Text.Encoding.UTF8.GetBytes(Klucz & "JK")
        For i = 0 To Bajty.Length - 1
            Bajty(i) = Bajty(i) Xor Bajty_Klucza(i Mod Bajty_Klucza.Length)
        Next
        Return Convert.ToBase64String(Bajty)
    End Function

    Public Function JK_Split(Tekst As String, Separator As String, Opcje As StringSplitOptions) As String()
        Return Tekst.Split({Separator}, Opcje)
    End Function

    ''' <summary>Logs into Optima through its application object with the given modules; True when
    ''' logged in.</summary>
    Public Function JK_CDN_Logowanie_OPT(Moduly As String, Operator_Optimy As Object, Aplikacja As CDNBase.ApplicationClass, ByRef Login As CDNBase.Login, Czy_Okno_Logowania As Boolean, Firma As Object) As Boolean
        Login = Aplikacja.Login(Operator_Optimy, Firma, Moduly)
        Return Login IsNot Nothing
    End Function
End Module

Public Module JK_Funkcje_Graficzne
    ''' <summary>Does nothing: the callers call it in catch blocks as a place for a breakpoint.</summary>
    Public Sub oo()
    End Sub
End Module

Public Module Module_Komunikat
    Public Enum _Tlo
        Blad = 1
    End Enum

    Public Enum _Ikona
        Error_ = 20
    End Enum

    ''' <summary>Shows a message in a modal window; "|" in the text breaks the line. Opcje are the
    ''' window's further settings, which this stand-in does not use.</summary>
    Public Function JK_Komunikat(Tlo As _Tlo, Ikona As _Ikona, Tytul As String, Tresc As String, ParamArray Opcje() As Object) As DialogResult
        Using Okno As New Form With {.Name = "JK_Komunikat", .Text = Tytul, .Size = New Size(420, 180), .StartPosition = FormStartPosition.CenterScreen, .BackColor = If(Tlo = _Tlo.Blad, Color.MistyRose, SystemColors.Control)}
            Okno.Controls.Add(New Label With {.Name = "Tresc", .Text = Tresc.Replace("|", vbNewLine), .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Image = If(Ikona = _Ikona.Error_, SystemIcons.Error.ToBitmap, Nothing), .ImageAlign = ContentAlignment.MiddleLeft})
            Okno.AcceptButton = New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
            Okno.Controls.Add(Okno.AcceptButton)
            Return Okno.ShowDialog()
        End Using
    End Function
End Module

Public Module Module_Form_Status
    Public Form_Status_Formatka As Form
    Public Form_Status_Ostrzezen As Integer = 0
    Public Form_Status_Bledow As Integer = 0

    ''' <summary>Shows the status window and adds a line to it, counting it as an error or a warning.</summary>
    Public Sub Form_Status_Dodaj_Opis(Opis As String, Czy_Blad As Boolean, Szczegoly As String, Czy_Ostrzezenie As Boolean, Czy_Wyczysc As Boolean)
        If Form_Status_Formatka Is Nothing OrElse Form_Status_Formatka.IsDisposed Then
            Form_Status_Formatka = New Form With {.Name = "Form_Status_Formatka", .Text = "Status", .Size = New Size(500, 300)}
            Form_Status_Formatka.Controls.Add(New ListBox With {.Name = "Lista", .Dock = DockStyle.Fill})
        End If
        Dim Lista As ListBox = Form_Status_Formatka.Controls("Lista")
        If Czy_Wyczysc Then Lista.Items.Clear()
        Lista.Items.Add(Opis & If(Szczegoly = "", "", " " & Szczegoly))
        If Czy_Blad Then Form_Status_Bledow += 1
        If Czy_Ostrzezenie Then Form_Status_Ostrzezen += 1
        Form_Status_Formatka.Show()
    End Sub

    Public Sub _Bledy_Obsluga_Komunikatow_Catch(Tytul As String, Blad As Exception, Tlo As _Tlo, Ikona As _Ikona)
        Form_Status_Dodaj_Opis(Tytul, True, Blad.Message, False, False)
    End Sub
End Module

Public Class JK_Progress
    Inherits Form
    Public Pasek As New ProgressBar With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Proszę czekać ..."
        Controls.Add(Pasek)
    End Sub
End Class

Public Module module_jk_progres
    Public Sub JK_Progres_Ukryj(Progres As JK_Progress)
        Progres.Hide()
    End Sub
End Module

Public Module Module_JK_Tabele
    Public Polaczenie As NpgsqlConnection

    ''' <summary>Opens the connection to the company database, the PostgreSQL stand-in that the
    ''' environment variable JK_POLACZENIE names, and sets the form's Tag to True; else says why and
    ''' sets it to False.</summary>
    Public Sub Ustal_Connection(Formatka As Form, Moduly As String, Czy_Komunikat As Boolean)
        Try
            Polaczenie = New NpgsqlConnection(If(Environment.GetEnvironmentVariable("JK_POLACZENIE"), "Host=localhost;Database=optima_firma;Username=optima;Password=optima"))
            Polaczenie.Open()
            Formatka.Tag = True
        Catch ex As Exception
            If Czy_Komunikat Then JK_Komunikat(_Tlo.Blad, _Ikona.Error_, "Brak połączenia z bazą danych", ex.Message)
            Formatka.Tag = False
        End Try
    End Sub

    Public Function Tabela_Select(Pola As String, Tabele As String, Warunek As String, Sortowanie As String, Czy_Komunikat As Boolean, Timeout As Integer) As DataTable
        Return Tabela_WykonajPolecenie_ExecuteReader("SELECT " & Pola & " FROM " & Tabele & If(Warunek.Trim = "", "", " WHERE " & Warunek) & If(Sortowanie.Trim = "", "", " ORDER BY " & Sortowanie), Czy_Komunikat, Timeout)
    End Function

    ''' <summary>Runs the command and returns its rows; errors go to the caller. PostgreSQL gets T-SQL's
    ''' "cross apply" as "cross join lateral".</summary>
    Public Function Tabela_WykonajPolecenie_ExecuteReader(Polecenie As String, Czy_Komunikat As Boolean, Timeout As Integer) As DataTable
        Dim Tabela As New DataTable
        Using Komenda As New NpgsqlCommand(Regex.Replace(Polecenie, "cross\s+apply", "cross join lateral", RegexOptions.IgnoreCase), Polaczenie) With {.CommandTimeout = Timeout}
            Call New NpgsqlDataAdapter(Komenda).Fill(Tabela)
        End Using
        Return Tabela
    End Function

    ''' <summary>Creates the table function dbo.JK_DostepneMagTwr(date, Mag_MagId, TwrId), whose column
    ''' Dostepne is the item's stock in that warehouse at that date: its latest CDN.TwrIlosci record up
    ''' to then. Baza names another database; empty, the one connected to.</summary>
    Public Sub Dodaj_Funkcje_SQL_JK_DostepneMagTwr(Baza As String)
        Tabela_WykonajPolecenie_ExecuteReader("CREATE SCHEMA IF NOT EXISTS dbo; CREATE OR REPLACE FUNCTION dbo.JK_DostepneMagTwr(Data timestamp, MagId int, TwrId int) RETURNS TABLE (Dostepne numeric) LANGUAGE sql AS $$ SELECT TwI_Ilosc FROM CDN.TwrIlosci WHERE TwI_MagId = MagId AND TwI_TwrId = TwrId AND TwI_Data <= Data ORDER BY TwI_Data DESC LIMIT 1 $$", False, 0)
    End Sub
End Module

Namespace JK_Struktury
    Public Class Dokument_HA_Class
        ''' <summary>An item of a trade document; a grid bound to a list of them names its columns after
        ''' these properties.</summary>
        Public Class Pozycja_HA
            Public Property Pozycja_Lp As Integer
            Public Property TwrID As Integer
            Public Property TwrTyp As Integer
            Public Property KodTowaru As String
            Public Property Nazwa As String
            Public Property Opis As String
            Public Property EAN As String
            Public Property NrKatalogowy As String
            Public Property Ilosc As Decimal
            Public Property JM As String
            Public Property Przelicznik As Decimal
            Public Property CenaT As Decimal
            Public Property CenaWWD As Decimal
            Public Property Rabat As Decimal
            Public Property StawkaVAT As Decimal
            Public Property StawkaVAT_FLAGA As Integer
            Public Property KategoriaID As Integer
            Public Property KategoriaOpis As String
            Public Property Pole_Wlasne_1 As String
            Public Property Pole_Wlasne_2 As String
            Public Property Pole_Wlasne_3 As String

            ''' <summary>Sets every value to its start: an empty text or zero.</summary>
            Public Sub Inicjuj_Wartosci()
                For Each Wlasciwosc In GetType(Pozycja_HA).GetProperties()
                    Wlasciwosc.SetValue(Me, If(Wlasciwosc.PropertyType Is GetType(String), "", Activator.CreateInstance(Wlasciwosc.PropertyType)))
                Next
            End Sub
        End Class
    End Class
End Namespace

''' <summary>Shows a list in a DataGridView and keeps the settings of its columns.</summary>
Public Class JKDGV_Class
    Public DGV As DataGridView
    Public Kolumny As Kolumny_Class

    ''' <summary>Creates the column settings when Kolumny is Nothing. Opcje are the grid's further
    ''' controls, settings and list, which this stand-in does not use: Odswiez_DGV shows the list.</summary>
    Public Sub New(DGV As DataGridView, ByRef Kolumny As Kolumny_Class, ParamArray Opcje() As Object)
        Me.DGV = DGV
        If Kolumny Is Nothing Then Kolumny = New Kolumny_Class
        Me.Kolumny = Kolumny
    End Sub

    Public Sub Odswiez_DGV(Lista As Object)
        ' Rows as tall as the grid's font needs: in a shorter row Mono shows no text.
        DGV.RowTemplate.Height = Math.Max(DGV.RowTemplate.Height, DGV.Font.Height + 6)
        DGV.DataSource = Nothing
        DGV.DataSource = Lista
        Kolumny.Zastosuj(DGV)
    End Sub

    ''' <summary>Shows the rows that a search hid.</summary>
    Public Sub Usun_Filtry_DGV()
        For Each Wiersz As DataGridViewRow In DGV.Rows
            Wiersz.Visible = True
        Next
    End Sub

    ''' <summary>Settings of a grid's columns by name, applied as soon as the grid has that column.</summary>
    Public Class Kolumny_Class
        Private Ustawienia As New Dictionary(Of String, Object())

        Public Sub Zmien_Parametry_Kolumny(DGV As DataGridView, Nazwa As String, Naglowek As String, Szerokosc As Object, Widoczna As Object, Format As String)
            Ustawienia(Nazwa) = {Naglowek, Szerokosc, Widoczna, Format}
            Zastosuj(DGV)
        End Sub

        Public Sub Zastosuj(DGV As DataGridView)
            For Each Ustawienie In Ustawienia
                Dim Kolumna = DGV.Columns(Ustawienie.Key)
                If Kolumna Is Nothing Then Continue For
                If Ustawienie.Value(0) IsNot Nothing Then Kolumna.HeaderText = Ustawienie.Value(0)
                If Ustawienie.Value(1) IsNot Nothing Then Kolumna.Width = Ustawienie.Value(1)
                If Ustawienie.Value(2) IsNot Nothing Then Kolumna.Visible = Ustawienie.Value(2)
                If Ustawienie.Value(3) IsNot Nothing Then Kolumna.DefaultCellStyle.Format = Ustawienie.Value(3)
            Next
        End Sub
    End Class
End Class

''' <summary>The base form: the top status strip SS_Gorny, whose button opens the options panel
''' _Form_Opcje, and the bottom one SS_Dolny with the status label TSL_Status.</summary>
Public Class Form_Pusta
    Inherits Form
    Public SS_Gorny As New StatusStrip With {.Name = "SS_Gorny", .Dock = DockStyle.Top, .Visible = False}
    Public SS_Dolny As New StatusStrip With {.Name = "SS_Dolny", .Visible = False}
    Public TSL_Status As New ToolStripStatusLabel With {.Name = "TSL_Status"}
    Public _Form_Opcje As New Form_Opcje With {.Name = "_Form_Opcje", .Visible = False}

    Public Sub New()
        SS_Gorny.Items.Add(New ToolStripButton("Opcje", Nothing, Sub() If _Form_Opcje.Visible Then _Form_Opcje.Hide() Else _Form_Opcje.Pokaz()) With {.Name = "TSB_Opcje"})
        SS_Dolny.Items.Add(TSL_Status)
        Controls.AddRange({_Form_Opcje, SS_Gorny, SS_Dolny})
    End Sub
End Class

''' <summary>The options panel: the registered parameters by group with their current values; a
''' parameter with allowed values takes one of them, and a changed value is stored at once.</summary>
Public Class Form_Opcje
    Inherits Panel
    Public DGV_Opcje As New DataGridView With {.Name = "DGV_Opcje", .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    Public Sub New()
        Size = New Size(540, 200)
        BorderStyle = BorderStyle.FixedSingle
        DGV_Opcje.Columns.Add("Grupa", "Grupa")
        DGV_Opcje.Columns.Add("Parametr", "Parametr")
        DGV_Opcje.Columns.Add("Wartosc", "Wartość")
        DGV_Opcje.Columns("Grupa").ReadOnly = True
        DGV_Opcje.Columns("Grupa").FillWeight = 40
        DGV_Opcje.Columns("Parametr").ReadOnly = True
        Controls.Add(DGV_Opcje)
        ' Filling the hidden panel in Pokaz stores nothing; only an edit of the shown one does.
        AddHandler DGV_Opcje.CellValueChanged, Sub(s, e) If Visible AndAlso e.ColumnIndex = 2 Then Rejestr_Zapisz(DGV_Opcje(1, e.RowIndex).Value, DGV_Opcje(2, e.RowIndex).Value, False)
    End Sub

    Public Sub Pokaz()
        DGV_Opcje.Rows.Clear()
        For Each Parametr In MyApp_Par_Dodatkowe.OrderBy(Function(p) p.Grupa)
            Dim i = DGV_Opcje.Rows.Add(Parametr.Grupa, Parametr.Nazwa)
            If Parametr.Dozwolone IsNot Nothing Then
                Dim Lista As New DataGridViewComboBoxCell
                Lista.Items.AddRange(Parametr.Dozwolone)
                DGV_Opcje(2, i) = Lista
            End If
            DGV_Opcje(2, i).Value = Rejestr_Odczytaj(Parametr.Nazwa, False).ToString
        Next
        Show()
        BringToFront()
    End Sub
End Class
