' STAND-IN for the ERP's COM library (CDNHlmn), which can't be had here: the trade documents, their
' deliveries and the customers, read from and stored in the sample company database through the
' SQL Server stand-in.

Namespace CDNHlmn

    Public Class SerwisHaMag
        Private ReadOnly _Sesja As CDNBase.Sesja

        Friend Sub New(ByVal _Sesja_ As CDNBase.Sesja)
            _Sesja = _Sesja_
        End Sub

        ''' <summary>
        ''' Makes a document of the target type from the documents listed in the recordset: the
        ''' customer and warehouse of the first one, the next free number, and a line for each of
        ''' their lines that still has an open quantity. It is stored as a draft; NowyId is its id.
        ''' </summary>
        Public Function AgregujDokumenty2(ByVal TypZrodla As Integer, ByVal Dokumenty As ADODB.Recordset, ByVal MagazynId As Integer, ByVal TypDocelowy As Integer, ByRef Uwagi As Integer, ByRef Wynik As Integer, ByRef NowyId As Integer) As Integer
            Dim _Polaczenie As DbConnection = _Sesja.Connection
            Using _Transakcja As DbTransaction = _Polaczenie.BeginTransaction()
                Dim _Numer As DataTable = Baza_Zastepcza.Tabela(_Polaczenie, _Transakcja, "SELECT (SELECT MAX(TrN_TrNID) FROM CDN.TraNag) + 1 AS Id, COUNT(*) + 1 AS Numer FROM CDN.TraNag WHERE TrN_TypDokumentu = @p0", TypDocelowy)
                NowyId = _Numer.Rows(0)(0)
                Dim _Lp As Integer = 0
                For Each _Zrodlo As DataRow In Dokumenty.Tabela.Rows
                    Dim _Id As Integer = _Zrodlo(0)
                    If _Lp = 0 Then
                        Baza_Zastepcza.Wykonaj(_Polaczenie, _Transakcja, "INSERT INTO CDN.TraNag (TrN_TrNID, TrN_TypDokumentu, TrN_Bufor, TrN_NumerPelny, TrN_PodID, TrN_PodNazwa1, TrN_DataDok, TrN_DataOpe, TrN_MagZrdId, TrN_ZwroconoCalaIlosc) " &
                                               "SELECT @p0, @p1, 1, @p2, TrN_PodID, TrN_PodNazwa1, @p3, @p3, @p4, 1 FROM CDN.TraNag WHERE TrN_TrNID = @p5",
                                               NowyId, TypDocelowy, "WZ/" & _Numer.Rows(0)(1) & "/" & Today.Year, Today, MagazynId, _Id)
                    End If
                    Dim _Linie As DataTable = Baza_Zastepcza.Tabela(_Polaczenie, _Transakcja, "SELECT TrE_TrEID, TrE_TwrId, TrE_TwrKod, TrE_TwrNazwa, (SELECT SUM(TrS_Ilosc) FROM CDN.TraSElem WHERE TrS_TrEId = TrE_TrEID AND TrS_TrEIdWydania = 0 AND TrS_ZwrId IS NULL) AS Otwarte " &
                                                                    "FROM CDN.TraElem WHERE TrE_TrNId = @p0 ORDER BY TrE_Lp", _Id)
                    For Each _Linia As DataRow In _Linie.Rows
                        If IsDBNull(_Linia("Otwarte")) OrElse _Linia("Otwarte") <= 0 Then Continue For
                        _Lp += 1
                        Baza_Zastepcza.Wykonaj(_Polaczenie, _Transakcja, "INSERT INTO CDN.TraElem (TrE_TrEID, TrE_TrNId, TrE_Lp, TrE_TwrId, TrE_TwrKod, TrE_TwrNazwa, TrE_IloscJM, TrE_TrEIdZrd) SELECT MAX(TrE_TrEID) + 1, @p0, @p1, @p2, @p3, @p4, @p5, @p6 FROM CDN.TraElem",
                                               NowyId, _Lp, _Linia("TrE_TwrId"), _Linia("TrE_TwrKod"), _Linia("TrE_TwrNazwa"), _Linia("Otwarte"), _Linia("TrE_TrEID"))
                    Next
                Next
                If _Lp = 0 Then Throw New ApplicationException("Brak pozycji do przekształcenia")
                _Transakcja.Commit()
            End Using
            Uwagi = 0
            Wynik = 0
            Return 0
        End Function
    End Class

    Public Class DokumentyHaMag
        Private ReadOnly _Sesja As CDNBase.Sesja

        Friend Sub New(ByVal _Sesja_ As CDNBase.Sesja)
            _Sesja = _Sesja_
        End Sub

        ''' <summary>Loads the document that the filter (an SQL condition on CDN.TraNag) names.</summary>
        Default Public ReadOnly Property Item(ByVal Filtr As String) As DokumentHaMag
            Get
                Dim _Naglowek As DataTable = Baza_Zastepcza.Tabela(_Sesja.Connection, Nothing, "SELECT TrN_TrNID, TrN_TypDokumentu, TrN_MagZrdId, TrN_NumerPelny, TrN_Bufor FROM CDN.TraNag WHERE " & Filtr)
                If _Naglowek.Rows.Count = 0 Then Throw New ApplicationException("Nie znaleziono dokumentu: " & Filtr)
                Dim _Dokument As New DokumentHaMag(_Sesja, _Naglowek.Rows(0))
                _Sesja.Dokumenty.Add(_Dokument)
                Return _Dokument
            End Get
        End Property
    End Class

    Public Class DokumentHaMag
        Private ReadOnly _Sesja As CDNBase.Sesja
        Public ReadOnly Property ID As Integer
        Public ReadOnly Property TypDokumentu As Integer
        Public ReadOnly Property MagazynZrodlowyID As Integer
        Public ReadOnly Property NumerPelny As String
        Public Property Bufor As Integer
        Public ReadOnly Property Elementy As New List(Of ElementHaMagClass)

        Friend Sub New(ByVal _Sesja_ As CDNBase.Sesja, ByVal _Naglowek As DataRow)
            _Sesja = _Sesja_
            ID = _Naglowek("TrN_TrNID")
            TypDokumentu = _Naglowek("TrN_TypDokumentu")
            MagazynZrodlowyID = _Naglowek("TrN_MagZrdId")
            NumerPelny = _Naglowek("TrN_NumerPelny")
            Bufor = _Naglowek("TrN_Bufor")
            For Each _Linia As DataRow In Baza_Zastepcza.Tabela(_Sesja.Connection, Nothing, "SELECT TrE_TrEID, TrE_TwrId, TrE_IloscJM, TrE_TrEIdZrd FROM CDN.TraElem WHERE TrE_TrNId = @p0 ORDER BY TrE_Lp", ID).Rows
                Elementy.Add(New ElementHaMagClass(Me, _Linia))
            Next
        End Sub

        Friend ReadOnly Property Polaczenie As DbConnection
            Get
                Return _Sesja.Connection
            End Get
        End Property

        ''' <summary>
        ''' Stores the header's Bufor and each line: a line left at 0 is dropped; each delivery
        ''' taken gets a CDN.TraSElem row and lowers that stock; the RO line's open quantity drops
        ''' by the line's quantity.
        ''' </summary>
        Friend Sub Zapisz(ByVal _Transakcja As DbTransaction)
            Baza_Zastepcza.Wykonaj(Polaczenie, _Transakcja, "UPDATE CDN.TraNag SET TrN_Bufor = @p0 WHERE TrN_TrNID = @p1", Bufor, ID)
            For Each _Element As ElementHaMagClass In Elementy
                If _Element.IloscJM = 0 Then
                    Baza_Zastepcza.Wykonaj(Polaczenie, _Transakcja, "DELETE FROM CDN.TraElem WHERE TrE_TrEID = @p0", _Element.ID)
                    Continue For
                End If
                Baza_Zastepcza.Wykonaj(Polaczenie, _Transakcja, "UPDATE CDN.TraElem SET TrE_IloscJM = @p0 WHERE TrE_TrEID = @p1", CDec(_Element.IloscJM), _Element.ID)
                For Each _Dostawa As DostawaElemClass In _Element.Dostawy
                    If _Dostawa.Ilosc = 0 Then Continue For
                    Baza_Zastepcza.Wykonaj(Polaczenie, _Transakcja, "INSERT INTO CDN.TraSElem (TrS_TrSId, TrS_TrEId, TrS_TrSIdDost, TrS_Ilosc, TrS_Wartosc, TrS_DataOpe, TrS_MagId, TrS_TwrId) " &
                                           "SELECT (SELECT MAX(TrS_TrSId) + 1 FROM CDN.TraSElem), @p0, @p1, @p2, ROUND(Twz_Wartosc / Twz_Ilosc * @p2, 2), @p3, Twz_MagId, Twz_TwrId FROM CDN.TwrZasoby WHERE Twz_TrSIdDost = @p1 AND Twz_MagId = @p4",
                                           _Element.ID, _Dostawa.TrSIdDost, CDec(_Dostawa.Ilosc), Today, MagazynZrodlowyID)
                    Baza_Zastepcza.Wykonaj(Polaczenie, _Transakcja, "UPDATE CDN.TwrZasoby SET Twz_Wartosc = Twz_Wartosc - ROUND(Twz_Wartosc / Twz_Ilosc * @p0, 2), Twz_Ilosc = Twz_Ilosc - @p0 WHERE Twz_TrSIdDost = @p1 AND Twz_MagId = @p2",
                                           CDec(_Dostawa.Ilosc), _Dostawa.TrSIdDost, MagazynZrodlowyID)
                Next
                Baza_Zastepcza.Wykonaj(Polaczenie, _Transakcja, "DELETE FROM CDN.TwrZasoby WHERE Twz_Ilosc <= 0")
                Baza_Zastepcza.Wykonaj(Polaczenie, _Transakcja, "UPDATE CDN.TraSElem SET TrS_Ilosc = TrS_Ilosc - @p0 WHERE TrS_TrEId = @p1 AND TrS_TrEIdWydania = 0 AND TrS_ZwrId IS NULL",
                                       CDec(_Element.IloscJM), _Element.ElementZrodlaID)
            Next
        End Sub
    End Class

    Public Class ElementHaMagClass
        Private ReadOnly _Dokument As DokumentHaMag
        Friend ReadOnly ID As Integer
        Friend ReadOnly TowarID As Integer
        Friend ReadOnly ElementZrodlaID As Integer
        Public Property IloscJM As Double
        Public ReadOnly Property Dostawy As New List(Of DostawaElemClass)

        Friend Sub New(ByVal _Dokument_ As DokumentHaMag, ByVal _Linia As DataRow)
            _Dokument = _Dokument_
            ID = _Linia("TrE_TrEID")
            TowarID = _Linia("TrE_TwrId")
            IloscJM = _Linia("TrE_IloscJM")
            ElementZrodlaID = _Linia("TrE_TrEIdZrd")
        End Sub

        ''' <summary>One entry, quantity 0, per available delivery of the product in the warehouse.</summary>
        Public Sub UstawDostawy()
            Dostawy.Clear()
            For Each _Zasob As DataRow In Baza_Zastepcza.Tabela(_Dokument.Polaczenie, Nothing, "SELECT Twz_TrSIdDost FROM CDN.TwrZasoby WHERE Twz_TwrId = @p0 AND Twz_MagId = @p1 AND Twz_Ilosc > 0 ORDER BY Twz_Data, Twz_TrSIdDost", TowarID, _Dokument.MagazynZrodlowyID).Rows
                Dostawy.Add(New DostawaElemClass With {.TrSIdDost = _Zasob(0)})
            Next
        End Sub

        Public Sub UsunDostawy()
            Dostawy.RemoveAll(Function(d) d.Ilosc = 0)
        End Sub
    End Class

    Public Class DostawaElemClass
        Public Property TrSIdDost As Integer
        Public Property Ilosc As Double
    End Class

    Public Class Kontrahenci
        Private ReadOnly _Sesja As CDNBase.Sesja

        Friend Sub New(ByVal _Sesja_ As CDNBase.Sesja)
            _Sesja = _Sesja_
        End Sub

        ''' <summary>Loads the customer that the filter (an SQL condition on CDN.Kontrahenci) names.</summary>
        Default Public ReadOnly Property Item(ByVal Filtr As String) As Kontrahent
            Get
                Dim _Tabela As DataTable = Baza_Zastepcza.Tabela(_Sesja.Connection, Nothing, "SELECT * FROM CDN.Kontrahenci WHERE " & Filtr)
                If _Tabela.Rows.Count = 0 Then Throw New ApplicationException("Nie znaleziono kontrahenta: " & Filtr)
                Dim _Wiersz As DataRow = _Tabela.Rows(0)
                Dim _Kontrahent As New Kontrahent With {.Akronim = _Wiersz("Knt_Kod"), .NipE = _Wiersz("Knt_NipE"), .Finalny = _Wiersz("Knt_Finalny"),
                    .Nazwa1 = _Wiersz("Knt_Nazwa1"), .Nazwa2 = _Wiersz("Knt_Nazwa2"), .Nazwa3 = _Wiersz("Knt_Nazwa3")}
                _Kontrahent.Adres.Ulica = _Wiersz("Knt_Ulica")
                _Kontrahent.Adres.KodPocztowyZKreska = _Wiersz("Knt_KodPocztowy")
                _Kontrahent.Adres.Miasto = _Wiersz("Knt_Miasto")
                _Kontrahent.Adres.Dodatkowe = _Wiersz("Knt_AdresDodatkowe")
                Return _Kontrahent
            End Get
        End Property

        ''' <summary>A new customer, stored by the session's Save.</summary>
        Public Function addNew() As Kontrahent
            Dim _Kontrahent As New Kontrahent
            _Sesja.Nowi_Kontrahenci.Add(_Kontrahent)
            Return _Kontrahent
        End Function
    End Class

    Public Class Kontrahent
        Public Property Akronim As String = ""
        Public Property NipE As String = ""
        Public Property Finalny As Integer
        Public Property Nazwa1 As String = ""
        Public Property Nazwa2 As String = ""
        Public Property Nazwa3 As String = ""
        Public ReadOnly Property Adres As New Adres
        Public ReadOnly Property NumerNIP As New NumerNIP

        Friend Sub Zapisz(ByVal _Polaczenie As DbConnection, ByVal _Transakcja As DbTransaction)
            Baza_Zastepcza.Wykonaj(_Polaczenie, _Transakcja, "INSERT INTO CDN.Kontrahenci (Knt_KntId, Knt_Kod, Knt_NipE, Knt_Finalny, Knt_Nazwa1, Knt_Nazwa2, Knt_Nazwa3, Knt_Ulica, Knt_KodPocztowy, Knt_Miasto, Knt_AdresDodatkowe) " &
                                   "SELECT MAX(Knt_KntId) + 1, @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9 FROM CDN.Kontrahenci",
                                   Akronim, NipE, Finalny, Nazwa1, Nazwa2, Nazwa3, Adres.Ulica, Adres.KodPocztowyZKreska, Adres.Miasto, Adres.Dodatkowe)
        End Sub
    End Class

    Public Class Adres
        Public Property Dodatkowe As String = ""
        Public Property Ulica As String = ""
        Public Property KodPocztowyZKreska As String = ""
        Public Property Miasto As String = ""
    End Class

    Public Class NumerNIP
        ''' <summary>1 when the Polish NIP's check digit is right, else 0.</summary>
        Public Function SprawdzNIP(ByVal Kraj As String, ByVal NIP As String) As Integer
            If Not Text.RegularExpressions.Regex.IsMatch(NIP, "^\d{10}$") Then Return 0
            Dim _Wagi As Integer() = {6, 5, 7, 2, 3, 4, 5, 6, 7}
            Dim _Suma As Integer = 0
            For i As Integer = 0 To 8
                _Suma += _Wagi(i) * Val(NIP(i))
            Next
            Return If(_Suma Mod 11 = Val(NIP(9)), 1, 0)
        End Function
    End Class

End Namespace
