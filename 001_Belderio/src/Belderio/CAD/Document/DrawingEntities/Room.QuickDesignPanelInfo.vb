Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' The rest of a room's quick design panel info: its manifold, panel area, zone, required
    ' water temperatures and cooling load, read from the room and its floor panel.
    Partial Public Class Room

#Region "Quick design panel info"
        ''' <summary>The manifold the quick design gives the room's circuits.</summary>
        Private ReadOnly Property QuickDesignPanelManifold As Manifold Implements IQuickDrawingDesignPanelInfo.Manifold
            Get
                Return QuickDesignManifold
            End Get
        End Property

        ''' <summary>The room's heated floor area: its panel's heated area.</summary>
        Private ReadOnly Property QuickDesignPanelArea As Measure(Of UnitArea) Implements IQuickDrawingDesignPanelInfo.PanelArea
            Get
                Return FloorRadiantPanel.HeatedArea
            End Get
        End Property

        ''' <summary>The room's zone.</summary>
        Private ReadOnly Property QuickDesignPanelZone As Zone Implements IQuickDrawingDesignPanelInfo.Zone
            Get
                Return Zone
            End Get
        End Property

        ''' <summary>The supply water temperature the room's panel needs for heating.</summary>
        Private ReadOnly Property QuickDesignHeatingRequiredSupplyTemp As Measure(Of UnitTemperature) Implements IQuickDrawingDesignPanelInfo.Heating_RequiredSupplyTemp
            Get
                Return FloorRadiantPanel.Heating_RequiredSupplyWaterTemp
            End Get
        End Property

        ''' <summary>The supply water temperature the room's panel needs for cooling.</summary>
        Private ReadOnly Property QuickDesignCoolingRequiredSupplyTemp As Measure(Of UnitTemperature) Implements IQuickDrawingDesignPanelInfo.Cooling_RequiredSupplyTemp
            Get
                Return FloorRadiantPanel.Cooling_RequiredWaterTemperature
            End Get
        End Property

        ''' <summary>The heat the water takes from the room's panel in cooling: its output plus the gains at its back.</summary>
        Private ReadOnly Property QuickDesignCoolingTotalRadiantLoad As Measure(Of UnitPower) Implements IQuickDrawingDesignPanelInfo.Cooling_TotalRadiantLoad
            Get
                Return FloorRadiantPanel.Cooling_ActualOutput + FloorRadiantPanel.Cooling_TotalBackloss
            End Get
        End Property
#End Region

    End Class

End Namespace
