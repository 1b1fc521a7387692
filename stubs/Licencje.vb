' STAND-IN for the maker's licence service, which can't be had here. A licence server's stand-in
' always refuses: no licence (the demo version), a single company, and no licensed database.

Namespace Serwis_Licencji_Zastepczy

    Public Module Serwis_Licencji

        Public Function Czy_Licencja_Aktywna() As Boolean
            Return False
        End Function

        Public Function Liczba_Firm() As Integer
            Return 1
        End Function

        Public Function Czy_Baza_Ma_Licencje(ByVal _Baza As String) As Boolean
            Return False
        End Function

    End Module

End Namespace
