' Loads the line items of one document from the database into _Pozycje_HA and shows them in the
' grid, the source being chosen by Form1._TrnID. The routine first locks the import button, then
' reads the joined rows and fills the labels from the first row. It then converts each row to a
' Pozycja_HA item, refreshes the grid and re-enables the button with the item count. JKDGV must be
' set before this is called.
Imports JK_Bibliotekax_4
Imports JK_Bibliotekax_4.JK_Funkcje_Graficzne
Imports JK_Bibliotekax_4.JK_Funkcje_Common
Imports JK_Bibliotekax_4.JK_Struktury
Imports JK_Bibliotekax_4.module_jk_progres
Module JK_ImportVAT_XML

    ''' <summary>
    ''' Rebuilt from scratch on every load. It is Nothing after a failed load, not a partial list.
    ''' </summary>
    Public _Pozycje_HA As List(Of Dokument_HA_Class.Pozycja_HA)

    Public JKDGV As JKDGV_Class
    Public JK_Progres As New JK_Bibliotekax_4.JK_Progress
    ''' <summary>
    ''' _form is late-bound, so it must expose a Button_Zapisz control.
    ''' </summary>
    Sub JK_Wczytaj_Pozycje_HA(ByVal _form As Object)
        _form.Button_Zapisz.Text = "Rozpocznij import"
        ' The button is re-enabled only on the success path, so after an error it stays disabled.
        _form.Button_Zapisz.Enabled = False
        _form.Refresh()
        _Pozycje_HA = New List(Of Dokument_HA_Class.Pozycja_HA)

        Dim Tabela As DataTable
        Try
            ' The join repeats the header columns on every element row. "nazwa" joins the three
            ' name parts with single spaces.
            Tabela = Tabela_Select("TraElem.* , TrN_Export, (TrN_PodNazwa1 + ' ' + TrN_PodNazwa2 + ' ' + TrN_PodNazwa3) as nazwa, TrN_NumerPelny, TrN_NumerObcy", "CDN.TraNag INNER JOIN CDN.TraElem ON CDN.TraNag.TrN_TrNID = CDN.TraElem.TrE_TrNId", "tre_trnid = " & Form1._TrnID, "", False, 0)

            ' An empty result leaves the labels unchanged and produces an empty list.
            If Tabela.Rows.Count > 0 Then
                Form1.Label_Knt.Text = Tabela.Rows(0).Item("Nazwa").ToString.Trim
                Form1.Label_Dokument.Text = Tabela.Rows(0).Item("TrN_NumerPelny").ToString.Trim
                Form1.Label_Dokument_Obcy.Text = Tabela.Rows(0).Item("TrN_NumerObcy").ToString.Trim

            End If


            For Each Wiersz As DataRow In Tabela.Rows
                Dim Zaladuj_Pozycje_HA As New Dokument_HA_Class.Pozycja_HA
                Zaladuj_Pozycje_HA.Inicjuj_Wartosci()
                Zaladuj_Pozycje_HA.CenaT = Wiersz("TrE_CenaT")
                Zaladuj_Pozycje_HA.CenaWWD = Wiersz("TrE_CenaWWD")
                Zaladuj_Pozycje_HA.EAN = Wiersz("TrE_TwrEAN")
                Zaladuj_Pozycje_HA.Ilosc = Wiersz("TrE_IloscJM")
                Zaladuj_Pozycje_HA.JM = Wiersz("TrE_Jm")
                ' A null category keeps whatever Inicjuj_Wartosci set. A null in any other column
                ' assigned directly throws and lands in the Catch.
                If Not IsDBNull(Wiersz("TrE_KatID")) Then
                    Zaladuj_Pozycje_HA.KategoriaID = Wiersz("TrE_KatID")
                End If
                Zaladuj_Pozycje_HA.KategoriaOpis = Wiersz("TrE_Kategoria")

                Zaladuj_Pozycje_HA.KodTowaru = Wiersz("TrE_TwrKod")
                Zaladuj_Pozycje_HA.Nazwa = Wiersz("TrE_TwrNazwa")
                Zaladuj_Pozycje_HA.NrKatalogowy = Wiersz("TrE_TwrNumerKat")
                Zaladuj_Pozycje_HA.Opis = Wiersz("TrE_TwrOpis")
                Zaladuj_Pozycje_HA.Pozycja_Lp = Wiersz("TrE_Lp")
                Zaladuj_Pozycje_HA.Przelicznik = Wiersz("TrE_JMPrzelicznikL")
                Zaladuj_Pozycje_HA.Rabat = Wiersz("TrE_Rabat")
                Zaladuj_Pozycje_HA.StawkaVAT = Wiersz("TrE_Stawka")
                Zaladuj_Pozycje_HA.StawkaVAT_FLAGA = Wiersz("TrE_Flaga")
                Zaladuj_Pozycje_HA.TwrID = Wiersz("TrE_TwrId")
                Zaladuj_Pozycje_HA.TwrTyp = Wiersz("TrE_TwrTyp")
                ' The custom fields carry the header and element IDs so each item can be traced
                ' back to its source row.
                Zaladuj_Pozycje_HA.Pole_Wlasne_1 = Wiersz("TrE_TrnID")
                Zaladuj_Pozycje_HA.Pole_Wlasne_2 = Wiersz("TrE_TreID")
                Zaladuj_Pozycje_HA.Pole_Wlasne_3 = ""

                _Pozycje_HA.Add(Zaladuj_Pozycje_HA)

            Next
            JKDGV.Usun_Filtry_DGV()

            JKDGV.Odswiez_DGV(_Pozycje_HA)
            _form.Button_Zapisz.Text = "Rozpocznij import, liczba pozycji: " & _Pozycje_HA.Count
            _form.Button_Zapisz.Refresh()
            _form.Button_Zapisz.Enabled = True

            JK_Progres_Ukryj(JK_Progres)

        Catch ex As Exception
            JK_Progres_Ukryj(JK_Progres)
            ' Any failure, including a missing grid object, is reported here with the exception
            ' text.
            JK_Komunikat(_Tlo.Blad, _Ikona.Error_, "Błąd dekodowania danych pliku XML", ex.Message)
            _form.Button_Zapisz.Text = "Rozpocznij import"
            _Pozycje_HA = Nothing

        End Try


    End Sub


End Module
