''' <summary>
''' Relabels the sensible and latent columns of a grid with the unit name from the application's
''' heat-loss display template. A column is found by the first name containing the given text, or
''' Nothing if none does.
''' </summary>
Module MJInternalLoadsFunctions
    Friend Sub UpdateDataGridView(dataGridView As DataGridView)
        Dim temperatureUnit As String = String.Empty
        temperatureUnit = Belderio.CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.Unit.UnitName

        ' ToLower makes this match case-insensitive, so "BTU/Hour" also becomes "Btuh"; any other
        ' unit name is used unchanged.
        If temperatureUnit.ToLower = "btu/hour" Then
            temperatureUnit = "Btuh"
        End If

        DataGridViewcolumn(dataGridView, "SensibleColumn").HeaderText = "Sensible (" & temperatureUnit & ")"
        DataGridViewcolumn(dataGridView, "LatentColumn").HeaderText = "Latent (" & temperatureUnit & ")"

        dataGridView.Refresh()
    End Sub
    Friend Function DataGridViewcolumn(ByVal dataGridView As DataGridView, stringColumn As String) As DataGridViewColumn
        Dim column As DataGridViewColumn = Nothing
        For Each currentColumn As DataGridViewColumn In dataGridView.Columns
            ' Contains is a substring match, so "LatentColumn" would also match a column named
            ' "LatentColumn2" if that column came first.
            If currentColumn.Name.Contains(stringColumn) Then
                Return currentColumn
            End If
        Next
        Return column
    End Function
End Module
