''' <summary>
''' Tests moving batches, identified by delivery number, from a selected RO line onto the WZ
''' position grid and taking them back off it. Most tests start from RO2, then use Do_WZ to tick one
''' delivery's batch and press the add button. Skan reads the scanned quantity on the first RO line,
''' which rises as batches are added and falls as positions are deleted. Answers to dialogs are
''' queued with Odpowiadaj before the click that asks; here 1 goes ahead and 2 declines.
''' </summary>
Public Class TestyPozycji

    ''' <summary>RO/2 (MLEKO, 4 still to issue) with its batches listed.</summary>
    Private Function RO2() As Form1
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        Wybierz(_Form.DataGridView_DOK, 1)
        Return _Form
    End Function

    ''' <summary>Checks the batch of the delivery and presses "do WZ".</summary>
    Private Sub Do_WZ(ByVal _Form As Form1, ByVal _Dostawa As Integer)
        Zaznacz_Partie(_Form, _Dostawa)
        _Form.Button_DoDokumentu.PerformClick()
    End Sub

    Private Function Skan(ByVal _Form As Form1) As String
        ' Row 0 is the MLEKO line of RO/2, so this is the quantity scanned against it.
        Return _Form.DataGridView_DOK_POZ.Rows(0).Cells("DataGridView_DOK_POZ_SKAN").Value.ToString
    End Function

    <Fact>
    Public Sub Do_WZ_Bierze_Min_Partii_I_Brakujacej_Ilosci_I_Odmawia_Powtorki_Oraz_Innej_Daty()
        Dim _Form As Form1 = RO2()
        ' Four units are still to issue and delivery 503 gives 3, so min(3, 4) = 3 is taken and
        ' the scan shows "3".
        Do_WZ(_Form, 503)
        Assert.Equal({"3"}, Kolumna(_Form.DGV_Pozycje, "Column2"))
        Assert.Equal("3", Skan(_Form))
        ' Repeating 503 is refused as a duplicate, and 502 is refused because its date,
        ' 2027-03-01, differs from the 2027-01-15 already taken. That gives two warnings and still
        ' one row.
        Do_WZ(_Form, 503)
        Do_WZ(_Form, 502)
        Assert.Equal(1, _Form.DGV_Pozycje.Rows.Count)
        Assert.Equal(2, Form_Status_Ostrzerzen)
        Dim _Linie As String() = Linie_Statusu()
        Assert.Contains("MLEKO <=> 2027-01-15 Już skanowano! - Powiela się! - Nie dodam do dokumentu!", _Linie)
        Assert.Contains("MLEKO <=> 2027-03-01 - inna data ważności! - Nie dodam do dokumentu!", _Linie)
        ' Delivery 501 has the same date and gives only the 4 − 3 = 1 still missing, which brings
        ' the scan to 4 and enables saving.
        Do_WZ(_Form, 501)
        Assert.Equal({"3", "1"}, Kolumna(_Form.DGV_Pozycje, "Column2"))
        Assert.Equal({"503", "501"}, Kolumna(_Form.DGV_Pozycje, "DGV_Pozycje_ID_Dostawy"))
        Assert.Equal({"2027-01-15", "2027-01-15"}, Kolumna(_Form.DGV_Pozycje, "DGV_Pozycje_Cecha"))
        Assert.Equal("4", Skan(_Form))
        Assert.True(_Form.Button_Zapisz.Enabled)
    End Sub

    <Fact>
    Public Sub Rozowa_Lista_Pyta_O_Czesciowa_Dostawe_I_Bierze_Zaznaczona_Partie()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        Wybierz(_Form.DataGridView_DOK_POZ, 1)
        ' Declining the partial-delivery question adds nothing; accepting it on the next click
        ' adds all 4 from delivery 504.
        Odpowiadaj(2)
        _Form.Button_DoDokumentu.PerformClick()
        Assert.Equal(0, _Form.DGV_Pozycje.Rows.Count)
        Assert.Contains("Brak pełnej dostawy, czy generować częściową?", Komunikaty(0))
        Odpowiadaj(1)
        _Form.Button_DoDokumentu.PerformClick()
        Assert.Equal({"4"}, Kolumna(_Form.DGV_Pozycje, "Column2"))
        Assert.Equal({"504"}, Kolumna(_Form.DGV_Pozycje, "DGV_Pozycje_ID_Dostawy"))
    End Sub

    <Fact>
    Public Sub Kasuj_Wybrana_Pozycje_Oddaje_Ilosc_Do_Skanu()
        Dim _Form As Form1 = RO2()
        Do_WZ(_Form, 503)
        Do_WZ(_Form, 501)
        Wybierz(_Form.DGV_Pozycje, 0)
        ' Declining the delete confirmation keeps both rows.
        Odpowiadaj(2)
        _Form.Button_Kasuj_Pozycje.PerformClick()
        Assert.Equal(2, _Form.DGV_Pozycje.Rows.Count)
        Wybierz(_Form.DGV_Pozycje, 0)
        Odpowiadaj(1)
        ' Removing row 0 (delivery 503, 3 units) gives those back, so the scan drops from 4 to 1.
        _Form.Button_Kasuj_Pozycje.PerformClick()
        Assert.Equal({"501"}, Kolumna(_Form.DGV_Pozycje, "DGV_Pozycje_ID_Dostawy"))
        Assert.Equal("1", Skan(_Form))
    End Sub

    <Fact>
    Public Sub Kasuj_Zaznaczone_Pozycje_Oddaje_Ich_Ilosci()
        Dim _Form As Form1 = RO2()
        Do_WZ(_Form, 503)
        Do_WZ(_Form, 501)
        ' Row 1 (delivery 501) is ticked and row 0 selected, so the deletion follows the ticks:
        ' 503 stays and the scan goes 4 − 1 = 3.
        Zdarzenie(_Form.DGV_Pozycje, "OnCellClick", New DataGridViewCellEventArgs(_Form.DGV_Pozycje.Columns("DGV_Pozycje_Check").Index, 1))
        Wybierz(_Form.DGV_Pozycje, 0)
        Odpowiadaj(1)
        _Form.Button_Kasuj_Zaznaczone.PerformClick()
        Assert.Equal({"503"}, Kolumna(_Form.DGV_Pozycje, "DGV_Pozycje_ID_Dostawy"))
        Assert.Equal("3", Skan(_Form))
    End Sub

    <Fact>
    Public Sub Kasuj_Wszystkie_Pozycje_Czysci_Skan()
        Dim _Form As Form1 = RO2()
        Do_WZ(_Form, 503)
        Odpowiadaj(1)
        ' Deleting all positions leaves the scan cell empty rather than "0".
        _Form.Button_Kasuj_Pozycje_ALL.PerformClick()
        Assert.Equal(0, _Form.DGV_Pozycje.Rows.Count)
        Assert.Equal("", Skan(_Form))
    End Sub

    <Fact>
    Public Sub Pola_Wyboru_RO_Pozycji_I_Partii_Przelaczaja_Sie_Kliknieciem()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        Dim _Kolumna As Integer = _Form.DataGridView_DOK.Columns("DataGridViewCheck").Index
        Dim _Podmiot As Rectangle = _Form.DataGridView_DOK.GetCellDisplayRectangle(_Form.DataGridView_DOK.Columns("DataGridViewTextBoxColumn3").Index, 1, False)
        ' The click lands in the middle of row 1's cell in that column, and mouse down plus up
        ' there must bring the check column into view.
        Dim _Klik As New MouseEventArgs(MouseButtons.Left, 1, _Podmiot.X + _Podmiot.Width \ 2, _Podmiot.Y + _Podmiot.Height \ 2, 0)
        Zdarzenie(_Form.DataGridView_DOK, "OnMouseDown", _Klik)
        Zdarzenie(_Form.DataGridView_DOK, "OnMouseUp", _Klik)
        Assert.True(_Form.DataGridView_DOK.Columns("DataGridViewCheck").Displayed)
        ' Each content click flips the RO check box; the position grid below flips on a plain cell
        ' click instead.
        Zdarzenie(_Form.DataGridView_DOK, "OnCellContentClick", New DataGridViewCellEventArgs(_Kolumna, 1))
        Assert.True(CBool(_Form.DataGridView_DOK.Rows(1).Cells(_Kolumna).Value))
        Zdarzenie(_Form.DataGridView_DOK, "OnCellContentClick", New DataGridViewCellEventArgs(_Kolumna, 1))
        Assert.False(CBool(_Form.DataGridView_DOK.Rows(1).Cells(_Kolumna).Value))
        Zdarzenie(_Form.DGV_Cechy, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
        Assert.True(CBool(_Form.DGV_Cechy.Rows(0).Cells(1).Value))
        Do_WZ(_Form, 503)
        _Kolumna = _Form.DGV_Pozycje.Columns("DGV_Pozycje_Check").Index
        Zdarzenie(_Form.DGV_Pozycje, "OnCellClick", New DataGridViewCellEventArgs(_Kolumna, 0))
        Assert.True(CBool(_Form.DGV_Pozycje.Rows(0).Cells(_Kolumna).Value))
        Zdarzenie(_Form.DGV_Pozycje, "OnCellClick", New DataGridViewCellEventArgs(_Kolumna, 0))
        Assert.False(CBool(_Form.DGV_Pozycje.Rows(0).Cells(_Kolumna).Value))
    End Sub

End Class
