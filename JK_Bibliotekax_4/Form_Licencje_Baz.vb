''' <summary>The active databases of the ERP's configuration (CDN.Bazy), each with its licence.</summary>
Public Class Form_Licencje_Baz
    Inherits Form_Pusta

    Public DGV_Bazy As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    Public Sub New()
        Text = "Licencje baz"
        Size = New Size(520, 300)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(DGV_Bazy)
        ' BringToFront makes the grid docked last, so it fills only what the inherited status bar
        ' leaves free.
        DGV_Bazy.BringToFront()
    End Sub

    Private Sub Form_Licencje_Baz_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The True argument sends the query to the configuration database, where only active
        ' entries are read, sorted by name.
        Dim _Bazy As DataTable = Tabela_Select("Baz_Nazwa, Baz_NazwaBazy", "CDN.Bazy", "(Baz_Nieaktywna = 0)", "Baz_Nazwa", True)
        _Bazy.Columns.Add("Licencja")
        For Each _Baza As DataRow In _Bazy.Rows
            ' Sprawdz_Licencje_Bazy returns True when the database lacks a licence, hence the
            ' labels in this order.
            _Baza("Licencja") = If(Sprawdz_Licencje_Bazy(_Baza("Baz_NazwaBazy")), "Brak licencji", "Tak")
        Next
        DGV_Bazy.DataSource = _Bazy
    End Sub

End Class
