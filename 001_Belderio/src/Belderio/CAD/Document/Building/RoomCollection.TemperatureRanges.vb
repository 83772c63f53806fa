Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Units

Namespace Belderio.CAD.Document.Building

    ' The ranges and subsets of a room list the project reports print.
    Partial Public Class RoomCollection

        ''' <summary>The rooms heated by a radiant panel.</summary>
        Public ReadOnly Property RadiantHeatedRooms As RoomCollection
            Get
                Return New RoomCollection(Me.Where(Function(r) r.IsRadiantHeating))
            End Get
        End Property

        ''' <summary>The indoor heating design temperatures of the rooms, printed as the range they span.</summary>
        Public ReadOnly Property HeatingDesignTempRange As MeasureCollection(Of UnitTemperature)
            Get
                Dim result As New MeasureCollection(Of UnitTemperature)
                For Each r In Me
                    If r.HeatingDesignTemperature IsNot Nothing Then result.Add(r.HeatingDesignTemperature)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The indoor cooling design temperatures of the rooms, printed as the range they span.</summary>
        Public ReadOnly Property CoolingDesignTempRange As MeasureCollection(Of UnitTemperature)
            Get
                Dim result As New MeasureCollection(Of UnitTemperature)
                For Each r In Me
                    If r.CoolingDesignTemperature IsNot Nothing Then result.Add(r.CoolingDesignTemperature)
                Next
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Lowest and highest floor surface temperature the radiant heated rooms need (Min and Max
        ''' are Nothing when no room is radiant heated).
        ''' </summary>
        Public ReadOnly Property SurfaceTemp As MLTemperatureRange
            Get
                Return New MLTemperatureRange(RadiantHeatedRooms.Where(Function(r) r.FloorRadiantPanel IsNot Nothing).Select(Function(r) r.FloorRadiantPanel.Heating_RequiredSurfaceTemp))
            End Get
        End Property

    End Class

End Namespace
