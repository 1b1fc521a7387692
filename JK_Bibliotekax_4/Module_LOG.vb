''' <summary>
''' Appends each text as one line, prefixed with the local date and time, to a .log file named after
''' the program in its start folder.
''' </summary>
Public Module Module_LOG

    ''' <summary>The program's log file, beside the program.</summary>
    Public LOG_Plik As String = IO.Path.Combine(Application.StartupPath, Application.ProductName & ".log")

    Public Sub LOG_Zapisz_do_LOGu(ByVal _Tekst As String)
        IO.File.AppendAllText(LOG_Plik, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & _Tekst & Environment.NewLine)
    End Sub

End Module
