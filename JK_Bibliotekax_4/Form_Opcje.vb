''' <summary>
''' The options panel of Form_Pusta: edits the connection settings, the ERP's settings and the
''' settings the program registers (DGV_Par_Dodatkowe), saved to the registry. Passwords are
''' stored through JK_Kr and shown masked.
''' </summary>
Public Class Form_Opcje
    Inherits Panel

    ''' <summary>
    ''' Stored non-empty passwords appear as this mask. A row still holding it on save is skipped,
    ''' so the stored password stays as it was.
    ''' </summary>
    Private Const _Maska As String = "********"
    Public Label_Opis As New Label With {.Dock = DockStyle.Top, .Height = 36, .Text = "Opcje"}
    Public DGV_Opcje As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    Public WithEvents Button_Zapisz As New Button With {.Text = "Zapisz", .Dock = DockStyle.Right, .Width = 100}
    Public WithEvents Button_Zamknij As New Button With {.Text = "Zamknij", .Dock = DockStyle.Right, .Width = 100}

    Public Sub New()
        Size = New Size(640, 400)
        BorderStyle = BorderStyle.FixedSingle
        BackColor = SystemColors.Control
        Visible = False
        DGV_Opcje.Columns.Add("Parametr", "Parametr")
        DGV_Opcje.Columns.Add("Wartosc", "Wartość")
        ' Only the value column can be edited, because the names are the registry keys used on
        ' save.
        DGV_Opcje.Columns(0).ReadOnly = True
        Dim _Przyciski As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
        _Przyciski.Controls.AddRange({Button_Zamknij, Button_Zapisz})
        Controls.AddRange({DGV_Opcje, Label_Opis, _Przyciski})
    End Sub

    ''' <summary>
    ''' The rows are rebuilt from Parametry() on each call, so the list follows _Wspolpraca_Z_Optima
    ''' and DGV_Par_Dodatkowe as they are at that moment.
    ''' </summary>
    Private Sub Wczytaj()
        DGV_Opcje.Rows.Clear()
        For Each _Par As String() In Parametry()
            ' The setting's default is passed in, so a setting not yet stored shows its default.
            Dim _Wartosc As String = Rejestr_Odczytaj(_Par(0), _Par(1)).ToString
            If _Par(0).EndsWith("_Haslo") AndAlso _Wartosc <> "" Then _Wartosc = _Maska
            DGV_Opcje.Rows.Add(_Par(0), _Wartosc)
        Next
    End Sub

    ''' <summary>Shows the panel over its form.</summary>
    Public Sub Pokaz()
        Wczytaj()
        Visible = True
        BringToFront()
    End Sub

    ''' <summary>Shows the panel in a window of its own (when its form is not shown yet); OK when saved.</summary>
    Public Function Pokaz_Okno(ByVal _Opis As String) As DialogResult
        ' The panel's form and position are kept so the panel can go back to its place after the
        ' temporary window.
        Dim _Rodzic As Control = Parent, _Miejsce As Point = Location
        Using _Okno As New Form With {.Text = "Opcje", .StartPosition = FormStartPosition.CenterScreen, .ClientSize = Size}
            Label_Opis.Text = _Opis.Replace("|", vbNewLine)
            Wczytaj()
            Location = New Point(0, 0)
            ' A control has one parent, so adding the panel here takes it out of its own form.
            _Okno.Controls.Add(Me)
            Visible = True
            ' Assigning to the function name sets the result and lets the restoring steps below
            ' still run.
            Pokaz_Okno = _Okno.ShowDialog()
            Visible = False
            Label_Opis.Text = "Opcje"
            ' The panel is put back before End Using disposes _Okno, which would otherwise dispose
            ' the panel along with its other controls.
            _Rodzic.Controls.Add(Me)
            Location = _Miejsce
        End Using
    End Function

    Private Sub Zamknij(ByVal _Wynik As DialogResult)
        ' Inside Form_Pusta the panel only hides. In Pokaz_Okno's window, setting the form's
        ' DialogResult closes that modal window with the result.
        If TypeOf Parent Is Form_Pusta Then
            Visible = False
        Else
            FindForm().DialogResult = _Wynik
        End If
    End Sub

    Private Sub Button_Zapisz_Click(sender As Object, e As EventArgs) Handles Button_Zapisz.Click
        ' EndEdit commits a cell still being edited, so its value is saved too.
        DGV_Opcje.EndEdit()
        For Each _Wiersz As DataGridViewRow In DGV_Opcje.Rows
            Dim _Nazwa As String = _Wiersz.Cells(0).Value
            ' An empty cell is saved as "".
            Dim _Wartosc As String = JK_Nothing(_Wiersz.Cells(1).Value, "").ToString
            If _Nazwa.EndsWith("_Haslo") Then
                If _Wartosc = _Maska Then Continue For
                ' A newly typed password is coded with JK_Kr before it is stored, and
                ' JK_Polaczenie decodes it with the same function.
                _Wartosc = JK_Kr(_Wartosc, True)
            End If
            Rejestr_Zapisz(_Nazwa, _Wartosc)
        Next
        Zamknij(DialogResult.OK)
    End Sub

    Private Sub Button_Zamknij_Click(sender As Object, e As EventArgs) Handles Button_Zamknij.Click
        Zamknij(DialogResult.Cancel)
    End Sub

End Class
