' Turns the transaction selected in the main form's document grid into a new Optima warehouse
' document and saves it. Generuj_Dokumenty logs in, runs Generuj_DOK and then always logs out.
' Generuj_DOK aggregates the selected document through the HaMag service and reloads the result in
' a new session. It then sets each element's delivery quantities from the DGV_Pozycje grid and
' saves, reporting progress through the status bar, the status window and the log.
Imports JK_Bibliotekax_4

Module GenerujDokumenty
    Public GenerujDokumenty_BLAD As Boolean = False
    Public Form_Status As New JK_Bibliotekax_4.Form_Status
    Public _Lokalizacja_ID As Integer = -1

    Private Sub Generuj_DOK()
        ' The current status text is kept so it can be restored after both success and failure.
        Dim Stary_Status As String = Form1.TSL_Status.Text
        Form1.Refresh()
        Form1.TSL_Status.Text = "Generowanie dokumentów..."
        Form_Status_Dodaj_Opis(Form1.TSL_Status.Text, False)
        Form1.TS_Lewy.Refresh()
        Module_LOG.LOG_Zapisz_do_LOGu(Form1.TSL_Status.Text)

        Try
            JK_OPT_Sesja = JK_OPT_Login.CreateSession
            Dim Serwis As CDNHlmn.SerwisHaMag = JK_OPT_Sesja.CreateObject("CDN.SerwisHaMag")
            Dim Adodb_Rec As ADODB.Recordset = JK_OPT_Sesja.CreateObject("ADODB.Recordset")
            Dim Dokumenty As CDNHlmn.DokumentyHaMag = JK_OPT_Sesja.CreateObject("CDN.DokumentyHaMag")
            ' Takes the first selected row only; if no row is selected, the indexing throws and
            ' the Catch below handles it.
            Dim TRN_ID As Integer = Form1.DataGridView_DOK.SelectedRows(0).Cells("DataGridViewTextBoxColumn1").Value
            Dim Dokument As CDNHlmn.DokumentHaMag = Dokumenty("Trn_TrnID = " & TRN_ID)
            ' Builds a one-row recordset whose ID column holds the source document's ID, and
            ' passes it to AgregujDokumenty2 as the set of documents to process.
            Adodb_Rec.Open("select ID= " & Dokument.ID, JK_OPT_Sesja.Connection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic, 1)
            Dim UWAGI_NAG, Wynik, TRNID As Integer

            Serwis.AgregujDokumenty2(Dokument.TypDokumentu, Adodb_Rec, Dokument.MagazynZrodlowyID, 306, UWAGI_NAG, Wynik, TRNID)
            ' The resulting document is read through a fresh session, and that session is the one
            ' Save commits at the end.
            JK_OPT_Sesja = JK_OPT_Login.CreateSession
            Dokumenty = JK_OPT_Sesja.CreateObject("CDN.DokumentyHaMag")
            Dim Czy_Generuj_Bufor As Boolean
            Dokument = Dokumenty("Trn_TrnID = " & TRNID)

            Czy_Generuj_Bufor = False
            For Each ELEM As CDNHlmn.ElementHaMagClass In Dokument.Elementy
                Dim Ilosc_Dost As Double = 0

                ELEM.UstawDostawy()
                If ELEM.Dostawy.Count > 0 Then
                    Dim Lista_Pozycji As DataGridView = Form1.DGV_Pozycje
                    For Each Dostawa As CDNHlmn.DostawaElemClass In ELEM.Dostawy

                        Dim i As Integer = 0
                        ' This finds the grid row whose delivery ID matches this delivery; that
                        ' row's quantity and labels are used below. A delivery that was not picked
                        ' is passed over and keeps quantity 0.
                        For i = 0 To Lista_Pozycji.RowCount - 1
                            If Dostawa.TrSIdDost = Lista_Pozycji.Rows(i).Cells("DGV_Pozycje_ID_Dostawy").Value Then
                                Exit For
                            End If
                        Next
                        ' When no row matches, the For loop finishes with i equal to RowCount, so
                        ' with 3 rows and no match i is 3 and the delivery is skipped.
                        If i = Lista_Pozycji.RowCount Then Continue For
                        Form1.TSL_Status.Text = "      dodaję dostawę: " & Lista_Pozycji.Rows(i).Cells("DGV_Pozycje_Cecha").Value & " ilość: " & Lista_Pozycji.Rows(i).Cells("Column2").Value & " do towaru: " & Lista_Pozycji.Rows(i).Cells("DGV_Pozycje_Kod").Value
                        Form_Status_Dodaj_Opis(Form1.TSL_Status.Text, False)
                        Form1.TS_Lewy.Refresh()
                        My.Application.DoEvents()

                        Dostawa.Ilosc = Lista_Pozycji.Rows(i).Cells("Column2").Value
                        Ilosc_Dost += Dostawa.Ilosc

                        ' In demo mode, after the first matched delivery this leaves the delivery
                        ' loop and, through the flag checked below, the element loop too. The
                        ' document is still saved.
                        If _Czy_Wersja_Demo Then
                            JK_Komunikat(_Tlo.Bez_Tla, _Ikona.Informacja, "", "|Wersja DEMO generuje tylko 1 pozycję!||Przerywam generowanie dokumentu!", "", _Button_Ikona.Brak, "", _Button_Ikona.Zamknij, True, -1, DialogResult.OK)
                            Czy_Generuj_Bufor = True
                            Exit For
                        End If

                        ' Stops once the summed quantities reach the element's quantity, for
                        ' example 4 + 6 against 10.
                        If ELEM.IloscJM = Ilosc_Dost Then Exit For
                    Next
                    ' The element's quantity is overwritten with the summed delivery quantities.
                    ' If the grid gives only 4 of 10, the quantity becomes 4, and it becomes 0
                    ' when no delivery matched.
                    If ELEM.IloscJM <> Ilosc_Dost Then ELEM.IloscJM = Ilosc_Dost
                End If
                If Czy_Generuj_Bufor Then
                    Exit For
                End If
            Next

            For Each ELEM As CDNHlmn.ElementHaMagClass In Dokument.Elementy
                ELEM.UsunDostawy()
            Next

            ' Only "NIE", ignoring case and spaces, gives 0. Any other value, including the
            ' default False ("FALSE"), gives 1.
            Dokument.Bufor = IIf(JK_Rejestry.Rejestr_Odczytaj("Generuj dokumenty do bufora <Tak/Nie>", False).ToString.Trim.ToUpper = "NIE", 0, 1)
            Form1.TSL_Status.Text = "Zapisuję dokumenty do Optimy..."
            Form_Status_Dodaj_Opis(Form1.TSL_Status.Text, False)
            Form1.TS_Lewy.Refresh()
            My.Application.DoEvents()
            JK_OPT_Sesja.Save()
            Form1.TSL_Status.Text = "#ZZapisano dokumenty do Optimy: " & Dokument.NumerPelny
            Form_Status_Dodaj_Opis(Form1.TSL_Status.Text, False)
            Form1.TS_Lewy.Refresh()
        Catch ex As Exception
            ' Errors are shown and logged here and not rethrown, so they do not set
            ' GenerujDokumenty_BLAD.
            JK_Blad()
            Form_Status_Dodaj_Opis("#CBłąd: " & ex.Message, False)
            Module_LOG.LOG_Zapisz_do_LOGu("Błąd!: " & ex.Message)
        End Try
        Form1.TSL_Status.Text = Stary_Status
        Form1.TS_Lewy.Refresh()
        Module_LOG.LOG_Zapisz_do_LOGu(Form1.TSL_Status.Text)
    End Sub

    Public Sub Generuj_Dokumenty()
        Try
            If JK_CDN_LogowanieAutomatyczne("KB;HA+", Nothing) Then
                Generuj_DOK()
            End If
        Catch ex As Exception
            ' Set only by errors from the login or any that escape Generuj_DOK's own handler.
            GenerujDokumenty_BLAD = True
            If Not IsNothing(ex.InnerException) Then
                Form_Status_Dodaj_Opis("#CBłąd: " & ex.Message & " " & ex.InnerException.Message, False)
            Else
                Form_Status_Dodaj_Opis("#CBłąd: " & ex.Message, False)
            End If
        End Try
        ' Runs whether the login succeeded, failed or threw an error.
        Wylogowanie()
    End Sub


End Module
