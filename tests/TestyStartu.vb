''' <summary>
''' Tests start-up: the window title, the SQL functions created in the database, registry settings,
''' and how the configured attribute ID shapes the batch column and location list. The attribute
''' test closes and restarts the form after writing each new ID, since the form shows an ID only
''' once restarted. The missing-attribute case runs the test executable as a separate mono process,
''' so its whole output and exit code can be checked.
''' </summary>
Public Class TestyStartu

    <Fact>
    Public Sub Start_Tworzy_Funkcje_I_Pokazuje_RO_Pozycje_I_Partie()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        Assert.Equal("RO 2 WZ - Daty ważności [ver.1.0.0.0]  wersja demo", _Form.Text)
        ' Counting all rows in sys.objects pins the set of database objects present after
        ' start-up.
        Assert.Equal(4L, CLng(Wartosc("SELECT COUNT(*) FROM sys.objects")))
        Assert.True(Rejestr_Czy_jest("Parametry2"))
        Assert.Equal({"RO/1/2026", "RO/2/2026"}, Kolumna(_Form.DataGridView_DOK, "DataGridViewTextBoxColumn2"))
        Assert.Equal({"MLEKO", "SER", "JOGURT"}, Kolumna(_Form.DataGridView_DOK_POZ, "DataGridView_DOK_POZ_KOD"))
        Assert.Equal({"2027-03-01"}, Kolumna(_Form.DGV_Cechy, "DATA WAŻNOŚCI"))
    End Sub

    <Fact>
    Public Sub Funkcje_SQL_Powstaja_Raz_I_Licza_Daty_Oraz_Ilosci()
        Przygotuj()
        Uruchom()
        Funkcja_SQL()
        ' Type 4 turns the stored number 82563 into the date 2027-01-15; type 1 returns the text
        ' unchanged.
        Assert.Equal("2027-01-15", Wartosc("SELECT dbo.JK_ATR_Data_to_String(4, N'82563')"))
        Assert.Equal("Biały", Wartosc("SELECT dbo.JK_ATR_Data_to_String(1, N'Biały')"))
        ' Sums the available quantity per location for the given warehouse: warehouse 1 has 8
        ' units dated 2027-01-15 and 20 dated 2027-03-01, warehouse 2 has 50.
        Dim _Sumy = Function(_Magazyn As Integer) String.Join(";", Tabela_WykonajPolecenie_ExecuteReader("SELECT Lokalizacja, SUM(Tsd_IloscDostepna) AS Ilosc FROM dbo.JK_Dostepne_Dostawy_Lokalizacja(1, " & _Magazyn & ", 0, 38) GROUP BY Lokalizacja ORDER BY Lokalizacja").Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & CInt(r(1))))
        Assert.Equal("2027-01-15:8;2027-03-01:20", _Sumy(1))
        Assert.Equal("2027-03-01:50", _Sumy(2))
    End Sub

    <Fact>
    Public Sub Atrybut_Tekstowy_Slownikowy_I_Data_Daja_Lokalizacje_A_Inny_Format_Blokuje()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        Dim _Wartosci = Function() _Form._Tab_Lokalizacja.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("id") & ":" & r("wartosc"))).ToArray
        ' A date attribute gives id -1, and only the first 13 characters, "-1:dd.mm.yyyy", are
        ' compared.
        Assert.Equal({"-1:15.01.2027", "-1:10.02.2027", "-1:01.03.2027", "-1:20.04.2027"}, _Wartosci().Select(Function(w) w.Substring(0, 13)).ToArray)
        ' Each case holds an attribute ID, the expected column header, the id:value location list
        ' and the batch grid column; the list attribute 40 keeps real ids in L, M, S order.
        For Each _Przypadek As String() In {New String() {"39", "KOLOR", "-1:Biały|-1:Kremowy|-1:Żółty", "Biały|Biały"}, New String() {"40", "ROZMIAR", "2:L|1:M|3:S", "L"}}
            Zamknij()
            Rejestr_Zapisz("ID atrybutu daty ważności", _Przypadek(0))
            _Form = Uruchom()
            Assert.Equal(_Przypadek(1), _Form.DGV_Pozycje.Columns("DGV_Pozycje_Cecha").HeaderText)
            Assert.Equal(_Przypadek(2), String.Join("|", _Wartosci()))
            Assert.Equal(_Przypadek(3), String.Join("|", Kolumna(_Form.DGV_Cechy, _Przypadek(1))))
        Next
        Zamknij()
        ' ID 41 (WAGA) has a format that no case here accepts, so start-up shows the configuration
        ' error.
        Rejestr_Zapisz("ID atrybutu daty ważności", "41")
        Odpowiadaj(1)
        Uruchom()
        Assert.Contains("Źle skonfigurowany atrybut WAGA w Optime!", Komunikaty(0))
    End Sub

    <Fact>
    Public Sub Brak_Atrybutu_O_Podanym_ID_Konczy_Program_Z_Komunikatem()
        Przygotuj()
        Rejestr_Zapisz("ID atrybutu daty ważności", "999")
        ' Flush writes the value out before the child process starts and reads it.
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey(_Klucz_Rejestru).Flush()
        ' The registry key goes in as the argument, and the run must end with exit code 0 after
        ' printing the message.
        Dim _Start As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "JKRO2WZDatyW.Tests.exe") & """ """ & _Klucz_Rejestru & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using _Program As Process = Process.Start(_Start)
            Dim _Wyjscie As String = _Program.StandardOutput.ReadToEnd()
            _Program.WaitForExit()
            Assert.Contains("Brak atrybutu o ID 999 ustawionego w konfiguracji!", _Wyjscie)
            Assert.Equal(0, _Program.ExitCode)
        End Using
    End Sub

End Class
