' Tests of JK_Zmien_RO. Each test starts the program in a child process of this one (mono Testy.exe
' ARGS, with JK_TEST naming the step): the child runs the program's own entry point, and a timer
' reads the window once Form1_Load is done, takes the step and prints what it sees. The stand-in
' database is made anew for each test, and each test has a home of its own for the stored parameters.
Imports System.IO
Imports JK_Bibliotekax_4

''' <summary>
''' The same executable is both the test runner and, when JK_TEST is set, the child that hosts the
''' program. Dom is the current test's home directory: it is made before each test, given to every
''' child of that test as HOME, and deleted afterwards.
''' </summary>
Module Testy
    Dim Dom As String

    ''' <summary>
    ''' Tests are found by reflection as the methods named Test_*, in the order GetMethods returns
    ''' them. The exit code is 0 only when none failed.
    ''' </summary>
    Function Main(Args As String()) As Integer
        If Environment.GetEnvironmentVariable("JK_TEST") <> "" Then Return Dziecko(Args)
        Dim Zdane = 0, Bledne = 0
        For Each Test In GetType(Testy).GetMethods().Where(Function(m) m.Name.StartsWith("Test_"))
            Dom = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "jk_test_" & Guid.NewGuid.ToString("N"))).FullName
            Ustal_Connection(New Form, "", False)
            ' The script is read from the stubs folder four levels above the run directory and
            ' sent as one command; a timeout of 0 means no limit. A failure here or in the
            ' connection is outside the Try, so it stops the whole run.
            Tabela_WykonajPolecenie_ExecuteReader(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "baza.sql")), False, 0)
            ' The parent's connection is closed before any child starts, and each child opens its
            ' own.
            Polaczenie.Close()
            Try
                ' Module methods are Shared, so there is no target. Their exceptions arrive
                ' wrapped, which is why the report takes InnerException when there is one.
                Test.Invoke(Nothing, Nothing)
                Zdane += 1
                Console.WriteLine("ok   " & Test.Name)
            Catch ex As Exception
                Bledne += 1
                Console.WriteLine("FAIL " & Test.Name & ": " & If(ex.InnerException, ex).Message)
            End Try
            Directory.Delete(Dom, True)
        Next
        Console.WriteLine(Zdane & " passed, " & Bledne & " failed")
        Return If(Bledne = 0, 0, 1)
    End Function

    ''' <summary>Starts the program with the step and the arguments; returns what the child printed.</summary>
    Function Uruchom(Krok As String, ParamArray Args() As String) As String
        ' The arguments are joined with spaces, so an argument containing a space would reach the
        ' child as several.
        Dim Start As New ProcessStartInfo("mono", """" & Reflection.Assembly.GetExecutingAssembly.Location & """ " & String.Join(" ", Args)) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Start.EnvironmentVariables("JK_TEST") = Krok
        Start.EnvironmentVariables("HOME") = Dom
        If Krok = "brak_bazy" Then Start.EnvironmentVariables("JK_POLACZENIE") = "Host=localhost;Port=1;Database=optima_firma;Username=optima;Password=optima"
        Using Proces = Process.Start(Start)
            ' Output is read while the child runs, so a full pipe cannot stall it. After two
            ' minutes the child is killed, and whatever it printed up to then is returned.
            Dim Wyjscie = Proces.StandardOutput.ReadToEndAsync()
            If Not Proces.WaitForExit(120000) Then Proces.Kill()
            Return Wyjscie.Result
        End Using
    End Function

    ''' <summary>
    ''' Stops at the first missing or forbidden text and shows the whole output with it; Zakazane
    ''' left as Nothing forbids nothing.
    ''' </summary>
    Sub Sprawdz(Wyjscie As String, Oczekiwane As String(), Optional Zakazane As String() = Nothing)
        For Each Tekst In Oczekiwane
            If Not Wyjscie.Contains(Tekst) Then Throw New Exception("missing """ & Tekst & """ in:" & vbNewLine & Wyjscie)
        Next
        For Each Tekst In If(Zakazane, {})
            If Wyjscie.Contains(Tekst) Then Throw New Exception("unexpected """ & Tekst & """ in:" & vbNewLine & Wyjscie)
        Next
    End Sub

    ' --- Start: the window lists the document ---

    Sub Test_Start_Pokazuje_Dokument()
        ' With "1" the program works on the document whose TrN_TrNID is 1, as the error text
        ' checked in Test_Zapisz_Usuniety_Dokument_Blad shows.
        Sprawdz(Uruchom("pokaz", "1"), {"ETYKIETY FS/1/2026|ZAM/77/2026|Nordhandel GmbH Berlin", "PRZYCISK Rozpocznij import, liczba pozycji: 3|True", "POZ 1|SRUBA-M8|", "POZ 2|NAKRETKA-M8|", "POZ 3|PODKLADKA-8|"})
    End Sub

    Sub Test_Start_Bez_Parametru_Konczy()
        ' Forbidding "OKNO" checks that the timer never found Form1 visible before the program
        ' ended.
        Sprawdz(Uruchom("pokaz"), {"KOMUNIKAT   Nie podano parametru, przerywam pracę!", "KONIEC"}, {"OKNO"})
    End Sub

    Sub Test_Start_Bez_Bazy_Konczy()
        Sprawdz(Uruchom("brak_bazy", "1"), {"KONIEC"}, {"OKNO"})
    End Sub

    ' --- Warehouse priorities ---

    Sub Test_Priorytety_Domyslne_Kazdej_Pozycji()
        ' Pole_Wlasne_3 holds warehouse names one per line, printed with "/". A third row ending
        ' in "|" and a line feed means that item has no names at all.
        Sprawdz(Uruchom("pokaz", "1"), {"POZ 1|SRUBA-M8|Magazyn główny/Magazyn główny a/Magazyn Plac", "POZ 2|NAKRETKA-M8|Magazyn główny a/Magazyn Plac", "POZ 3|PODKLADKA-8|" & vbLf})
    End Sub

    Sub Test_Priorytety_Unijne_Tylko_Ze_Stanem()
        ' The first item is ranked on load by the EU order; the second, selected, by its stored list.
        Sprawdz(Uruchom("pokaz:1", "1"), {"MAG Magazyn główny;1 500.2500;1|Magazyn główny a;40.0000;2|Magazyn Plac;7.5000;3|Magazyn Zewnętrzny;3.0000;pomiń" & vbLf,
                 "WYBRANY Magazyn główny a;12.5000;1|Magazyn Plac;1 234.5678;2" & vbLf})
    End Sub

    Sub Test_Priorytety_Pozaunijne_Atrybut_Pierwszy()
        Sprawdz(Uruchom("pokaz", "2"), {"MAG Magazyn Zewnętrzny;3.0000;1|Magazyn główny;1 500.2500;2|Magazyn Plac;7.5000;3|Magazyn główny a;40.0000;4" & vbLf, "POZ 2|NAKRETKA-M8|Magazyn Plac/Magazyn główny a" & vbLf})
    End Sub

    Sub Test_Priorytety_Zmiana_Przesuwa_I_Zapisuje()
        ' Each ZMIANA line pairs the warehouse grid with the first item's Pole_Wlasne_3, so a
        ' change must show in both. After "Magazyn Plac" gets 1, it leads the item's list.
        Sprawdz(Uruchom("zmien_priorytet", "1"), {"ZMIANA Magazyn Plac;7.5000;1|Magazyn główny;1 500.2500;2|Magazyn główny a;40.0000;3|Magazyn Zewnętrzny;3.0000;pomiń Magazyn Plac/Magazyn główny/Magazyn główny a" & vbLf,
                 "ZMIANA Magazyn Plac;7.5000;2|Magazyn główny;1 500.2500;3|Magazyn główny a;40.0000;pomiń|Magazyn Zewnętrzny;3.0000;pomiń Magazyn Plac/Magazyn główny" & vbLf})
    End Sub

    ' --- Button_Zapisz ---

    Sub Test_Zapisz_Zatwierdzony_Konczy()
        ' Forbidding "PO ZAPISIE" checks that the child ended inside the click, before the line
        ' after PerformClick ran.
        Sprawdz(Uruchom("zapisz", "1"), {"STATUS Przygotowuję dokument ...|Dodano dokument.", "KONIEC"}, {"PO ZAPISIE"})
    End Sub

    Sub Test_Zapisz_W_Buforze_Bez_Opisu()
        Sprawdz(Uruchom("zapisz", "2"), {"KONIEC"}, {"STATUS", "PO ZAPISIE"})
    End Sub

    Sub Test_Zapisz_Usuniety_Dokument_Blad()
        ' The child deletes document 1 just before the click, so DokumentyHaMag.Item throws. The
        ' program stays open, and its button is left disabled.
        Sprawdz(Uruchom("zapisz_usuniety", "1"), {"PO ZAPISIE False", "STATUS Błąd generowania RO! No document where TrN_TrNID = 1"})
    End Sub

    ' --- Options panel ---

    Sub Test_Opcje_Miejsca_Po_Przecinku()
        ' The first run only stores the option. The second run, a new process with the same Dom,
        ' must read it back and show two decimals.
        Uruchom("opcje:Ile miejsc po przecinku pokazywać=2", "1")
        Sprawdz(Uruchom("pokaz", "1"), {"MAG Magazyn główny;1 500.25;1|", "ILOSC  1 200.50" & vbLf})
    End Sub

    Sub Test_Opcje_Priorytety_Unijne()
        Uruchom("opcje:Priorytety magazynu dla Unijnego (nazwy magazynów)=Magazyn Plac,Magazyn główny", "1")
        Sprawdz(Uruchom("pokaz", "1"), {"MAG Magazyn Plac;7.5000;1|Magazyn główny;1 500.2500;2|Magazyn główny a;40.0000;pomiń|"})
    End Sub

    ' --- The child: the program in this process ---

    Dim Wykonany As Boolean = False

    ''' <summary>
    ''' The ProcessExit handler prints the status lines and KONIEC last, however the program ends.
    ''' The timer only ticks once the program's message loop, or a DoEvents, is running.
    ''' </summary>
    Function Dziecko(Args As String()) As Integer
        Dim Krok = Environment.GetEnvironmentVariable("JK_TEST")
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                           If Form_Status_Formatka IsNot Nothing Then Console.WriteLine("STATUS " & String.Join("|", CType(Form_Status_Formatka.Controls("Lista"), ListBox).Items.Cast(Of Object)))
                                                           Console.WriteLine("KONIEC")
                                                       End Sub
        Dim Zegar As New Timer With {.Interval = 100}
        AddHandler Zegar.Tick, Sub() Tyknij(Zegar, Krok)
        Zegar.Start()
        Return GetType(JK_Zmien_RO.Form1).Assembly.EntryPoint.Invoke(Nothing, {Args})
    End Function

    Sub Tyknij(Zegar As Timer, Krok As String)
        ' The list is copied because closing a window changes OpenForms during the loop.
        For Each Okno As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Okno.Name = "JK_Komunikat" Then
                Console.WriteLine("KOMUNIKAT " & Okno.Controls("Tresc").Text.Replace(vbNewLine, " "))
                Okno.Close()
            End If
        Next
        Dim Form1 As JK_Zmien_RO.Form1 = Application.OpenForms("Form1")
        ' The step waits until Form1_Load is over, also when a DoEvents inside it runs this tick.
        If Wykonany OrElse Form1 Is Nothing OrElse Not Form1.Visible OrElse Environment.StackTrace.Contains("Form1_Load") Then Exit Sub
        ' The step runs once; stopping the timer also keeps later ticks from closing message
        ' windows.
        Wykonany = True
        Zegar.Stop()
        Console.WriteLine("OKNO")
        Dim DGV As DataGridView = Form1.Controls.Find("DGV", True)(0)
        Dim DGV_Mag As DataGridView = Form1.Controls.Find("DGV_Mag", True)(0)
        ' Prints one grid row per "|" part with its cells joined by ";", for example "Magazyn
        ' Plac;7.5000;1".
        Dim Pokaz_Mag = Function() String.Join("|", DGV_Mag.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(";", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))))
        Select Case Krok.Split(":")(0)
            Case "pokaz"
                Console.WriteLine("ETYKIETY " & String.Join("|", {"Label_Dokument", "Label_Dokument_Obcy", "Label_Knt"}.Select(Function(n) Form1.Controls.Find(n, True)(0).Text)))
                Console.WriteLine("PRZYCISK " & Form1.Button_Zapisz.Text & "|" & Form1.Button_Zapisz.Enabled)
                Console.WriteLine("MAG " & Pokaz_Mag())
                Console.WriteLine("ILOSC " & DGV.Rows(0).Cells("Ilosc").FormattedValue)
                If Krok.Contains(":") Then
                    ' The number after the colon is a zero-based row index, so "pokaz:1" selects
                    ' the second item.
                    DGV.CurrentCell = DGV.Rows(Krok.Split(":")(1)).Cells("Pole_Wlasne_3")
                    Console.WriteLine("WYBRANY " & Pokaz_Mag())
                End If
            Case "zmien_priorytet"
                ' The user types 1 for "Magazyn Plac", then empties the priority of "Magazyn główny a".
                For Each Zmiana In {({"Magazyn Plac", "1"}), ({"Magazyn główny a", ""})}
                    ' The target row is found by warehouse name. BeginEdit(True) selects the
                    ' cell's text so the new text replaces it, and EndEdit commits it as leaving
                    ' the cell would.
                    DGV_Mag.CurrentCell = DGV_Mag.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("DGV_Mag_Nazwa").Value = Zmiana(0)).Cells("DGV_Mag_Priorytet")
                    DGV_Mag.BeginEdit(True)
                    DGV_Mag.EditingControl.Text = Zmiana(1)
                    DGV_Mag.EndEdit()
                    Console.WriteLine("ZMIANA " & Pokaz_Mag() & " " & DGV.Rows(0).Cells("Pole_Wlasne_3").Value.ToString.Replace(vbNewLine, "/"))
                Next
            Case "zapisz", "zapisz_usuniety"
                ' The document's items are deleted before its header.
                If Krok = "zapisz_usuniety" Then Tabela_WykonajPolecenie_ExecuteReader("DELETE FROM CDN.TraElem WHERE TrE_TrNId = 1; DELETE FROM CDN.TraNag WHERE TrN_TrNID = 1", False, 0)
                Form1.Button_Zapisz.PerformClick()
                Console.WriteLine("PO ZAPISIE " & Form1.Button_Zapisz.Enabled)
            Case "opcje"
                CType(Form1.SS_Gorny.Items("TSB_Opcje"), ToolStripButton).PerformClick()
                ' Substring(6) drops "opcje:", leaving the parameter name and its value on the two
                ' sides of "=".
                Dim Opcja = Krok.Substring(6).Split("=")
                Dim DGV_Opcje = Form1._Form_Opcje.DGV_Opcje
                ' This is stored only because the click above made the panel visible; the panel's
                ' handler saves nothing while it is hidden.
                DGV_Opcje.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("Parametr").Value = Opcja(0)).Cells("Wartosc").Value = Opcja(1)
        End Select
        For Each Wiersz As DataGridViewRow In DGV.Rows
            Console.WriteLine("POZ " & String.Join("|", {"Pozycja_Lp", "KodTowaru", "Pole_Wlasne_3"}.Select(Function(n) Wiersz.Cells(n).Value.ToString.Replace(vbNewLine, "/"))))
        Next
        ' Closing Form1 ends the program's message loop, so the entry point returns and the
        ' ProcessExit handler prints the final lines.
        Form1.Close()
    End Sub
End Module
