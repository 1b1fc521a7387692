' STAND-IN for the ERP's COM library (CDNBase), which can't be had here: the application object,
' the login and the session, working on the sample databases through the SQL Server stand-in.
' The ERP finds its configuration database from konfiguracja.ini in its install folder (the
' current directory when the application object is created) and the company database in CDN.Bazy.
' The HASP key server is a licence server: its stand-in refuses every login (HASPErrorDesc).
Imports SqlServer_Zastepczy

Namespace CDNBase

    Public Interface Application
        Property HASPServerCommandLine As String
        ReadOnly Property HASPErrorDesc As String
        Function Login(OperatorKod As String, Haslo As String, Firma As String) As Object
        Function Login(OperatorKod As String, Haslo As String, Firma As String, KP As Boolean, KH As Boolean, KHPlus As Boolean, ST As Boolean, FA As Boolean, HA As Boolean, PK As Boolean, PKPlus As Boolean, CRM As Boolean, ANL As Boolean, DET As Boolean, BIU As Boolean, SRW As Boolean, OBD As Boolean, KB As Boolean, KBPlus As Boolean, HAPlus As Boolean, CRMPlus As Boolean) As Object
        Sub UnlockApp()
    End Interface

    Public Class ApplicationClass
        Implements Application

        Private ReadOnly _Folder_Instalacji As String = Environment.CurrentDirectory
        Private _Moduly As String = ""

        Public Property HASPServerCommandLine As String = "" Implements Application.HASPServerCommandLine

        Public ReadOnly Property HASPErrorDesc As String Implements Application.HASPErrorDesc
            Get
                Return "Serwer klucza HASP " & If(HASPServerCommandLine = "", "lokalny", HASPServerCommandLine) & " odmówił licencji (" & _Moduly & ")"
            End Get
        End Property

        ''' <summary>
        ''' Both Login overloads ignore OperatorKod and Haslo and use only Firma to find the company
        ''' database, so any operator and password are accepted, unlike the ERP's own login, which
        ''' checks them.
        ''' </summary>
        Public Function Login(OperatorKod As String, Haslo As String, Firma As String) As Object Implements Application.Login
            Dim _Logowanie As New Logowanie(_Folder_Instalacji, Firma)
            _Moduly = "moduły operatora"
            Return _Logowanie
        End Function

        Public Function Login(OperatorKod As String, Haslo As String, Firma As String, KP As Boolean, KH As Boolean, KHPlus As Boolean, ST As Boolean, FA As Boolean, HA As Boolean, PK As Boolean, PKPlus As Boolean, CRM As Boolean, ANL As Boolean, DET As Boolean, BIU As Boolean, SRW As Boolean, OBD As Boolean, KB As Boolean, KBPlus As Boolean, HAPlus As Boolean, CRMPlus As Boolean) As Object Implements Application.Login
            Dim _Flagi As Boolean() = {KP, KH, KHPlus, ST, FA, HA, PK, PKPlus, CRM, ANL, DET, BIU, SRW, OBD, KB, KBPlus, HAPlus, CRMPlus}
            Dim _Nazwy As String() = {"KP", "KH", "KH+", "ST", "FA", "HA", "PK", "PK+", "CRM", "ANL", "DET", "BIU", "SRW", "OBD", "KB", "KB+", "HA+", "CRM+"}
            Dim _Wybrane As New List(Of String)
            For i As Integer = 0 To _Flagi.Length - 1
                If _Flagi(i) Then _Wybrane.Add(_Nazwy(i))
            Next
            Dim _Logowanie As New Logowanie(_Folder_Instalacji, Firma)
            _Moduly = String.Join(", ", _Wybrane)
            Return _Logowanie
        End Function

        Public Sub UnlockApp() Implements Application.UnlockApp
        End Sub
    End Class

    Public Class Logowanie
        Friend ReadOnly Polaczenie_Firmy As String

        Friend Sub New(ByVal _Folder As String, ByVal _Firma As String)
            Dim _Konfiguracja As String = ""
            For Each _Linia As String In IO.File.ReadAllLines(IO.Path.Combine(_Folder, "konfiguracja.ini"))
                If _Linia.StartsWith("Polaczenie=") Then _Konfiguracja = _Linia.Substring(11)
            Next
            Using _Polaczenie As New Polaczenie_SQL With {.ConnectionString = _Konfiguracja}
                _Polaczenie.Open()
                Dim _Bazy As DataTable = Baza_Zastepcza.Tabela(_Polaczenie, Nothing, "SELECT Baz_NazwaBazy FROM CDN.Bazy WHERE Baz_Nazwa = @p0 AND Baz_Nieaktywna = 0", _Firma)
                If _Bazy.Rows.Count = 0 Then Throw New ApplicationException("Nie znaleziono firmy " & _Firma)
                Dim _Firmy As New DbConnectionStringBuilder With {.ConnectionString = _Konfiguracja}
                _Firmy("Initial Catalog") = _Bazy.Rows(0)(0)
                Polaczenie_Firmy = _Firmy.ConnectionString
            End Using
        End Sub

        Public Function CreateSession() As Sesja
            Return New Sesja(Polaczenie_Firmy)
        End Function
    End Class

    Public Class Sesja
        Private ReadOnly _Polaczenie_Firmy As String
        Private _Connection As Polaczenie_SQL
        Friend ReadOnly Dokumenty As New List(Of CDNHlmn.DokumentHaMag)
        Friend ReadOnly Nowi_Kontrahenci As New List(Of CDNHlmn.Kontrahent)

        Friend Sub New(ByVal _Polaczenie As String)
            _Polaczenie_Firmy = _Polaczenie
        End Sub

        Public ReadOnly Property Connection As DbConnection
            Get
                If _Connection Is Nothing Then
                    _Connection = New Polaczenie_SQL With {.ConnectionString = _Polaczenie_Firmy}
                    _Connection.Open()
                End If
                Return _Connection
            End Get
        End Property

        Public Function CreateObject(ByVal ProgId As String) As Object
            Select Case ProgId
                Case "CDN.SerwisHaMag" : Return New CDNHlmn.SerwisHaMag(Me)
                Case "CDN.DokumentyHaMag" : Return New CDNHlmn.DokumentyHaMag(Me)
                Case "CDN.Kontrahenci" : Return New CDNHlmn.Kontrahenci(Me)
                Case "ADODB.Recordset" : Return New ADODB.Recordset
            End Select
            Throw New ArgumentException("Nieznany obiekt: " & ProgId)
        End Function

        ''' <summary>Stores the loaded documents and the new customers in one transaction.</summary>
        Public Sub Save()
            Using _Transakcja As DbTransaction = Connection.BeginTransaction()
                For Each _Dokument As CDNHlmn.DokumentHaMag In Dokumenty
                    _Dokument.Zapisz(_Transakcja)
                Next
                For Each _Kontrahent As CDNHlmn.Kontrahent In Nowi_Kontrahenci
                    _Kontrahent.Zapisz(Connection, _Transakcja)
                Next
                _Transakcja.Commit()
            End Using
            Nowi_Kontrahenci.Clear()
        End Sub
    End Class

