''' <summary>
''' The base form: a status bar at the bottom (TS_Lewy with the options button, the status text and
''' the progress bar; TS_Srodkowy for the multi-company tools; the company list) and the options
''' panel.
''' </summary>
Public Class Form_Pusta
    Inherits Form

    Public JK_Status_Bar As New Panel With {.Dock = DockStyle.Bottom, .Height = 25}
    Public TS_Lewy As New ToolStrip With {.Dock = DockStyle.Fill, .GripStyle = ToolStripGripStyle.Hidden}
    Public WithEvents TSB_Opcje As New ToolStripButton("Opcje")
    Public TSL_Status As New ToolStripLabel
    Public TSP1 As New ToolStripProgressBar With {.Style = ProgressBarStyle.Marquee, .Visible = False}
    Public TS_Srodkowy As New ToolStrip With {.Dock = DockStyle.Right, .GripStyle = ToolStripGripStyle.Hidden, .Visible = False}
    Public ComboBox_Bazy_Wielofirmowosc As New ComboBox With {.Dock = DockStyle.Right, .Width = 200, .DropDownStyle = ComboBoxStyle.DropDownList}
    Public _Form_Opcje As New Form_Opcje

    Public Sub New()
        TS_Lewy.Items.AddRange({TSB_Opcje, TSL_Status, TSP1})
        JK_Status_Bar.Controls.AddRange({TS_Lewy, TS_Srodkowy, ComboBox_Bazy_Wielofirmowosc})
        Controls.Add(_Form_Opcje)
        Controls.Add(JK_Status_Bar)
    End Sub

    Private Sub TSB_Opcje_Click(sender As Object, e As EventArgs) Handles TSB_Opcje.Click
        _Form_Opcje.Pokaz()
    End Sub

End Class

Public Module Module_Form_Pusta

    ''' <summary>True when the program works with the ERP: the options then hold the ERP's settings too.</summary>
    Public _Wspolpraca_Z_Optima As Boolean = False
    ''' <summary>The company database and its ERP acronym, from the settings.</summary>
    Public _Serwer_Baza As String = ""
    Public _Serwer_Baza_Akronim As String = ""

    Private ReadOnly _Parametry_Polaczenia As String()() = {
        New String() {"Serwer", "(local)"}, New String() {"Serwer_Baza", ""}, New String() {"Serwer_Uzytkownik", "sa"}, New String() {"Serwer_Haslo", ""},
        New String() {"Serwer_Baza_Konfiguracyjna", "CDN_KNF_Konfiguracja"},
        New String() {"Serwer_Klasa_Polaczenia", "System.Data.SqlClient.SqlConnection, System.Data, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089"}}
    Private ReadOnly _Parametry_Optimy As String()() = {
        New String() {"Serwer_Baza_Akronim", ""}, New String() {"Nakladka_Operator", "ADMIN"}, New String() {"Nakladka_Haslo", ""},
        New String() {"Serwer_HASP", ""}, New String() {"Sciezka_Optima", ""}}

    ''' <summary>{name, default} of every setting the options panel edits.</summary>
    Friend Function Parametry() As List(Of String())
        Dim _Lista As New List(Of String())(_Parametry_Polaczenia)
        If _Wspolpraca_Z_Optima Then _Lista.AddRange(_Parametry_Optimy)
        For Each _Par As String() In DGV_Par_Dodatkowe
            _Lista.Add(_Par)
        Next
        Return _Lista
    End Function

    ''' <summary>
    ''' Gives each missing setting its default and connects with the saved settings. When that fails
    ''' the options panel opens (if _Pokaz_Opcje) and the connection is tried again after it is
    ''' saved. _Form.Tag is True when connected, else False.
    ''' </summary>
    Public Sub Ustal_Connection(ByVal _Form As Form_Pusta, Optional ByVal _Pokaz_Opcje As Boolean = True)
        For Each _Par As String() In Parametry()
            Rejestr_Odczytaj_DopiszJakNieMa(_Par(0), _Par(1))
        Next
        Do
            Try
                _Serwer_Baza = Rejestr_Odczytaj("Serwer_Baza").ToString
                _Serwer_Baza_Akronim = Rejestr_Odczytaj("Serwer_Baza_Akronim").ToString
                JK_Polaczenie(False).Dispose()
                _Form.Tag = True
                Exit Sub
            Catch ex As Exception
                If Not _Pokaz_Opcje OrElse _Form._Form_Opcje.Pokaz_Okno("Brak połączenia z bazą danych:|" & ex.Message) <> DialogResult.OK Then
                    _Form.Tag = False
                    Exit Sub
                End If
            End Try
        Loop
    End Sub

End Module
