''' <summary>
''' Runs the Optima login, the multi-company database list, the database-licence window and adding
''' customers against the prepared test data, starting each test with Przygotuj. A refused HASP
''' check leaves a line beginning "HASPError" in the status form's description list, and Blad_HASP
''' reads the newest such line back. The form's error counter is checked after several refusals.
''' Tests set shared values such as the licence version, the current directory and the application
''' and login objects directly, so the multi-company test puts the licence version back to 1 in a
''' Finally block.
''' </summary>
Public Class TestyOptimy

    ''' <summary>
    ''' Registry value name for the required modules; the tests read and write it through
    ''' Rejestr_Odczytaj and Rejestr_Zapisz, just as the login code sees it.
    ''' </summary>
    Private Const _Moduly As String = "Wymagane moduły Optimy <KB;KB+;HA;HA+;KP;KH;KH+>"

    Private Function Blad_HASP() As String
        ' Last keeps each assertion on the most recent refusal, not an earlier one; if no line
        ' starts with HASPError, Last throws and the test fails.
        Return Form_Status_Formatka.LV_Opisy.Items.Cast(Of ListViewItem).Last(Function(p) p.Text.StartsWith("HASPError")).Text
    End Function

    <Fact>
    Public Sub Logowanie_Zapisuje_Moduly_Raz_Czyta_Je_Z_Ustawienia_I_Odmawia_Na_HASP()
        Przygotuj()
        ' The first login with a module list stores that list under _Moduly, which the next line
        ' checks.
        Assert.False(JK_CDN_LogowanieAutomatyczne("KP;KH+", Nothing))
        Assert.Equal("KP;KH+", Rejestr_Odczytaj(_Moduly))
        Assert.EndsWith("odmówił licencji (KP, KH+)", Blad_HASP())
        ' Passing "KB" now still gives an error naming KP, KH+, so once a setting is stored it
        ' wins over the argument.
        Assert.False(JK_CDN_LogowanieAutomatyczne("KB", Nothing))
        Assert.EndsWith("odmówił licencji (KP, KH+)", Blad_HASP())
        ' A hand-written value with lowercase letters, spaces and an unknown "mag" comes back as
        ' "KB, HA+". The server name " hasp.test " is shown trimmed.
        Rejestr_Zapisz(_Moduly, "kb; mag;HA+")
        Rejestr_Zapisz("Serwer_HASP", " hasp.test ")
        Assert.False(JK_CDN_LogowanieAutomatyczne("", Nothing))
        Assert.EndsWith("Serwer klucza HASP hasp.test odmówił licencji (KB, HA+)", Blad_HASP())
        ' A blank stored value makes the refusal name the operator's modules instead of a list.
        Rejestr_Zapisz(_Moduly, " ")
        Assert.False(JK_CDN_LogowanieAutomatyczne("KB", Nothing))
        Assert.EndsWith("odmówił licencji (moduły operatora)", Blad_HASP())
        ' Each of the four refused logins counts as one error.
        Assert.Equal(4, Form_Status_Bledow)
        Wylogowanie()
        Assert.Null(JK_OPT_Application)
        Assert.Null(JK_OPT_Login)
    End Sub

    <Fact>
    Public Sub Wielofirmowosc_Pokazuje_Firmy_Wedlug_Licencji()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        ' With licence version 1 the combo holds only the database name and stays disabled, and
        ' the middle toolbar is hidden.
        JK_OPT_Wielofirmowosc(_Form)
        Assert.Equal({"CDN_Firma_Demo"}, _Form.ComboBox_Bazy_Wielofirmowosc.Items.Cast(Of String).ToArray)
        Assert.False(_Form.ComboBox_Bazy_Wielofirmowosc.Enabled)
        Assert.False(_Form.TS_Srodkowy.Visible)
        Try
            ' Version 999 lists every company as "name;database" and puts Konfig first on the
            ' middle toolbar; the combo is cleared before each call so only that call's items are
            ' compared.
            _Licencja_WersjaNr = 999
            _Form.ComboBox_Bazy_Wielofirmowosc.Items.Clear()
            JK_OPT_Wielofirmowosc(_Form)
            Assert.Equal({"Firma_Demo;CDN_Firma_Demo", "Firma_Druga;CDN_Firma_Druga"}, _Form.ComboBox_Bazy_Wielofirmowosc.Items.Cast(Of String).ToArray)
            Assert.Equal("Konfig", _Form.TS_Srodkowy.Items(0).Name)
            ' a limited licence lists only licensed databases, and the licence service refuses them all
            _Licencja_WersjaNr = 3
            _Form.ComboBox_Bazy_Wielofirmowosc.Items.Clear()
            JK_OPT_Wielofirmowosc(_Form)
            Assert.Empty(_Form.ComboBox_Bazy_Wielofirmowosc.Items)
        Finally
            _Licencja_WersjaNr = 1
        End Try
    End Sub

    <Fact>
    Public Sub Okno_Licencji_Listuje_Aktywne_Bazy_Bez_Licencji()
        Przygotuj()
        Dim _Bazy As String() = Nothing
        ' The handler reads each grid row as "name:licence" and then closes the window.
        Gdy_Otwarte(Function(o) TypeOf o Is Form_Licencje_Baz,
                    Sub(o)
                        Dim _Okno As Form_Licencje_Baz = o
                        _Bazy = _Okno.DGV_Bazy.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Baz_Nazwa").Value & ":" & r.Cells("Licencja").Value)).ToArray
                        _Okno.Close()
                    End Sub)
        JK_Licencje_Baz()
        Assert.Equal({"Firma_Demo:Brak licencji", "Firma_Druga:Brak licencji"}, _Bazy)
    End Sub

    <Fact>
    Public Sub Dodaj_KNT_Dodaje_Klienta_Z_Poprawnym_NIP_A_Inaczej_Uzywa_Nieokreslonego()
        Przygotuj()
        ' The current directory is set to Folder_Optimy before the application object is created,
        ' as Generuj_Za_Logowaniem in TestyZapisu also does.
        Environment.CurrentDirectory = Folder_Optimy
        JK_OPT_Application = New CDNBase.ApplicationClass
        JK_OPT_Login = JK_OPT_Application.Login("ADMIN", "", "Firma_Demo")
        ' A tax number written with dashes and spaces, "123-456-32 18", becomes the digits-only
        ' akronim 1234563218.
        Dim _Klient As Object = JK_OPT_Dodaj_KNT(False, False, "", "123-456-32 18", "Nowy Klient", "00-001", "Warszawa", "Prosta 1")
        Assert.Equal("1234563218", _Klient.Akronim)
        Assert.Equal("Warszawa", Wartosc("SELECT Knt_Miasto FROM CDN.Kontrahenci WHERE Knt_Kod = '1234563218'"))
        ' a tax number that a customer already has gives that customer
        Assert.Equal("SKLEP_LIPA", JK_OPT_Dodaj_KNT(False, False, "", "526-025-02-74", "Sklep", "", "", "").Akronim)
        ' An invalid tax number falls back to the catch-all customer, but the caller's name and,
        ' with the second flag True, the address are put on it.
        _Klient = JK_OPT_Dodaj_KNT(False, True, "Rynek 2, Kraków", "1234567890", "Zły NIP", "", "", "")
        Assert.Equal("!NIEOKREŚLONY!", _Klient.Akronim)
        Assert.Equal("Zły NIP", _Klient.Nazwa1)
        Assert.Equal("Rynek 2, Kraków", _Klient.Adres.Dodatkowe)
        ' the catch-all customer is read afresh each time, without an earlier caller's address
        _Klient = JK_OPT_Dodaj_KNT(False, False, "", "", "Bez NIP", "", "", "")
        Assert.Equal("", _Klient.Adres.Dodatkowe)
        ' A True first argument forces the catch-all customer even for the valid number added
        ' above.
        Assert.Equal("!NIEOKREŚLONY!", JK_OPT_Dodaj_KNT(True, False, "", "1234563218", "Wymuszony", "", "", "").Akronim)
        Dim _Linie As String() = Linie_Statusu()
        Assert.Equal({"Dodano kontrahenta: Nowy Klient , NIP: 1234563218", "Błędny NIP: 1234567890 !", "Akronimem kontrahenta będzie: !NIEOKREŚLONY!",
                      "Błąd dodawania kontrahenta (brak NIP-u): Bez NIP", "Użyję kontrahenta: !NIEOKREŚLONY!", "Użyję kontrahenta: !NIEOKREŚLONY!"}, _Linie)
        ' Only 1234563218 gets a row: the known number reused SKLEP_LIPA, and the bad one went to
        ' the catch-all, so neither made a row coded by its digits.
        Assert.Equal(1L, CLng(Wartosc("SELECT COUNT(*) FROM CDN.Kontrahenci WHERE Knt_Kod IN ('1234563218', '1234567890', '5260250274')")))
    End Sub

End Class
