Public Module Module_JK_Funkcje

    Private ReadOnly _Klucz_Kr As Byte() = Text.Encoding.UTF8.GetBytes("JK_Bibliotekax_4")

    ''' <summary>Reversible coding of a stored password: True codes the text, False decodes it.</summary>
    Public Function JK_Kr(ByVal _Tekst As String, ByVal _Koduj As Boolean) As String
        Dim _Bajty As Byte() = If(_Koduj, Text.Encoding.UTF8.GetBytes(_Tekst), Convert.FromBase64String(_Tekst))
        For i As Integer = 0 To _Bajty.Length - 1
            _Bajty(i) = _Bajty(i) Xor _Klucz_Kr(i Mod _Klucz_Kr.Length)
        Next
        Return If(_Koduj, Convert.ToBase64String(_Bajty), Text.Encoding.UTF8.GetString(_Bajty))
    End Function

    Public Function JK_MIN(ByVal _A As Double, ByVal _B As Double) As Double
        Return Math.Min(_A, _B)
    End Function

    ''' <summary>The value, or the default when it is Nothing or DBNull.</summary>
    Public Function JK_Nothing(ByVal _Wartosc As Object, ByVal _Domyslna As Object) As Object
        If _Wartosc Is Nothing OrElse IsDBNull(_Wartosc) Then Return _Domyslna
        Return _Wartosc
    End Function

    ''' <summary>Writes the error being handled (Err) to the log.</summary>
    Public Sub JK_Blad()
        LOG_Zapisz_do_LOGu("Błąd " & Err.Number & ": " & Err.Description)
    End Sub

    ''' <summary>An empty marker (a place for a breakpoint).</summary>
    Public Sub oo()
    End Sub

End Module
