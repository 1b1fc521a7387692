''' <summary>
''' The status window: every line added, errors (#C) red, warnings (#P) brown, successes (#Z) green;
''' it can show only the errors or only the warnings.
''' </summary>
Public Class Form_Status
    Inherits Form

    Public WithEvents RB_Wszystkie As New RadioButton With {.Text = "Wszystkie", .Checked = True, .AutoSize = True}
    Public WithEvents RB_Bledy As New RadioButton With {.Text = "Błędy", .AutoSize = True}
    Public WithEvents RB_Ostrzezenia As New RadioButton With {.Text = "Ostrzeżenia", .AutoSize = True}
    Public LV_Opisy As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .HeaderStyle = ColumnHeaderStyle.None, .FullRowSelect = True}
    ''' <summary>
    ''' Bledow and Ostrzezen go up by one per Dodaj call with #C or #P, not per displayed line.
    ''' </summary>
    Public Bledow As Integer
    Public Ostrzezen As Integer
    ''' <summary>
    ''' Every item ever added is kept here, so changing the filter can rebuild the visible list.
    ''' </summary>
    Private ReadOnly _Opisy As New List(Of ListViewItem)

    Public Sub New()
        Text = "Status"
        Size = New Size(700, 320)
        LV_Opisy.Columns.Add("Opis", 660)
        Dim _Filtr As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 28}
        _Filtr.Controls.AddRange({RB_Wszystkie, RB_Bledy, RB_Ostrzezenia})
        Controls.AddRange({LV_Opisy, _Filtr})
    End Sub

    Friend Sub Dodaj(ByVal _Opis As String)
        Dim _Rodzaj As String = ""
        ' Only these three prefixes set a kind and are stripped. For example, "#Cabc" gives kind
        ' "C" and text "abc", while any other text keeps kind "".
        If _Opis.StartsWith("#C") OrElse _Opis.StartsWith("#P") OrElse _Opis.StartsWith("#Z") Then
            _Rodzaj = _Opis.Substring(1, 1)
            _Opis = _Opis.Substring(2)
        End If
        If _Rodzaj = "C" Then Bledow += 1
        If _Rodzaj = "P" Then Ostrzezen += 1
        ' Each "|" starts a new item with the same kind and colour. For example, "#Ca|b" adds two
        ' red items and raises Bledow once.
        For Each _Linia As String In _Opis.Split("|"c)
            Dim _Pozycja As New ListViewItem(_Linia) With {.Tag = _Rodzaj}
            _Pozycja.ForeColor = If(_Rodzaj = "C", Color.Red, If(_Rodzaj = "P", Color.SaddleBrown, If(_Rodzaj = "Z", Color.Green, Color.Black)))
            _Opisy.Add(_Pozycja)
            ' Items the current filter hides are still in _Opisy. EnsureVisible scrolls to the
            ' newest shown item.
            If Pokazac(_Pozycja) Then LV_Opisy.Items.Add(_Pozycja).EnsureVisible()
        Next
    End Sub

    Private Function Pokazac(ByVal _Pozycja As ListViewItem) As Boolean
        Return RB_Wszystkie.Checked OrElse (RB_Bledy.Checked AndAlso _Pozycja.Tag = "C") OrElse (RB_Ostrzezenia.Checked AndAlso _Pozycja.Tag = "P")
    End Function

    ''' <summary>
    ''' CheckedChanged fires for both the button being unchecked and the one being checked, so the
    ''' list is rebuilt twice per switch with the same result.
    ''' </summary>
    Private Sub RB_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Wszystkie.CheckedChanged, RB_Bledy.CheckedChanged, RB_Ostrzezenia.CheckedChanged
        LV_Opisy.Items.Clear()
        LV_Opisy.Items.AddRange(_Opisy.FindAll(AddressOf Pokazac).ToArray)
    End Sub

End Class

Public Module Module_Form_Status

    ''' <summary>The status window shown; closing it starts a new one.</summary>
    Public Form_Status_Formatka As Form_Status

    ''' <summary>Adds a line to the status window and shows it; the line goes to the log unless _Do_Logu is False.</summary>
    Public Sub Form_Status_Dodaj_Opis(ByVal _Opis As String, Optional ByVal _Do_Logu As Boolean = True)
        ' A closed window is disposed, so the next line starts a new one with an empty list and
        ' zero counts.
        If Form_Status_Formatka Is Nothing OrElse Form_Status_Formatka.IsDisposed Then Form_Status_Formatka = New Form_Status
        Form_Status_Formatka.Dodaj(_Opis)
        If _Do_Logu Then LOG_Zapisz_do_LOGu(_Opis)
        ' Show after each line makes the window visible again if it was hidden.
        Form_Status_Formatka.Show()
    End Sub

    Public ReadOnly Property Form_Status_Bledow As Integer
        Get
            ' This returns 0 when no window exists or the last one was closed.
            Return If(Form_Status_Formatka Is Nothing OrElse Form_Status_Formatka.IsDisposed, 0, Form_Status_Formatka.Bledow)
        End Get
    End Property

    Public ReadOnly Property Form_Status_Ostrzerzen As Integer
        Get
            Return If(Form_Status_Formatka Is Nothing OrElse Form_Status_Formatka.IsDisposed, 0, Form_Status_Formatka.Ostrzezen)
        End Get
    End Property

End Module
