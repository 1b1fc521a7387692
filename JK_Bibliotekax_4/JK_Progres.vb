''' <summary>A small window with a running progress bar, shown while a long task works.</summary>
Public Class JK_Progres
    Inherits Form

    Public ProgressBar1 As New ProgressBar With {.Dock = DockStyle.Fill, .Style = ProgressBarStyle.Marquee}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        ' Manual placement makes the form use the Location set in JK_Progres_Pokaz_Center_Form.
        StartPosition = FormStartPosition.Manual
        ShowInTaskbar = False
        Size = New Size(300, 24)
        Controls.Add(ProgressBar1)
    End Sub

End Class

Public Module Module_jk_progres

    Public Sub JK_Progres_Pokaz_Center_Form(ByVal _Form As Form, ByVal _Progres As JK_Progres)
        ' This centres the bar over the form. For example, Left 100, Width 800 and bar width 300
        ' give 100 + 250 = 350.
        _Progres.Location = New Point(_Form.Left + (_Form.Width - _Progres.Width) \ 2, _Form.Top + (_Form.Height - _Progres.Height) \ 2)
        ' Showing with an owner keeps the bar above that form. Refresh paints it at once, even
        ' while the UI thread stays busy.
        _Progres.Show(_Form)
        _Progres.Refresh()
    End Sub

    Public Sub JK_Progres_Ukryj(ByVal _Progres As JK_Progres)
        _Progres.Hide()
    End Sub

End Module
