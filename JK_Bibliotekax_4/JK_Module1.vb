Imports Serwis_Licencji_Zastepczy

Public Module JK_Module1

    ''' <summary>
    ''' {setting name, default} pairs that the program registers: a missing one gets its default
    ''' (Ustal_Connection) and the options panel edits them.
    ''' </summary>
    Public DGV_Par_Dodatkowe As New ArrayList

    ' The licence, as the maker's licence service answers it.
    Public _Czy_Wersja_Demo As Boolean = Not Serwis_Licencji.Czy_Licencja_Aktywna()
    ''' <summary>How many companies the licence covers (999: all).</summary>
    Public _Licencja_WersjaNr As Integer = Serwis_Licencji.Liczba_Firm()

    ''' <summary>True when the database has no licence.</summary>
    Public Function Sprawdz_Licencje_Bazy(ByVal _Baza As String) As Boolean
        Return Not Serwis_Licencji.Czy_Baza_Ma_Licencje(_Baza)
    End Function

End Module
