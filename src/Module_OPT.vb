' Logs in to the accounting system through the CDNBase COM application object and keeps the
' application and the login in module-level fields that the other routines share.
' JK_CDN_LogowanieAutomatyczne must succeed first: it creates JK_OPT_Application and fills
' JK_OPT_Login. JK_OPT_Dodaj_KNT and JK_OPT_Uzyj_KNT_Nieokreslony open sessions on that login, and
' Wylogowanie clears both fields. JK_OPT_Wielofirmowosc fills a form's database combo box
' according to _Licencja_WersjaNr, and the login later splits the chosen entry's text to pick the
' company. Funkcja_SQL creates up to four database functions when they are absent, and the later
' ones call the earlier ones.
Imports JK_Bibliotekax_4.Module_jk_progres
Imports JK_Bibliotekax_4.Module_jk_Rejestry
Imports JK_Bibliotekax_4.Module_JK_Funkcje
Imports JK_Bibliotekax_4.Module_Form_Status
Imports JK_Bibliotekax_4.Module_Form_Pusta

Imports System.Windows.Forms
Imports JK_Bibliotekax_4
Public Module Module_OPT
    ''' <summary>
    ''' Created when the module loads. The login replaces it with a fresh instance and Wylogowanie
    ''' sets it to Nothing, so after a logout nothing may use it until the next login.
    ''' </summary>
    Public JK_OPT_Application As CDNBase.Application = New CDNBase.ApplicationClass
    Public JK_OPT_Sesja As Object
    ''' <summary>
    ''' Holds the result of Login. It is Nothing before the first login and after Wylogowanie, and
    ''' the customer routines call CreateSession on it, so they need a prior successful login.
    ''' </summary>
    Public JK_OPT_Login As Object
    ''' <summary>
    ''' Holds the last catch-all customer object that JK_OPT_Uzyj_KNT_Nieokreslony read. Each call
    ''' of that function overwrites it.
    ''' </summary>
    Public JK_OPT_Nieokreslony As Object = Nothing
    Public _TypDokumentu As Integer
    ''' <summary>
    ''' _Form is late bound, so it must expose ComboBox_Bazy_Wielofirmowosc and TS_Srodkowy;
    ''' otherwise the failure lands in the Catch below. The licence number selects one of three
    ''' behaviours: 1 or less gives a single fixed entry, 2 to 998 gives a licence-filtered list
    ''' capped at that number, and 999 gives every active database.
    ''' </summary>
    Public Sub JK_OPT_Wielofirmowosc(_Form As Object)
        '--------------------------------------------------------------------------------------------------------------------------------
        ' Dla wielofirmowosci dodaje liste firm zawartych w tabeli CDN.Bazy z tabeli głównej
        ' Z przedrostkiem  CDN_Nazwa; i bez tego przedrostaka (NazwaBazy)
        '--------------------------------------------------------------------------------------------------------------------------------

        ' Dodanie przycisku konfiguracji
        Dim _JK_Progres As New JK_Progres
        ' Any exception hides the progress window and calls oo(), so the combo may be left partly
        ' filled.
        Try
            ' Sprawdzenie listy baz
            _Form.ComboBox_Bazy_Wielofirmowosc.Enabled = (_Licencja_WersjaNr > 1)

            If _Licencja_WersjaNr <= 1 Then
                ' The single entry is shown for information only. For this licence level the login
                ' reads the acronym from the registry, not from the combo.
                _Form.ComboBox_Bazy_Wielofirmowosc.Items.Add(_Serwer_Baza_Akronim)
                _Form.ComboBox_Bazy_Wielofirmowosc.SelectedIndex = 0
            End If

            If _Licencja_WersjaNr > 1 Then
                _Form.TS_Srodkowy.Visible = True ' Paski narzedzi będą widoczne


                ' Dodajemy button konfiguracji

                _Form.TS_Srodkowy.Items.Add("", My.Resources.KONFIGURACJA_16x16)


                ' Relies on TS_Srodkowy having no items before this call, so that index 0 is the
                ' button just added.
                Dim _Btn_Konfiguracja As ToolStripButton = _Form.TS_Srodkowy.Items(0)
                AddHandler _Btn_Konfiguracja.Click, AddressOf JK_Licencje_Baz
                _Form.TS_Srodkowy.Items(0).Name = "Konfig"
            End If

            ' Here the licence number is also the maximum count of databases listed.
            If _Licencja_WersjaNr > 1 And _Licencja_WersjaNr < 999 Then

                JK_Progres_Pokaz_Center_Form(_Form, _JK_Progres)

                Dim _DataTableBazy As DataTable
                ' Only active databases are read, ordered by Baz_Nazwa, so the cap below keeps the
                ' first ones alphabetically.
                _DataTableBazy = Tabela_Select("Baz_Nazwa, Baz_NazwaBazy", "CDN.Bazy", "(Baz_Nieaktywna = 0)", "Baz_Nazwa", True)

                ' DoEvents keeps the progress window painted while the loop runs on the UI thread.
                Application.DoEvents()
                Dim _Licznik As Integer = 0
                For Each _DataRowBazy As DataRow In _DataTableBazy.Rows
                    Application.DoEvents()
                    ' A database is listed only when Sprawdz_Licencje_Bazy returns False for its
                    ' Baz_NazwaBazy. With _Licencja_WersjaNr = 3 and five rows where only row 2
                    ' returns True, rows 1, 3 and 4 are added, the counter reaches 3 and the loop
                    ' exits without checking row 5.
                    If Not (Sprawdz_Licencje_Bazy(_DataRowBazy("Baz_NazwaBazy"))) Then
                        Application.DoEvents()
                        _Licznik += 1
                        ' Entries have the form "Baz_Nazwa;Baz_NazwaBazy". The login keeps the
                        ' text before the first ";", so a Baz_Nazwa containing ";" would reach the
                        ' login truncated.
                        _Form.ComboBox_Bazy_Wielofirmowosc.Items.Add(_DataRowBazy("Baz_Nazwa") & ";" & _DataRowBazy("Baz_NazwaBazy"))
                        If (_Licznik >= _Licencja_WersjaNr) Then
                            Exit For
                        End If
                    End If
                Next
                Application.DoEvents()

                Sprawdz_Licencje_Bazy(_Serwer_Baza)
                Application.DoEvents()
                ' With no entries the combo keeps no selection and its Text stays empty, so a
                ' login that reads it would pass an empty company name.
                If (_Form.ComboBox_Bazy_Wielofirmowosc.Items.Count > 0) Then
                    _Form.ComboBox_Bazy_Wielofirmowosc.SelectedIndex = 0
                End If

                ' On this path the progress window is hidden here; on failure it is hidden in the
                ' Catch.
                JK_Progres_Ukryj(_JK_Progres)
            End If

            ' Level 999 lists every active database, with no licence check, no cap, no progress
            ' window and no automatic selection.
            If _Licencja_WersjaNr = 999 Then
                Application.DoEvents()
                Dim _DataTableBazy As DataTable
                _DataTableBazy = Tabela_Select("Baz_Nazwa, Baz_NazwaBazy", "CDN.Bazy", "(Baz_Nieaktywna = 0)", "Baz_Nazwa", True)
                For Each _DataRowBazy As DataRow In _DataTableBazy.Rows
                    Application.DoEvents()
                    _Form.ComboBox_Bazy_Wielofirmowosc.Items.Add(_DataRowBazy("Baz_Nazwa") & ";" & _DataRowBazy("Baz_NazwaBazy"))
                    Application.DoEvents()
                Next
            End If

        Catch ex As Exception
            JK_Progres_Ukryj(_JK_Progres)
            oo()
        End Try
    End Sub
    ''' <summary>
    ''' Click handler of the configuration button. It opens the database licence form modally with
    ''' its status bar hidden and returns when that form closes.
    ''' </summary>
    Public Sub JK_Licencje_Baz()
        Dim _Form_Licencje_Baz As New Form_Licencje_Baz
        _Form_Licencje_Baz.JK_Status_Bar.Visible = False
        _Form_Licencje_Baz.ShowDialog()
    End Sub
    ' Zapisuje do Rejestru
    Public Function JK_CDN_LogowanieAutomatyczne(_Moduly As String, _ComboBox_Bazy_Wielofirmowosc As System.Windows.Forms.ComboBox) As Boolean
        ' Stays False unless execution reaches the end of the outer Try. The HASP exit and every
        ' exception caught below return False.
        Dim _Autoryzacja As Boolean = False
        Form_Status_Dodaj_Opis("Rozpoczynam logowanie do Optimy...")

        Try
            Dim _LoginOperatora As String
            Dim _HasloOperatora As String

            ' The operator name is read from the registry as stored. The stored password value is
            ' passed through JK_Kr before use.
            _LoginOperatora = JK_Rejestry.Rejestr_Odczytaj("Nakladka_Operator")
            _HasloOperatora = JK_Kr(JK_Rejestry.Rejestr_Odczytaj("Nakladka_Haslo"), False)

            Dim _NazwaFirmy As String = ""

            ' The company name comes from the combo only when the licence number is above 1 and a
            ' combo is passed. Otherwise the registry acronym is used with "CDN_" removed, so
            ' "CDN_Firma" becomes "Firma".
            If _Licencja_WersjaNr > 1 Then
                If Not (IsNothing(_ComboBox_Bazy_Wielofirmowosc)) Then
                    Dim LogAs As String() = _ComboBox_Bazy_Wielofirmowosc.Text.Split(";")
                    _NazwaFirmy = LogAs(0)
                Else
                    _NazwaFirmy = Replace(JK_Rejestry.Rejestr_Odczytaj("Serwer_Baza_Akronim"), "CDN_", "")
                End If
            Else
                _NazwaFirmy = Replace(JK_Rejestry.Rejestr_Odczytaj("Serwer_Baza_Akronim"), "CDN_", "")
            End If

            JK_Rejestry.Rejestr_Odczytaj_Sciezka_Optima()
            ' The working directory is set to the path read from the registry before the COM
            ' object is recreated. The change is process-wide and stays after this function
            ' returns.
            Environment.CurrentDirectory = JK_Rejestry.Rejestr_Odczytaj_Sciezka_Optima
            My.Computer.FileSystem.CurrentDirectory = JK_Rejestry.Rejestr_Odczytaj_Sciezka_Optima

            'Start optima singel i multi
            JK_OPT_Application = New CDNBase.ApplicationClass

            ' The fresh ApplicationClass created just above replaces any earlier instance. The
            ' HASP server command line is set only when the key exists and its trimmed value is
            ' not blank.
            If JK_Rejestry.Rejestr_Czy_jest("Serwer_HASP") Then
                Dim optymaServer As String = JK_Rejestry.Rejestr_Odczytaj("Serwer_HASP").ToString.Trim
                If optymaServer <> "" Then JK_OPT_Application.HASPServerCommandLine = optymaServer
            End If


            ' The modules key is written only on the first run, when it is missing. After that,
            ' _Moduly is ignored and the registry value decides, and a whitespace-only _Moduly is
            ' stored as "".
            If JK_Rejestry.Rejestr_Czy_jest("Wymagane moduły Optimy <KB;KB+;HA;HA+;KP;KH;KH+>") = False Then
                If _Moduly.Trim <> "" Then
                    JK_Rejestry.Rejestr_Zapisz("Wymagane moduły Optimy <KB;KB+;HA;HA+;KP;KH;KH+>", _Moduly)
                Else
                    JK_Rejestry.Rejestr_Zapisz("Wymagane moduły Optimy <KB;KB+;HA;HA+;KP;KH;KH+>", "")
                End If
            End If
            ' Sprawdz co jest zapisane w rejestrze
            Try
                ' A non-blank modules value selects the Login overload with module flags. A blank
                ' value selects the plain three-argument Login.
                If JK_Rejestry.Rejestr_Odczytaj("Wymagane moduły Optimy <KB;KB+;HA;HA+;KP;KH;KH+>").ToString.Trim <> "" Then
                    ' The value is uppercased and split on ";" without trimming each part, so "KB;
                    ' HA" yields " HA", which matches no Case and is ignored. Unknown codes are
                    ' ignored too, and both "MAG" and "HA" set the same flag.
                    Dim SplitOptimaModuly As String() = JK_Rejestry.Rejestr_Odczytaj("Wymagane moduły Optimy <KB;KB+;HA;HA+;KP;KH;KH+>").ToString.Trim.ToUpper.Split(";")
                    Dim Moduly_KP As Boolean = False
                    Dim Moduly_KH As Boolean = False
                    Dim Moduly_ST As Boolean = False
                    Dim Moduly_FA As Boolean = False
                    Dim Moduly_HA As Boolean = False
                    Dim Moduly_PK As Boolean = False
                    Dim Moduly_PKPlus As Boolean = False
                    Dim Moduly_ANL As Boolean = False
                    Dim Moduly_CRM As Boolean = False
                    Dim Moduly_CRMPlus As Boolean = False
                    Dim Moduly_KHPlus As Boolean = False
                    Dim Moduly_DET As Boolean = False
                    Dim Moduly_BIU As Boolean = False
                    Dim Moduly_SRW As Boolean = False
                    Dim Moduly_OBD As Boolean = False
                    Dim Moduly_KB As Boolean = False
                    Dim Moduly_KBPlus As Boolean = False
                    Dim Moduly_HAPlus As Boolean = False
                    For Each ModulyParam As String In SplitOptimaModuly
                        Select Case ModulyParam
                            Case "KP"
                                Moduly_KP = True
                            Case "KH"
                                Moduly_KH = True
                            Case "ST"
                                Moduly_ST = True
                            Case "FA"
                                Moduly_FA = True
                            Case "MAG", "HA"
                                Moduly_HA = True
                            Case "PK"
                                Moduly_PK = True
                            Case "PK+"
                                Moduly_PKPlus = True
                            Case "ANL"
                                Moduly_ANL = True
                            Case "CRM"
                                Moduly_CRM = True
                            Case "CRM+"
                                Moduly_CRMPlus = True
                            Case "KH+"
                                Moduly_KHPlus = True
                            Case "DET"
                                Moduly_DET = True
                            Case "BIU"
                                Moduly_BIU = True
                            Case "SRW"
                                Moduly_SRW = True
                            Case "OBD"
                                Moduly_OBD = True
                            Case "KB"
                                Moduly_KB = True
                            Case "KB+"
                                Moduly_KBPlus = True
                            Case "HA+"
                                Moduly_HAPlus = True
                        End Select
                    Next
                    ' The flags are passed by position in the order Login expects, which differs
                    ' from their declaration order (KHPlus follows KH, CRM precedes ANL, CRMPlus
                    ' comes last). Any edit must keep this argument order.
                    JK_OPT_Login = JK_OPT_Application.Login(_LoginOperatora, _HasloOperatora, _NazwaFirmy, Moduly_KP, Moduly_KH, Moduly_KHPlus, Moduly_ST, Moduly_FA, Moduly_HA, Moduly_PK, Moduly_PKPlus, Moduly_CRM, Moduly_ANL, Moduly_DET, Moduly_BIU, Moduly_SRW, Moduly_OBD, Moduly_KB, Moduly_KBPlus, Moduly_HAPlus, Moduly_CRMPlus)
                Else
                    JK_OPT_Login = JK_OPT_Application.Login(_LoginOperatora, _HasloOperatora, _NazwaFirmy) ' Bez "licencja"
                End If
            Catch ex As Exception
                ' Any failure of the module-based login, including a failed registry read, is
                ' retried once with the plain login. The inner exception's message is included
                ' when one is present. If the retry fails, its exception goes to the outer Catch.
                If Not (IsNothing(ex.InnerException)) Then
                    Form_Status_Dodaj_Opis("#CBłąd logowania do Optimy - problem z modułami - logowanie wg ustawień operatora! " & vbNewLine & ex.Message & vbNewLine & ex.InnerException.Message)
                Else
                    Form_Status_Dodaj_Opis("#CBłąd logowania do Optimy - problem z modułami - logowanie wg ustawień operatora! " & vbNewLine & ex.Message)
                End If
                JK_OPT_Login = JK_OPT_Application.Login(_LoginOperatora, _HasloOperatora, _NazwaFirmy)
            End Try

            ' A non-empty HASPErrorDesc counts as failure even though Login returned. JK_OPT_Login
            ' keeps whatever Login returned.
            If Not (JK_OPT_Application.HASPErrorDesc.Trim = "") Then
                Form_Status_Dodaj_Opis("#CHASPError (sprawdź w konfiguracji aplikacji ustawienia wymaganych modułów): " & JK_OPT_Application.HASPErrorDesc.Trim)
                Exit Function
            End If

            _Autoryzacja = True
            Form_Status_Dodaj_Opis("Logowanie do Optimy poprawne.")

        Catch ex As Exception
            ' Every other failure is reported here and the function returns False.
            Form_Status_Dodaj_Opis("#CBłąd logowania do Optimy! " & vbNewLine & ex.Message)
        End Try

        Return _Autoryzacja
    End Function ' JK_CDN_LogowanieAutomatyczne(_Moduly As String, _ComboBox_Bazy_Wielofirmowosc As System.Windows.Forms.ComboBox) As Boolean
    ''' <summary>
    ''' Drops the login first, then calls UnlockApp and releases the application. Exceptions are
    ''' swallowed: if UnlockApp throws, JK_OPT_Application stays set and no message is shown, and a
    ''' second call finds Nothing and fails silently.
    ''' </summary>
    Public Sub Wylogowanie()
        Try
            JK_OPT_Login = Nothing
            JK_OPT_Application.UnlockApp()
            JK_OPT_Application = Nothing
            Form_Status_Dodaj_Opis("Wylogowano z Optimy.")
        Catch ex As Exception

        End Try
    End Sub
    Public Function JK_OPT_Uzyj_KNT_Nieokreslony(_czy_Dodatkowe As Boolean, _Dodatkowe As String, _NIP As String, _Nazwa As String, _KodPocztowy As String, _Miasto As String, _Ulica As String) As Object
        ' The catch-all customer is read afresh, by code '!NIEOKREŚLONY!', in the current login on
        ' every call, so nothing of an earlier session, company or caller is carried over.
        JK_OPT_Nieokreslony = JK_OPT_Login.CreateSession().CreateObject("CDN.Kontrahenci").Item("Knt_Kod='" & "!NIEOKREŚLONY!" & "'")

        ' The same object is kept in the module field and returned. Nothing is saved here.
        Dim KNT As Object = JK_OPT_Nieokreslony

        ' Spaces and hyphens are stripped, so "123-456 78 90" becomes "1234567890".
        KNT.NipE = _NIP.Replace(" ", "").Replace("-", "").Trim
        ' The name is cut into three 50-character parts. Mid past the end yields "", so a
        ' 70-character name gives 50, 20 and 0 characters, and anything beyond 150 characters is
        ' dropped.
        KNT.Nazwa1 = Mid(_Nazwa.Trim, 1, 50)
        KNT.Nazwa2 = Mid(_Nazwa.Trim, 51, 50)
        KNT.Nazwa3 = Mid(_Nazwa.Trim, 101, 50)
        ' Either the additional-address text or street, postcode and city is set, never both.
        ' Fields not written keep their stored values.
        If _czy_Dodatkowe Then
            KNT.Adres.Dodatkowe = _Dodatkowe.Trim
        Else
            KNT.Adres.Ulica = _Ulica.Trim
            KNT.Adres.KodPocztowyZKreska = _KodPocztowy.Trim
            KNT.Adres.Miasto = _Miasto.Trim
        End If
        Return KNT
    End Function ' JK_OPT_Uzyj_KNT_Nieokreslony
    ''' <summary>
    ''' Returns either an existing or a newly saved customer matched by tax number, or the catch-all
    ''' customer filled with the given data. Failures are reported through status messages and never
    ''' thrown to the caller.
    ''' </summary>
    Public Function JK_OPT_Dodaj_KNT(_czy_Nieokreslony As Boolean, _czy_Dodatkowe As Boolean, _Dodatkowe As String, _NIP As String, _Nazwa As String, _KodPocztowy As String, _Miasto As String, _Ulica As String) As Object
        ' Funkcja sprawdzi czy jest kontrahent z danym numerem NIP jeżeli go nie ma , to dopisze
        Dim KNT As Object

        ' When the catch-all customer is requested, no lookup or insert is attempted.
        If _czy_Nieokreslony Then
            Form_Status_Dodaj_Opis("#PUżyję kontrahenta: !NIEOKREŚLONY!")
            KNT = JK_OPT_Uzyj_KNT_Nieokreslony(_czy_Dodatkowe, _Dodatkowe, _NIP, _Nazwa, _KodPocztowy, _Miasto, _Ulica)
            Return KNT
        End If

        Dim _NipBezNumerow As String
        ' An input holding only spaces and hyphens ends up empty and takes the no-tax-number
        ' branch below.
        _NipBezNumerow = _NIP.Replace(" ", "").Replace("-", "").Trim

        If _NipBezNumerow <> "" Then
            Try
                ' Each call opens its own session. Only this session is saved when a new customer
                ' is added.
                Dim Sesja As Object = JK_OPT_Login.CreateSession()
                Dim _Kontrahenci As Object = Sesja.CreateObject("CDN.Kontrahenci")
                ' The new customer is saved only when no customer has the tax number yet (below).
                ' Any failure up to and including Save falls back to the catch-all customer.
                KNT = _Kontrahenci.addNew
                ' A result of 0 from SprawdzNIP is treated as an invalid tax number. The catch-all
                ' customer then receives the original _NIP, which it normalises again, and the
                ' record from addNew is never saved.
                If (KNT.NumerNIP.SprawdzNIP("", _NipBezNumerow) = 0) Then
                    Form_Status_Dodaj_Opis("#PBłędny NIP: " & _NipBezNumerow & " !|Akronimem kontrahenta będzie: !NIEOKREŚLONY!")
                    _NipBezNumerow = ""
                    KNT = JK_OPT_Uzyj_KNT_Nieokreslony(_czy_Dodatkowe, _Dodatkowe, _NIP, _Nazwa, _KodPocztowy, _Miasto, _Ulica)
                Else
                    ' A customer that already has this valid tax number is used as it is.
                    Try
                        ' A failure of this lookup is treated as "not found" and swallowed, so
                        ' execution continues to fill the new record.
                        Return _Kontrahenci.Item("Knt_NipE='" & _NipBezNumerow & "'")
                    Catch ex As Exception
                    End Try
                    ' The code is set to the normalised tax number. The reload after Save finds
                    ' the record by Knt_Kod through this Akronim.
                    KNT.Akronim = _NipBezNumerow
                    KNT.NipE = _NipBezNumerow
                    KNT.Finalny = 0

                    KNT.Nazwa1 = Mid(_Nazwa.Trim, 1, 50)
                    KNT.Nazwa2 = Mid(_Nazwa.Trim, 51, 50)
                    KNT.Nazwa3 = Mid(_Nazwa.Trim, 101, 50)

                    If _czy_Dodatkowe Then
                        KNT.Adres.Dodatkowe = _Dodatkowe.Trim
                    Else
                        KNT.Adres.Ulica = _Ulica.Trim
                        KNT.Adres.KodPocztowyZKreska = _KodPocztowy.Trim
                        KNT.Adres.Miasto = _Miasto.Trim
                    End If

                    ' Save commits the new customer. It is then read back through a fresh
                    ' collection, so the caller gets the stored record, not the addNew object.
                    Sesja.Save()
                    Form_Status_Dodaj_Opis("#PDodano kontrahenta: " & _Nazwa.Trim & " , " & "NIP: " & _NipBezNumerow)
                    KNT = Sesja.CreateObject("CDN.Kontrahenci").Item("Knt_Kod='" & KNT.Akronim & "'")
                End If
            Catch ex As Exception
                Form_Status_Dodaj_Opis("#PBłąd dodawania kontrahenta: " & _Nazwa.Trim & " , NIP: " & _NipBezNumerow & "|Użyję kontrahenta: !NIEOKREŚLONY!")
                KNT = JK_OPT_Uzyj_KNT_Nieokreslony(_czy_Dodatkowe, _Dodatkowe, _NIP, _Nazwa, _KodPocztowy, _Miasto, _Ulica)
            End Try
        Else
            ' An empty normalised tax number never reaches the lookup and goes straight to the
            ' catch-all customer.
            Form_Status_Dodaj_Opis("#PBłąd dodawania kontrahenta (brak NIP-u): " & _Nazwa.Trim & "|Użyję kontrahenta: !NIEOKREŚLONY!")
            KNT = JK_OPT_Uzyj_KNT_Nieokreslony(_czy_Dodatkowe, _Dodatkowe, _NIP, _Nazwa, _KodPocztowy, _Miasto, _Ulica)
        End If

        Return KNT
    End Function ' JK_OPT_Dodaj_KNT()
    ''' <summary>
    ''' Each function is created only when sys.objects has no object with its name. Editing the SQL
    ''' text below does not change a database where the function already exists. All four are
    ''' created WITH ENCRYPTION.
    ''' </summary>
    Public Sub Funkcja_SQL()
        Dim _Tabela As DataTable
        _Tabela = Tabela_Select("*", "sys.objects", "object_id = OBJECT_ID(N'[dbo].[JK_Dostepne_Dostawy]')  ", "", False)
        If _Tabela.Rows.Count = 0 Then
            Dim Kod_SQL As String = ""
            ' Inline table function of available deliveries for one item and warehouse. It joins
            ' two sources with UNION ALL and groups them by delivery id: quantities are summed and
            ' every other column takes MAX.
            Kod_SQL = "create  FUNCTION [dbo].[JK_Dostepne_Dostawy](@TwrId INT, @MagId INT,   @CzyBuforBezDostaw INT)" & vbNewLine
            Kod_SQL &= "RETURNS TABLE with encryption" & vbNewLine
            Kod_SQL &= "AS" & vbNewLine
            Kod_SQL &= "Return" & vbNewLine
            Kod_SQL &= "(  select max(z.Tsd_TrsIdDost) as Tsd_TrsIdDost, max(z.Tsd_NumerPelny) as Tsd_NumerPelny,max(z.Tsd_NumerObcy) as Tsd_NumerObcy," & vbNewLine
            Kod_SQL &= "         max(z.Tsd_DataOpe) as Tsd_DataOpe,max(z.Tsd_Dostawca) as Tsd_Dostawca,sum(z.Tsd_IloscDostepna) as Tsd_IloscDostepna, max(z.Tsd_Wartosc) as Tsd_Wartosc," & vbNewLine
            Kod_SQL &= vbTab & vbTab & " max(z.Tsd_Cecha1_DeAId ) as Tsd_Cecha1_DeAId ,max(z.Tsd_Cecha1_Format) as Tsd_Cecha1_Format, max(z.Tsd_Cecha1_Kod) as Tsd_Cecha1_Kod,max(z.Tsd_Cecha1_Wartosc) as Tsd_Cecha1_Wartosc," & vbNewLine
            Kod_SQL &= "         max(z.Tsd_Cecha2_DeAId) as Tsd_Cecha2_DeAId,max(z.Tsd_Cecha2_Format) as Tsd_Cecha2_Format,max(z.Tsd_Cecha2_Kod) as Tsd_Cecha2_Kod, max(z.Tsd_Cecha2_Wartosc) as Tsd_Cecha2_Wartosc," & vbNewLine
            Kod_SQL &= "         max(z.Tsd_Cecha3_DeAId) as Tsd_Cecha3_DeAId,max(z.Tsd_Cecha3_Format) as Tsd_Cecha3_Format,max(z.Tsd_Cecha3_Kod) as Tsd_Cecha3_Kod,max(z.Tsd_Cecha3_Wartosc) as Tsd_Cecha3_Wartosc," & vbNewLine
            Kod_SQL &= "         max(z.Tsd_Cecha4_DeAId) as Tsd_Cecha4_DeAId,max(z.Tsd_Cecha4_Format) as Tsd_Cecha4_Format,max(z.Tsd_Cecha4_Kod) as Tsd_Cecha4_Kod,max(z.Tsd_Cecha4_Wartosc) as Tsd_Cecha4_Wartosc," & vbNewLine
            Kod_SQL &= "         max(z.Tsd_Cecha5_DeAId) as Tsd_Cecha5_DeAId,max(z.Tsd_Cecha5_Format) as Tsd_Cecha5_Format,max(z.Tsd_Cecha5_Kod) as Tsd_Cecha5_Kod,max(z.Tsd_Cecha5_Wartosc) as Tsd_Cecha5_Wartosc," & vbNewLine
            Kod_SQL &= "         max(z.Tsd_Cecha6_DeAId) as Tsd_Cecha6_DeAId,max(z.Tsd_Cecha6_Format) as Tsd_Cecha6_Format,max(z.Tsd_Cecha6_Kod) as Tsd_Cecha6_Kod,max(z.Tsd_Cecha6_Wartosc) as Tsd_Cecha6_Wartosc," & vbNewLine
            Kod_SQL &= "         max(z.Tsd_Cecha7_DeAId) as Tsd_Cecha7_DeAId,max(z.Tsd_Cecha7_Format) as Tsd_Cecha7_Format,max(z.Tsd_Cecha7_Kod) as Tsd_Cecha7_Kod,max(z.Tsd_Cecha7_Wartosc) as Tsd_Cecha7_Wartosc," & vbNewLine
            Kod_SQL &= "         max(z.Tsd_Cecha8_DeAId) as Tsd_Cecha8_DeAId,max(z.Tsd_Cecha8_Format) as Tsd_Cecha8_Format,max(z.Tsd_Cecha8_Kod) as Tsd_Cecha8_Kod,max(z.Tsd_Cecha8_Wartosc) as Tsd_Cecha8_Wartosc," & vbNewLine
            Kod_SQL &= "         max(z.Tsd_Cecha9_DeAId) as Tsd_Cecha9_DeAId,max(z.Tsd_Cecha9_Format) as Tsd_Cecha9_Format,max(z.Tsd_Cecha9_Kod) as Tsd_Cecha9_Kod,max(z.Tsd_Cecha9_Wartosc) as Tsd_Cecha9_Wartosc," & vbNewLine
            Kod_SQL &= "         max(z.Tsd_Cecha10_DeAId) as Tsd_Cecha10_DeAId,max(z.Tsd_Cecha10_Format) as Tsd_Cecha10_Format,max(z.Tsd_Cecha10_Kod) as Tsd_Cecha10_Kod,max(z.Tsd_Cecha10_Wartosc) as  Tsd_Cecha10_Wartosc" & vbNewLine
            ' The unit value is value divided by quantity, rounded to 4 places, so a value of 10
            ' for a quantity of 3 gives 3.3333. When the source document is missing, the number
            ' reads 'Dokument usunięty' and the date falls back to the resource's own date.
            Kod_SQL &= "   from (SELECT  Twz_TrSIdDost AS Tsd_TrsIdDost, ISNULL(TrN_NumerPelny,'Dokument usunięty') AS Tsd_NumerPelny,ISNULL(TrN_NumerObcy,'') AS Tsd_NumerObcy,ISNULL(TrN_DataOpe,TwZ_Data) AS Tsd_DataOpe,ISNULL(TrN_PodNazwa1,'') AS Tsd_Dostawca,Twz_Ilosc AS  Tsd_IloscDostepna,ROUND(Twz_Wartosc/Twz_Ilosc,4) AS  Tsd_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha1_DeAId AS Tsd_Cecha1_DeAId,TsC_Cecha1_Format AS Tsd_Cecha1_Format,TsC_Cecha1_Kod AS Tsd_Cecha1_Kod,TsC_Cecha1_Wartosc AS Tsd_Cecha1_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha2_DeAId AS Tsd_Cecha2_DeAId,TsC_Cecha2_Format AS Tsd_Cecha2_Format,TsC_Cecha2_Kod AS Tsd_Cecha2_Kod,TsC_Cecha2_Wartosc AS Tsd_Cecha2_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha3_DeAId AS Tsd_Cecha3_DeAId,TsC_Cecha3_Format AS Tsd_Cecha3_Format,TsC_Cecha3_Kod AS Tsd_Cecha3_Kod,TsC_Cecha3_Wartosc AS Tsd_Cecha3_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha4_DeAId AS Tsd_Cecha4_DeAId,TsC_Cecha4_Format AS Tsd_Cecha4_Format,TsC_Cecha4_Kod AS Tsd_Cecha4_Kod,TsC_Cecha4_Wartosc AS Tsd_Cecha4_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha5_DeAId AS Tsd_Cecha5_DeAId,TsC_Cecha5_Format AS Tsd_Cecha5_Format,TsC_Cecha5_Kod AS Tsd_Cecha5_Kod,TsC_Cecha5_Wartosc AS Tsd_Cecha5_Wartosc," & vbNewLine
            Kod_SQL &= vbTab & vbTab & " TsC_Cecha6_DeAId AS Tsd_Cecha6_DeAId,TsC_Cecha6_Format AS Tsd_Cecha6_Format,TsC_Cecha6_Kod AS Tsd_Cecha6_Kod,TsC_Cecha6_Wartosc AS Tsd_Cecha6_Wartosc," & vbNewLine
            Kod_SQL &= vbTab & vbTab & " TsC_Cecha7_DeAId AS Tsd_Cecha7_DeAId,TsC_Cecha7_Format AS Tsd_Cecha7_Format,TsC_Cecha7_Kod AS Tsd_Cecha7_Kod,TsC_Cecha7_Wartosc AS Tsd_Cecha7_Wartosc," & vbNewLine
            Kod_SQL &= vbTab & vbTab & " TsC_Cecha8_DeAId AS Tsd_Cecha8_DeAId,TsC_Cecha8_Format AS Tsd_Cecha8_Format,TsC_Cecha8_Kod AS Tsd_Cecha8_Kod,TsC_Cecha8_Wartosc AS Tsd_Cecha8_Wartosc," & vbNewLine
            Kod_SQL &= vbTab & vbTab & " TsC_Cecha9_DeAId AS Tsd_Cecha9_DeAId,TsC_Cecha9_Format AS Tsd_Cecha9_Format,TsC_Cecha9_Kod AS Tsd_Cecha9_Kod,TsC_Cecha9_Wartosc AS Tsd_Cecha9_Wartosc," & vbNewLine
            Kod_SQL &= vbTab & vbTab & " TsC_Cecha10_DeAId AS Tsd_Cecha10_DeAId,TsC_Cecha10_Format AS Tsd_Cecha10_Format,TsC_Cecha10_Kod AS Tsd_Cecha10_Kod,TsC_Cecha10_Wartosc AS Tsd_Cecha10_Wartosc" & vbNewLine
            Kod_SQL &= " FROM CDN.TwrZasoby LEFT JOIN CDN.TraSElem TraSElem ON Twz_TrSIdDost = TrS_TrSId LEFT JOIN CDN.TraSElemCechy TraSElemCechy ON TrS_TrSId = TsC_TrSId LEFT JOIN CDN.TraElem TraElemDos ON TrS_TrEId = TraElemDos.TrE_TrEId LEFT JOIN CDN.TraNag  ON TrN_TrNId = TraElemDos.TrE_TrNId WHERE Twz_TwrId = @TwrId and Twz_MagId = @MagId UNION ALL" & vbNewLine
            Kod_SQL &= "   SELECT A.TrS_TrSIdDost AS Tsd_TrsIdDost, ISNULL(TrN_NumerPelny,'Dokument usunięty') AS Tsd_NumerPelny,ISNULL(TrN_NumerObcy,'') AS Tsd_NumerObcy,ISNULL(TrN_DataOpe,A.TrS_DataOpe) AS Tsd_DataOpe,ISNULL(TrN_PodNazwa1,'') AS Tsd_Dostawca,A.TrS_Ilosc AS Tsd_IloscDostepna,ROUND(A.TrS_Wartosc/A.TrS_Ilosc,4) AS  Tsd_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha1_DeAId AS Tsd_Cecha1_DeAId ,TsC_Cecha1_Format AS Tsd_Cecha1_Format,TsC_Cecha1_Kod AS Tsd_Cecha1_Kod,TsC_Cecha1_Wartosc AS Tsd_Cecha1_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha2_DeAId AS Tsd_Cecha2_DeAId,TsC_Cecha2_Format AS Tsd_Cecha2_Format,TsC_Cecha2_Kod AS Tsd_Cecha2_Kod,TsC_Cecha2_Wartosc AS Tsd_Cecha2_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha3_DeAId AS Tsd_Cecha3_DeAId,TsC_Cecha3_Format AS Tsd_Cecha3_Format,TsC_Cecha3_Kod AS Tsd_Cecha3_Kod,TsC_Cecha3_Wartosc AS Tsd_Cecha3_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha4_DeAId AS Tsd_Cecha4_DeAId,TsC_Cecha4_Format AS Tsd_Cecha4_Format,TsC_Cecha4_Kod AS Tsd_Cecha4_Kod,TsC_Cecha4_Wartosc AS Tsd_Cecha4_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha5_DeAId AS Tsd_Cecha5_DeAId,TsC_Cecha5_Format AS Tsd_Cecha5_Format,TsC_Cecha5_Kod AS Tsd_Cecha5_Kod,TsC_Cecha5_Wartosc AS Tsd_Cecha5_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha6_DeAId AS Tsd_Cecha6_DeAId,TsC_Cecha6_Format AS Tsd_Cecha6_Format,TsC_Cecha6_Kod AS Tsd_Cecha6_Kod,TsC_Cecha6_Wartosc AS Tsd_Cecha6_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha7_DeAId AS Tsd_Cecha7_DeAId,TsC_Cecha7_Format AS Tsd_Cecha7_Format,TsC_Cecha7_Kod AS Tsd_Cecha7_Kod,TsC_Cecha7_Wartosc AS Tsd_Cecha7_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha8_DeAId AS Tsd_Cecha8_DeAId,TsC_Cecha8_Format AS Tsd_Cecha8_Format,TsC_Cecha8_Kod AS Tsd_Cecha8_Kod,TsC_Cecha8_Wartosc AS Tsd_Cecha8_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha9_DeAId AS Tsd_Cecha9_DeAId,TsC_Cecha9_Format AS Tsd_Cecha9_Format,TsC_Cecha9_Kod AS Tsd_Cecha9_Kod,TsC_Cecha9_Wartosc AS Tsd_Cecha9_Wartosc," & vbNewLine
            Kod_SQL &= "         TsC_Cecha10_DeAId AS Tsd_Cecha10_DeAId,TsC_Cecha10_Format AS Tsd_Cecha10_Format,TsC_Cecha10_Kod AS Tsd_Cecha10_Kod,TsC_Cecha10_Wartosc AS Tsd_Cecha10_Wartosc" & vbNewLine
            ' For the two listed TrS_Rodzaj values the row is matched against TsD_TrSId - 1,
            ' otherwise against TsD_TrSId. Only rows with no match (TsD_TsDId IS NULL) and with a
            ' delivery id are kept.
            Kod_SQL &= "  FROM CDN.TraSElem A LEFT JOIN CDN.TraSElemCechy TraSElemCechy ON A.TrS_TrSIdDost = TsC_TrSId LEFT JOIN CDN.TraSElem B ON A.TrS_TrSIdDost = B.TrS_TrSId LEFT JOIN CDN.TraElem  ON B.TrS_TrEId = TrE_TrEId LEFT JOIN CDN.TraNag  ON TrN_TrNId = TrE_TrNId LEFT JOIN CDN.TrasElemDost ON A.TrS_TrSId = case  when A.TrS_Rodzaj in (312000,312008) then (TsD_TrSId-1) else TsD_TrSId end" & vbNewLine
            Kod_SQL &= "  WHERE A.TrS_TrEId = @CzyBuforBezDostaw AND TsD_TsDId IS NULL AND A.TrS_TrSIdDost IS NOT NULL AND A.Trs_MagId = @MagId AND A.TrS_TwrId = @TwrId ) as z group by Tsd_TrsIdDost   )" & vbNewLine
            Tabela_WykonajPolecenie(Kod_SQL)
        End If

        _Tabela = Tabela_Select("*", "sys.objects", "object_id = OBJECT_ID(N'[dbo].[JK_ATR_Data_to_String]')  ", "", False)
        If _Tabela.Rows.Count = 0 Then
            Dim Kod_SQL As String = ""
            Kod_SQL = "Create function [dbo].[JK_ATR_Data_to_String] (@ATR_Format int, @ATR_Wartosc nvarchar(max)) " & vbNewLine
            Kod_SQL &= "Returns nvarchar(max) with encryption  " & vbNewLine
            Kod_SQL &= "As " & vbNewLine
            Kod_SQL &= "Begin " & vbNewLine
            ' For format 4 the value is cast to int and added as days to a fixed base, then
            ' rendered as yyyy-mm-dd (style 120, first 10 characters). A non-integer value in such
            ' a row makes the cast fail. Every other format is returned unchanged.
            Kod_SQL &= "return CASE WHEN @ATR_Format = 4    THEN CONVERT(nvarchar(10), DATEADD(day, cast(@ATR_Wartosc as int), CONVERT(DATETIME, '1800-12-28', 120)),120 )  ELSE @ATR_Wartosc END " & vbNewLine
            Kod_SQL &= "End " & vbNewLine
            Tabela_WykonajPolecenie(Kod_SQL)
        End If


        ' This function calls the two created above, so this block must run after them.
        _Tabela = Tabela_Select("*", "sys.objects", "object_id = OBJECT_ID(N'[dbo].[JK_Dostepne_Dostawy_Lokalizacja]')  ", "", False)
        If _Tabela.Rows.Count = 0 Then
            Dim Kod_SQL As String = ""
            Kod_SQL &= " create  FUNCTION [dbo].[JK_Dostepne_Dostawy_Lokalizacja](@TwrId INT, @MagId INT,   @CzyBuforBezDostaw INT , @Lokalizacja_ID int) " & vbNewLine
            Kod_SQL &= " RETURNS TABLE with encryption " & vbNewLine
            Kod_SQL &= " AS " & vbNewLine
            Kod_SQL &= " Return " & vbNewLine
            Kod_SQL &= " SELECT Tsd_TrsIdDost, Tsd_NumerPelny, Tsd_NumerObcy, Tsd_DataOpe, Tsd_Dostawca, Tsd_IloscDostepna, Tsd_Wartosc,  " & vbNewLine
            Kod_SQL &= " dbo.JK_ATR_Data_to_String(tsd_cecha1_format,Tsd_Cecha1_Wartosc) AS Tsd_Cecha1_Wartosc, " & vbNewLine
            Kod_SQL &= " dbo.JK_ATR_Data_to_String(tsd_cecha2_format,Tsd_Cecha2_Wartosc) AS Tsd_Cecha2_Wartosc, " & vbNewLine
            Kod_SQL &= " dbo.JK_ATR_Data_to_String(tsd_cecha3_format,Tsd_Cecha3_Wartosc) AS Tsd_Cecha3_Wartosc, " & vbNewLine
            Kod_SQL &= " dbo.JK_ATR_Data_to_String(tsd_cecha4_format,Tsd_Cecha4_Wartosc) AS Tsd_Cecha4_Wartosc, " & vbNewLine
            Kod_SQL &= " dbo.JK_ATR_Data_to_String(tsd_cecha5_format,Tsd_Cecha5_Wartosc) AS Tsd_Cecha5_Wartosc, " & vbNewLine
            Kod_SQL &= " dbo.JK_ATR_Data_to_String(tsd_cecha6_format,Tsd_Cecha6_Wartosc) AS Tsd_Cecha6_Wartosc, " & vbNewLine
            Kod_SQL &= " dbo.JK_ATR_Data_to_String(tsd_cecha7_format,Tsd_Cecha7_Wartosc) AS Tsd_Cecha7_Wartosc, " & vbNewLine
            Kod_SQL &= " dbo.JK_ATR_Data_to_String(tsd_cecha8_format,Tsd_Cecha8_Wartosc) AS Tsd_Cecha8_Wartosc, " & vbNewLine
            Kod_SQL &= " dbo.JK_ATR_Data_to_String(tsd_cecha9_format,Tsd_Cecha9_Wartosc) AS Tsd_Cecha9_Wartosc, " & vbNewLine
            Kod_SQL &= " dbo.JK_ATR_Data_to_String(tsd_cecha10_format,Tsd_Cecha10_Wartosc) AS Tsd_Cecha10_Wartosc,"

            Kod_SQL &= " Tsd_Cecha1_DeAId, Tsd_Cecha1_Format, Tsd_Cecha1_Kod, " & vbNewLine
            Kod_SQL &= " Tsd_Cecha2_DeAId, Tsd_Cecha2_Format, Tsd_Cecha2_Kod, " & vbNewLine
            Kod_SQL &= " Tsd_Cecha3_DeAId, Tsd_Cecha3_Format, Tsd_Cecha3_Kod, " & vbNewLine
            Kod_SQL &= " Tsd_Cecha4_DeAId, Tsd_Cecha4_Format, Tsd_Cecha4_Kod, " & vbNewLine
            Kod_SQL &= " Tsd_Cecha5_DeAId, Tsd_Cecha5_Format, Tsd_Cecha5_Kod, " & vbNewLine
            Kod_SQL &= " Tsd_Cecha6_DeAId, Tsd_Cecha6_Format, Tsd_Cecha6_Kod, " & vbNewLine
            Kod_SQL &= " Tsd_Cecha7_DeAId, Tsd_Cecha7_Format, Tsd_Cecha7_Kod, " & vbNewLine
            Kod_SQL &= " Tsd_Cecha8_DeAId, Tsd_Cecha8_Format, Tsd_Cecha8_Kod, " & vbNewLine
            Kod_SQL &= " Tsd_Cecha9_DeAId, Tsd_Cecha9_Format, Tsd_Cecha9_Kod, " & vbNewLine
            Kod_SQL &= " Tsd_Cecha10_DeAId, Tsd_Cecha10_Format, Tsd_Cecha10_Kod, " & vbNewLine
            ' The first of the ten attribute slots whose id equals @Lokalizacja_ID supplies the
            ' location. If slots 2 and 5 both match, slot 2's value is used.
            Kod_SQL &= " CASE " & vbNewLine
            Kod_SQL &= " WHEN Tsd_Cecha1_DeAId = @Lokalizacja_ID THEN dbo.JK_ATR_Data_to_String(tsd_cecha1_format,Tsd_Cecha1_Wartosc) " & vbNewLine
            Kod_SQL &= " WHEN Tsd_Cecha2_DeAId = @Lokalizacja_ID THEN dbo.JK_ATR_Data_to_String(tsd_cecha2_format,Tsd_Cecha2_Wartosc) " & vbNewLine
            Kod_SQL &= " WHEN Tsd_Cecha3_DeAId = @Lokalizacja_ID THEN dbo.JK_ATR_Data_to_String(tsd_cecha3_format,Tsd_Cecha3_Wartosc) " & vbNewLine
            Kod_SQL &= " WHEN Tsd_Cecha4_DeAId = @Lokalizacja_ID THEN dbo.JK_ATR_Data_to_String(tsd_cecha4_format,Tsd_Cecha4_Wartosc) " & vbNewLine
            Kod_SQL &= " WHEN Tsd_Cecha5_DeAId = @Lokalizacja_ID THEN dbo.JK_ATR_Data_to_String(tsd_cecha5_format,Tsd_Cecha5_Wartosc) " & vbNewLine
            Kod_SQL &= " WHEN Tsd_Cecha6_DeAId = @Lokalizacja_ID THEN dbo.JK_ATR_Data_to_String(tsd_cecha6_format,Tsd_Cecha6_Wartosc) " & vbNewLine
            Kod_SQL &= " WHEN Tsd_Cecha7_DeAId = @Lokalizacja_ID THEN dbo.JK_ATR_Data_to_String(tsd_cecha7_format,Tsd_Cecha7_Wartosc) " & vbNewLine
            Kod_SQL &= " WHEN Tsd_Cecha8_DeAId = @Lokalizacja_ID THEN dbo.JK_ATR_Data_to_String(tsd_cecha8_format,Tsd_Cecha8_Wartosc) " & vbNewLine
            Kod_SQL &= " WHEN Tsd_Cecha9_DeAId = @Lokalizacja_ID THEN dbo.JK_ATR_Data_to_String(tsd_cecha9_format,Tsd_Cecha9_Wartosc) " & vbNewLine
            Kod_SQL &= " WHEN Tsd_Cecha10_DeAId = @Lokalizacja_ID THEN dbo.JK_ATR_Data_to_String(tsd_cecha10_format,Tsd_Cecha10_Wartosc) " & vbNewLine
            Kod_SQL &= " ELSE '*brak lokalizacji*' END AS Lokalizacja " & vbNewLine
            ' The WHERE keeps only deliveries where at least one slot carries the requested
            ' attribute id.
            Kod_SQL &= " FROM dbo.JK_Dostepne_Dostawy(@TwrId, @MagId, @CzyBuforBezDostaw) AS JK_Dostepne_Dostawy_1 " & vbNewLine
            Kod_SQL &= " WHERE " & vbNewLine
            Kod_SQL &= " (Tsd_Cecha1_DeAId = @Lokalizacja_ID) OR " & vbNewLine
            Kod_SQL &= " (Tsd_Cecha2_DeAId = @Lokalizacja_ID) OR " & vbNewLine
            Kod_SQL &= " (Tsd_Cecha3_DeAId = @Lokalizacja_ID) OR " & vbNewLine
            Kod_SQL &= " (Tsd_Cecha4_DeAId = @Lokalizacja_ID) OR " & vbNewLine
            Kod_SQL &= " (Tsd_Cecha5_DeAId = @Lokalizacja_ID) OR " & vbNewLine
            Kod_SQL &= " (Tsd_Cecha6_DeAId = @Lokalizacja_ID) OR " & vbNewLine
            Kod_SQL &= " (Tsd_Cecha7_DeAId = @Lokalizacja_ID) OR " & vbNewLine
            Kod_SQL &= " (Tsd_Cecha8_DeAId = @Lokalizacja_ID) OR " & vbNewLine
            Kod_SQL &= " (Tsd_Cecha9_DeAId = @Lokalizacja_ID) OR " & vbNewLine
            Kod_SQL &= " (Tsd_Cecha10_DeAId = @Lokalizacja_ID) " & vbNewLine
            Tabela_WykonajPolecenie(Kod_SQL)

            ' Created only inside this block, so it is neither checked nor created when
            ' JK_Dostepne_Dostawy_Lokalizacja already exists. It returns the ids of items for
            ' which some slot's attribute id is in the comma list split by CDN.Split and some
            ' slot's converted value equals @ATR_Wartosc. The two tests each scan all ten slots
            ' independently.
            Kod_SQL = " create function [dbo].[JK_Oddaj_TwrID_dla_Cechy] (@ATR_Lista_ID nvarchar(max), @ATR_Wartosc nvarchar(max)) Returns table  with encryption  " & vbNewLine
            Kod_SQL &= " As return SELECT Tre_TwrID as TwrID FROM CDN.TraSElemDost INNER JOIN CDN.TraElem ON CDN.TraSElemDost.TsD_TrEId = CDN.TraElem.TrE_TrEID " & vbNewLine
            Kod_SQL &= " WHERE ( (cast(TsD_Cecha1_DeAId as nvarchar) in ( select val  from  CDN.Split(@ATR_Lista_ID,',') )) OR (cast(TsD_Cecha2_DeAId as nvarchar) in ( select val  from  CDN.Split(@ATR_Lista_ID,',') )) OR (cast(TsD_Cecha3_DeAId as nvarchar) in ( select val  from  CDN.Split(@ATR_Lista_ID,',') )) OR (cast(TsD_Cecha4_DeAId as nvarchar) in ( select val  from  CDN.Split(@ATR_Lista_ID,',') )) OR (cast(TsD_Cecha5_DeAId as nvarchar) in ( select val  from  CDN.Split(@ATR_Lista_ID,',') )) OR (cast(TsD_Cecha6_DeAId as nvarchar) in ( select val  from  CDN.Split(@ATR_Lista_ID,',') )) OR (cast(TsD_Cecha7_DeAId as nvarchar) in ( select val  from  CDN.Split(@ATR_Lista_ID,',') )) OR (cast(TsD_Cecha8_DeAId as nvarchar) in ( select val  from  CDN.Split(@ATR_Lista_ID,',') )) OR (cast(TsD_Cecha9_DeAId as nvarchar) in ( select val  from  CDN.Split(@ATR_Lista_ID,',') )) OR (cast(TsD_Cecha10_DeAId as nvarchar) in ( select val  from  CDN.Split(@ATR_Lista_ID,',') )) ) " & vbNewLine
            Kod_SQL &= " and (dbo.JK_ATR_Data_to_String(TsD_Cecha1_Format,TsD_Cecha1_Wartosc) = @ATR_Wartosc or dbo.JK_ATR_Data_to_String(TsD_Cecha2_Format,TsD_Cecha2_Wartosc) = @ATR_Wartosc or dbo.JK_ATR_Data_to_String(TsD_Cecha3_Format,TsD_Cecha3_Wartosc) = @ATR_Wartosc or dbo.JK_ATR_Data_to_String(TsD_Cecha4_Format,TsD_Cecha4_Wartosc) = @ATR_Wartosc or dbo.JK_ATR_Data_to_String(TsD_Cecha5_Format,TsD_Cecha5_Wartosc) = @ATR_Wartosc or dbo.JK_ATR_Data_to_String(TsD_Cecha6_Format,TsD_Cecha6_Wartosc) = @ATR_Wartosc or dbo.JK_ATR_Data_to_String(TsD_Cecha7_Format,TsD_Cecha7_Wartosc) = @ATR_Wartosc or dbo.JK_ATR_Data_to_String(TsD_Cecha8_Format,TsD_Cecha8_Wartosc) = @ATR_Wartosc or dbo.JK_ATR_Data_to_String(TsD_Cecha9_Format,TsD_Cecha9_Wartosc) = @ATR_Wartosc or dbo.JK_ATR_Data_to_String(TsD_Cecha10_Format,TsD_Cecha10_Wartosc) = @ATR_Wartosc ) " & vbNewLine
            ' Rows with TsD_IloscDostepna > 0 count as -TsD_Ilosc and the others as +TsD_Ilosc,
            ' and an item is kept when the total is positive. With -5 and +8 the total is 3, so
            ' the item is returned.
            Kod_SQL &= " group by Tre_TwrID having (sum(CASE WHEN TsD_IloscDostepna > 0 THEN - 1 ELSE 1 END * TsD_Ilosc) > 0 )  " & vbNewLine

            Tabela_WykonajPolecenie(Kod_SQL)
        End If


    End Sub ' Funkcja_SQL()
End Module
