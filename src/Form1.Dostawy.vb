' Lists the stock deliveries that can fill the order line selected in DataGridView_DOK_POZ and
' turns them into document positions. Wczytaj_Cechy fills DGV_Cechy from
' dbo.JK_Dostepne_Dostawy_Lokalizacja, using the selected row of DataGridView_DOK and of
' DataGridView_DOK_POZ. The automatic run selects each checked document and each of its lines in
' turn. It relies on DGV_Cechy being refilled after each selection, then adds positions with
' _Button_DoDokumentu_Click(True) and saves with _Button_Zapisz_Click. Deleting rows from
' DGV_Pozycje gives their scanned quantity back to the matching order lines.
Imports JK_Bibliotekax_4

Partial Public Class Form1
    Inherits JK_Bibliotekax_4.Form_Pusta

    ''' <summary>
    ''' Rebuilds DGV_Cechy for the current pair of selected rows. It clears the grid when either
    ''' grid has nothing selected, so callers need not check the selection first.
    ''' </summary>
    Private Sub Wczytaj_Cechy()

        oo()


        Dim _Wartosc_Min As Double = 0

        If DataGridView_DOK.SelectedRows.Count = 0 Or DataGridView_DOK_POZ.SelectedRows.Count = 0 Then
            DGV_Cechy.DataSource = Nothing
        Else

            Dim Dodatki As String, Tabela_Dostaw As DataTable, _Rows() As DataRow, Kwerenda As String


            ' Takes the smallest numeric value of attribute _ID_ATR_Ilosc_Dni for the selected
            ' document's party (Column3) and the selected item. The outer ISNULL returns 0 when no
            ' attribute row matches, so Rows(0) always exists.
            Dim T1 As DataTable = Tabela_Select("ISNULL(MIN(CAST(ISNULL(CDN.TwrKntAtrybuty.TKA_WartoscTxt, 0) AS decimal(18, 4))), 0) AS Wartosc", "CDN.TwrAtrybuty INNER JOIN CDN.TwrKntAtrybuty ON CDN.TwrAtrybuty.TwA_TwAId = CDN.TwrKntAtrybuty.TKA_TwAId", "(CDN.TwrAtrybuty.TwA_DeAId = " & _ID_ATR_Ilosc_Dni & ") AND (CDN.TwrKntAtrybuty.TKA_PodmiotId = " & DataGridView_DOK.SelectedRows(0).Cells("Column3").Value & ") AND (CDN.TwrAtrybuty.TwA_TwrId = " & DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_TwrID").Value & ")", "", False, 0)
            _Wartosc_Min = T1.Rows(0)("Wartosc")


            ' Holds the same column list as the main query. The empty-result branch below reuses
            ' it to build a zero-row table with matching columns.
            Dodatki = " lokalizacja as [" & _Lokalizacja & "], tsd_numerpelny as [Numer dok.],  tsd_numerobcy as [Numer obcy],  tsd_dataope as [z dnia], tsd_iloscdostepna as [Ilość], " & " *"
            ' Keeps only locations whose summed available quantity reaches the line's quantity.
            ' The decimal comma is swapped for a point so SQL parses it, for example 2,5 becomes
            ' 2.5. Rows are sorted by location.
            Kwerenda = "select * from ( SELECT lokalizacja as [" & _Lokalizacja &
                       "], tsd_numerpelny as [Numer dok.],  tsd_numerobcy as [Numer obcy],  tsd_dataope as [z dnia], tsd_iloscdostepna as [Ilość]," &
                       " * FROM dbo.JK_Dostepne_Dostawy_Lokalizacja(" & DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_TwrID").Value & "," & _ID_Magazynu & ", 0, " & GenerujDokumenty._Lokalizacja_ID & ") ) as aa1 WHERE [" & _Lokalizacja &
                       "] in ( " &
                       "SELECT JK_1.Lokalizacja " &
                       "FROM dbo.JK_Dostepne_Dostawy_Lokalizacja(" & DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_TwrID").Value & "," & _ID_Magazynu & ", 0, " & GenerujDokumenty._Lokalizacja_ID & ") AS JK_1 GROUP BY JK_1.Lokalizacja " &
                       "HAVING (SUM(JK_1.Tsd_IloscDostepna) >= " & DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_Ilosc").Value.ToString.Replace(",", ".") & ") ) order by [" & _Lokalizacja &
                       "] "

            Tabela_Dostaw = Tabela_WykonajPolecenie_ExecuteReader(Kwerenda, False, 0)

            ' Tag False with a white background marks a normal result. The fallback below sets Tag
            ' True and a pink background so the user can see that no single location covers the
            ' quantity.
            DGV_Cechy.Tag = False
            DGV_Cechy.BackgroundColor = Color.White
            If Tabela_Dostaw.Rows.Count = 0 Then

                ' ***********************************************************************************
                ' znajduje pierwszy dostepny
                ' ***********************************************************************************

                Kwerenda = "select * from ( SELECT lokalizacja as [" & _Lokalizacja &
                           "], tsd_numerpelny as [Numer dok.],  tsd_numerobcy as [Numer obcy],  tsd_dataope as [z dnia], tsd_iloscdostepna as [Ilość] " _
                           & " , * FROM dbo.JK_Dostepne_Dostawy_Lokalizacja(" & DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_TwrID").Value & "," & _ID_Magazynu & ", 0, " & GenerujDokumenty._Lokalizacja_ID & ") ) as aa1 order by [" & _Lokalizacja & "] , [Ilość] "

                Tabela_Dostaw = Tabela_WykonajPolecenie_ExecuteReader(Kwerenda, False, 0)

                DGV_Cechy.Tag = True
                DGV_Cechy.BackgroundColor = Color.LightPink

            End If

            _Rows = Tabela_Dostaw.Select()

            If _Rows.Length > 0 Then
                ' Binds a copy of the rows to the grid, so later edits to the grid do not reach
                ' Tabela_Dostaw.
                DGV_Cechy.DataSource = _Rows.CopyToDataTable()

                Dim _Kolumna As Integer

                Dim _Ostatnia_Kolumna As Integer
                Dim _Wiersz As Integer
                Dim _Show_Columns As Boolean

                ' The loop increments before use, so columns 0 to 2 are never touched. Processing
                ' starts at index 3 and ends at the last column.
                _Kolumna = 2
                _Ostatnia_Kolumna = DGV_Cechy.ColumnCount - 1
                _Show_Columns = True
                ' The grid is hidden and disabled while columns are adjusted, and DoEvents lets
                ' that state paint first.
                DGV_Cechy.Visible = False
                DGV_Cechy.Enabled = False
                Application.DoEvents()

                Do While _Kolumna < _Ostatnia_Kolumna
                    _Kolumna = _Kolumna + 1
                    _Show_Columns = True


                    ' The lokalizacja column skips the scan, so _Show_Columns stays True and the
                    ' column ends up hidden.
                    Select Case DGV_Cechy.Columns(_Kolumna).DataPropertyName.Trim.ToUpper
                        Case "lokalizacja".ToUpper
                        Case Else

                            ' szukam pierwszego niepustego
                            For _Wiersz = 0 To DGV_Cechy.Rows.Count - 1
                                If (DGV_Cechy.Rows(_Wiersz).Cells(_Kolumna).Value & "").ToString.Trim <> "" Then
                                    Dim _Column_Name As String = DGV_Cechy.Columns(_Kolumna).DataPropertyName.Trim.ToUpper

                                    ' A feature value column takes its header from the matching
                                    ' code column of the first row that has a value. For example,
                                    ' TSD_CECHA1_WARTOSC reads TSD_CECHA1_KOD.
                                    If (InStr(_Column_Name, "Tsd_Cecha".ToUpper) > 0) And (InStr(_Column_Name, "_Wartosc".ToUpper) > 0) Then
                                        _Column_Name = _Column_Name.Replace("_Wartosc".ToUpper, "_Kod".ToUpper)
                                        DGV_Cechy.Columns(_Kolumna).HeaderText = DGV_Cechy.Rows(_Wiersz).Cells(_Column_Name).Value
                                    End If

                                    ' A column is shown only when some row has a non-empty value
                                    ' and its (possibly code-swapped) name has no TSD_. Every TSD_
                                    ' column therefore stays hidden, even after it gets a header.
                                    If InStr(_Column_Name, "TSD_") = 0 Then
                                        _Show_Columns = False

                                        Exit For
                                    End If
                                End If
                            Next


                    End Select
                    ' _Show_Columns is inverted: True here means the column becomes invisible.
                    DGV_Cechy.Columns(_Kolumna).Visible = Not _Show_Columns


                    ' Right-aligns every column the loop visits, including the hidden ones.
                    DGV_Cechy.Columns(_Kolumna).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


                Loop


                DGV_Cechy.Enabled = True
                DGV_Cechy.Visible = True
            Else
                Dim T_Sel As DataTable

                ' With no deliveries at all, a top(0) query with the same columns keeps the
                ' headers visible. The optional location filter doubles single quotes so the
                ' entered text stays a string literal.
                T_Sel = Tabela_Select(" top(0) " & Dodatki,
                                      "dbo.JK_Dostepne_Dostawy_Lokalizacja(" & DataGridView_DOK_POZ.SelectedRows(0).Cells("DataGridView_DOK_POZ_TwrID").Value & "," & _ID_Magazynu & ", 0, " & GenerujDokumenty._Lokalizacja_ID & ")",
                                      IIf(TextBox_Filtr_Cechy.Text.Trim <> "", "Lokalizacja = '" & TextBox_Filtr_Cechy.Text.Replace("'", "''") & "'", ""),
                                      "", False, 0)

                DGV_Cechy.DataSource = T_Sel
            End If

        End If

        ' Resizes to fit all cells in every branch, including when DataSource was cleared.
        DGV_Cechy.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
    End Sub

    Private Sub DGV_Cechy_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Cechy.CellClick


        ' Clicking anywhere in column 1 of a data row flips its boolean value. Header clicks
        ' (RowIndex -1) are ignored.
        If e.ColumnIndex = 1 And e.RowIndex >= 0 Then
            DGV_Cechy.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Not DGV_Cechy.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        End If

    End Sub

    Private Sub DGV_Cechy_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DGV_Cechy.RowsAdded
        ' Adding rows, removing rows and changing the selection all apply the same rule: the
        ' button works only while a delivery row is selected.
        Button_DoDokumentu.Enabled = DGV_Cechy.SelectedRows.Count > 0
    End Sub

    Private Sub DGV_Cechy_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DGV_Cechy.RowsRemoved
        Button_DoDokumentu.Enabled = DGV_Cechy.SelectedRows.Count > 0
    End Sub


    Private Sub DGV_Cechy_SelectionChanged(sender As Object, e As EventArgs) Handles DGV_Cechy.SelectionChanged
        Button_DoDokumentu.Enabled = DGV_Cechy.SelectedRows.Count > 0
    End Sub




    ''' <summary>
    ''' Pressing Enter in a filter box runs the matching filter button, as if it were clicked.
    ''' </summary>
    Private Sub TextBox_Filtr_DOK_POZ_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox_Filtr_DOK_POZ.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button_Filtruj_DOK_POZ.PerformClick()
        End If
    End Sub

    Private Sub TextBox_Filtr_DOK_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox_Filtr_DOK.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button_Filtruj_DOK.PerformClick()
        End If
    End Sub

    Private Sub TextBox_Filtr_Cechy_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox_Filtr_Cechy.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button_Filtruj_Cechy.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the ticked positions of DGV_Pozycje after the user confirms.
    ''' </summary>
    Private Sub Button_Kasuj_Zaznaczone_Click(sender As Object, e As EventArgs) Handles Button_Kasuj_Zaznaczone.Click

        If DGV_Pozycje.Rows.Count > 0 Then
            If JK_Komunikat(Form_Komunikat_Module._Tlo.Domyslne, Form_Komunikat_Module._Ikona.Pytanie, "", "|Czy skasować zaznaczone pozycje ?", "Tak, skasuj", Form_Komunikat_Module._Button_Ikona.Brak, "NIE, nie kasuj", Form_Komunikat_Module._Button_Ikona.Brak, True, -1, Windows.Forms.DialogResult.OK) = Windows.Forms.DialogResult.OK Then
                Dim _R1 As Integer
                Dim _D_Row As DataGridViewRow

                ' Walks backwards so that RemoveAt does not shift the indexes of rows still to be
                ' visited.
                For _R1 = DGV_Pozycje.Rows.Count - 1 To 0 Step -1
                    ' The cell is compared with -1, the numeric form of True in VB, so a ticked
                    ' check box matches.
                    If DGV_Pozycje.Rows(_R1).Cells("DGV_Pozycje_Check").Value = -1 Then
                        ' When _TypDokumentu is negative the row is just removed. Otherwise the
                        ' removed position's Column2 value is subtracted from the SKAN of the
                        ' order line with the same ID, for example SKAN 5 minus 2 leaves 3.
                        If _TypDokumentu < 0 Then
                            DGV_Pozycje.Rows.RemoveAt(DGV_Pozycje.Rows(_R1).Index)
                        Else
                            ' przywraca ilości
                            For Each _D_Row In DataGridView_DOK_POZ.Rows
                                If DGV_Pozycje.Rows(_R1).Cells("DGV_Pozycje_ID").Value = _D_Row.Cells("DataGridView_DOK_POZ_ID").Value Then
                                    _D_Row.Cells("DataGridView_DOK_POZ_SKAN").Value = _D_Row.Cells("DataGridView_DOK_POZ_SKAN").Value - DGV_Pozycje.Rows(_R1).Cells("Column2").Value
                                    Exit For
                                End If
                            Next

                            DGV_Pozycje.Rows.RemoveAt(DGV_Pozycje.Rows(_R1).Index)
                        End If
                    End If
                Next
                DGV_Pozycje.Refresh()
                DGV_Pozycje.ClearSelection()

            End If
        End If

    End Sub



    ''' <summary>
    ''' Converts every ticked document without user input for each line.
    ''' </summary>
    Private Sub Button_WykonajAutomatycznie_Click(sender As Object, e As EventArgs) Handles Button_WykonajAutomatycznie.Click
        Dim _Wynik As String

        _Wynik = ""
        ' Gathers the ticked documents' DataGridViewTextBoxColumn2 values, one per line, to show
        ' in the confirmation message.
        For _r = 0 To DataGridView_DOK.Rows.Count - 1
            If DataGridView_DOK.Rows(_r).Cells("DataGridViewCheck").Value = True Then
                _Wynik = _Wynik & DataGridView_DOK.Rows(_r).Cells("DataGridViewTextBoxColumn2").Value & vbNewLine
            End If
        Next _r

        If JK_Komunikat(Form_Komunikat_Module._Tlo.Niebieskie, Form_Komunikat_Module._Ikona.Pytanie, "", "||Czy przekształcić zaznaczone dokumenty?||" & _Wynik, "Tak", Form_Komunikat_Module._Button_Ikona.Brak, "Nie", Form_Komunikat_Module._Button_Ikona.Brak, True, -1, Windows.Forms.DialogResult.OK) = Windows.Forms.DialogResult.OK Then

            Dim _Go As Boolean

            Dim _Row_Do_Dop As DataGridViewRow
            ' The form is disabled so that clicks cannot change the selections while DoEvents runs
            ' messages inside the loop.
            Me.Enabled = False

            _Go = True

            For _rr = 0 To DataGridView_DOK.Rows.Count - 1
                _Row_Do_Dop = DataGridView_DOK.Rows(_rr)
                ' Wczytaj_Cechy reads SelectedRows(0) of both grids, so each order is selected and
                ' messages are pumped before its lines are read.
                ' Mono keeps the previous row selected, so the selection is cleared first and
                ' SelectionChanged runs as on .NET.
                DataGridView_DOK.ClearSelection()
                _Row_Do_Dop.Selected = True
                Application.DoEvents()

                If _Row_Do_Dop.Cells("DataGridViewCheck").Value = True Then
                    ' _Go is reset for each document, so one document that fails does not stop the
                    ' others.
                    _Go = True
                    For Each _Row_POZ As DataGridViewRow In DataGridView_DOK_POZ.Rows
                        DataGridView_DOK_POZ.ClearSelection()
                        _Row_POZ.Selected = True
                        Application.DoEvents()


                        ' A line counts as covered when DGV_Cechy has any row, whether from the
                        ' normal query or the pink fallback. An empty grid logs a message and
                        ' blocks the save.
                        If DGV_Cechy.Rows.Count > 0 Then
                            _Button_DoDokumentu_Click(True)
                        Else

                            _Go = False
                            Form_Status_Dodaj_Opis("#PDla towaru [" & _Row_POZ.Cells("DataGridView_DOK_POZ_KOD").Value & "] " & _Row_POZ.Cells("DataGridView_DOK_POZ_Nazwa").Value & "; ilość: " & _Row_POZ.Cells("DataGridView_DOK_POZ_Ilosc").Value & "; brak dostępnych dostaw spełniających warunki.", False)


                        End If
                    Next
                    ' A document is saved only if every one of its lines added positions.
                    If _Go Then

                        _Button_Zapisz_Click()

                    End If

                End If
            Next _rr


            ' Opens the status window on errors first, and on warnings only when there are no
            ' errors.
            If Form_Status_Bledow > 0 Then
                Form_Status_Formatka.RB_Bledy.Checked = True
            ElseIf Form_Status_Ostrzerzen > 0 Then
                Form_Status_Formatka.RB_Ostrzezenia.Checked = True
            End If
            Me.Enabled = True
            ' Resets the document filter so the list reloads once the run ends.
            Button_Filtruj_DOK_Kasuj.PerformClick()
        End If
    End Sub

    Private Sub DataGridView_DOK_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_DOK.CellContentClick
        ' Toggles the check box in code when its content is clicked in a data row.
        If e.RowIndex > -1 And DataGridView_DOK.Columns("DataGridViewCheck").Index = e.ColumnIndex Then
            DataGridView_DOK.Rows(e.RowIndex).Cells("DataGridViewCheck").Value = Not DataGridView_DOK.Rows(e.RowIndex).Cells("DataGridViewCheck").Value
        End If
    End Sub

    Private Sub DataGridView_DOK_POZ_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_DOK_POZ.CellContentClick
    End Sub


End Class
