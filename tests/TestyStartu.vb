Public Class TestyStartu

    <Fact>
    Public Sub Start_Tworzy_Funkcje_I_Pokazuje_RO_Pozycje_I_Partie()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        Assert.Equal("RO 2 WZ - Daty ważności [ver.1.0.0.0]  wersja demo", _Form.Text)
        Assert.Equal(4L, CLng(Wartosc("SELECT COUNT(*) FROM sys.objects")))
        Assert.True(Rejestr_Czy_jest("Parametry2"))
        Assert.Equal({"RO/1/2026", "RO/2/2026"}, Kolumna(_Form.DataGridView_DOK, "DataGridViewTextBoxColumn2"))
        Assert.Equal({"MLEKO", "SER", "JOGURT"}, Kolumna(_Form.DataGridView_DOK_POZ, "DataGridView_DOK_POZ_KOD"))
        Assert.Equal({"2027-03-01"}, Kolumna(_Form.DGV_Cechy, "DATA WAŻNOŚCI"))
    End Sub

End Class
