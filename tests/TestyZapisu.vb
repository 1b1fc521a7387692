''' <summary>
''' Tests saving WZ documents (type 306) into the Optima database. RO2_Z_Dostawami selects RO/2,
''' ticks the given deliveries and adds them. The save button then either stops at the HASP check,
''' or Generuj_Za_Logowaniem logs in directly and runs the non-public Generuj_DOK through
''' reflection. Dostawy_WZ reads back what was saved as "delivery x quantity".
''' </summary>
Public Class TestyZapisu

    Private Function RO2_Z_Dostawami(ParamArray _Dostawy() As Integer) As Form1
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        Wybierz(_Form.DataGridView_DOK, 1)
        For Each _Dostawa As Integer In _Dostawy
            Zaznacz_Partie(_Form, _Dostawa)
        Next
        _Form.Button_DoDokumentu.PerformClick()
        Return _Form
    End Function

    ''' <summary>Behind the HASP check: logs in with the ERP stand-in as JK_CDN_LogowanieAutomatyczne does, then runs Generuj_DOK.</summary>
    Private Sub Generuj_Za_Logowaniem(Optional ByVal _Demo As Boolean = True)
        Environment.CurrentDirectory = Folder_Optimy
        JK_OPT_Application = New CDNBase.ApplicationClass
        JK_OPT_Login = JK_OPT_Application.Login("ADMIN", "", "Firma_Demo")
        ' The demo flag is shared, so it is reset to True in Finally even when generating throws.
        _Czy_Wersja_Demo = _Demo
        Try
            ' The method is private and static, so it is found by name and run through reflection,
            ' which wraps any exception it throws in a TargetInvocationException.
            GetType(Form1).Assembly.GetType("JK_RO2WZ_DatyW.GenerujDokumenty").GetMethod("Generuj_DOK", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
        Finally
            _Czy_Wersja_Demo = True
        End Try
    End Sub

    Private Function Dostawy_WZ() As String
        ' Each saved batch line shows as delivery x quantity, ordered by delivery, e.g. "503x3".
        Return String.Join(";", Tabela_WykonajPolecenie_ExecuteReader("SELECT TrS_TrSIdDost, TrS_Ilosc FROM CDN.TraSElem INNER JOIN CDN.TraElem ON TrS_TrEId = TrE_TrEID INNER JOIN CDN.TraNag ON TrE_TrNId = TrN_TrNID WHERE TrN_TypDokumentu = 306 ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(r) r(0) & "x" & CInt(r(1))))
    End Function

    <Fact>
    Public Sub Zapisz_Zatrzymuje_Sie_Na_Kontroli_HASP()
        Dim _Form As Form1 = RO2_Z_Dostawami(503)
        _Form.Button_Zapisz.PerformClick()
        Dim _Linie As String() = Linie_Statusu()
        Assert.Contains("Rozpoczynam logowanie do Optimy...", _Linie)
        ' The default modules KB, HA+ are refused by the local HASP server. Logging out follows,
        ' no WZ is written, and RO element 2004 keeps its 4.
        Assert.Contains(_Linie, Function(l) l.StartsWith("HASPError (sprawdź w konfiguracji aplikacji ustawienia wymaganych modułów): Serwer klucza HASP lokalny odmówił licencji (KB, HA+)"))
        Assert.Equal("Wylogowano z Optimy.", _Linie.Last)
        Assert.Equal(1, Form_Status_Bledow)
        Assert.Equal(0L, CLng(Wartosc("SELECT COUNT(*) FROM CDN.TraNag WHERE TrN_TypDokumentu = 306")))
        Assert.Equal(4D, CDec(Wartosc("SELECT TrS_Ilosc FROM CDN.TraSElem WHERE TrS_TrEId = 2004")))
    End Sub

    <Fact>
    Public Sub WZ_Bierze_Tylko_Wybrana_Dostawe_Towaru_I_Zmniejsza_Stan_Oraz_RO()
        RO2_Z_Dostawami(503)
        Generuj_Za_Logowaniem(False)
        Assert.Contains("Zapisano dokumenty do Optimy: WZ/1/" & Today.Year, Linie_Statusu())
        ' Only delivery 503's 3 units are saved. Its stock row disappears and the RO line drops
        ' from 4 to 1.
        Assert.Equal("503x3", Dostawy_WZ())
        Assert.Equal(3D, CDec(Wartosc("SELECT TrE_IloscJM FROM CDN.TraElem INNER JOIN CDN.TraNag ON TrE_TrNId = TrN_TrNID WHERE TrN_TypDokumentu = 306")))
        ' By default the document is saved to the buffer (TrN_Bufor 1).
        Assert.Equal(1, CInt(Wartosc("SELECT TrN_Bufor FROM CDN.TraNag WHERE TrN_TypDokumentu = 306")))
        Assert.Null(Wartosc("SELECT Twz_Ilosc FROM CDN.TwrZasoby WHERE Twz_TrSIdDost = 503"))
        Assert.Equal(1D, CDec(Wartosc("SELECT TrS_Ilosc FROM CDN.TraSElem WHERE TrS_TrEId = 2004")))
    End Sub

    <Fact>
    Public Sub WZ_Ostateczny_Gdy_Bufor_Nie()
        RO2_Z_Dostawami(501)
        ' " nie " with spaces and lowercase still switches off the buffer, so the WZ is final.
        Rejestr_Zapisz("Generuj dokumenty do bufora <Tak/Nie>", " nie ")
        Generuj_Za_Logowaniem(False)
        Assert.Equal(0, CInt(Wartosc("SELECT TrN_Bufor FROM CDN.TraNag WHERE TrN_TypDokumentu = 306")))
        Assert.Equal("501x4", Dostawy_WZ())
    End Sub

    <Fact>
    Public Sub Wersja_Demo_Konczy_Po_Pierwszej_Dostawie_I_Zapisuje()
        RO2_Z_Dostawami(503, 501)
        Odpowiadaj(2)
        Generuj_Za_Logowaniem()
        Assert.Contains("Wersja DEMO generuje tylko 1 pozycję!", Komunikaty(0))
        ' With both batches added only 501x1 is saved, in a single document.
        Assert.Equal("501x1", Dostawy_WZ())
        Assert.Equal(1L, CLng(Wartosc("SELECT COUNT(*) FROM CDN.TraNag WHERE TrN_TypDokumentu = 306")))
    End Sub

    <Fact>
    Public Sub Automat_Przeksztalca_Zaznaczone_RO_A_Brak_Dostaw_Blokuje_RO()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        Wybierz(_Form.DataGridView_DOK, 1)
        Dim _Kolumna As Integer = _Form.DataGridView_DOK.Columns("DataGridViewCheck").Index
        Zdarzenie(_Form.DataGridView_DOK, "OnCellContentClick", New DataGridViewCellEventArgs(_Kolumna, 0))
        Zdarzenie(_Form.DataGridView_DOK, "OnCellContentClick", New DataGridViewCellEventArgs(_Kolumna, 1))
        ' Two answers are queued: one for the list of RO documents to convert, one for the
        ' partial-delivery question.
        Odpowiadaj(1, 1)
        _Form.Button_WykonajAutomatycznie.PerformClick()
        Assert.Contains("RO/1/2026" & vbNewLine & "RO/2/2026", Komunikaty(0))
        Assert.Contains("Brak pełnej dostawy", Komunikaty(1))
        ' The status form opens on the errors view with one line; switching to all lines shows the
        ' JOGURT message and a single login start. The main form is enabled again.
        Assert.True(Form_Status_Formatka.RB_Bledy.Checked)
        Assert.Equal(1, Linie_Statusu().Length)
        Form_Status_Formatka.RB_Wszystkie.Checked = True
        Dim _Linie As String() = Linie_Statusu()
        Assert.Contains("Dla towaru [JOGURT] Jogurt naturalny; ilość: 2,0000; brak dostępnych dostaw spełniających warunki.", _Linie)
        Assert.Equal(1, _Linie.Count(Function(l) l = "Rozpoczynam logowanie do Optimy..."))
        Assert.True(_Form.Enabled)
    End Sub

End Class
