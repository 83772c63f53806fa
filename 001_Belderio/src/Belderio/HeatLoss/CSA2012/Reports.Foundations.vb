Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA2012

    ' The foundation styles of a room list, as the CSA summary sheet lists them.
    Partial Public Class RoomCollection

        ''' <summary>
        ''' One line for each different basement of the rooms (those with basement area), in the
        ''' order first met: its description, the wall insulation and the depth it reaches, and the
        ''' floor insulation, written by the templates.
        ''' </summary>
        Public Function UniqueBasementDescriptions(ByVal rvTemplate As MeasureTemplate(Of UnitRValue), ByVal lengthTemplate As MeasureTemplate(Of UnitLength)) As List(Of String)
            Dim result As New List(Of String)
            For Each r In Me
                Dim b = r.BasementFloor
                If b Is Nothing OrElse b.Settings Is Nothing OrElse b.Area Is Nothing OrElse b.Area.RawValue <= 0 Then Continue For
                Dim s = b.Settings
                Dim text As String = $"{s.Description}: walls {rvTemplate.ValueUnitsText(s.WallInsulation)}"
                If s.InsulationDepth IsNot Nothing Then text &= $" to {lengthTemplate.ValueUnitsText(s.InsulationDepth)}"
                text &= $", floor {rvTemplate.ValueUnitsText(s.FloorInsulation)}"
                If Not result.Contains(text) Then result.Add(text)
            Next
            Return result
        End Function

        ''' <summary>
        ''' One line for each different slab on grade of the rooms (those with slab area), in the
        ''' order first met: its description, the insulation under the slab, and the edge
        ''' insulation and the depth it reaches, written by the templates.
        ''' </summary>
        Public Function UniqueSlabDescriptions(ByVal rvTemplate As MeasureTemplate(Of UnitRValue), ByVal lengthTemplate As MeasureTemplate(Of UnitLength)) As List(Of String)
            Dim result As New List(Of String)
            For Each r In Me
                Dim f = r.SlabFloor
                If f Is Nothing OrElse f.SlabSettings Is Nothing OrElse f.Area Is Nothing OrElse f.Area.RawValue <= 0 Then Continue For
                Dim s = f.SlabSettings
                Dim text As String = $"{s.Description}: under slab {rvTemplate.ValueUnitsText(s.FloorInsulation)}, edge {rvTemplate.ValueUnitsText(s.EdgeInsulation)}"
                If s.InsulationDepth IsNot Nothing Then text &= $" to {lengthTemplate.ValueUnitsText(s.InsulationDepth)}"
                If Not result.Contains(text) Then result.Add(text)
            Next
            Return result
        End Function

    End Class

End Namespace
