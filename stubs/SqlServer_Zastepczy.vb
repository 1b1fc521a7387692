' STAND-IN for SQL Server, which can't be had here: an ADO.NET connection and command that rewrite
' the T-SQL the program sends into PostgreSQL and hand it to Npgsql. It translates what the
' program's statements hold, no more. The connection string is SQL Server's own (Data Source,
' Initial Catalog, User ID, Password).
Namespace SqlServer_Zastepczy

    ''' <summary>
    ''' Connection and command classes that stand in for the SQL Server client over a PostgreSQL
    ''' server. The connection turns a SQL Server connection string into an Npgsql one and passes
    ''' opening, closing, state and transactions to its inner NpgsqlConnection. Each command shares
    ''' that connection's Npg, keeps the T-SQL text itself, and on every execution rewrites it
    ''' through Tlumacz_TSQL into its inner NpgsqlCommand before running it.
    ''' </summary>
    Public Class Polaczenie_SQL
        Inherits DbConnection

        Friend ReadOnly Npg As New NpgsqlConnection
        Private _ConnectionString As String = ""

        Public Overrides Property ConnectionString As String
            Get
                Return _ConnectionString
            End Get
            Set(value As String)
                _ConnectionString = value
                ' Any key not listed below, Integrated Security included, is dropped without
                ' error, unlike SqlConnection, which honours the keywords it knows and throws
                ' ArgumentException on unknown ones.
                Dim _Sql As New DbConnectionStringBuilder With {.ConnectionString = value}
                Dim _Pg As New NpgsqlConnectionStringBuilder
                For Each _Klucz As String In _Sql.Keys
                    Dim _Wartosc As String = _Sql(_Klucz).ToString
                    Select Case _Klucz.ToLower
                        Case "data source", "server", "address"
                            Dim _Serwer As String() = _Wartosc.Split(","c)
                            _Pg.Host = _Serwer(0).Trim
                            If _Serwer.Length > 1 Then _Pg.Port = CInt(_Serwer(1))
                        Case "initial catalog", "database"
                            _Pg.Database = _Wartosc
                        Case "user id", "uid", "user"
                            _Pg.Username = _Wartosc
                        Case "password", "pwd"
                            _Pg.Password = _Wartosc
                        Case "connect timeout", "connection timeout"
                            _Pg.Timeout = CInt(_Wartosc)
                    End Select
                Next
                Npg.ConnectionString = _Pg.ConnectionString
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Npg.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Npg.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' Gives the PostgreSQL server's version string, not a SQL Server one.
                Return Npg.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Npg.State
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Npg.ChangeDatabase(databaseName)
        End Sub

        Public Overrides Sub Close()
            Npg.Close()
        End Sub

        Public Overrides Sub Open()
            Npg.Open()
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return Npg.BeginTransaction(isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New Polecenie_SQL With {.Connection = Me}
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Npg.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class Polecenie_SQL
        Inherits DbCommand

        Private ReadOnly Npg As New NpgsqlCommand
        Private _Polaczenie As Polaczenie_SQL

        Public Overrides Property CommandText As String = ""

        Public Overrides Property CommandTimeout As Integer
            Get
                Return Npg.CommandTimeout
            End Get
            Set(value As Integer)
                Npg.CommandTimeout = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _Polaczenie
            End Get
            Set(value As DbConnection)
                _Polaczenie = value
                ' Assigning Nothing fails here with a NullReferenceException, while SqlCommand
                ' accepts a null connection.
                Npg.Connection = _Polaczenie.Npg
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Npg.Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Npg.Transaction
            End Get
            Set(value As DbTransaction)
                Npg.Transaction = value
            End Set
        End Property

        Public Overrides Sub Cancel()
            Npg.Cancel()
        End Sub

        ''' <summary>
        ''' Does nothing, unlike SqlCommand.Prepare, which prepares the statement on the server; the
        ''' text is translated only when the command runs.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return Npg.CreateParameter()
        End Function

        Private Function Przygotuj() As NpgsqlCommand
            ' CommandType is never read, so a StoredProcedure command sends its text as an
            ' ordinary statement, unlike SqlCommand, which would call the procedure.
            Npg.CommandText = Tlumacz_TSQL.Tlumacz(CommandText, Npg)
            Return Npg
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return Przygotuj().ExecuteReader(behavior)
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Przygotuj().ExecuteNonQuery()
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return Przygotuj().ExecuteScalar()
        End Function
    End Class

    ''' <summary>
    ''' Rewrites T-SQL into PostgreSQL. String literals are copied as they are; the helper
    ''' functions named tsql_* and the sys/dbo objects come from stubs/firma.sql.
    ''' </summary>
    Public Module Tlumacz_TSQL

        Private ReadOnly _Zamiany As String(,) = {
            {"(?i)\bISNULL\s*\(", "tsql_isnull("},
            {"(?i)\bCONVERT\s*\(\s*DATETIME\s*,", "tsql_convert_datetime("},
            {"(?i)\bCONVERT\s*\(\s*nvarchar\s*\(\s*(\d+)\s*\)\s*,", "tsql_convert_nvarchar($1,"},
            {"(?i)\bDATEADD\s*\(\s*(\w+)\s*,", "tsql_dateadd('$1',"},
            {"(?i)\bnvarchar\s*\(\s*max\s*\)", "text"},
            {"(?i)\bnvarchar\b", "varchar"},
            {"(?i)\bdatetime\b", "timestamp"},
            {"(?i)\bwith\s+encryption\b", ""},
            {"(?i)\blike\b", "ilike"}}

        Public Function Tlumacz(ByVal _Sql As String, ByVal _Polecenie As NpgsqlCommand) As String
            Dim _Funkcja As Match = Regex.Match(_Sql, "(?is)^\s*create\s+function\s+([^(]+?)\s*\(")
            If _Funkcja.Success Then Return Tlumacz_Funkcje(_Sql, _Funkcja, _Polecenie)

            ' SELECT alias = expression
            Dim _Alias As Match = Regex.Match(_Sql, "(?is)^\s*select\s+(\w+)\s*=\s*([^,']+)$")
            If _Alias.Success Then Return "select " & _Alias.Groups(2).Value & " as " & _Alias.Groups(1).Value

            Dim _Wynik As String = Przepisz(_Sql, False)
            ' TOP(n) becomes LIMIT n at the end of the statement
            Dim _Top As Match = Regex.Match(_Wynik, "(?i)\bselect\s+top\s*\(\s*(\d+)\s*\)")
            If _Top.Success Then
                _Wynik = _Wynik.Remove(_Top.Index, _Top.Length).Insert(_Top.Index, "select ") & " LIMIT " & _Top.Groups(1).Value
            End If
            Return _Wynik
        End Function

        ''' <summary>
        ''' Rewrites the text outside string literals. With _Parametry, @name becomes p_name (the
        ''' parameters of a created function).
        ''' </summary>
        Private Function Przepisz(ByVal _Sql As String, ByVal _Parametry As Boolean) As String
            Dim _Wynik As New Text.StringBuilder, _Kod As New Text.StringBuilder
            Dim i As Integer = 0
            Do While i <= _Sql.Length
                If i = _Sql.Length OrElse _Sql(i) = "'"c Then
                    _Wynik.Append(Przepisz_Kod(_Kod.ToString, _Parametry))
                    _Kod.Clear()
                    If i = _Sql.Length Then Exit Do
                    ' a string literal goes as it is; N'...' is a plain literal here
                    Dim _Koniec As Integer = _Sql.IndexOf("'"c, i + 1)
                    Do While _Koniec + 1 < _Sql.Length AndAlso _Sql(_Koniec + 1) = "'"c
                        _Koniec = _Sql.IndexOf("'"c, _Koniec + 2)
                    Loop
                    _Wynik.Append(_Sql, i, _Koniec - i + 1)
                    i = _Koniec + 1
                ElseIf (_Sql(i) = "N"c OrElse _Sql(i) = "n"c) AndAlso i + 1 < _Sql.Length AndAlso _Sql(i + 1) = "'"c AndAlso (i = 0 OrElse Not Char.IsLetterOrDigit(_Sql(i - 1)) AndAlso _Sql(i - 1) <> "_"c) Then
                    i += 1
                Else
                    _Kod.Append(_Sql(i))
                    i += 1
                End If
            Loop
            Return _Wynik.ToString
        End Function

        Private Function Przepisz_Kod(ByVal _Tekst As String, ByVal _Parametry As Boolean) As String
            For i As Integer = 0 To _Zamiany.GetLength(0) - 1
                _Tekst = Regex.Replace(_Tekst, _Zamiany(i, 0), _Zamiany(i, 1))
            Next
            _Tekst = Regex.Replace(_Tekst, "(?<=(\.)?)\[([^\]]+)\](?=(\.)?)", AddressOf Nazwa)
            If _Parametry Then _Tekst = Regex.Replace(_Tekst, "@(\w+)", Function(m) "p_" & m.Groups(1).Value.ToLower)
            Return _Tekst
        End Function

        ''' <summary>
        ''' [name]: a part of a dotted object name folds to lower case like any plain name; a column
        ''' name or alias keeps its spelling in double quotes.
        ''' </summary>
        Private Function Nazwa(ByVal m As Match) As String
            Dim _Nazwa As String = m.Groups(2).Value
            If (m.Groups(1).Success OrElse m.Groups(3).Success) AndAlso Regex.IsMatch(_Nazwa, "^[A-Za-z_][A-Za-z0-9_]*$") Then
                Return _Nazwa.ToLower
            End If
            Return """" & _Nazwa.Replace("""", """""") & """"
        End Function

        ''' <summary>
        ''' CREATE FUNCTION: an inline table function (RETURNS TABLE AS RETURN select) or a scalar
        ''' one (RETURNS type AS BEGIN RETURN expression END) becomes a LANGUAGE sql function.
        ''' PostgreSQL wants the columns of a table function named, so they are read from the body
        ''' run once with NULL parameters.
        ''' </summary>
        Private Function Tlumacz_Funkcje(ByVal _Sql As String, ByVal _Funkcja As Match, ByVal _Polecenie As NpgsqlCommand) As String
            Dim _Nazwa As String = Przepisz(_Funkcja.Groups(1).Value, False)
            Dim _Start As Integer = _Funkcja.Index + _Funkcja.Length
            Dim _Koniec As Integer = _Start, _Poziom As Integer = 1
            Do While _Poziom > 0
                If _Sql(_Koniec) = "("c Then _Poziom += 1
                If _Sql(_Koniec) = ")"c Then _Poziom -= 1
                _Koniec += 1
            Loop
            Dim _Parametry As New List(Of String()) ' {name, type}
            For Each _Parametr As Match In Regex.Matches(_Sql.Substring(_Start, _Koniec - 1 - _Start), "@(\w+)\s+(\w+(?:\s*\(\s*\w+\s*\))?)")
                _Parametry.Add({"p_" & _Parametr.Groups(1).Value.ToLower, Przepisz(_Parametr.Groups(2).Value, False)})
            Next
            Dim _Naglowek As String = "CREATE FUNCTION " & _Nazwa & "(" & String.Join(", ", _Parametry.ConvertAll(Function(p) p(0) & " " & p(1))) & ")"

            Dim _Reszta As String = Przepisz(_Sql.Substring(_Koniec), True)
            Dim _Skalarna As Match = Regex.Match(_Reszta, "(?is)^\s*returns\s+(?!table\b)(\w+(?:\s*\(\s*\w+\s*\))?)\s+as\s+begin\s+return\s+(.*)\bend\s*$")
            If _Skalarna.Success Then
                Return _Naglowek & " RETURNS " & _Skalarna.Groups(1).Value & " LANGUAGE sql IMMUTABLE AS $jk$ SELECT " & _Skalarna.Groups(2).Value & " $jk$"
            End If

            Dim _Tabela As Match = Regex.Match(_Reszta, "(?is)^\s*returns\s+table\s+as\s+return\s*(.*)$")
            If Not _Tabela.Success Then Throw New NotSupportedException("CREATE FUNCTION: " & _Sql)
            Dim _Cialo As String = _Tabela.Groups(1).Value
            Dim _Proba As String = _Cialo
            For Each _Parametr As String() In _Parametry
                _Proba = Regex.Replace(_Proba, "\b" & _Parametr(0) & "\b", "CAST(NULL AS " & _Parametr(1) & ")")
            Next
            Dim _Kolumny As New List(Of String)
            ' Executing a CREATE FUNCTION first runs this extra SELECT on the same command and
            ' connection, which SqlCommand never does.
            _Polecenie.CommandText = "SELECT * FROM (" & _Proba & ") AS jk_kolumny LIMIT 0"
            Using _Czytnik As NpgsqlDataReader = _Polecenie.ExecuteReader()
                For i As Integer = 0 To _Czytnik.FieldCount - 1
                    _Kolumny.Add("""" & _Czytnik.GetName(i) & """ " & _Czytnik.GetDataTypeName(i))
                Next
            End Using
            Return _Naglowek & " RETURNS TABLE(" & String.Join(", ", _Kolumny) & ") LANGUAGE sql STABLE AS $jk$ " & _Cialo & " $jk$"
        End Function

    End Module

End Namespace
