''' <summary>
''' Tests that drive Form1's three grids on freshly loaded sample data, as a user would: the list of
''' RO documents and its filter, the positions of the selected document with their shortage flags,
''' and the batches offered for the selected position. Each test first calls Przygotuj to reload the
''' databases and settings, then Uruchom to show a new Form1, and checks grid contents as text
''' through Kolumna.
''' </summary>
Public Class TestyListy

    <Fact>
    Public Sub Filtr_RO_Po_Numerze_Lub_Kodzie_Enterem_I_Przyciskiem_Kasuj()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        _Form.TextBox_Filtr_DOK.Text = "zorza"
        ' "zorza" appears in neither document number, so the single row it leaves shows that the
        ' Enter filter also searches beyond the number column.
        Zdarzenie(_Form.TextBox_Filtr_DOK, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal({"RO/2/2026"}, Kolumna(_Form.DataGridView_DOK, "DataGridViewTextBoxColumn2"))
        _Form.TextBox_Filtr_DOK.Text = "RO/1"
        _Form.Button_Filtruj_DOK.PerformClick()
        Assert.Equal({"RO/1/2026"}, Kolumna(_Form.DataGridView_DOK, "DataGridViewTextBoxColumn2"))
        ' A quote in the filter text must give an empty list, not an SQL error.
        _Form.TextBox_Filtr_DOK.Text = "O'Brien"
        _Form.Button_Filtruj_DOK.PerformClick()
        Assert.Empty(Kolumna(_Form.DataGridView_DOK, "DataGridViewTextBoxColumn2"))
        _Form.Button_Filtruj_DOK_Kasuj.PerformClick()
        Assert.Equal("", _Form.TextBox_Filtr_DOK.Text)
        ' Clearing the filter brings both documents back, with RO/1/2026 at index 0 and RO/2/2026
        ' at index 1; the later tests select rows by these indexes.
        Assert.Equal({"RO/1/2026", "RO/2/2026"}, Kolumna(_Form.DataGridView_DOK, "DataGridViewTextBoxColumn2"))
    End Sub

    <Fact>
    Public Sub Wybor_RO_Pokazuje_Pozycje_Z_Dniami_Realizacja_I_Brakami()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        Wybierz(_Form.DataGridView_DOK, 1)
        Assert.Equal({"MLEKO"}, Kolumna(_Form.DataGridView_DOK_POZ, "DataGridView_DOK_POZ_KOD"))
        Assert.Equal({"45"}, Kolumna(_Form.DataGridView_DOK_POZ, "DataGridView_DOK_POZ_Ile_Dni"))
        ' Realised 8 exceeds the ordered 4, and the Brakuje check below shows that this does not
        ' flag the position as short.
        Assert.Equal(8D, CDec(_Form.DataGridView_DOK_POZ.Rows(0).Cells("DataGridView_DOK_POZ_Ilosc_Zrealizowano").Value))
        Assert.Equal(4D, CDec(_Form.DataGridView_DOK_POZ.Rows(0).Cells("DataGridView_DOK_POZ_Ilosc").Value))
        Assert.Equal({""}, Kolumna(_Form.DataGridView_DOK_POZ, "DataGridView_DOK_POZ_Brakuje"))
        Wybierz(_Form.DataGridView_DOK, 0)
        Assert.Equal({"30", "14", "0"}, Kolumna(_Form.DataGridView_DOK_POZ, "DataGridView_DOK_POZ_Ile_Dni"))
        Assert.Equal({"", "Tak", "Tak"}, Kolumna(_Form.DataGridView_DOK_POZ, "DataGridView_DOK_POZ_Brakuje"))
        ' The position flagged Tak is also coloured light pink.
        Assert.Equal(Color.LightPink, _Form.DataGridView_DOK_POZ.Rows(1).Cells("DataGridView_DOK_POZ_Brakuje").Style.BackColor)
        _Form.Button_Filtruj_DOK_POZ.PerformClick()
        Assert.Equal({"", "Tak", "Tak"}, Kolumna(_Form.DataGridView_DOK_POZ, "DataGridView_DOK_POZ_Brakuje"))
        ' a binding that adds all lines in one RowsAdded checks each of them
        For Each _Wiersz As DataGridViewRow In _Form.DataGridView_DOK_POZ.Rows
            ' Blanking the flags first means the Tak values checked below can only come from the
            ' OnRowsAdded handler run over rows 0 to 2.
            _Wiersz.Cells("DataGridView_DOK_POZ_Brakuje").Value = ""
        Next
        Zdarzenie(_Form.DataGridView_DOK_POZ, "OnRowsAdded", New DataGridViewRowsAddedEventArgs(0, 3))
        Assert.Equal({"", "Tak", "Tak"}, Kolumna(_Form.DataGridView_DOK_POZ, "DataGridView_DOK_POZ_Brakuje"))
    End Sub

    <Fact>
    Public Sub Wybor_Pozycji_Pokazuje_Partie_Pokrywajace_Albo_Wszystkie_Na_Rozowo()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        Assert.False(_Form.DGV_Cechy.Tag)
        Assert.Equal(Color.White, _Form.DGV_Cechy.BackgroundColor)
        ' Position 1 of RO/1/2026, flagged short in the previous test, sets Tag to True and turns
        ' the batch grid pink.
        Wybierz(_Form.DataGridView_DOK_POZ, 1)
        Assert.True(_Form.DGV_Cechy.Tag)
        Assert.Equal(Color.LightPink, _Form.DGV_Cechy.BackgroundColor)
        Assert.Equal({"2027-02-10", "2027-04-20"}, Kolumna(_Form.DGV_Cechy, "DATA WAŻNOŚCI"))
        Assert.Equal({"PZ/1/2026", "PZ/1/2026"}, Kolumna(_Form.DGV_Cechy, "Numer dok."))
        ' The second feature's column stays hidden, yet its header still takes the feature code.
        Assert.False(_Form.DGV_Cechy.Columns("tsd_cecha2_wartosc").Visible)
        Assert.Equal("KOLOR", _Form.DGV_Cechy.Columns("tsd_cecha2_wartosc").HeaderText)
        Assert.True(_Form.DGV_Cechy.Columns("Numer dok.").Visible)
        Assert.True(_Form.DGV_Cechy.Columns("Numer obcy").Visible)
        ' no stock: an empty list that keeps its columns, also with the batch filter
        Wybierz(_Form.DataGridView_DOK_POZ, 2)
        Assert.Equal(0, _Form.DGV_Cechy.Rows.Count)
        ' A quote in the batch filter must keep the list empty rather than fail.
        _Form.TextBox_Filtr_Cechy.Text = "2027'"
        Zdarzenie(_Form.TextBox_Filtr_Cechy, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal(0, _Form.DGV_Cechy.Rows.Count)
        Assert.True(_Form.DGV_Cechy.Columns.Contains("Ilość"))
        ' a feature that only a later batch has takes its header from that batch
        Tabela_WykonajPolecenie("UPDATE CDN.TraSElemCechy SET TsC_Cecha4_DeAId = 41, TsC_Cecha4_Format = 2, TsC_Cecha4_Kod = 'WAGA', TsC_Cecha4_Wartosc = '1' WHERE TsC_TrSId = 502")
        ' Choosing RO/2/2026 reloads its positions and the batch grid, which now lists three
        ' batches in ascending date order.
        Wybierz(_Form.DataGridView_DOK, 1)
        Assert.Equal({"2027-01-15", "2027-01-15", "2027-03-01"}, Kolumna(_Form.DGV_Cechy, "DATA WAŻNOŚCI"))
        Assert.Equal("WAGA", _Form.DGV_Cechy.Columns("tsd_cecha4_wartosc").HeaderText)
    End Sub

End Class
