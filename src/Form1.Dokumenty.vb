' Drives the document picking screen. The user filters source documents and the selected
' document's lines are loaded with realised and remaining quantities. As each line loads, it is
' checked for a storage location that can cover it alone, and it is marked in pink when none can.
' Delivery batches chosen in DGV_Cechy become rows of DGV_Pozycje for the selected document line,
' and the line's scanned cell is raised as they are added, so that cell is the tally shared by the
' adding loop and the clear-all button. Reloads cascade from documents to lines to Wczytaj_Cechy,
' and changing the document drops the pending rows.
Imports JK_Bibliotekax_4

Partial Public Class Form1
    Inherits JK_Bibliotekax_4.Form_Pusta

    ''' <summary>
    ''' Builds pending rows for the selected document line from delivery batches. With _Automat
    ''' every row of DGV_Cechy is taken; otherwise only ticked rows are taken, and if none is ticked
    ''' the row selected in DGV_Cechy is used. Each batch is packed as "location#delivery
    ''' id#document number#quantity", and fields 0 to 3 are read back by index below. Batches are
    ''' processed in grid order until the line's scanned total reaches its required quantity.
    ''' </summary>
    Private Sub _Button_DoDokumentu_Click(ByVal _Automat As Boolean)

        ' Stays True for the whole run so that DGV_Pozycje_SelectionChanged skips its button
        ' updates while rows are added one by one.
        Dodawanie = True

        DGV_Pozycje.Enabled = False

        TSP1.Visible = True
        TSL_Status.Visible = True
        TS_Lewy.Refresh()

        Dim POZ As New ArrayList

        Dim _ok As Boolean

        Dim _i As Integer

        _ok = True

        ' A True Tag on DGV_Cechy makes the run ask first. Only the OK answer (generate a partial
        ' one) lets it continue; any other answer jumps straight to the button reset at the end.
        If DGV_Cechy.Tag = True Then
            _ok = False

            If JK_Komunikat(_Tlo.SzarePrzezroczyste, _Ikona.Pytanie, "", "||Brak pełnej dostawy, czy generować częściową?", "Tak, generuj częściową", _Button_Ikona.Tak, "Nie", _Button_Ikona.Nie, True, -1, DialogResult.OK) = DialogResult.OK Then
                _ok = True
            End If
        End If

        If _ok = True Then

            Dim _Liczba_Checked_Pozycji As Integer = 0
            For j As Integer = 0 To DGV_Cechy.Rows.Count - 1
                Dim ROW As DataGridViewRow = DGV_Cechy.Rows(j)

                TS_Lewy.Refresh()

                If _Automat = True Then

                    _Liczba_Checked_Pozycji += 1
                    POZ.Add(ROW.Cells(_Lokalizacja).Value & "#" & ROW.Cells("Tsd_TrsIdDost").Value & "#" & ROW.Cells("Numer dok.").Value & "#" & ROW.Cells("Ilość").Value)

                Else

                    If Not IsNothing(ROW.Cells("DGV_Cechy_check").Value) Then

                        ' A ticked checkbox reads as -1 here (the VB value of True). The tick is
                        ' cleared once the batch is taken, so a later run does not pick the same
                        ' batch again.
                        If ROW.Cells("DGV_Cechy_check").Value = -1 Then

                            _Liczba_Checked_Pozycji += 1
                            POZ.Add(ROW.Cells(_Lokalizacja).Value & "#" & ROW.Cells("Tsd_TrsIdDost").Value & "#" & ROW.Cells("Numer dok.").Value & "#" & ROW.Cells("Ilość").Value)

                            ROW.Cells("DGV_Cechy_check").Value = 0


                        End If
                    End If
                End If

            Next

            ' Nothing was ticked, so the row selected in DGV_Cechy becomes the single batch.
            If _Liczba_Checked_Pozycji = 0 Then

                POZ.Add(DGV_Cechy.SelectedRows(0).Cells(_Lokalizacja).Value & "#" & DGV_Cechy.SelectedRows(0).Cells("Tsd_TrsIdDost").Value & "#" & DGV_Cechy.SelectedRows(0).Cells("Numer dok.").Value & "#" & DGV_Cechy.SelectedRows(0).Cells("Ilość").Value)
            End If


            ' Holds the last index, not the count: for 5 batches it is 4, so the first status
            ' reads "(0 z 4)".
            Dim _Liczba_ALL_POZ As Integer = POZ.Count - 1

            Dim _Licznik As Integer
            _Licznik = 0

            Dim _Liczba_Dodanych As Integer
            _Liczba_Dodanych = 0

            Dim w As String
            Dim _IloscPoz As Double


            For X As Integer = 0 To POZ.Count - 1

                w = POZ(X)
                _IloscPoz = 0

                ' An empty scanned cell counts as 0, including one reset to "" by
                ' Button_Kasuj_Pozycje_ALL_Click. The cell is re-read on every pass because the
                ' add branch raises it.
                If DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_SKAN").Value & "" = "" Then
                    _IloscPoz = 0
                Else
                    _IloscPoz = CDbl(DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_SKAN").Value)
                End If

                ' Once the scanned total reaches the required quantity the loop ends, and all
                ' remaining batches are ignored.
                If _IloscPoz < DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_Ilosc").Value Then

                    ' Below 200 batches the status shows every item with its packed text. Above
                    ' that, the counter is shown only on multiples of 10 (with DoEvents), and the
                    ' form repaints only on multiples of 100.
                    If _Liczba_ALL_POZ < 200 Then
                        TSL_Status.Text = "(" & _Licznik & " z " & _Liczba_ALL_POZ & ") " & w
                        TS_Lewy.Refresh()
                        Me.Refresh()
                    Else

                        ' Integer division equals real division only for multiples of 10: 20\10 =
                        ' 2 = 20/10, but 25\10 = 2 while 25/10 = 2.5.
                        If _Licznik \ 10 = _Licznik / 10 Then
                            TSL_Status.Text = "(" & _Licznik & " z " & _Liczba_ALL_POZ & ") "
                            TS_Lewy.Refresh()
                            Application.DoEvents()
                        End If

                        If _Licznik \ 100 = _Licznik / 100 Then
                            Me.Refresh()
                        End If

                    End If

                    Dim _Juz_Skanowano As Boolean

                    _Juz_Skanowano = False
                    ' A batch whose delivery id (field 1) already appears in DGV_Pozycje counts as
                    ' a duplicate, and _i keeps that row for the message.
                    For p As Integer = 0 To DGV_Pozycje.Rows.Count - 1
                        If w.Split("#")(1) = DGV_Pozycje.Rows(p).Cells("DGV_Pozycje_ID_Dostawy").Value Then
                            _Juz_Skanowano = True
                            _i = p
                            Exit For
                        End If
                    Next

                    _Licznik += 1

                    Dim _istniejejuzcecha As Boolean = False
                    ' Any pending row with the same product code but a different field 0 blocks
                    ' the batch, so one product never mixes batches with different values there.
                    ' _i is then overwritten to point at the conflicting row.
                    If DGV_Pozycje.Rows.Count > 0 Then

                        For Each _DGVrowPOZ As DataGridViewRow In DGV_Pozycje.Rows

                            If _DGVrowPOZ.Cells("DGV_Pozycje_Kod").Value = DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_KOD").Value Then

                                If _DGVrowPOZ.Cells("DGV_Pozycje_Cecha").Value <> w.Split("#")(0) Then
                                    _istniejejuzcecha = True
                                    _i = _DGVrowPOZ.Index
                                    Exit For
                                End If

                            End If

                        Next
                    End If

                    ' The mismatch check wins over the duplicate check. Both only log a line to
                    ' the status form and add nothing.
                    If _istniejejuzcecha = True Then

                        JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#P" & DGV_Pozycje.Rows(_i).Cells("DGV_Pozycje_Kod").Value & " <=> " & w.Split("#")(0).Trim & " - inna data ważności! - Nie dodam do dokumentu!", False)

                    Else

                        If _Juz_Skanowano = True Then

                            JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#P" & DGV_Pozycje.Rows(_i).Cells("DGV_Pozycje_Kod").Value & " <=> " & DGV_Pozycje.Rows(_i).Cells("DGV_Pozycje_Cecha").Value.ToString.Trim & " Już skanowano! - Powiela się! - Nie dodam do dokumentu!", False)
                        Else

                            _Liczba_Dodanych += 1

                            _i = DGV_Pozycje.Rows.Add(1)

                            ' RowID stores the grid index of the document line, while its database
                            ' id goes into DGV_Pozycje_ID.
                            DGV_Pozycje.Rows(_i).Cells("DGV_Pozycje_RowID").Value = DataGridView_DOK_POZ.SelectedRows(0).Index
                            DGV_Pozycje.Rows(_i).Cells("DGV_Pozycje_ID").Value = DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_ID").Value
                            DGV_Pozycje.Rows(_i).Cells("DGV_Pozycje_Kod").Value = DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_Kod").Value
                            DGV_Pozycje.Rows(_i).Cells("DGV_Pozycje_Nazwa").Value = DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_Nazwa").Value
                            DGV_Pozycje.Rows(_i).Cells("Column4").Value = w.Split("#")(2)
                            DGV_Pozycje.Rows(_i).Cells("DGV_Pozycje_ID_Dostawy").Value = w.Split("#")(1)
                            ' The quantity is JK_MIN of the batch quantity and what the line still
                            ' needs. For example, with 10 required and 6 already scanned, 4 is
                            ' passed as the second argument.
                            DGV_Pozycje.Rows(_i).Cells("Column2").Value = JK_MIN(w.Split("#")(3), DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_Ilosc").Value - _IloscPoz)
                            ' The scanned total on the document line is raised right away, so the
                            ' next batch in the loop sees the new value in _IloscPoz and the Exit
                            ' For below triggers once the line is covered.
                            DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_SKAN").Value = _IloscPoz + DGV_Pozycje.Rows(_i).Cells("Column2").Value
                            DGV_Pozycje.Rows(_i).Cells("DGV_Pozycje_Cecha").Value = w.Split("#")(0)

                        End If
                    End If
                Else
                    Exit For
                End If
            Next

        End If

        Button_Zapisz.Enabled = DGV_Pozycje.Rows.Count > 0

        DGV_Pozycje.Enabled = True

        ' The flag is lowered only after the loop, and the button states are then set once here in
        ' place of the selection handler.
        Dodawanie = False
        TSP1.Visible = False
        TSL_Status.Text = ""
        Button_Kasuj_Pozycje.Enabled = DGV_Pozycje.SelectedRows.Count > 0
        Button_Kasuj_Zaznaczone.Enabled = DGV_Pozycje.SelectedRows.Count > 0
        Button_Kasuj_Pozycje_ALL.Enabled = DGV_Pozycje.Rows.Count > 0
        Button_Zapisz.Enabled = DGV_Pozycje.Rows.Count > 0

        DGV_Pozycje.ClearSelection()

    End Sub

    ''' <summary>
    ''' Loads the document list from CDN.TraNag, with the contractor code as Podmiot. Only
    ''' non-buffer documents of type _TypDokumentu with TrN_ZwroconoCalaIlosc below 3 that also meet
    ''' the _Filtr_Dokumentow condition are listed.
    ''' </summary>
    Private Sub Wczytaj_DOK()

        DataGridView_DOK.AutoGenerateColumns = False

        Dim _Addsql As String = ""
        ' The filter text matches either the full document number or the contractor code. Single
        ' quotes are doubled, so input such as a'b stays inside the SQL literal.
        If TextBox_Filtr_DOK.Text.Trim <> "" Then

            _Addsql = " and ( Trn_NumerPelny like '%" & TextBox_Filtr_DOK.Text.Trim.Replace("'", "''") & "%' or Knt_Kod like '%" & TextBox_Filtr_DOK.Text.Trim.Replace("'", "''") & "%' )"
        End If

        ' Realizacja maps TrN_ZwroconoCalaIlosc 1 to an empty string, 2 to "C" and any other
        ' value, such as 0, to "Z".
        DataGridView_DOK.DataSource = Tabela_Select("*, CASE TrN_ZwroconoCalaIlosc WHEN 1 THEN '' WHEN 2 THEN 'C' ELSE 'Z' END AS Realizacja, CDN.Kontrahenci.Knt_Kod AS Podmiot", "CDN.TraNag INNER JOIN CDN.Kontrahenci ON CDN.TraNag.TrN_PodID = CDN.Kontrahenci.Knt_KntId", "TrN_Bufor=0 and TrN_ZwroconoCalaIlosc < 3 and Trn_TypDokumentu = " & _TypDokumentu & "  and ( " & _Filtr_Dokumentow & " ) " & _Addsql, "", False, 0)

    End Sub

    ''' <summary>
    ''' Loads the lines of the document selected in DataGridView_DOK, ordered by TrE_LP, keyed by
    ''' that row's DataGridViewTextBoxColumn1 value.
    ''' </summary>
    Private Sub Wczytaj_DOK_POZ()

        DataGridView_DOK_POZ.AutoGenerateColumns = False

        If DataGridView_DOK.SelectedCells.Count > 0 Then

            ' Ile_Dni is the smallest numeric value of attribute _ID_ATR_Ilosc_Dni for this item
            ' and the document's contractor, cast to int, or 0 when there is none. Pozostaje sums
            ' TrS_Ilosc over the line's element rows that meet either condition, and Zrealizowano
            ' is tre_iloscjm minus that sum. When no element rows match, SQL SUM gives NULL, so
            ' both columns come back NULL.
            DataGridView_DOK_POZ.DataSource = Tabela_Select("* , (select cast(ISNULL(MIN(CAST(ISNULL(CDN.TwrKntAtrybuty.TKA_WartoscTxt, 0) AS decimal(18, 4))), 0) as int) AS Wartosc from CDN.TwrAtrybuty INNER JOIN CDN.TwrKntAtrybuty ON CDN.TwrAtrybuty.TwA_TwAId = CDN.TwrKntAtrybuty.TKA_TwAId where (CDN.TwrAtrybuty.TwA_DeAId = " & _ID_ATR_Ilosc_Dni & ") AND (CDN.TwrKntAtrybuty.TKA_PodmiotId = " & DataGridView_DOK.SelectedRows(0).Cells("Column3").Value & ") AND (CDN.TwrAtrybuty.TwA_TwrId = tre_twrid)) as Ile_Dni   " & _
            ",(tre_iloscjm -  (" & _
            "SELECT SUM(TrS_Ilosc) AS Pozostaje  " & _
            "FROM CDN.TraSElem " & _
            "WHERE     (TrS_TrEId = Tre_TrEId) AND (TrS_TrEIdWydania <> 0) AND (TrS_ZwrId <> 0) OR " & _
            "(TrS_TrEId = Tre_TrEId) AND (TrS_TrEIdWydania = 0) AND (TrS_ZwrId IS NULL))  " & _
            ") as Zrealizowano, (" & _
            "SELECT SUM(TrS_Ilosc) AS Pozostaje  " & _
            "FROM CDN.TraSElem " & _
            "WHERE     (TrS_TrEId = Tre_TrEId) AND (TrS_TrEIdWydania <> 0) AND (TrS_ZwrId <> 0) OR " & _
            "(TrS_TrEId = Tre_TrEId) AND (TrS_TrEIdWydania = 0) AND (TrS_ZwrId IS NULL)" & _
            ") as Pozostaje", "CDN.TraElem INNER JOIN CDN.TraNag ON CDN.TraElem.TrE_TrNId = CDN.TraNag.TrN_TrNID", "Tre_TrnID = " & DataGridView_DOK.SelectedRows(0).Cells("DataGridViewTextBoxColumn1").Value, "TrE_LP", False, 0)

        Else
            ' With nothing selected the lines grid is unbound, which also removes all its rows.
            DataGridView_DOK_POZ.DataSource = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Reloads in dependency order: documents first, then the lines of the now selected document,
    ''' then Wczytaj_Cechy.
    ''' </summary>
    Private Sub Button_Filtruj_DOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Filtruj_DOK.Click
        Wczytaj_DOK()
        Wczytaj_DOK_POZ()
        Wczytaj_Cechy()
    End Sub

    Private Sub DataGridView_DOK_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_DOK.SelectionChanged
        Wczytaj_DOK_POZ()
        ' Pending rows belong to the previous document's lines, so they are dropped when the
        ' document changes.
        DGV_Pozycje.Rows.Clear()
    End Sub


    Private Sub Button_Filtruj_DOK_Kasuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Filtruj_DOK_Kasuj.Click

        TextBox_Filtr_DOK.Text = ""
        TextBox_Filtr_DOK_POZ.Text = ""

        Wczytaj_DOK()
        Wczytaj_DOK_POZ()
        Wczytaj_Cechy()
    End Sub

    Private Sub Button_Filtruj_DOK_POZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Filtruj_DOK_POZ.Click
        Wczytaj_DOK_POZ()
        Wczytaj_Cechy()
    End Sub

    Private Sub Button_Filtruj_DOK_POZ_Kasuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Filtruj_DOK_POZ_Kasuj.Click
        TextBox_Filtr_DOK_POZ.Text = ""
        Wczytaj_DOK_POZ()
        Wczytaj_Cechy()
    End Sub

    Private Sub DGV_Pozycje_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_Pozycje.CellClick
        If e.RowIndex > -1 Then

            ' The check column is toggled by hand on click, with Not flipping the stored value.
            If DGV_Pozycje.Columns(e.ColumnIndex).Name = "DGV_Pozycje_Check" Then
                DGV_Pozycje.Rows(e.RowIndex).Cells("DGV_Pozycje_Check").Value = Not (DGV_Pozycje.Rows(e.RowIndex).Cells("DGV_Pozycje_Check").Value)
            End If

        End If
    End Sub

    Private Sub DGV_Pozycje_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DGV_Pozycje.RowsAdded
    End Sub

    Private Sub DGV_Pozycje_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV_Pozycje.SelectionChanged
        ' While _Button_DoDokumentu_Click runs, Dodawanie is True and this handler does nothing;
        ' that method sets the same four states itself afterwards.
        If Dodawanie = False Then

            Button_Kasuj_Pozycje.Enabled = DGV_Pozycje.SelectedRows.Count > 0
            Button_Kasuj_Zaznaczone.Enabled = DGV_Pozycje.SelectedRows.Count > 0
            Button_Kasuj_Pozycje_ALL.Enabled = DGV_Pozycje.Rows.Count > 0
            Button_Zapisz.Enabled = DGV_Pozycje.Rows.Count > 0

        End If
    End Sub

    Private Sub Button_Kasuj_Pozycje_ALL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Kasuj_Pozycje_ALL.Click

        If JK_Komunikat(Nothing, _Ikona.Pytanie, "", "|Czy skasować wszystkie pozycje ?", "Tak, skasuj", _Button_Ikona.Brak, "NIE, nie kasuj", _Button_Ikona.Brak, True, -1, DialogResult.OK) = DialogResult.OK Then

            DGV_Pozycje.Rows.Clear()

            DGV_Pozycje.Refresh()

            ' For a negative _TypDokumentu only the pending rows are cleared. Otherwise every
            ' line's scanned cell is reset to "", which _Button_DoDokumentu_Click reads as 0, so
            ' every line can be filled again.
            If _TypDokumentu < 0 Then

            Else

                For Each _ROWDGV As DataGridViewRow In DataGridView_DOK_POZ.Rows
                    _ROWDGV.Cells("DataGridView_DOK_POZ_SKAN").Value = ""
                Next

            End If

        End If

    End Sub

    Private Sub DataGridView_DOK_POZ_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView_DOK_POZ.RowsAdded

        ' Availability is checked for every document line as the grid binds it, so the short
        ' marker is set on load. One event can cover several rows.
        For _Wiersz As Integer = e.RowIndex To e.RowIndex + e.RowCount - 1
            Sprawdz_Dostepnosc(DataGridView_DOK_POZ.Rows(_Wiersz))
        Next

    End Sub

    Private Sub DataGridView_DOK_POZ_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles DataGridView_DOK_POZ.DataBindingComplete
        ' Mono binds the rows without raising RowsAdded, so each bound line is checked here.
        For Each _Row As DataGridViewRow In DataGridView_DOK_POZ.Rows
            Sprawdz_Dostepnosc(_Row)
        Next
    End Sub

    Private Sub DataGridView_DOK_POZ_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_DOK_POZ.SelectionChanged
        If _load = True Then
            Exit Sub
        End If

        ' Wczytaj_Cechy is reloaded only for a positive _TypDokumentu with a line selected; every
        ' other case calls oo instead.
        If _TypDokumentu > 0 Then
            If DataGridView_DOK_POZ.SelectedRows.Count > 0 Then

                Wczytaj_Cechy()

            Else
                oo()
            End If
        Else
            oo()
        End If
    End Sub

    Private Sub Button_Filtruj_Cechy_Kasuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Filtruj_Cechy_Kasuj.Click
        TextBox_Filtr_Cechy.Text = ""
        Wczytaj_Cechy()
    End Sub

    Private Sub Button_Filtruj_Cechy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Filtruj_Cechy.Click
        Wczytaj_Cechy()
    End Sub

    ''' <summary>
    ''' Checks one document line against the stock functions and marks it in its Brakuje cell when
    ''' no single location holds enough for the whole line quantity.
    ''' </summary>
    Private Sub Sprawdz_Dostepnosc(ByVal _Datagridviewrow As DataGridViewRow)

        Dim _ILosc_dni As Double = 0

        ' MIN without GROUP BY always returns one row, and ISNULL turns an empty result into 0, so
        ' Rows(0) exists even when the contractor has no value for the attribute.
        Dim Tabela As DataTable = Tabela_Select("ISNULL(MIN(CAST(ISNULL(CDN.TwrKntAtrybuty.TKA_WartoscTxt, 0) AS decimal(18, 4))), 0) AS Wartosc", "CDN.TwrAtrybuty INNER JOIN " & _
                "CDN.TwrKntAtrybuty ON CDN.TwrAtrybuty.TwA_TwAId = CDN.TwrKntAtrybuty.TKA_TwAId", "(CDN.TwrAtrybuty.TwA_DeAId = " & _ID_ATR_Ilosc_Dni & ") AND (CDN.TwrKntAtrybuty.TKA_PodmiotId = " & DataGridView_DOK.SelectedRows(0).Cells("Column3").Value & ") AND (CDN.TwrAtrybuty.TwA_TwrId = " & _Datagridviewrow.Cells("DataGridView_DOK_POZ_TwrID").Value & ")", "", False, 0)
        _ILosc_dni = Tabela.Rows(0)("Wartosc")

        ' Keeps only deliveries in locations whose summed available quantity is at least the
        ' line's quantity. The quantity text has its decimal comma replaced by a dot, so 2,5 under
        ' a Polish culture becomes the SQL literal 2.5.
        Dim _sSQL_Dostepnosc_Towaru As String = "select * from ( SELECT lokalizacja as [" & _Lokalizacja & "], tsd_numerpelny as [Numer dok.],  tsd_numerobcy as [Numer obcy],  tsd_dataope as [z dnia], tsd_iloscdostepna as [Ilość], * FROM dbo.JK_Dostepne_Dostawy_Lokalizacja(" & _Datagridviewrow.Cells("DataGridView_DOK_POZ_TwrID").Value & "," & _ID_Magazynu & ", 0, " & GenerujDokumenty._Lokalizacja_ID & ") ) as aa1 WHERE [" & _Lokalizacja & "] in ( SELECT JK_1.Lokalizacja FROM dbo.JK_Dostepne_Dostawy_Lokalizacja(" & _Datagridviewrow.Cells("DataGridView_DOK_POZ_TwrID").Value & "," & _ID_Magazynu & ", 0, " & GenerujDokumenty._Lokalizacja_ID & ") AS JK_1 GROUP BY JK_1.Lokalizacja HAVING (SUM(JK_1.Tsd_IloscDostepna) >= " & _Datagridviewrow.Cells("DataGridView_DOK_POZ_Ilosc").Value.ToString.Replace(",", ".") & ") ) order by [" & _Lokalizacja & "] "

        Dim _sSQL_Dostepnosc_Pozostalych As String = "select * from ( SELECT lokalizacja as [" & _Lokalizacja & "], tsd_numerpelny as [Numer dok.],  tsd_numerobcy as [Numer obcy],  tsd_dataope as [z dnia], tsd_iloscdostepna as [Ilość]  , * FROM dbo.JK_Dostepne_Dostawy_Lokalizacja(" & _Datagridviewrow.Cells("DataGridView_DOK_POZ_TwrID").Value & "," & _ID_Magazynu & ", 0, " & GenerujDokumenty._Lokalizacja_ID & ") ) as aa1 order by [" & _Lokalizacja & "] , [Ilość] "

        Dim newTable As DataTable = Tabela_WykonajPolecenie_ExecuteReader(_sSQL_Dostepnosc_Towaru, False, 0)
        ' No location covers the line alone, so the line is marked "Tak" in light pink, also while
        ' selected. The second query lists every delivery, ordered by location and then quantity.
        If newTable.Rows.Count = 0 Then

            newTable = Tabela_WykonajPolecenie_ExecuteReader(_sSQL_Dostepnosc_Pozostalych, False, 0)

            _Datagridviewrow.Cells("DataGridView_DOK_POZ_Brakuje").Value = "Tak"

            _Datagridviewrow.Cells("DataGridView_DOK_POZ_Brakuje").Style.BackColor = Color.LightPink
            _Datagridviewrow.Cells("DataGridView_DOK_POZ_Brakuje").Style.SelectionBackColor = Color.LightPink
            _Datagridviewrow.Cells("DataGridView_DOK_POZ_Brakuje").Style.ApplyStyle(_Datagridviewrow.Cells("DataGridView_DOK_POZ_Brakuje").Style)

        End If

    End Sub


End Class
