Partial Module MJInternalLoadsFunctions

    ''' <summary>
    ''' Readies a bound internal loads grid: its sensible and latent column headers name the heat
    ''' loss unit the program shows.
    ''' </summary>
    Friend Sub InitGrid(ByVal dataGridView As DataGridView)
        UpdateDataGridView(dataGridView)
    End Sub

    ''' <summary>Empties an internal loads grid: unbinds its list and removes its rows.</summary>
    Friend Sub ClearList(ByVal dataGridView As DataGridView)
        dataGridView.DataSource = Nothing
        dataGridView.Rows.Clear()
    End Sub

End Module
