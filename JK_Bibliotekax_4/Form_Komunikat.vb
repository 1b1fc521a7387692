''' <summary>A modal message window: an icon, the text ("|" breaks the line) and up to two buttons.</summary>
Public Class Form_Komunikat
    Inherits Form

    ''' <summary>
    ''' The picture box is docked to the left and the label fills the rest, so the icon column stays
    ''' 56 pixels wide however long the text is.
    ''' </summary>
    Public PictureBox_Ikona As New PictureBox With {.Dock = DockStyle.Left, .Width = 56, .SizeMode = PictureBoxSizeMode.CenterImage}
    Public Label_Tekst As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
    ''' <summary>
    ''' Clicking a button whose DialogResult is set closes the modal form and ShowDialog returns
    ''' that value: OK for Button_1 and Cancel for Button_2.
    ''' </summary>
    Public Button_1 As New Button With {.DialogResult = DialogResult.OK, .AutoSize = True}
    Public Button_2 As New Button With {.DialogResult = DialogResult.Cancel, .AutoSize = True}
    ''' <summary>
    ''' The timer starts only when _Sekund is above 0, and its single tick ends the dialog.
    ''' </summary>
    Private WithEvents Timer_Zamknij As New Timer
    ''' <summary>
    ''' This value decides both the result of the automatic close and which button Enter presses.
    ''' </summary>
    Private ReadOnly _Domyslna As DialogResult

    Friend Sub New(ByVal _Tlo_ As _Tlo, ByVal _Ikona_ As _Ikona, ByVal _Tytul As String, ByVal _Tekst As String, ByVal _Przycisk1 As String, ByVal _Ikona1 As _Button_Ikona, ByVal _Przycisk2 As String, ByVal _Ikona2 As _Button_Ikona, ByVal _Na_Wierzchu As Boolean, ByVal _Sekund As Integer, ByVal _Domyslna_ As DialogResult)
        Text = _Tytul
        ClientSize = New Size(460, 170)
        StartPosition = FormStartPosition.CenterScreen
        ' Bez_Tla removes the frame and title bar, while every other value keeps a fixed dialog
        ' frame.
        FormBorderStyle = If(_Tlo_ = _Tlo.Bez_Tla, FormBorderStyle.None, FormBorderStyle.FixedDialog)
        MinimizeBox = False
        MaximizeBox = False
        TopMost = _Na_Wierzchu
        ' Domyslne and Bez_Tla match no case here, so they keep the system background colour.
        Select Case _Tlo_
            Case _Tlo.Niebieskie : BackColor = Color.LightSteelBlue
            Case _Tlo.SzarePrzezroczyste : BackColor = Color.Gray : Opacity = 0.9
        End Select
        ' An _Ikona value outside the two cases, such as JK_Komunikat's default 0, leaves the
        ' picture box empty.
        Select Case _Ikona_
            Case _Ikona.Informacja : PictureBox_Ikona.Image = SystemIcons.Information.ToBitmap
            Case _Ikona.Pytanie : PictureBox_Ikona.Image = SystemIcons.Question.ToBitmap
        End Select
        Label_Tekst.Text = _Tekst.Replace("|", vbNewLine)
        Ustaw(Button_1, _Przycisk1, _Ikona1)
        Ustaw(Button_2, _Przycisk2, _Ikona2)
        Dim _Przyciski As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        ' With right-to-left flow the first control added sits at the right edge, so Button_2 ends
        ' up on the right and Button_1 to its left.
        _Przyciski.Controls.AddRange({Button_2, Button_1})
        ' Label_Tekst is added first, so it is top of the z-order and is docked last. It therefore
        ' fills only the space left by the icon and the button row.
        Controls.AddRange({Label_Tekst, PictureBox_Ikona, _Przyciski})
        _Domyslna = _Domyslna_
        ' Enter presses Button_2 only when _Domyslna is not OK and that button is visible. For
        ' example, with _Domyslna Cancel and two buttons, Enter returns Cancel.
        AcceptButton = If(_Domyslna = DialogResult.OK OrElse Not Button_2.Visible, Button_1, Button_2)
        If _Sekund > 0 Then
            ' The interval is in milliseconds, so 5 seconds gives 5000.
            Timer_Zamknij.Interval = _Sekund * 1000
            Timer_Zamknij.Start()
        End If
    End Sub

    ''' <summary>A button with no text shows the name of its icon; one with neither is hidden.</summary>
    Private Sub Ustaw(ByVal _Przycisk As Button, ByVal _Tekst As String, ByVal _Ikona As _Button_Ikona)
        ' For example, "" with Tak shows "Tak", and "" with Brak stays "" so the next line hides
        ' the button.
        _Przycisk.Text = If(_Tekst = "" AndAlso _Ikona <> _Button_Ikona.Brak, _Ikona.ToString, _Tekst)
        _Przycisk.Visible = _Przycisk.Text <> ""
    End Sub

    Private Sub Timer_Zamknij_Tick(sender As Object, e As EventArgs) Handles Timer_Zamknij.Tick
        ' The timer is stopped first so it cannot tick again. Setting DialogResult on the modal
        ' form then closes it with that result.
        Timer_Zamknij.Stop()
        DialogResult = _Domyslna
    End Sub

End Class

Public Module Form_Komunikat_Module

    Public Enum _Tlo
        Domyslne
        SzarePrzezroczyste
        Niebieskie
        Bez_Tla
    End Enum

    Public Enum _Ikona
        Informacja = 1
        Pytanie = 2
    End Enum

    Public Enum _Button_Ikona
        Brak
        Tak
        Nie
        Zamknij
    End Enum

    ''' <summary>
    ''' Shows the message and waits: OK for the first button, Cancel for the second or for closing.
    ''' With _Sekund above 0 the window closes by itself after that time with _Domyslna.
    ''' </summary>
    Public Function JK_Komunikat(Optional ByVal _Tlo_ As _Tlo = _Tlo.Domyslne, Optional ByVal _Ikona_ As _Ikona = 0, Optional ByVal _Tytul As String = "", Optional ByVal _Tekst As String = "", Optional ByVal _Przycisk1 As String = "OK", Optional ByVal _Ikona1 As _Button_Ikona = _Button_Ikona.Brak, Optional ByVal _Przycisk2 As String = "", Optional ByVal _Ikona2 As _Button_Ikona = _Button_Ikona.Brak, Optional ByVal _Na_Wierzchu As Boolean = True, Optional ByVal _Sekund As Integer = -1, Optional ByVal _Domyslna As DialogResult = DialogResult.OK) As DialogResult
        ' ShowDialog does not dispose the form it shows, so Using disposes it after the result is
        ' returned.
        Using _Okno As New Form_Komunikat(_Tlo_, _Ikona_, _Tytul, _Tekst, _Przycisk1, _Ikona1, _Przycisk2, _Ikona2, _Na_Wierzchu, _Sekund, _Domyslna)
            Return _Okno.ShowDialog()
        End Using
    End Function

End Module
