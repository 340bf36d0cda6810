' Lets the user set, for each line of one warehouse document, the ordered list of warehouses to
' take stock from. The document ID comes from the first command-line argument, and its lines are
' loaded into DGV. Selecting a line fills DGV_Mag with every warehouse holding available stock for
' that item, numbered by priority. A line with no stored list gets a default order from the EU or
' non-EU priority parameter, with the contractor's default-warehouse attribute moved to the front,
' and that order is saved at once into Pole_Wlasne_3. Editing a priority in DGV_Mag renumbers the
' other rows, re-sorts them and writes the new order back to both the grid and _Pozycje_HA, while
' the save button opens a session, fetches the document and ends the program when no warnings or
' errors were recorded.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports JK_Bibliotekax_4
Imports JK_Bibliotekax_4.JKDGV_Class
Imports JK_Bibliotekax_4.JK_Funkcje_Graficzne
Imports JK_Bibliotekax_4.JK_Struktury
Imports JK_Bibliotekax_4.JK_Struktury.Dokument_HA_Class
Imports JK_Bibliotekax_4.Module_Komunikat
Imports JK_Bibliotekax_4.Module_Form_Status


Public Class Form1
    Inherits Form_Pusta


    ''' <summary>
    ''' Stays True until the first load of lines finishes; DGV_SelectionChanged exits early while it
    ''' is True, so grid setup does not trigger warehouse queries.
    ''' </summary>
    Public _load As Boolean = True
    ''' <summary>
    ''' Document ID (TrN_TrNID) whose lines are edited; -1 until Form1_Load sets it from the first
    ''' command-line argument.
    ''' </summary>
    Public _TrnID As Integer = -1
    ''' <summary>
    ''' Decimal suffix appended to the '# ### ##0' mask for quantities and stock; Form1_Load
    ''' rebuilds it from the decimal-places parameter.
    ''' </summary>
    Public _IleMiejscPoPrzecinku As String = ".0000"
    Public _Kolumny_Class As Kolumny_Class = Nothing

    ''' <summary>
    ''' Registers the configurable parameters with their defaults before any of them is read, then
    ''' sets up the connection and ends the program when the form's Tag is False afterwards.
    ''' </summary>
    Public Sub New()

        ' Ten wywołanie jest wymagane przez projektanta.
        InitializeComponent()

        ' Dodaj dowolne inicjalizacje po wywołaniu InitializeComponent().

        MyApp_Par_Dodatkowe.AddNew("Priorytety magazynu dla Unijnego (nazwy magazynów)", "Magazyn główny,Magazyn główny a,Magazyn Plac", "Podstawowe")
        MyApp_Par_Dodatkowe.AddNew("Priorytety magazynu dla Poza Unijnego (nazwy magazynów)", "Magazyn główny,Magazyn Plac,Magazyn główny a", "Podstawowe")
        ' TrN_Export values that mark a document as EU; the text goes verbatim into an SQL IN
        ' (...) list, so it must stay a comma-separated list of numbers.
        MyApp_Par_Dodatkowe.AddNew("Kontrahenci unijni (wg. pola Knt_Export)", "1,10", "Podstawowe")

        MyApp_Par_Dodatkowe.AddNew("Kod atrybutu kontrahenta określający magazyn domyślny", "MAGAZYN DOMYSLNY", "Podstawowe")

        ' Only 4, 2 or 0 are offered; Form1_Load turns the choice into the decimal suffix.
        MyApp_Par_Dodatkowe.AddNew("Ile miejsc po przecinku pokazywać", "4", "Podstawowe", {"4", "2", "0"})


        JK_Bibliotekax_4.Module_JK_Tabele.Ustal_Connection(Me, "KB;KP", True)

        If Me.Tag = False Then
            End
        End If

        ' Runs before any query that cross applies dbo.JK_DostepneMagTwr.
        Dodaj_Funkcje_SQL_JK_DostepneMagTwr("")

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SS_Gorny.Visible = True
        SS_Dolny.Visible = True

        _Czy_Wersja_Demo = _Czy_Wersja_Demo
        _Czy_Wersja_Demo = False

        Rejestr_Zapisz("Parametry2", JK_Kr(JK_Kr(Now.ToString & 12345, True, ""), True, ""), False)

        My.Application.DoEvents()


        _IleMiejscPoPrzecinku = Rejestr_Odczytaj("Ile miejsc po przecinku pokazywać", False).ToString.Trim
        ' Builds a dot plus one zero per decimal place: '4' gives '.0000', '2' gives '.00', and
        ' '0' gives an empty suffix, so the mask becomes '# ### ##0'.
        _IleMiejscPoPrzecinku = IIf(_IleMiejscPoPrzecinku <> "0", ".", "").ToString & Space(_IleMiejscPoPrzecinku).Replace(" ", "0")

        JKDGV = New JKDGV_Class(DGV, _Kolumny_Class, CheckBox1, Nothing, Nothing, Nothing, New CheckBox With {.Name = "CheckBox_AutoSzukanie", .Checked = True}, New Button With {.Name = "Button_Odswiez"}, True, Nothing, Nothing, Nothing, Nothing, Nothing, 25, Nothing, Nothing, "", "", False, -1, Nothing, _Pozycje_HA)

        ' The quantity column uses the same mask as the stock column in DGV_Mag.
        _Kolumny_Class.Zmien_Parametry_Kolumny(DGV, "Ilosc", Nothing, Nothing, Nothing, "# ### ##0" & _IleMiejscPoPrzecinku)

        TSL_Status.Visible = True
        TSL_Status.Text = ""

        Dim Parametry As ReadOnlyCollection(Of String) = My.Application.CommandLineArgs

        ' The first argument is converted implicitly to Integer; without any argument the program
        ' shows an error and ends.
        If Parametry.Count > 0 Then
            _TrnID = Parametry(0)
        Else
            JK_Komunikat(_Tlo.Blad, _Ikona.Error_, "", "||Nie podano parametru, przerywam pracę!", "", 1, "", 0, True, -1, DialogResult.OK, -1, "", 0, Nothing)
            End
        End If


        JK_Wczytaj_Pozycje_HA(Me)
        ' From here on, selection changes fill DGV_Mag.
        _load = False

        ' Moves the current cell through every row from last to first; each move raises
        ' SelectionChanged, which computes and stores a default list for any line whose
        ' Pole_Wlasne_3 is empty, and the loop leaves the first row current.
        For i = DGV.Rows.Count - 1 To 0 Step -1
            DGV.CurrentCell = DGV.Rows(i).Cells("Pole_Wlasne_3")
        Next


    End Sub

    Private Sub Button_Zapisz_Click(sender As Object, e As EventArgs) Handles Button_Zapisz.Click

        Dim Dok As CDNHlmn.DokumentHaMag

        If (Not IsNothing(Form_Status_Formatka)) AndAlso Form_Status_Formatka.Visible Then Form_Status_Formatka.Select()

        ' The block runs only after a successful login; Button_Zapisz is disabled then even if
        ' fetching the document failed.
        If JK_CDN_Logowanie_OPT("KB;HA", Nothing, New CDNBase.ApplicationClass(), JK_OPT_Login, False, Nothing) Then

            JK_OPT_Sesja = JK_OPT_Login.CreateSession

            Try
                ' Fetches the document by the command-line ID; the status messages are added only
                ' when Bufor is 0.
                Dok = JK_OPT_Sesja.CreateObject("CDN.DokumentyHaMag").Item("TrN_TrNID = " & _TrnID & " ")

                If Dok.Bufor = 0 Then
                    Form_Status_Dodaj_Opis("Przygotowuję dokument ...", False, "", False, False)

                    Form_Status_Dodaj_Opis("Dodano dokument.", False, "", False, False)
                End If
            Catch ex As Exception
                oo()
                _Bledy_Obsluga_Komunikatow_Catch("Błąd generowania RO!", ex, _Tlo.Blad, _Ikona.Error_)
            End Try

            Button_Zapisz.Enabled = False
        End If

        ' Checked whether or not the login succeeded; with zero warnings and zero errors counted,
        ' the program ends.
        If Form_Status_Ostrzezen = 0 And Form_Status_Bledow = 0 Then
            End
        End If

    End Sub

    ''' <summary>
    ''' Reloads the document lines, clears any grid filters and refreshes DGV from the reloaded
    ''' _Pozycje_HA.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        JK_Wczytaj_Pozycje_HA(Me)

        JKDGV.Usun_Filtry_DGV()
        JKDGV.Odswiez_DGV(_Pozycje_HA)
    End Sub

    Private Sub DGV_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellContentClick

    End Sub

    ''' <summary>
    ''' Set when a DGV_Mag cell starts editing and cleared after the first value change, so only a
    ''' user edit renumbers the other priorities.
    ''' </summary>
    Dim PBegin As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard: True while DGV_Mag_CellValueChanged writes a priority itself, so those
    ''' writes are ignored.
    ''' </summary>
    Dim lokalCellValueChanged As Boolean = False
    ''' <summary>
    ''' Priority value captured when editing starts.
    ''' </summary>
    Dim AktValue As String = ""

    Private Sub DGV_SelectionChanged(sender As Object, e As EventArgs) Handles DGV.SelectionChanged

        ' Cleared on every selection change, including during loading and when nothing is
        ' selected.
        DGV_Mag.Rows.Clear()

        If _load Then Exit Sub

        Dim SpisZagUnijnych As New ArrayList
        Dim SpisZagPozaUnijnych As New ArrayList
        Dim SpisKntUnio As String
        Dim SpisAtrKntMagDom As String

        SpisZagUnijnych.AddRange(Rejestr_Odczytaj("Priorytety magazynu dla Unijnego (nazwy magazynów)", False).ToString.Trim.Split(","))
        SpisZagPozaUnijnych.AddRange(Rejestr_Odczytaj("Priorytety magazynu dla Poza Unijnego (nazwy magazynów)", False).ToString.Trim.Split(","))

        SpisKntUnio = Rejestr_Odczytaj("Kontrahenci unijni (wg. pola Knt_Export)", False).ToString.Trim
        SpisAtrKntMagDom = Rejestr_Odczytaj("Kod atrybutu kontrahenta określający magazyn domyślny", False).ToString.Trim

        If DGV.SelectedCells.Count <= 0 Then
            Exit Sub
        End If

        Dim TwrId As Integer

        ' The line's TwrID feeds the stock query, which lists only warehouses where
        ' JK_DostepneMagTwr returns Dostepne > 0 as of now, formatted with the current decimal
        ' mask.
        TwrId = DGV.Rows(DGV.SelectedCells(0).RowIndex).Cells("TwrID").Value

        ' A stored list in Pole_Wlasne_3 takes precedence over the parameter-based defaults.
        If Not IsNothing(DGV.Rows(DGV.SelectedCells(0).RowIndex).Cells("Pole_Wlasne_3").Value) AndAlso Not DGV.Rows(DGV.SelectedCells(0).RowIndex).Cells("Pole_Wlasne_3").Value.ToString.Trim = "" Then

            Dim Kom As DataTable

            Kom = Tabela_WykonajPolecenie_ExecuteReader("SELECT  Mag_Nazwa ,  format(Dostepne, '# ### ##0" & _IleMiejscPoPrzecinku & "') as Dostepne    from cdn.Magazyny   cross apply dbo.JK_DostepneMagTwr(getdate(), Mag_MagId, " & TwrId & ")   where Dostepne>0", False, 0)

            If Kom.Rows.Count > 0 Then
                For i = 0 To Kom.Rows.Count - 1
                    Dim rowIndex As Integer = DGV_Mag.Rows.Add(1)
                    DGV_Mag.Rows(rowIndex).Cells("DGV_Mag_Nazwa").Value = Kom.Rows(i)("Mag_Nazwa")
                    DGV_Mag.Rows(rowIndex).Cells("DGV_Mag_Stan").Value = Kom.Rows(i)("Dostepne")
                Next
            End If

            Dim tablica() As String
            ' The stored list holds one warehouse name per line, and its position sets the
            ' priority. Example: 'Magazyn Plac' then 'Magazyn główny' gives Plac 1, główny 2 and
            ' every other warehouse 'pomiń'. A stored name with no stock now is skipped, so the
            ' numbers can have gaps.
            tablica = JK_Split(DGV.Rows(DGV.SelectedCells(0).RowIndex).Cells("Pole_Wlasne_3").Value.ToString.Trim.ToUpper, vbNewLine, StringSplitOptions.None)

            For i = 0 To tablica.Length - 1
                For Each row As DataGridViewRow In DGV_Mag.Rows
                    If tablica(i).Trim = row.Cells("DGV_Mag_Nazwa").Value.ToString.Trim.ToUpper Then
                        row.Cells("DGV_Mag_Priorytet").Value = Format(i + 1, "#0")
                        Exit For
                    End If
                Next
            Next

            For Each row As DataGridViewRow In DGV_Mag.Rows
                If IsNothing(row.Cells("DGV_Mag_Priorytet").Value) Then
                    row.Cells("DGV_Mag_Priorytet").Value = "pomiń"
                End If
            Next

        Else

            Dim KntCzyUn As DataTable

            ' The document is found through the line's TrE_TrEID in Pole_Wlasne_2; when no row
            ' comes back, the line is treated as EU.
            KntCzyUn = Tabela_Select("case when CDN.TraNag.TrN_Export in (" & SpisKntUnio & ") then 1 else 0 end as Typ", "CDN.TraNag INNER JOIN CDN.TraElem ON CDN.TraNag.TrN_TrNID = CDN.TraElem.TrE_TrNId", "(CDN.TraElem.TrE_TrEID = " & DGV.Rows(DGV.SelectedCells(0).RowIndex).Cells("Pole_Wlasne_2").Value & " )", "", False, 0)

            Dim Czy_Unijny As Boolean = True

            If KntCzyUn.Rows.Count > 0 Then
                Czy_Unijny = IIf(KntCzyUn.Rows(0)("Typ") = 1, True, False)
            End If

            ' Reads the contractor's default-warehouse attribute through the document ID in
            ' Pole_Wlasne_1; single quotes in the attribute code are doubled.
            Dim db As DataTable = Tabela_Select("CDN.KntAtrybuty.KnA_WartoscTxt", "CDN.DefAtrybuty INNER JOIN CDN.KntAtrybuty ON CDN.DefAtrybuty.DeA_DeAId = CDN.KntAtrybuty.KnA_DeAId INNER JOIN CDN.TraNag ON CDN.KntAtrybuty.KnA_PodmiotId = CDN.TraNag.TrN_PodID AND CDN.KntAtrybuty.KnA_PodmiotTyp = CDN.TraNag.TrN_PodmiotTyp", "  (CDN.DefAtrybuty.DeA_Kod = '" & SpisAtrKntMagDom.Replace("'", "''") & "') AND (CDN.TraNag.TrN_TrNID = " & DGV.Rows(DGV.SelectedCells(0).RowIndex).Cells("Pole_Wlasne_1").Value & " )", "", False, 0)

            ' The attribute's warehouse is moved to the front of the chosen list after its earlier
            ' occurrence is removed. Example: EU defaults 'Magazyn główny,Magazyn główny a,Magazyn
            ' Plac' with attribute 'Magazyn Plac' become Plac, główny, główny a; a name not in the
            ' list is simply prepended.
            If db.Rows.Count > 0 Then
                If Czy_Unijny Then
                    For i = 0 To SpisZagUnijnych.Count - 1
                        If db.Rows(0)("KnA_WartoscTxt").ToString.Trim.ToUpper = SpisZagUnijnych(i).ToString.Trim.ToUpper Then
                            SpisZagUnijnych.RemoveAt(i)
                            Exit For
                        End If
                    Next
                    SpisZagUnijnych.Insert(0, db.Rows(0)("KnA_WartoscTxt"))
                Else
                    For i = 0 To SpisZagPozaUnijnych.Count - 1
                        If db.Rows(0)("KnA_WartoscTxt").ToString.Trim.ToUpper = SpisZagPozaUnijnych(i).ToString.Trim.ToUpper Then
                            SpisZagPozaUnijnych.RemoveAt(i)
                            Exit For
                        End If
                    Next
                    SpisZagPozaUnijnych.Insert(0, db.Rows(0)("KnA_WartoscTxt"))
                End If
            End If

            Dim Kom As DataTable

            Kom = Tabela_WykonajPolecenie_ExecuteReader("SELECT    Mag_Nazwa , format(Dostepne, '# ### ##0" & _IleMiejscPoPrzecinku & "') as Dostepne from cdn.Magazyny   cross apply dbo.JK_DostepneMagTwr(getdate(), Mag_MagId, " & TwrId & ")   where Dostepne>0", False, 0)
            If Kom.Rows.Count > 0 Then

                For i = 0 To Kom.Rows.Count - 1
                    Dim rowIndex As Integer = DGV_Mag.Rows.Add(1)
                    DGV_Mag.Rows(rowIndex).Cells("DGV_Mag_Nazwa").Value = Kom.Rows(i)("Mag_Nazwa")
                    DGV_Mag.Rows(rowIndex).Cells("DGV_Mag_Stan").Value = Kom.Rows(i)("Dostepne")
                    ' The priority is the warehouse's 1-based index in the chosen list; warehouses
                    ' absent from it get 'pomiń' below.
                    If Czy_Unijny Then
                        For k = 0 To SpisZagUnijnych.Count - 1
                            If SpisZagUnijnych(k).ToString.Trim.ToUpper = Kom.Rows(i)("Mag_Nazwa").ToString.Trim.ToUpper Then
                                DGV_Mag.Rows(rowIndex).Cells("DGV_Mag_Priorytet").Value = Format(k + 1, "#0")
                                Exit For
                            End If
                        Next
                    Else
                        For k = 0 To SpisZagPozaUnijnych.Count - 1
                            If SpisZagPozaUnijnych(k).ToString.Trim.ToUpper = Kom.Rows(i)("Mag_Nazwa").ToString.Trim.ToUpper Then
                                DGV_Mag.Rows(rowIndex).Cells("DGV_Mag_Priorytet").Value = Format(k + 1, "#0")
                                Exit For
                            End If
                        Next
                    End If
                Next

                For Each row As DataGridViewRow In DGV_Mag.Rows
                    If IsNothing(row.Cells("DGV_Mag_Priorytet").Value) Then
                        row.Cells("DGV_Mag_Priorytet").Value = "pomiń"
                    End If
                Next

                ' Priorities are text, so the sort compares strings, and 'pomiń' rows land after
                ' the numbered ones.
                DGV_Mag.Sort(DGV_Mag.Columns("DGV_Mag_Priorytet"), ComponentModel.ListSortDirection.Ascending)

                Application.DoEvents()
            End If
        End If

        ' Sorts again so that the stored-list branch, which does not sort itself, also shows
        ' warehouses in priority order.
        DGV_Mag.Sort(DGV_Mag.Columns("DGV_Mag_Priorytet"), ComponentModel.ListSortDirection.Ascending)

        DGV_Mag.ClearSelection()

        Try
            Dim Magazyny As String = ""
            Dim xx As Integer = DGV.SelectedCells(0).ColumnIndex
            Dim yy As Integer = DGV.SelectedCells(0).RowIndex

            ' Only a line without a stored list gets the computed default saved, so later
            ' selections use the stored order; if no warehouse has stock the list stays empty and
            ' is recomputed next time.
            If (DGV.Rows(yy).Cells("Pole_Wlasne_3").Value & "").ToString.Trim = "" Then

                For i = 0 To DGV_Mag.Rows.Count - 1
                    ' Joins the names of non-'pomiń' rows in their sorted order with line breaks,
                    ' the same format the stored-list branch splits.
                    If DGV_Mag.Rows(i).Cells("DGV_Mag_Priorytet").Value <> "pomiń" Then Magazyny += IIf(Magazyny.Trim <> "", vbNewLine, "") & DGV_Mag.Rows(i).Cells("DGV_Mag_Nazwa").Value
                Next
                Magazyny = Trim(Magazyny)

                For i = 0 To _Pozycje_HA.Count - 1
                    Dim p As Pozycja_HA = _Pozycje_HA(i)
                    ' Lines are matched to _Pozycje_HA by Pole_Wlasne_2; p is assigned back to the
                    ' list so the change holds even when Pozycja_HA is a value type.
                    If DGV.Rows(DGV.SelectedCells(0).RowIndex).Cells("Pole_Wlasne_2").Value = p.Pole_Wlasne_2 Then

                        p.Pole_Wlasne_3 = Magazyny
                        _Pozycje_HA(i) = p

                        DGV.Rows(DGV.SelectedCells(0).RowIndex).Cells("Pole_Wlasne_3").Value = Magazyny
                        ' Writing the cell can move the current cell, so the original position is
                        ' put back if it changed.
                        If DGV.CurrentCellAddress <> New Point(xx, yy) Then DGV.CurrentCell = DGV.Rows(yy).Cells(xx)
                        Exit For
                    End If
                Next

                DGV_Mag.ClearSelection()
            End If

        Catch ex As Exception
            oo()
        End Try


        oo()
    End Sub

    ''' <summary>
    ''' Marks that a user edit has begun, so the next value change renumbers the other rows.
    ''' </summary>
    Private Sub DGV_Mag_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DGV_Mag.CellBeginEdit
        PBegin = True
        AktValue = DGV_Mag.Rows(e.RowIndex).Cells("DGV_Mag_Priorytet").Value
    End Sub

    ''' <summary>
    ''' An emptied priority becomes 'pomiń'. The grid is re-sorted, and the non-'pomiń' names, in
    ''' that order, replace Pole_Wlasne_3 in both DGV and _Pozycje_HA; only the order is kept, so
    ''' the next selection renumbers them 1, 2, 3.
    ''' </summary>
    Private Sub DGV_Mag_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Mag.CellEndEdit
        If DGV.SelectedCells.Count > 0 Then
            Dim xx As Integer = DGV.SelectedCells(0).ColumnIndex
            Dim yy As Integer = DGV.SelectedCells(0).RowIndex

            Dim Magazyny As String = ""

            If IsNothing(DGV_Mag.Rows(e.RowIndex).Cells("DGV_Mag_Priorytet").Value) OrElse DGV_Mag.Rows(e.RowIndex).Cells("DGV_Mag_Priorytet").Value.ToString.Trim = "" Then DGV_Mag.Rows(e.RowIndex).Cells("DGV_Mag_Priorytet").Value = "pomiń"


            DGV_Mag.Sort(DGV_Mag.Columns("DGV_Mag_Priorytet"), ComponentModel.ListSortDirection.Ascending)

            For i = 0 To DGV_Mag.Rows.Count - 1
                If DGV_Mag.Rows(i).Cells("DGV_Mag_Priorytet").Value <> "pomiń" Then Magazyny += IIf(Magazyny.Trim <> "", vbNewLine, "") & DGV_Mag.Rows(i).Cells("DGV_Mag_Nazwa").Value
            Next

            Magazyny = Magazyny.Trim


            For i = 0 To _Pozycje_HA.Count - 1
                Dim p As Pozycja_HA = _Pozycje_HA(i)
                If DGV.Rows(DGV.SelectedCells(0).RowIndex).Cells("Pole_Wlasne_2").Value = p.Pole_Wlasne_2 Then

                    p.Pole_Wlasne_3 = Magazyny
                    DGV.Rows(DGV.SelectedCells(0).RowIndex).Cells("Pole_Wlasne_3").Value = Magazyny
                    _Pozycje_HA(i) = p

                    Exit For
                End If
            Next

            If DGV.CurrentCellAddress <> New Point(xx, yy) Then DGV.CurrentCell = DGV.Rows(yy).Cells(xx)
            DGV_Mag.ClearSelection()
        End If

    End Sub

    ''' <summary>
    ''' On the first change after a user edit begins, adds 1 to every other numbered priority,
    ''' whatever its value, so the edited row can take any slot. Example: A=1, B=2, C=3 with C set
    ''' to 1 gives A=2, B=3, C=1, which CellEndEdit sorts to C, A, B. Programmatic writes outside an
    ''' edit leave PBegin False and change nothing.
    ''' </summary>
    Private Sub DGV_Mag_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Mag.CellValueChanged
        If lokalCellValueChanged Then Exit Sub
        If PBegin Then
            For i = 0 To DGV_Mag.Rows.Count - 1
                If DGV_Mag.Rows(i).Cells("DGV_Mag_Priorytet").Value <> "pomiń" AndAlso i <> e.RowIndex Then
                    lokalCellValueChanged = True
                    DGV_Mag.Rows(i).Cells("DGV_Mag_Priorytet").Value = Format(CInt(DGV_Mag.Rows(i).Cells("DGV_Mag_Priorytet").Value) + 1, "#0")
                    lokalCellValueChanged = False
                End If
            Next
            ' Cleared so that later changes, including the 'pomiń' written in CellEndEdit, do not
            ' renumber again.
            PBegin = False
        End If

    End Sub
End Class
