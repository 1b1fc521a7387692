''' <summary>The program's settings, kept in the registry under HKEY_CURRENT_USER.</summary>
Public Module JK_Rejestry

    ''' <summary>
    ''' A missing name returns _Domyslna, which is "" unless given, so callers using ToString get
    ''' text.
    ''' </summary>
    Public Function Rejestr_Odczytaj(ByVal _Nazwa As String, Optional ByVal _Domyslna As Object = "") As Object
        ' Rejestr_Klucz creates the key when absent, so reads never meet a missing key. Using
        ' closes the handle.
        Using _Klucz As RegistryKey = Rejestr_Klucz()
            Return _Klucz.GetValue(_Nazwa, _Domyslna)
        End Using
    End Function

    Public Sub Rejestr_Zapisz(ByVal _Nazwa As String, ByVal _Wartosc As Object, Optional ByVal _Komunikat As Boolean = True)
        Try
            Using _Klucz As RegistryKey = Rejestr_Klucz()
                ' Every value is written through ToString, so it reads back as a string.
                _Klucz.SetValue(_Nazwa, _Wartosc.ToString)
            End Using
        Catch ex As Exception
            ' A failed write is not rethrown. It is reported only when _Komunikat is True.
            If _Komunikat Then JK_Komunikat(, , "", "|Nie zapisano ustawienia " & _Nazwa & "!||" & ex.Message)
        End Try
    End Sub

    Public Function Rejestr_Czy_jest(ByVal _Nazwa As String) As Boolean
        Using _Klucz As RegistryKey = Rejestr_Klucz()
            ' GetValue with no default returns Nothing for a missing name.
            Return _Klucz.GetValue(_Nazwa) IsNot Nothing
        End Using
    End Function

    ''' <summary>The stored value; a missing setting is first stored with the default.</summary>
    Public Function Rejestr_Odczytaj_DopiszJakNieMa(ByVal _Nazwa As String, ByVal _Domyslna As Object) As Object
        ' An existing value is kept, even an empty one.
        If Not Rejestr_Czy_jest(_Nazwa) Then Rejestr_Zapisz(_Nazwa, _Domyslna)
        Return Rejestr_Odczytaj(_Nazwa, _Domyslna)
    End Function

    ''' <summary>The ERP's install folder.</summary>
    Public Function Rejestr_Odczytaj_Sciezka_Optima() As String
        Return Rejestr_Odczytaj("Sciezka_Optima").ToString
    End Function

End Module

Public Module Module_jk_Rejestry

    ''' <summary>The program's key under HKEY_CURRENT_USER.</summary>
    Public _Klucz_Rejestru As String = "Software\JK\" & Application.ProductName

    Friend Function Rejestr_Klucz() As RegistryKey
        ' CreateSubKey opens the existing key or creates it, in both cases writable.
        Return Registry.CurrentUser.CreateSubKey(_Klucz_Rejestru)
    End Function

End Module
