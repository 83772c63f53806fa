Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The supply water temperature a quick panel needs (the floor panel works it out), the panel
    ' put back to the project's default, and the highest and lowest over lists.
    Partial Public Class QuickHeatedPanel

        ''' <summary>The supply water temperature the panel needs, or Nothing until worked out.</summary>
        Public MustOverride ReadOnly Property RequiredSupplyWaterTemp As Measure(Of UnitTemperature)

        ''' <summary>
        ''' Puts the project's default panel for the area back: the snow melt panel for a snow melt
        ''' area, else the default panel of the area's level. A drawn area's panel also gets the
        ''' default panel's circuit layout settings back.
        ''' </summary>
        Public Sub ResetPanelToDefault()
            Dim drawn = TryCast(Me, RoomFloorRadiantPanel)
            If Room Is Nothing AndAlso drawn IsNot Nothing Then
                drawn.ResetToDefaults()
                drawn.ResetCircuitLayoutSettingsToDefault()
                Return
            End If
            If Room Is Nothing OrElse Room.Document Is Nothing Then Return
            Dim defaults = Room.Document.RadiantDesignDefaults
            Dim panel = If(TypeOf Room Is QuickSnowMeltArea, defaults.DefaultSnowMeltPanel, defaults.GetDefaultPanel(Room.StructureType))
            If panel IsNot Nothing Then RadiantPanel = panel.Clone()
        End Sub

    End Class

    Partial Public Class QuickHeatedPanelCollection

        ''' <summary>The highest supply water temperature the panels need, or Nothing when none is worked out.</summary>
        Public ReadOnly Property HighestRequiredWaterTemp As Measure(Of UnitTemperature)
            Get
                Dim result As Measure(Of UnitTemperature) = Nothing
                For Each p In Me
                    Dim t = p.RequiredSupplyWaterTemp
                    If t IsNot Nothing AndAlso (result Is Nothing OrElse t > result) Then result = t
                Next
                Return result
            End Get
        End Property

        ''' <summary>The lowest supply water temperature the panels need, or Nothing when none is worked out.</summary>
        Public ReadOnly Property LowestRequiredWaterTemp As Measure(Of UnitTemperature)
            Get
                Dim result As Measure(Of UnitTemperature) = Nothing
                For Each p In Me
                    Dim t = p.RequiredSupplyWaterTemp
                    If t IsNot Nothing AndAlso (result Is Nothing OrElse t < result) Then result = t
                Next
                Return result
            End Get
        End Property

    End Class

End Namespace