End Namespace

''' <summary>Parameterised SQL of the ERP stand-in (@p0, @p1, ...).</summary>
Friend Module Baza_Zastepcza

    Friend Function Wykonaj(ByVal _Polaczenie As DbConnection, ByVal _Transakcja As DbTransaction, ByVal _Sql As String, ParamArray _Wartosci() As Object) As Integer
        Using _Polecenie As DbCommand = Polecenie(_Polaczenie, _Transakcja, _Sql, _Wartosci)
            Return _Polecenie.ExecuteNonQuery()
        End Using
    End Function

    Friend Function Tabela(ByVal _Polaczenie As DbConnection, ByVal _Transakcja As DbTransaction, ByVal _Sql As String, ParamArray _Wartosci() As Object) As DataTable
        Dim _Tabela As New DataTable
        Using _Polecenie As DbCommand = Polecenie(_Polaczenie, _Transakcja, _Sql, _Wartosci), _Czytnik As DbDataReader = _Polecenie.ExecuteReader()
            For i As Integer = 0 To _Czytnik.FieldCount - 1
                _Tabela.Columns.Add(_Czytnik.GetName(i), _Czytnik.GetFieldType(i))
            Next
            Do While _Czytnik.Read()
                Dim _Wiersz(_Czytnik.FieldCount - 1) As Object
                _Czytnik.GetValues(_Wiersz)
                _Tabela.Rows.Add(_Wiersz)
            Loop
        End Using
        Return _Tabela
    End Function

    Private Function Polecenie(ByVal _Polaczenie As DbConnection, ByVal _Transakcja As DbTransaction, ByVal _Sql As String, ByVal _Wartosci() As Object) As DbCommand
        Dim _Polecenie As DbCommand = _Polaczenie.CreateCommand()
        _Polecenie.CommandText = _Sql
        _Polecenie.Transaction = _Transakcja
        For i As Integer = 0 To _Wartosci.Length - 1
            Dim _Parametr As DbParameter = _Polecenie.CreateParameter()
            _Parametr.ParameterName = "p" & i
            _Parametr.Value = _Wartosci(i)
            _Polecenie.Parameters.Add(_Parametr)
        Next
        Return _Polecenie
    End Function

End Module
