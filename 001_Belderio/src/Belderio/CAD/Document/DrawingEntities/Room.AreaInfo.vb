' Lets a room act as a quick design panel, a radiant area and a circuit layout area by handing
' each interface member a value the room already has: its name, its supply temperatures, its loop
' area and its floor panel's settings. Nothing is stored here, and each read passes straight
' through.
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class Room

#Region "Quick design panel"
        Private ReadOnly Property QuickDesignPanelName As String Implements IQuickDrawingDesignPanelInfo.Name
            Get
                Return Name
            End Get
        End Property

        Private ReadOnly Property QuickDesignHeatingRequiredWaterTemp As Measure(Of UnitTemperature) Implements IQuickDrawingDesignPanelInfo.Heating_RequiredWaterTemp
            Get
                ' Read through the interface, so the heating water temperature always equals the
                ' room's heating supply temperature.
                Return DirectCast(Me, IQuickDrawingDesignPanelInfo).Heating_RequiredSupplyTemp
            End Get
        End Property

        Private ReadOnly Property QuickDesignCoolingRequiredWaterTemp As Measure(Of UnitTemperature) Implements IQuickDrawingDesignPanelInfo.Cooling_RequiredWaterTemp
            Get
                ' The cooling water temperature passes through the same way and equals the cooling
                ' supply temperature.
                Return DirectCast(Me, IQuickDrawingDesignPanelInfo).Cooling_RequiredSupplyTemp
            End Get
        End Property
#End Region

        Private ReadOnly Property RadiantLoopArea As GeneralPolygon Implements IRadiantArea.LoopArea
            Get
                Return LoopArea
            End Get
        End Property

        ''' <summary>The radiant panel the area's circuits are laid in: its floor panel's.</summary>
        Public ReadOnly Property RadiantPanelSettings As Radiant.RadiantPanel Implements ICircuitLayoutArea.RadiantPanelSettings
            Get
                Return FloorRadiantPanel.RadiantPanel
            End Get
        End Property

    End Class

End Namespace
