Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The design half of a floor radiant panel: its heated areas (estimated from the outline less
    ' what covers the floor, or the sum of its tubing areas), the differences between the output
    ' given and needed, the back loss recovered from the panels above, the names the quick design
    ' and snow melt calculations use for the heating values, and the resets to the defaults.
    Partial Public Class RoomFloorRadiantPanel

#Region "Fields"
        Private m_Supplemental As Measure(Of UnitPower) = UnitPower.Zero
        Private m_CircuitLength As Measure(Of UnitLength) = UnitLength.Zero
#End Region

#Region "Owner"
        ' The owner as a drawn or typed-in entity, or Nothing.
        Private ReadOnly Property OwnerEntity As DrawingEntities.CADEntity
            Get
                Return TryCast(m_Owner, DrawingEntities.CADEntity)
            End Get
        End Property

        ' The outline of a drawn owner (world coordinates), or Nothing.
        Private ReadOnly Property OwnerPolygon As Polygon
            Get
                Dim a = TryCast(m_Owner, ICircuitLayoutArea)
                If a Is Nothing Then Return Nothing
                Return a.Polygon
            End Get
        End Property

        ''' <summary>
        ''' The kind of panel the area's level takes (as RadiantDesignDefaults.GetDefaultPanel groups
        ''' the levels): GradeSlabPanel on slab and basement levels, SnowMelt on snow melt plans, else
        ''' SuspendedPanel.
        ''' </summary>
        Public ReadOnly Property StructureType As HeatLoss.FloorplanStructureType
            Get
                Dim e = OwnerEntity
                If e Is Nothing OrElse e.Floorplan Is Nothing OrElse e.Document Is Nothing Then Return HeatLoss.FloorplanStructureType.SuspendedPanel
                Dim defaults = e.Document.RadiantDesignDefaults
                Dim panel = e.Floorplan.DefaultRadiantPanel
                If panel Is defaults.DefaultPanelBelowGrade Then Return HeatLoss.FloorplanStructureType.GradeSlabPanel
                If panel Is defaults.DefaultSnowMeltPanel Then Return HeatLoss.FloorplanStructureType.SnowMelt
                Return HeatLoss.FloorplanStructureType.SuspendedPanel
            End Get
        End Property

        ''' <summary>The structure of the panel chosen.</summary>
        Public ReadOnly Property PanelStructure As Radiant.RadiantPanelStructure
            Get
                Return m_RadiantPanel.PanelStructure
            End Get
        End Property

        ''' <summary>The tubing areas found in the panel (same as RadiantTubingAreas).</summary>
        Public ReadOnly Property TubingAreas As RadiantTubingAreaCollection
            Get
                Return RadiantTubingAreas
            End Get
        End Property
#End Region

#Region "Heated areas"
        ''' <summary>
        ''' The outlines of the room objects (cabinets, tubs ...) that stand on the area's floor, in
        ''' world coordinates: those with a point inside the area's outline. Empty for an area
        ''' without an outline.
        ''' </summary>
        Public Function GetCoveredAreas() As PolygonCollection
            Dim result As New PolygonCollection
            Dim outline = OwnerPolygon
            Dim e = OwnerEntity
            If outline Is Nothing OrElse e Is Nothing OrElse e.Floorplan Is Nothing Then Return result
            For Each o In e.Floorplan.RoomObjects
                If o.Polygon IsNot Nothing AndAlso outline.AnyPointsInside(o.Polygon.Points) Then result.Add(o.Polygon)
            Next
            Return result
        End Function

        ''' <summary>
        ''' The floor area tubing can heat: the area's outline less the given covered outlines (those
        ''' of GetCoveredAreas when none are given). A typed-in area is heated whole.
        ''' </summary>
        Public Function EstimatedHeatedArea(Optional ByVal coveredAreas As PolygonCollection = Nothing) As Measure(Of UnitArea)
            Dim outline = OwnerPolygon
            Dim e = OwnerEntity
            If outline Is Nothing OrElse e Is Nothing OrElse e.Floorplan Is Nothing Then Return OwnerArea
            If coveredAreas Is Nothing Then coveredAreas = GetCoveredAreas()
            If coveredAreas.Count = 0 Then Return OwnerArea
            Dim uncovered As New GeneralPolygon(outline, coveredAreas)
            uncovered.CropHoles()
            Dim worldArea = uncovered.Area
            ' A crop that fails (negative, or larger than the outline) leaves the whole outline.
            If worldArea < 0 OrElse worldArea > outline.Area Then worldArea = outline.Area
            Return e.Floorplan.ConvertAreaFromWorld(worldArea)
        End Function

        ''' <summary>The floor area the tubing heats: the sum of the panel's tubing areas.</summary>
        Public ReadOnly Property ActualHeatedArea As Measure(Of UnitArea)
            Get
                Return RadiantTubingAreas.TotalArea
            End Get
        End Property

        ''' <summary>The area the panel heats (same as HeatedArea).</summary>
        Public ReadOnly Property ActivePanelHeatingArea As Measure(Of UnitArea)
            Get
                Return HeatedArea
            End Get
        End Property

        ''' <summary>The floor area circuits may cover (same as HeatedArea).</summary>
        Public ReadOnly Property AvailableCircuitArea As Measure(Of UnitArea)
            Get
                Return HeatedArea
            End Get
        End Property

        ''' <summary>Forgets the areas and grid points of the last coverage check.</summary>
        Public Sub ResetCachedAreas()
            ActiveHeatTransferArea = Nothing
            CachedHeatedGridPoints = New PointCollection
            CachedUnheatedGridPoints = New PointCollection
        End Sub

        ''' <summary>Forgets the areas and grid points of the last coverage check (same as ResetCachedAreas).</summary>
        Public Sub ClearCachedAreas()
            ResetCachedAreas()
        End Sub

        ''' <summary>
        ''' The tube spacings of the panel's tubing areas as the template shows them, each once, in
        ''' the order found and joined by ", ".
        ''' </summary>
        Public Function TubeSpacingList(ByVal template As MeasureInputTemplate(Of UnitLength)) As String
            Dim texts As New List(Of String)
            For Each a In RadiantTubingAreas
                If a.Spacing Is Nothing Then Continue For
                Dim t = template.ValueText(a.Spacing)
                If Not texts.Contains(t) Then texts.Add(t)
            Next
            Return String.Join(", ", texts)
        End Function
#End Region

#Region "Heating"
        ''' <summary>The heat output per floor area needed (same as Heating_RequiredUnitPanelOutput).</summary>
        Public Property RequiredUnitPanelOutput As Measure(Of UnitPowerFlux)
            Get
                Return Heating_RequiredUnitPanelOutput
            End Get
            Set(value As Measure(Of UnitPowerFlux))
                Heating_RequiredUnitPanelOutput = value
            End Set
        End Property

        ''' <summary>The heat output per floor area needed (same as Heating_RequiredUnitPanelOutput).</summary>
        Public Property Heating_RequiredUnitLoad As Measure(Of UnitPowerFlux)
            Get
                Return Heating_RequiredUnitPanelOutput
            End Get
            Set(value As Measure(Of UnitPowerFlux))
                Heating_RequiredUnitPanelOutput = value
            End Set
        End Property

        ''' <summary>The heat output needed (same as Heating_RequiredPanelOutput).</summary>
        Public ReadOnly Property RequiredPanelOutput As Measure(Of UnitPower)
            Get
                Return Heating_RequiredPanelOutput
            End Get
        End Property

        ''' <summary>The floor surface temperature needed (same as Heating_RequiredSurfaceTemp).</summary>
        Public Property RequiredSurfaceTemp As Measure(Of UnitTemperature)
            Get
                Return Heating_RequiredSurfaceTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                Heating_RequiredSurfaceTemp = value
            End Set
        End Property

        ''' <summary>The highest floor surface temperature recommended (same as Heating_TargetSurfaceTemp).</summary>
        Public Property TargetSurfaceTemp As Measure(Of UnitTemperature)
            Get
                Return Heating_TargetSurfaceTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                Heating_TargetSurfaceTemp = value
            End Set
        End Property

        ''' <summary>The mean water temperature the design needs (same as Heating_DesignRequiredWaterTemp).</summary>
        Public Property DesignRequiredWaterTemp As Measure(Of UnitTemperature)
            Get
                Return Heating_DesignRequiredWaterTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                Heating_DesignRequiredWaterTemp = value
            End Set
        End Property

        ''' <summary>The mean water temperature the area needs (same as Heating_DesignRequiredWaterTemp).</summary>
        Public Property AvgRequiredWaterTemp As Measure(Of UnitTemperature)
            Get
                Return Heating_DesignRequiredWaterTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                Heating_DesignRequiredWaterTemp = value
            End Set
        End Property

        ''' <summary>The supply water temperature the area needs (same as Heating_RequiredSupplyWaterTemp).</summary>
        Public Overrides ReadOnly Property RequiredSupplyWaterTemp As Measure(Of UnitTemperature)
            Get
                Return Heating_RequiredSupplyWaterTemp
            End Get
        End Property

        ''' <summary>
        ''' The back loss of the panel. Reading it gives the total back loss; setting it puts the
        ''' whole value on the exterior side (a typed-in area has nothing below it drawn).
        ''' </summary>
        Public Property BackLoss As Measure(Of UnitPower)
            Get
                Return Heating_TotalBackloss
            End Get
            Set(value As Measure(Of UnitPower))
                Heating_BacklossExterior = If(value, UnitPower.Zero)
                Heating_BacklossInteriors = UnitPower.Zero
            End Set
        End Property

        ''' <summary>The heat other means than the panel must give, as worked out.</summary>
        Public Property Supplemental As Measure(Of UnitPower)
            Get
                Return m_Supplemental
            End Get
            Set(value As Measure(Of UnitPower))
                m_Supplemental = value
            End Set
        End Property

        ''' <summary>The length of one circuit of the panel, as typed in or worked out.</summary>
        Public Property CircuitLength As Measure(Of UnitLength)
            Get
                Return m_CircuitLength
            End Get
            Set(value As Measure(Of UnitLength))
                m_CircuitLength = value
            End Set
        End Property

        ''' <summary>The heat output the tubing areas give per heated floor area (zero without heated area).</summary>
        Public ReadOnly Property Heating_ActualUnitOutputHeatedArea As Measure(Of UnitPowerFlux)
            Get
                Dim area = HeatedArea
                If area Is Nothing OrElse area.ConvertTo(UnitArea.Meters2) <= 0 Then Return UnitPowerFlux.Zero
                Return (RadiantTubingAreas.Heating_TotalActualOutput.ConvertTo(UnitPower.Watts) / area.ConvertTo(UnitArea.Meters2)) * UnitPowerFlux.Watts_Per_m2
            End Get
        End Property

        ''' <summary>
        ''' The heat output per floor area given beyond the need: the tubing areas' unit output less
        ''' the unit output needed (negative when the panel falls short).
        ''' </summary>
        Public ReadOnly Property HeatingDifferential As Measure(Of UnitPowerFlux)
            Get
                Return RadiantTubingAreas.Heating_UnitOutput - If(Heating_RequiredUnitPanelOutput, UnitPowerFlux.Zero)
            End Get
        End Property

        ''' <summary>
        ''' The cooling output per floor area given beyond the need: the tubing areas' unit output
        ''' less the unit output needed (negative when the panel falls short).
        ''' </summary>
        Public ReadOnly Property CoolingDifferential As Measure(Of UnitPowerFlux)
            Get
                Return RadiantTubingAreas.Cooling_UnitOutput - If(Cooling_RequiredUnitOutput, UnitPowerFlux.Zero)
            End Get
        End Property

        ''' <summary>
        ''' The heat the area gets from the back losses of the radiant panels of the rooms right
        ''' above it: each such panel's interior back loss (the loss of the part of its room over the
        ''' rooms below) times the share of that part that lies over this area.
        ''' </summary>
        Public ReadOnly Property Heating_RecoveredBackloss As Measure(Of UnitPower)
            Get
                Return RecoveredFromAbove(Function(p) p.Heating_BacklossInteriors)
            End Get
        End Property

        ''' <summary>The back loss recovered from the panels above (same as Heating_RecoveredBackloss).</summary>
        Public ReadOnly Property RecoveredBackloss As Measure(Of UnitPower)
            Get
                Return Heating_RecoveredBackloss
            End Get
        End Property

        ''' <summary>
        ''' The cooling the area gets from the back gains of the radiant panels of the rooms right
        ''' above it: each such panel's interior back gain times the share of its room that lies
        ''' over this area.
        ''' </summary>
        Public ReadOnly Property Cooling_RecoveredBackloss As Measure(Of UnitPower)
            Get
                Return RecoveredFromAbove(Function(p) p.Cooling_BacklossInteriors)
            End Get
        End Property

        Private Function RecoveredFromAbove(ByVal loss As Func(Of RoomFloorRadiantPanel, Measure(Of UnitPower))) As Measure(Of UnitPower)
            Dim outline = OwnerPolygon
            Dim e = OwnerEntity
            If outline Is Nothing OrElse e Is Nothing OrElse e.Floorplan Is Nothing Then Return UnitPower.Zero
            Dim above = e.Floorplan.FloorplanAbove
            If above Is Nothing Then Return UnitPower.Zero
            Dim watts As Double = 0
            For Each r As Room In above.Rooms
                Dim l = loss(r.FloorRadiantPanel)
                If l Is Nothing OrElse r.Polygon Is Nothing OrElse r.Polygon.Area <= 0 Then Continue For
                Dim overlap = r.Polygon.GetIntersectingRegion(outline).Area
                If overlap <= 0 Then Continue For
                Dim overRoomsBelow = e.Floorplan.Rooms.Cast(Of Room)().Sum(Function(b) r.Polygon.GetIntersectingRegion(b.Polygon).Area)
                watts += l.ConvertTo(UnitPower.Watts) * overlap / Math.Max(overlap, overRoomsBelow)
            Next
            Return watts * UnitPower.Watts
        End Function
#End Region

#Region "Resets"
        ''' <summary>
        ''' Clears the design values of a panel whose area is not radiant heated: no heating output
        ''' or back loss is needed or given, and the surface is at room temperature.
        ''' </summary>
        Public Sub SetToNotHeated()
            Heating_RequiredUnitPanelOutput = UnitPowerFlux.Zero
            Heating_QDActualUnitOutput = UnitPowerFlux.Zero
            Heating_BacklossExterior = UnitPower.Zero
            Heating_BacklossInteriors = UnitPower.Zero
            Heating_DesignRequiredWaterTemp = Nothing
            Heating_RequiredSupplyWaterTemp = Nothing
            m_Supplemental = UnitPower.Zero
            Dim room = TryCast(m_Owner, Room)
            Dim roomTemp As Measure(Of UnitTemperature) = If(room Is Nothing, Nothing, room.HeatingDesignTemperature)
            Heating_RequiredSurfaceTemp = roomTemp
            Heating_ActualSurfaceTemp = roomTemp
            For Each a In RadiantTubingAreas
                a.Heating_ActualUnitOutput = UnitPowerFlux.Zero
                a.Heating_Backloss = UnitPower.Zero
                a.Heating_TemperatureAverageRequired = Nothing
            Next
        End Sub

        ''' <summary>
        ''' Puts back the project's default panel for the area: the snow melt panel for a snow melt
        ''' area, else the default panel of the area's level (a copy, so the defaults stay apart).
        ''' </summary>
        Public Sub ResetToDefaults()
            Dim e = OwnerEntity
            If e Is Nothing OrElse e.Document Is Nothing Then Return
            Dim defaults = e.Document.RadiantDesignDefaults
            Dim panel = If(TypeOf m_Owner Is SnowMeltArea, defaults.DefaultSnowMeltPanel, defaults.GetDefaultPanel(StructureType))
            If panel IsNot Nothing Then m_RadiantPanel = panel.Clone()
        End Sub

        ''' <summary>
        ''' Puts the area's circuit layout back to the panel's defaults: the panel's default spacing
        ''' (its reset spacing when it has none) and the number of circuits worked out again.
        ''' </summary>
        Public Sub ResetCircuitLayoutSettingsToDefault()
            Dim a = TryCast(m_Owner, ICircuitLayoutArea)
            If a Is Nothing OrElse a.LayoutSettings Is Nothing Then Return
            Dim spacing = If(m_RadiantPanel.DefaultSpacing, m_RadiantPanel.GetResetSpacing())
            If spacing IsNot Nothing Then a.LayoutSettings.Spacing = spacing
            a.LayoutSettings.AutoCalculateNumCircuits = True
        End Sub
#End Region

    End Class

End Namespace
