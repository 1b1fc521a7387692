''' <summary>
''' SQL on the company database, or on the ERP's configuration database. Each call opens its own
''' connection, of the ADO.NET class that the setting Serwer_Klasa_Polaczenia names.
''' </summary>
Public Module Module_JK_Tabele

    Friend Function JK_Polaczenie(ByVal _Baza_Konfiguracyjna As Boolean) As DbConnection
        ' The setting holds an assembly-qualified type name. GetType with True throws when the
        ' name does not resolve, and CreateInstance needs a public parameterless constructor.
        Dim _Polaczenie As DbConnection = Activator.CreateInstance(Type.GetType(Rejestr_Odczytaj("Serwer_Klasa_Polaczenia").ToString, True))
        Dim _Opis As New DbConnectionStringBuilder
        _Opis("Data Source") = Rejestr_Odczytaj("Serwer")
        ' The company database comes from _Serwer_Baza, which Ustal_Connection sets, not from the
        ' registry directly.
        _Opis("Initial Catalog") = If(_Baza_Konfiguracyjna, Rejestr_Odczytaj("Serwer_Baza_Konfiguracyjna"), _Serwer_Baza)
        _Opis("User ID") = Rejestr_Odczytaj("Serwer_Uzytkownik")
        ' The stored password is decoded with JK_Kr, the reverse of what Form_Opcje stores.
        _Opis("Password") = JK_Kr(Rejestr_Odczytaj("Serwer_Haslo"), False)
        _Polaczenie.ConnectionString = _Opis.ConnectionString
        ' A failing Open throws, which is how Ustal_Connection detects no connection. The caller
        ' owns the open connection and must dispose it.
        _Polaczenie.Open()
        Return _Polaczenie
    End Function

    ''' <summary>SELECT _Kolumny FROM _Tabele [WHERE _Warunek] [ORDER BY _Sortowanie].</summary>
    Public Function Tabela_Select(ByVal _Kolumny As String, ByVal _Tabele As String, ByVal _Warunek As String, ByVal _Sortowanie As String, Optional ByVal _Baza_Konfiguracyjna As Boolean = False, Optional ByVal _Timeout As Integer = 30) As DataTable
        Dim _Sql As String = "SELECT " & _Kolumny & " FROM " & _Tabele
        ' A blank condition or sort order leaves out its clause.
        If _Warunek.Trim <> "" Then _Sql &= " WHERE " & _Warunek
        If _Sortowanie.Trim <> "" Then _Sql &= " ORDER BY " & _Sortowanie
        Return Tabela_WykonajPolecenie_ExecuteReader(_Sql, _Baza_Konfiguracyjna, _Timeout)
    End Function

    Public Sub Tabela_WykonajPolecenie(ByVal _Sql As String, Optional ByVal _Baza_Konfiguracyjna As Boolean = False, Optional ByVal _Timeout As Integer = 30)
        Using _Polaczenie As DbConnection = JK_Polaczenie(_Baza_Konfiguracyjna), _Polecenie As DbCommand = _Polaczenie.CreateCommand()
            _Polecenie.CommandText = _Sql
            ' In ADO.NET a timeout of 0 means the command waits with no time limit.
            _Polecenie.CommandTimeout = _Timeout
            _Polecenie.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The rows of the query as a DataTable; a column name met again gets its position appended.</summary>
    Public Function Tabela_WykonajPolecenie_ExecuteReader(ByVal _Sql As String, Optional ByVal _Baza_Konfiguracyjna As Boolean = False, Optional ByVal _Timeout As Integer = 30) As DataTable
        Dim _Tabela As New DataTable
        Using _Polaczenie As DbConnection = JK_Polaczenie(_Baza_Konfiguracyjna), _Polecenie As DbCommand = _Polaczenie.CreateCommand()
            _Polecenie.CommandText = _Sql
            _Polecenie.CommandTimeout = _Timeout
            Using _Czytnik As DbDataReader = _Polecenie.ExecuteReader()
                For i As Integer = 0 To _Czytnik.FieldCount - 1
                    ' A repeated name gets its ordinal appended, so two "Id" columns at positions
                    ' 0 and 3 become "Id" and "Id3". Each column takes the reader's field type.
                    _Tabela.Columns.Add(If(_Tabela.Columns.Contains(_Czytnik.GetName(i)), _Czytnik.GetName(i) & i, _Czytnik.GetName(i)), _Czytnik.GetFieldType(i))
                Next
                Do While _Czytnik.Read()
                    ' The upper bound FieldCount - 1 gives one slot per field. GetValues fills
                    ' them, with DBNull for SQL NULLs.
                    Dim _Wiersz(_Czytnik.FieldCount - 1) As Object
                    _Czytnik.GetValues(_Wiersz)
                    _Tabela.Rows.Add(_Wiersz)
                Loop
            End Using
        End Using
        Return _Tabela
    End Function

End Module
