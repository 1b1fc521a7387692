' Builds the main window: it reads its settings through Rejestr_Odczytaj, checks the configured
' attributes in the CDN tables, and loads the location values into _Tab_Lokalizacja in a shape
' that depends on the attribute's format. The constructor registers the named default parameters
' in DGV_Par_Dodatkowe and sets up the connection, ending the application if that step leaves Tag
' False. Load then reads the same parameter names back, restores the splitter positions, sets
' _TypDokumentu and loads documents and features. Minimizing hides the window until the tray icon
' is double-clicked, and saving generates documents and then clears the scanned positions.
Imports JK_Bibliotekax_4.Module_JK_Funkcje
Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4
Imports JK_Bibliotekax_4.JK_Rejestry

Partial Public Class Form1
    Inherits Form_Pusta

    ''' <summary>
    ''' Stays True until Load finishes, so restoring the stored splitter distances does not fire the
    ''' SplitterMoved handlers into saving those same values again.
    ''' </summary>
    Dim _load As Boolean = True

    Dim _Filtr_Towarow As String = ""
    Dim _Filtr_Dokumentow As String = ""
    Dim _Lokalizacja As String = ""
    ''' <summary>
    ''' Stays -1 until Load assigns the setting's text, which is converted to Integer implicitly, so
    ''' a non-numeric setting throws at that point.
    ''' </summary>
    Dim _ID_ATR_Ilosc_Dni As Integer = -1

    ''' <summary>
    ''' Set when the location attribute is missing or has an unsupported format; Load still goes on
    ''' to load documents and features afterwards.
    ''' </summary>
    Dim _Blokada As Boolean = False

    Dim _ID_Magazynu As Integer = 1

    ''' <summary>
    ''' Holds the DeA_Format code (1, 3 or 4) whose query filled _Tab_Lokalizacja, so later code can
    ''' tell whether its ids are real or the constant -1.
    ''' </summary>
    Dim _Lokalizacja_Format As Integer = 1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load

        JK_Status_Bar.Visible = True
        TSL_Status.Text = ""
        TSL_Status.Visible = True

        demo = _Czy_Wersja_Demo

        Rejestr_Zapisz("Parametry2", JK_Kr(JK_Kr(Now.ToString & 12345, True), True), False)

        Me.Text = "RO 2 WZ - Daty ważności [ver." & My.Application.Info.Version.ToString & "]" & IIf(demo, "  wersja demo", "")

        _Filtr_Towarow = Rejestr_Odczytaj("Filtr SQL towarów", False).ToString().Trim
        _Filtr_Dokumentow = Rejestr_Odczytaj("Filtr SQL dokumentów", False).ToString().Trim

        Dim _Tab As DataTable

        ' The ID from the settings is pasted into the filter as text; the query returns the
        ' attribute's code, which becomes the location name.
        _Tab = Tabela_Select("DeA_Kod", "CDN.DefAtrybuty", "(DeA_DeAId = " & Rejestr_Odczytaj("ID atrybutu daty ważności", False).ToString().Trim & ")", "", False)

        ' Without a matching attribute nothing below can work, so End terminates the whole
        ' application right after the message.
        If _Tab.Rows.Count = 0 Then
            JK_Komunikat(, _Ikona.Informacja, "", "|Brak atrybutu o ID " & Rejestr_Odczytaj("ID atrybutu daty ważności", False).ToString().Trim & " ustawionego w konfiguracji!||Dalsza praca nie będzie możliwa!")
            End
        End If

        _Lokalizacja = _Tab.Rows(0)("DeA_Kod")

        _ID_ATR_Ilosc_Dni = Rejestr_Odczytaj("ID atrybutu ilości dni", False).ToString().Trim

        DGV_Pozycje.Columns("DGV_Pozycje_Cecha").HeaderText = _Lokalizacja

        _ID_Magazynu = Rejestr_Odczytaj("ID magazynu", False).ToString().Trim

        _Dodatkowe_ID_Atrybutow = Rejestr_Odczytaj("Dodatkowe ID atrybutów do przeszukiwania <'1,55,23'>", False).ToString().Trim

        ' If nothing is stored, the default is a third of the width, e.g. 900 px gives 300.
        SplitContainer_Srodkowy.SplitterDistance = Rejestr_Odczytaj_DopiszJakNieMa("SplitContainer_Srodkowy", SplitContainer_Srodkowy.Width \ 3)
        ' The default puts the splitter at two thirds of the height, e.g. 600 px gives (600 \ 3) *
        ' 2 = 400.
        SplitContainer_Skan_Pozycje.SplitterDistance = Rejestr_Odczytaj_DopiszJakNieMa("SplitContainer_Skan_Pozycje", (SplitContainer_Skan_Pozycje.Height \ 3) * 2)

        ''''''''''''''''''''''''''''''''''''''''''''''
        ''******* SPRAWDZAMY CZY JEST LOKALIZACJA
        ''''''''''''''''''''''''''''''''''''''''''''''
        _Tab = Tabela_Select("DeA_DeAId, DeA_Format", "CDN.DefAtrybuty", "(DeA_Kod = '" & _Lokalizacja.Replace("'", "''") & "') AND (DeA_Typ = 1)", "", False)

        ' No text-type (DeA_Typ = 1) attribute has that code; unlike the earlier check, only
        ' _Blokada is set and the application keeps running.
        If _Tab.Rows.Count = 0 Then
            JK_Komunikat(, _Ikona.Informacja, "", "|Brak atrybutu " & _Lokalizacja & " ustawionego w konfiguracji!||Dalsza praca nie będzie mozliwa!")
            _Blokada = True
        Else

            ' Only text (1) and dictionary (3) formats take this branch; Or evaluates both
            ' comparisons.
            If _Tab.Rows(0)("DeA_Format") = 1 Or _Tab.Rows(0)("DeA_Format") = 3 Then
                ' 1 - Tekst, 2 - Liczba, 3 - Słownikowy, 4 - Logiczny (Tak/Nie), 5 - Data, 6 - Czas
                GenerujDokumenty._Lokalizacja_ID = _Tab.Rows(0)("DeA_DeAId")

                If _Tab.Rows(0)("DeA_Format") = 1 Then
                    ' Each TraSElemCechy row has ten feature slots, and the CASE takes the value
                    ' from whichever slot holds the location attribute ID, or '*brak lokalizacji*'
                    ' if none does. With the constant id -1, DISTINCT leaves one row per value,
                    ' sorted by wartosc.
                    _Tab_Lokalizacja = Tabela_Select("DISTINCT -1 as id, CASE WHEN tsc_Cecha1_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha1_Wartosc WHEN tsc_Cecha2_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha2_Wartosc WHEN tsc_Cecha3_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha3_Wartosc WHEN tsc_Cecha4_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha4_Wartosc WHEN tsc_Cecha5_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha5_Wartosc WHEN tsc_Cecha6_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha6_Wartosc WHEN tsc_Cecha7_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha7_Wartosc WHEN tsc_Cecha8_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha8_Wartosc WHEN tsc_Cecha9_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha9_Wartosc WHEN tsc_Cecha10_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha10_Wartosc ELSE '*brak lokalizacji*' END as wartosc", "CDN.TraSElemCechy", "", "wartosc")
                    _Lokalizacja_Format = 1
                Else
                    ' A dictionary attribute has a fixed list of allowed values, so they are read
                    ' from DefAtrElem with their real ids instead of being collected from the
                    ' stored features.
                    _Tab_Lokalizacja = Tabela_Select("DAE_Wartosc as wartosc, DAE_DAEId as id", "CDN.DefAtrElem", "(DAE_DeAId = " & GenerujDokumenty._Lokalizacja_ID & ")", "DAE_Wartosc")
                    _Lokalizacja_Format = 3
                End If

            ElseIf _Tab.Rows(0)("DeA_Format") = 4 Then
                ' 1 - Tekst, 2 - Liczba, 3 - Słownikowy, 4 - Logiczny (Tak/Nie), 5 - Data, 6 - Czas
                oo()
                GenerujDokumenty._Lokalizacja_ID = _Tab.Rows(0)("DeA_DeAId")

                ' The same slot search as for text, but rows with no matching slot yield '0', and
                ' the value is cast to int before CDN.AtrybutDateTimeValue converts it.
                _Tab_Lokalizacja = Tabela_Select("DISTINCT -1 as id, CDN.AtrybutDateTimeValue(CAST((CASE WHEN tsc_Cecha1_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha1_Wartosc WHEN tsc_Cecha2_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha2_Wartosc WHEN tsc_Cecha3_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha3_Wartosc WHEN tsc_Cecha4_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha4_Wartosc WHEN tsc_Cecha5_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha5_Wartosc WHEN tsc_Cecha6_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha6_Wartosc WHEN tsc_Cecha7_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha7_Wartosc WHEN tsc_Cecha8_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha8_Wartosc WHEN tsc_Cecha9_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha9_Wartosc WHEN tsc_Cecha10_DeAId = " & GenerujDokumenty._Lokalizacja_ID & " THEN tsc_Cecha10_Wartosc ELSE '0' END) AS int))  as wartosc", "CDN.TraSElemCechy", "", "wartosc")
                _Lokalizacja_Format = 4
            Else
                ' Formats 2, 5 and 6, and any other code, end up here and block further work.
                JK_Komunikat(, _Ikona.Informacja, "", "|Źle skonfigurowany atrybut " & _Lokalizacja & " w Optime!||Dalsza praca nie będzie możliwa!")
                _Blokada = True
            End If

        End If

        ' Cleared before the lists load, so splitter moves from now on are saved to the settings.
        _load = False

        TextBox_Filtr_DOK.Text = ""
        TextBox_Filtr_DOK_POZ.Text = ""
        ' _TypDokumentu must be set before Wczytaj_DOK runs; the delete handler also checks
        ' whether it is negative.
        _TypDokumentu = 308
        Wczytaj_DOK()

        Button_DoDokumentu.Text = "do" & vbCrLf & "WZ"

        oo()
        Wczytaj_Cechy()

    End Sub

    Sub New()

        ' Wywołanie konieczne dla projektanta formularzy systemu Windows.
        InitializeComponent()

        ' A fresh list of name/default pairs is built before Ustal_Connection; the names must
        ' match the keys Load reads through Rejestr_Odczytaj.
        JK_Bibliotekax_4.JK_Module1.DGV_Par_Dodatkowe = New ArrayList

        JK_Bibliotekax_4.JK_Module1.DGV_Par_Dodatkowe.Add(New String() {"Filtr SQL towarów", "Twr_Typ = 1"})
        JK_Bibliotekax_4.JK_Module1.DGV_Par_Dodatkowe.Add(New String() {"Filtr SQL dokumentów", "Trn_TrnID >= 1"})

        JK_Bibliotekax_4.JK_Module1.DGV_Par_Dodatkowe.Add(New String() {"ID atrybutu daty ważności", "38"})
        JK_Bibliotekax_4.JK_Module1.DGV_Par_Dodatkowe.Add(New String() {"ID atrybutu ilości dni", "97"})

        ' The default is a quoted ID list, '0', in the same form as the '1,55,23' example in the
        ' name.
        JK_Bibliotekax_4.JK_Module1.DGV_Par_Dodatkowe.Add(New String() {"Dodatkowe ID atrybutów do przeszukiwania <'1,55,23'>", "'0'"})
        JK_Bibliotekax_4.JK_Module1.DGV_Par_Dodatkowe.Add(New String() {"ID magazynu", "1"})

        JK_Bibliotekax_4.JK_Module1.DGV_Par_Dodatkowe.Add(New String() {"Generuj dokumenty do bufora <Tak/Nie>", "Tak"})

        JK_Bibliotekax_4.JK_Module1.DGV_Par_Dodatkowe.Add(New String() {"Wymagane moduły Optimy <KB;KB+;HA;HA+;KP;KH;KH+>", "KB;HA+"})

        '''''''''''''''''''''''''''''''''

        _Wspolpraca_Z_Optima = True

        Ustal_Connection(Me, True)

        ' Ustal_Connection reports its result through Tag; when it is False, End quits before
        ' Funkcja_SQL runs.
        If Me.Tag = False Then End

        Funkcja_SQL()

    End Sub

    Dim Dodawanie As Boolean = False

    ''' <summary>
    ''' Brings back the window that SizeChanged hid on minimize.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Show()
        Me.WindowState = FormWindowState.Normal

    End Sub

    Private Sub Form1_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        ' Hiding instead of leaving it minimized keeps the window off the taskbar, so the tray
        ' icon is the way back.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If

    End Sub

    Private Sub SplitContainer_Skan_Pozycje_Paint(sender As Object, e As PaintEventArgs) Handles SplitContainer_Skan_Pozycje.Paint
        SplitContainer_Horizontal(sender, e)
    End Sub

    Private Sub SplitContainer_Srodkowy_Paint(sender As Object, e As PaintEventArgs) Handles SplitContainer_Srodkowy.Paint
        SplitContainer_Vertical(sender, e)
    End Sub

    ''' <summary>
    ''' Saves each user move, so the next Load restores it.
    ''' </summary>
    Private Sub SplitContainer_Srodkowy_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer_Srodkowy.SplitterMoved
        If _load Then Exit Sub
        Dim S As SplitContainer = sender
        Rejestr_Zapisz("SplitContainer_Srodkowy", S.SplitterDistance, False)
    End Sub

    Private Sub SplitContainer_Skan_Pozycje_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer_Skan_Pozycje.SplitterMoved
        If _load Then Exit Sub
        Dim S As SplitContainer = sender
        Rejestr_Zapisz("SplitContainer_Skan_Pozycje", S.SplitterDistance, False)
    End Sub

    Private Sub Button_Kasuj_Pozycje_Click(sender As Object, e As EventArgs) Handles Button_Kasuj_Pozycje.Click

        If DGV_Pozycje.SelectedRows.Count > 0 Then
            If JK_Komunikat(, _Ikona.Pytanie, , "|Czy skasować pozycję ?", "Tak, skasuj", 5, "NIE, nie kasuj") = Windows.Forms.DialogResult.OK Then
                ' With a negative type the position has no source row to update, so it is only
                ' removed.
                If _TypDokumentu < 0 Then
                    DGV_Pozycje.Rows.RemoveAt(DGV_Pozycje.SelectedRows(0).Index)
                    DGV_Pozycje.Refresh()
                Else
                    ' DGV_Pozycje_RowID holds the index of the source row in DataGridView_DOK_POZ.
                    ' Its scanned total is stored as text, with "." changed to "," before the
                    ' implicit conversion to Double.
                    Dim idx As Integer = DGV_Pozycje.SelectedRows(0).Cells("DGV_Pozycje_RowID").Value
                    Dim _Ilosc_Skan As Double = JK_Nothing(DataGridView_DOK_POZ.Rows(idx).Cells("DataGridView_DOK_POZ_SKAN").Value, 0).ToString.Trim.Replace(".", ",")
                    ' The removed quantity is taken back off the source total, e.g. 5 scanned
                    ' minus 3 in Column2 leaves "2".
                    DataGridView_DOK_POZ.Rows(idx).Cells("DataGridView_DOK_POZ_SKAN").Value = (_Ilosc_Skan - DGV_Pozycje.SelectedRows(0).Cells("Column2").Value).ToString()
                    DGV_Pozycje.Rows.RemoveAt(DGV_Pozycje.SelectedRows(0).Index)
                    DGV_Pozycje.Refresh()
                End If
            End If

            ' Runs whether or not the deletion was confirmed.
            DGV_Pozycje.ClearSelection()

        End If

    End Sub

    Private Sub Button_Zapisz_Click(sender As Object, e As EventArgs) Handles Button_Zapisz.Click

        _Button_Zapisz_Click()

    End Sub

    Private Sub _Button_Zapisz_Click()

        ' On failure GenerujDokumenty_BLAD stays set and the scanned positions are kept, so the
        ' user can try again.
        GenerujDokumenty.Generuj_Dokumenty()

        If Not GenerujDokumenty.GenerujDokumenty_BLAD Then

            DGV_Pozycje.Rows.Clear()
            ' Triggers the document filter reset button's own handler instead of repeating its
            ' code here.
            Button_Filtruj_DOK_Kasuj.PerformClick()

        End If

    End Sub

    Private Sub Button_DoDokumentu_Click(sender As Object, e As EventArgs) Handles Button_DoDokumentu.Click

        ' The shared routine takes a Boolean, and the button always passes False.
        _Button_DoDokumentu_Click(False)

    End Sub

End Class
