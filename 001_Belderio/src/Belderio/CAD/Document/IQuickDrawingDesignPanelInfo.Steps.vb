Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    Partial Public Interface IQuickDrawingDesignPanelInfo

        ''' <summary>The area's name.</summary>
        ReadOnly Property Name As String

        ''' <summary>The supply water temperature the area's panel needs in heating (Nothing before the design).</summary>
        ReadOnly Property Heating_RequiredWaterTemp As Measure(Of UnitTemperature)

        ''' <summary>The supply water temperature the area's panel needs in cooling (Nothing before the design or without cooling).</summary>
        ReadOnly Property Cooling_RequiredWaterTemp As Measure(Of UnitTemperature)

    End Interface

End Namespace

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class Room

        Private ReadOnly Property QuickDesignName As String Implements IQuickDrawingDesignPanelInfo.Name
            Get
                Return Name
            End Get
        End Property

        Private ReadOnly Property QuickDesignHeatingRequiredWaterTemp As Measure(Of UnitTemperature) Implements IQuickDrawingDesignPanelInfo.Heating_RequiredWaterTemp
            Get
                Return FloorRadiantPanel?.Heating_DesignRequiredWaterTemp
            End Get
        End Property

        Private ReadOnly Property QuickDesignCoolingRequiredWaterTemp As Measure(Of UnitTemperature) Implements IQuickDrawingDesignPanelInfo.Cooling_RequiredWaterTemp
            Get
                Return FloorRadiantPanel?.Cooling_RequiredWaterTemperature
            End Get
        End Property

    End Class

    Partial Public Class SnowMeltArea

        Private ReadOnly Property QuickDesignName As String Implements IQuickDrawingDesignPanelInfo.Name
            Get
                Return Name
            End Get
        End Property

        Private ReadOnly Property QuickDesignHeatingRequiredWaterTemp As Measure(Of UnitTemperature) Implements IQuickDrawingDesignPanelInfo.Heating_RequiredWaterTemp
            Get
                Return FloorRadiantPanel?.Heating_DesignRequiredWaterTemp
            End Get
        End Property

        ''' <summary>A snow melt area is never cooled.</summary>
        Private ReadOnly Property QuickDesignCoolingRequiredWaterTemp As Measure(Of UnitTemperature) Implements IQuickDrawingDesignPanelInfo.Cooling_RequiredWaterTemp
            Get
                Return Nothing
            End Get
        End Property

    End Class

End Namespace
