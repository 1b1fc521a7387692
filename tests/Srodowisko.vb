<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program on the sample databases, as the README starts it: fresh data, the settings, the
''' ERP stand-in's install folder, and Form1 created as the program's main form.
''' </summary>
Public Module Srodowisko

    Public ReadOnly Katalog_Stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs"))
    Public ReadOnly Folder_Optimy As String = Path.Combine(Path.GetTempPath(), "jk_optima_testy")
    ''' <summary>The texts of the messages answered by Odpowiadaj.</summary>
    Public ReadOnly Komunikaty As New List(Of String)
    Private ReadOnly _Czynnosci As New Queue(Of Tuple(Of Func(Of Form, Boolean), Action(Of Form)))
    Private WithEvents _Zegar As New Timer With {.Interval = 50}

    Public Sub Bazy_Od_Nowa()
        For Each _Baza As String() In {New String() {"CDN_KNF_Konfiguracja", "konfiguracja.sql"}, New String() {"CDN_Firma_Demo", "firma.sql"}}
            Dim _Psql As New ProcessStartInfo("psql", "-q -v ON_ERROR_STOP=1 -h localhost -U optima -d " & _Baza(0) & " -f " & Path.Combine(Katalog_Stubs, _Baza(1))) With {.UseShellExecute = False, .RedirectStandardOutput = True}
            _Psql.EnvironmentVariables("PGPASSWORD") = "optima"
            _Psql.EnvironmentVariables("LC_ALL") = "C"
            Using _Proces As Process = Process.Start(_Psql)
                _Proces.StandardOutput.ReadToEnd()
                _Proces.WaitForExit()
                If _Proces.ExitCode <> 0 Then Throw New Exception("psql " & _Baza(1))
            End Using
        Next
    End Sub

    ''' <summary>Fresh sample data and the settings the README's start writes.</summary>
    Public Sub Przygotuj()
        Zamknij()
        Bazy_Od_Nowa()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(_Klucz_Rejestru, False)
        Directory.CreateDirectory(Folder_Optimy)
        File.WriteAllText(Path.Combine(Folder_Optimy, "konfiguracja.ini"), "Polaczenie=Data Source=localhost;Initial Catalog=CDN_KNF_Konfiguracja;User ID=optima;Password=optima" & vbLf)
        For Each _Ustawienie As String() In {New String() {"Serwer", "localhost"}, New String() {"Serwer_Baza", "CDN_Firma_Demo"}, New String() {"Serwer_Uzytkownik", "optima"},
                                             New String() {"Serwer_Haslo", JK_Kr("optima", True)}, New String() {"Serwer_Baza_Konfiguracyjna", "CDN_KNF_Konfiguracja"},
                                             New String() {"Serwer_Klasa_Polaczenia", "SqlServer_Zastepczy.Polaczenie_SQL, Stubs"}, New String() {"Serwer_Baza_Akronim", "CDN_Firma_Demo"},
                                             New String() {"Nakladka_Operator", "ADMIN"}, New String() {"Nakladka_Haslo", ""}, New String() {"Sciezka_Optima", Folder_Optimy}}
            Rejestr_Zapisz(_Ustawienie(0), _Ustawienie(1))
        Next
        Komunikaty.Clear()
        _Czynnosci.Clear()
        _Serwer_Baza = "CDN_Firma_Demo"
        JK_OPT_Application = New CDNBase.ApplicationClass
    End Sub

    ''' <summary>Creates and shows Form1 as the program's main form (its default instance).</summary>
    Public Function Uruchom() As Form1
        Dim _Form As Form1 = JK_RO2WZ_DatyW.My.MyProject.Forms.Form1
        _Form.Show()
        Application.DoEvents()
        Return _Form
    End Function

    ''' <summary>Selects a row as a click would: it becomes the current row.</summary>
    Public Sub Wybierz(ByVal _Siatka As DataGridView, ByVal _Wiersz As Integer)
        Dim _Kolumna As DataGridViewColumn = _Siatka.Columns.Cast(Of DataGridViewColumn).First(Function(k) k.Visible)
        _Siatka.CurrentCell = _Siatka.Rows(_Wiersz).Cells(_Kolumna.Index)
        Application.DoEvents()
    End Sub

    ''' <summary>Raises a control's protected On... method, as the user's key or click would.</summary>
    Public Sub Zdarzenie(ByVal _Kontrolka As Object, ByVal _Metoda As String, ByVal _Argumenty As EventArgs)
        _Kontrolka.GetType().GetMethod(_Metoda, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public, Nothing, {_Argumenty.GetType()}, Nothing).Invoke(_Kontrolka, {_Argumenty})
        Application.DoEvents()
    End Sub

    ''' <summary>The values of a column, row by row, as text.</summary>
    Public Function Kolumna(ByVal _Siatka As DataGridView, ByVal _Nazwa As String) As String()
        Return _Siatka.Rows.Cast(Of DataGridViewRow).Select(Function(r) (r.Cells(_Nazwa).Value & "").ToString).ToArray
    End Function

    ''' <summary>The lines the status window shows.</summary>
    Public Function Linie_Statusu() As String()
        Return Form_Status_Formatka.LV_Opisy.Items.Cast(Of ListViewItem).Select(Function(p) p.Text).ToArray
    End Function

    ''' <summary>Checks the batch of the delivery with a click on its check box.</summary>
    Public Sub Zaznacz_Partie(ByVal _Form As Form1, ByVal _Dostawa As Integer)
        Dim _Wiersz As Integer = Array.IndexOf(Kolumna(_Form.DGV_Cechy, "Tsd_TrsIdDost"), _Dostawa.ToString)
        Zdarzenie(_Form.DGV_Cechy, "OnCellClick", New DataGridViewCellEventArgs(1, _Wiersz))
    End Sub

    ''' <summary>One value of the company database.</summary>
    Public Function Wartosc(ByVal _Sql As String) As Object
        Dim _Tabela As DataTable = Tabela_WykonajPolecenie_ExecuteReader(_Sql)
        Return If(_Tabela.Rows.Count = 0, Nothing, _Tabela.Rows(0)(0))
    End Function

    Public Sub Zamknij()
        JK_RO2WZ_DatyW.My.MyProject.Forms.Form1 = Nothing
        If Form_Status_Formatka IsNot Nothing Then Form_Status_Formatka.Dispose()
        Form_Status_Formatka = Nothing
    End Sub

    ''' <summary>Answers the next message windows as a user would: 1 the first button, 2 the second.</summary>
    Public Sub Odpowiadaj(ParamArray _Przyciski() As Integer)
        For Each _Przycisk As Integer In _Przyciski
            Gdy_Otwarte(Function(o) TypeOf o Is Form_Komunikat,
                        Sub(o)
                            Dim _Komunikat As Form_Komunikat = o
                            Komunikaty.Add(_Komunikat.Label_Tekst.Text)
                            If _Przycisk = 1 Then _Komunikat.Button_1.PerformClick() Else _Komunikat.Button_2.PerformClick()
                        End Sub)
        Next
    End Sub

    ''' <summary>Does what a user does in the next window that opens and fits.</summary>
    Public Sub Gdy_Otwarte(ByVal _Okno As Func(Of Form, Boolean), ByVal _Akcja As Action(Of Form))
        _Czynnosci.Enqueue(Tuple.Create(_Okno, _Akcja))
        _Zegar.Start()
    End Sub

    Private Sub _Zegar_Tick(sender As Object, e As EventArgs) Handles _Zegar.Tick
        For Each _Okno As Form In Application.OpenForms.Cast(Of Form).ToArray
            If _Czynnosci.Count > 0 AndAlso _Okno.Visible AndAlso _Czynnosci.Peek().Item1.Invoke(_Okno) Then
                _Czynnosci.Dequeue().Item2.Invoke(_Okno)
                If _Czynnosci.Count = 0 Then _Zegar.Stop()
                Exit For
            End If
        Next
    End Sub

End Module
