''' <summary>
''' The program in a process of its own, for the path that ends it (End): Form1 starts as the
''' program's main form with the test's settings, the message is answered and its text printed.
''' </summary>
Module Program

    Sub Main(ByVal _Argumenty As String())
        _Klucz_Rejestru = _Argumenty(0)
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Console.WriteLine(String.Join("|", Komunikaty))
        Odpowiadaj(1)
        Uruchom()
    End Sub

End Module
