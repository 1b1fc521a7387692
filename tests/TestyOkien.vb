''' <summary>
''' Tests of Form1's window behaviour and of settings that survive a restart: splitter positions,
''' the tray icon, the options panel, the options shown after a failed connection, and the status
''' window with its log. A restart is Zamknij followed by Uruchom, which builds a new default Form1
''' that reads the registry again.
''' </summary>
Public Class TestyOkien

    <Fact>
    Public Sub Przesuniety_Rozdzielacz_Jest_Zapisany_I_Przywrocony()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        ' The default lower splitter sits at two thirds of the height, using integer division: a
        ' height of 301 gives 100 * 2 = 200.
        Assert.Equal((_Form.SplitContainer_Skan_Pozycje.Height \ 3) * 2, _Form.SplitContainer_Skan_Pozycje.SplitterDistance)
        Using _Obraz As New Bitmap(100, 100), _Grafika As Graphics = Graphics.FromImage(_Obraz)
            ' A paint event is raised before the splitter width is checked to be 10.
            Zdarzenie(_Form.SplitContainer_Srodkowy, "OnPaint", New PaintEventArgs(_Grafika, New Rectangle(0, 0, 100, 100)))
        End Using
        Assert.Equal(10, _Form.SplitContainer_Srodkowy.SplitterWidth)
        _Form.SplitContainer_Srodkowy.SplitterDistance = 300
        _Form.SplitContainer_Skan_Pozycje.SplitterDistance = 200
        ' The new distance is already in the registry before the form closes.
        Assert.Equal("300", Rejestr_Odczytaj("SplitContainer_Srodkowy"))
        Zamknij()
        _Form = Uruchom()
        Assert.Equal(300, _Form.SplitContainer_Srodkowy.SplitterDistance)
        Assert.Equal(200, _Form.SplitContainer_Skan_Pozycje.SplitterDistance)
    End Sub

    <Fact>
    Public Sub Ikona_W_Zasobniku_Przywraca_Schowane_Okno()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        ' A size change while the window is not minimised leaves it visible.
        Zdarzenie(_Form, "OnSizeChanged", EventArgs.Empty)
        Assert.True(_Form.Visible)
        _Form.Hide()
        ' A double-click on the tray icon shows the hidden form again and sets it to Normal.
        Zdarzenie(_Form.NotifyIcon1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Assert.True(_Form.Visible)
        Assert.Equal(FormWindowState.Normal, _Form.WindowState)
    End Sub

    <Fact>
    Public Sub Panel_Opcji_Zapisuje_Ustawienie_Ktorego_Uzywa_Nastepny_Start()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        _Form.TSB_Opcje.PerformClick()
        Assert.True(_Form._Form_Opcje.Visible)
        Dim _Wiersze As DataGridViewRow() = _Form._Form_Opcje.DGV_Opcje.Rows.Cast(Of DataGridViewRow).ToArray
        ' The password is shown masked.
        Assert.Equal("********", _Wiersze.First(Function(r) r.Cells(0).Value = "Serwer_Haslo").Cells(1).Value)
        Assert.Contains(_Wiersze, Function(r) r.Cells(0).Value = "Nakladka_Operator")
        _Wiersze.First(Function(r) r.Cells(0).Value = "ID magazynu").Cells(1).Value = "2"
        _Form._Form_Opcje.Button_Zapisz.PerformClick()
        Assert.False(_Form._Form_Opcje.Visible)
        Assert.Equal("2", Rejestr_Odczytaj("ID magazynu"))
        ' Saving while the mask was on screen must keep the stored encrypted password, which still
        ' decodes to optima.
        Assert.Equal("optima", JK_Kr(Rejestr_Odczytaj("Serwer_Haslo"), False))
        Zamknij()
        _Form = Uruchom()
        ' After the restart, the batch grid shows the quantity held in warehouse 2, which the
        ' restarted form reads from the registry.
        Assert.Equal({"50,0000"}, Kolumna(_Form.DGV_Cechy, "Ilość"))
    End Sub

    <Fact>
    Public Sub Nieudane_Polaczenie_Otwiera_Opcje_Do_Poprawy_Albo_Rezygnacji()
        Przygotuj()
        Zamknij()
        Rejestr_Zapisz("Serwer_Haslo", JK_Kr("zle", True))
        ' Registered before Uruchom because the options open during start-up; the timer answers
        ' them once a visible window hosting Form_Opcje appears.
        Gdy_Otwarte(Function(o) Not TypeOf o Is Form_Pusta AndAlso o.Controls.OfType(Of Form_Opcje).Any,
                    Sub(o)
                        Dim _Opcje As Form_Opcje = o.Controls.OfType(Of Form_Opcje).First
                        Assert.StartsWith("Brak połączenia z bazą danych:", _Opcje.Label_Opis.Text)
                        _Opcje.DGV_Opcje.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value = "Serwer_Haslo").Cells(1).Value = "optima"
                        _Opcje.Button_Zapisz.PerformClick()
                    End Sub)
        Dim _Form As Form1 = Uruchom()
        ' With the password corrected and saved, start-up goes on: Tag is True and both documents
        ' are loaded.
        Assert.True(_Form.Tag)
        Assert.Equal(2, _Form.DataGridView_DOK.Rows.Count)
        Zamknij()
        Rejestr_Zapisz("Serwer_Haslo", JK_Kr("zle", True))
        Gdy_Otwarte(Function(o) Not TypeOf o Is Form_Pusta AndAlso o.Controls.OfType(Of Form_Opcje).Any, Sub(o) o.Controls.OfType(Of Form_Opcje).First.Button_Zamknij.PerformClick())
        Using _Pusta As New Form_Pusta
            Ustal_Connection(_Pusta, True)
            Assert.False(_Pusta.Tag)
            ' After the user gives up with Zamknij, Tag is False and the options panel stays a
            ' child of the form passed to Ustal_Connection.
            Assert.Same(_Pusta, _Pusta._Form_Opcje.Parent)
        End Using
    End Sub

    <Fact>
    Public Sub Okno_Statusu_Liczy_I_Filtruje_A_Log_Zapisuje_Linie()
        Przygotuj()
        ' The prefix #C marks an error and #P a warning; a "|" splits one entry into two lines.
        Form_Status_Dodaj_Opis("#CBłąd A")
        Form_Status_Dodaj_Opis("#POstrzeżenie B|druga linia")
        Form_Status_Dodaj_Opis("#ZSukces C")
        Form_Status_Dodaj_Opis("Zwykły D", False)
        Assert.True(Form_Status_Formatka.Visible)
        ' The #Z entry counts as neither an error nor a warning.
        Assert.Equal(1, Form_Status_Bledow)
        Assert.Equal(1, Form_Status_Ostrzerzen)
        Assert.Equal({"Błąd A", "Ostrzeżenie B", "druga linia", "Sukces C", "Zwykły D"}, Linie_Statusu())
        Assert.Equal(Color.Red, Form_Status_Formatka.LV_Opisy.Items(0).ForeColor)
        Form_Status_Formatka.RB_Bledy.Checked = True
        Assert.Equal({"Błąd A"}, Linie_Statusu())
        Form_Status_Formatka.RB_Ostrzezenia.Checked = True
        ' The warning filter keeps both lines of the split entry.
        Assert.Equal({"Ostrzeżenie B", "druga linia"}, Linie_Statusu())
        Dim _Log As String = File.ReadAllText(LOG_Plik)
        ' The log keeps the entry with its prefix, while the entry added with False is kept out of
        ' it.
        Assert.Contains(" #ZSukces C" & Environment.NewLine, _Log)
        Assert.DoesNotContain("Zwykły D", _Log)
    End Sub

End Class
