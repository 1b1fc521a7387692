' STAND-IN for ADODB (ActiveX Data Objects), which can't be had here: a recordset that runs its
' source on an ADO.NET connection and keeps the rows.

Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockOptimistic = 3
    End Enum

    Public Class Recordset
        Friend Tabela As DataTable

        Public Sub Open(ByVal Source As Object, ByVal ActiveConnection As Object, ByVal CursorType As CursorTypeEnum, ByVal LockType As LockTypeEnum, ByVal Options As Integer)
            Tabela = Baza_Zastepcza.Tabela(ActiveConnection, Nothing, Source)
        End Sub
    End Class

End Namespace
