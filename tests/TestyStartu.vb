Public Class TestyStartu

    <Fact>
    Public Sub Start_Listuje_RO_I_Partie()
        Przygotuj()
        Dim _Form As Form1 = Uruchom()
        Console.WriteLine(_Form.Text)
        For Each r As DataGridViewRow In _Form.DataGridView_DOK.Rows
            Console.WriteLine(r.Cells("DataGridViewTextBoxColumn2").Value)
        Next
        For Each r As DataGridViewRow In _Form.DataGridView_DOK_POZ.Rows
            Console.WriteLine(r.Cells("DataGridView_DOK_POZ_KOD").Value & " " & r.Cells("DataGridView_DOK_POZ_Brakuje").Value)
        Next
        Console.WriteLine("cechy " & _Form.DGV_Cechy.Rows.Count & " sel dok " & _Form.DataGridView_DOK.SelectedRows.Count & " sel poz " & _Form.DataGridView_DOK_POZ.SelectedRows.Count)
        Console.WriteLine("split " & _Form.SplitContainer_Skan_Pozycje.Height & " " & _Form.SplitContainer_Skan_Pozycje.SplitterDistance & " srodkowy " & _Form.SplitContainer_Srodkowy.Width & " " & _Form.SplitContainer_Srodkowy.SplitterDistance & " form " & _Form.ClientSize.ToString & " reg " & Rejestr_Odczytaj("SplitContainer_Skan_Pozycje"))
        Assert.Equal(2, _Form.DataGridView_DOK.Rows.Count)
    End Sub

End Class
