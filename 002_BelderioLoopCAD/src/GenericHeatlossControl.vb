Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.GenericHeatlossSurfaces
Imports Belderio.CAD.Document.HeatlossSurfaces
Imports Belderio.Units

''' <summary>
''' The Other Walls page of the room properties: the walls typed in for a room besides those drawn,
''' one row each with its length, average height, construction and net area. Rows are edited,
''' added and removed here and written to the room's surfaces by DoUpdate.
''' </summary>
Public Class GenericHeatlossControl

#Region "Fields"
    Private m_Surfaces As AdditionalHeatlossSurfaces
    Private m_Loading As Boolean
#End Region

#Region "Binding"
    ''' <summary>Shows the typed-in walls of a room.</summary>
    Public Sub Init(surfaces As AdditionalHeatlossSurfaces)
        m_Surfaces = surfaces
        m_Loading = True
        Try
            WallsDataGridView.Rows.Clear()
            LengthColumn.HeaderText = "Length [" & App.AW.MeasureInputTemplates.ExposedWallLengthInputTemplate.UnitsText & "]"
            HeightColumn.HeaderText = "Average Height [" & App.AW.MeasureInputTemplates.CeilingHeightInputTemplate.UnitsText & "]"
            For Each wall In surfaces.Walls
                Dim i = WallsDataGridView.Rows.Add()
                ShowWall(WallsDataGridView.Rows(i), wall.Length, wall.AverageHeight, wall.Construction)
                WallsDataGridView.Rows(i).Tag = wall
            Next
        Finally
            m_Loading = False
        End Try
    End Sub

    ''' <summary>
    ''' Writes the rows to the room's surfaces: kept walls take their new size, new rows become
    ''' walls with the document's default wall construction, removed rows' walls are dropped.
    ''' Rows whose length or height cannot be read are left out.
    ''' </summary>
    Public Sub DoUpdate()
        If m_Surfaces Is Nothing Then Return
        Dim walls As New List(Of GenericWall)
        For Each row As DataGridViewRow In WallsDataGridView.Rows
            If row.IsNewRow Then Continue For
            Dim length = ReadLength(row.Cells(LengthColumn.Index).Value, App.AW.MeasureInputTemplates.ExposedWallLengthInputTemplate)
            Dim height = ReadLength(row.Cells(HeightColumn.Index).Value, App.AW.MeasureInputTemplates.CeilingHeightInputTemplate)
            If length Is Nothing OrElse height Is Nothing Then Continue For
            Dim wall = TryCast(row.Tag, GenericWall)
            If wall Is Nothing Then
                wall = New GenericWall(Nothing, length, height)
                If App.AW.CurrentDocument IsNot Nothing Then wall.Construction = App.AW.CurrentDocument.ConstructionDefaults.Wall
            Else
                wall.Resize(length, height)
            End If
            walls.Add(wall)
        Next
        m_Surfaces.Walls.Clear()
        For Each wall In walls
            m_Surfaces.Walls.Add(wall)
        Next
    End Sub
#End Region

#Region "Rows"
    Private Sub ShowWall(row As DataGridViewRow, length As Measure(Of UnitLength), height As Measure(Of UnitLength), construction As HeatLoss.BuildingConstruction)
        row.Cells(LengthColumn.Index).Value = App.AW.MeasureInputTemplates.ExposedWallLengthInputTemplate.ValueText(length)
        row.Cells(HeightColumn.Index).Value = App.AW.MeasureInputTemplates.CeilingHeightInputTemplate.ValueText(height)
        row.Cells(ConstructionColumn.Index).Value = If(construction Is Nothing, String.Empty, construction.Name)
        ShowNetArea(row)
    End Sub

    ''' <summary>The row's gross area (length x height) less the windows of its wall.</summary>
    Private Sub ShowNetArea(row As DataGridViewRow)
        Dim length = ReadLength(row.Cells(LengthColumn.Index).Value, App.AW.MeasureInputTemplates.ExposedWallLengthInputTemplate)
        Dim height = ReadLength(row.Cells(HeightColumn.Index).Value, App.AW.MeasureInputTemplates.CeilingHeightInputTemplate)
        If length Is Nothing OrElse height Is Nothing Then
            row.Cells(NetAreaColumn.Index).Value = String.Empty
            Return
        End If
        Dim area As Measure(Of UnitArea) = length * height
        Dim wall = TryCast(row.Tag, GenericWall)
        If wall IsNot Nothing Then
            For Each w In wall.Windows
                area = area - w.Area
            Next
        End If
        row.Cells(NetAreaColumn.Index).Value = App.AW.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(area)
    End Sub

    ''' <summary>A length typed in a cell, or Nothing when the text is not a valid positive length.</summary>
    Private Shared Function ReadLength(text As Object, template As IMeasureInputTemplate) As Measure(Of UnitLength)
        Dim s = If(text Is Nothing, String.Empty, text.ToString)
        If String.IsNullOrWhiteSpace(s) OrElse Not template.Validate(s) Then Return Nothing
        Dim result = TryCast(template.ParseMeasure(s), Measure(Of UnitLength))
        If result Is Nothing OrElse result.RawValue <= 0 Then Return Nothing
        Return result
    End Function
#End Region

#Region "Event handlers"
    Private Sub WallsDataGridView_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles WallsDataGridView.CellEndEdit
        If m_Loading OrElse e.RowIndex < 0 Then Return
        ShowNetArea(WallsDataGridView.Rows(e.RowIndex))
    End Sub

    Private Sub AddWallButton_Click(sender As Object, e As EventArgs) Handles AddWallButton.Click
        Dim i = WallsDataGridView.Rows.Add()
        Dim defaultWall = If(App.AW.CurrentDocument Is Nothing, Nothing, App.AW.CurrentDocument.ConstructionDefaults.Wall)
        WallsDataGridView.Rows(i).Cells(ConstructionColumn.Index).Value = If(defaultWall Is Nothing, String.Empty, defaultWall.Name)
        WallsDataGridView.CurrentCell = WallsDataGridView.Rows(i).Cells(LengthColumn.Index)
    End Sub

    Private Sub RemoveWallButton_Click(sender As Object, e As EventArgs) Handles RemoveWallButton.Click
        For Each row As DataGridViewRow In WallsDataGridView.SelectedRows
            If Not row.IsNewRow Then WallsDataGridView.Rows.Remove(row)
        Next
    End Sub
#End Region

End Class
