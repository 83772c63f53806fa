' Runs a whole-project radiant calculation on the application's current document. It clears cached
' room, snow-melt and manifold data and, in quick-design projects, sizes each area's circuit count
' from its area. It then runs either the snow-melt pass or the heating and cooling passes, in an
' order set by the primary design mode, and afterwards fills in circuit water temperatures and
' manifold supply fields. The overridable Pre/PostProcessProject hooks run around these passes,
' and ProjectUpdated is raised at the end. Panel temperature and output math is handed to one
' PanelTempsCalculation instance through overridable wrappers, so subclasses can replace the
' default panel model.
#Region " Imports "

Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant
Imports Belderio.Units
Imports System.Math
Imports Belderio.HeatLoss


#End Region

Partial Public Class RadiantCalculations

    ''' <summary>
    ''' Raised only at the end of CalculateProject, after the drawing-only zeroing, so handlers see
    ''' the final values.
    ''' </summary>
    Public Event ProjectUpdated As EventHandler(Of EventArgs)
    ''' <summary>
    ''' Created in the constructor. Every default panel temperature, output and water temperature
    ''' method below delegates to this instance.
    ''' </summary>
    Protected m_PanelTemps As Radiant.PanelTempsCalculation
    Private WithEvents m_TAC As TubingAreaCalculator

#Region " Main"

#Region "Manfest Control"

    ''' <summary>
    ''' A default of 1000 puts no practical cap on circuits per water temperature. Subclasses can
    ''' set these protected fields or override the properties.
    ''' </summary>
    Protected _MaxCircuitsPerSnowmeltWaterTemp As Integer = 1000
    Protected _MaxCircuitsPerRadiantWaterTemp As Integer = 1000
    Private m_MinUnitLoad As Measure(Of UnitPowerFlux) = 0.1 * UnitPowerFlux.Watts_Per_m2
    Private m_MaxUnitLoad As Measure(Of UnitPowerFlux) = 1000.0 * UnitPowerFlux.Watts_Per_m2

    Public Overridable ReadOnly Property MaxCircuitsPerRadiantWaterTemp() As Integer
        Get
            Return _MaxCircuitsPerRadiantWaterTemp
        End Get
    End Property

    Public Overridable ReadOnly Property MaxCircuitsPerSnowmeltWaterTemp() As Integer
        Get
            Return _MaxCircuitsPerSnowmeltWaterTemp
        End Get
    End Property

#End Region

    Public Sub New()
        m_PanelTemps = New PanelTempsCalculation()

    End Sub


    Public Overridable Sub PreProcessProject(ByVal project As CADDocument)
        'allows for preprocess stuff for project heating load calcs, such as setting space area temps
    End Sub

    Public Overridable Sub PostProcessProject(ByVal project As CADDocument)
        'allows for post process stuff for project heating load calcs, such as setting hydrant loads
    End Sub

    ''' <summary>
    ''' Heating water temperature spread, currently 25 degree F
    ''' </summary>
    ''' <value></value>
    Public ReadOnly Property RadiantHeatingWaterSupplySpread() As Belderio.Units.Measure(Of Belderio.Units.UnitTemperatureDiff)
        Get
            ' A fixed 25 °F. Unlike most neighbouring properties it is not overridable, so
            ' subclasses cannot change it.
            Return 25.0 * Belderio.Units.UnitTemperatureDiff.Fahernheit
        End Get
    End Property


#Region " Cooling Stuff "

    'the minimum temperature above the panel dew point allowed
    Public Overridable ReadOnly Property Cooling_MinOffsetAboveDewPoint() As Measure(Of UnitTemperatureDiff)
        Get
            ' With the default zero offset, the panel may be cooled right down to the dew point.
            ' Overrides can raise this margin.
            Return 0 * UnitTemperatureDiff.Fahernheit
        End Get
    End Property


#End Region

#Region " Calculations "

    ''' <summary>
    ''' 2300 
    ''' </summary>
    ''' <value></value>
    Public Overridable ReadOnly Property LaminarReynoldsNumber() As Double
        Get
            ' Returns 2300 by default. Being overridable, subclasses can move the laminar
            ' threshold.
            Return 2300
        End Get
    End Property


    ''' <summary>
    ''' 30 F
    ''' </summary>
    ''' <value></value>
    Public ReadOnly Property SnowMeltWaterSupplySpread() As Belderio.Units.Measure(Of Belderio.Units.UnitTemperatureDiff)
        Get
            ' A fixed 30 °F for snow melt, wider than the 25 °F radiant heating spread.
            Return 30.0 * Belderio.Units.UnitTemperatureDiff.Fahernheit
        End Get
    End Property


    ''' <summary>
    ''' Takes a required output per unit area and a room temperature and returns the panel surface
    ''' temperature. CalculateRoomDesignWaterTemp calls this first, so an override also changes that
    ''' result.
    ''' </summary>
    Public Overridable Function CalculateRadiantPanelSurfaceTemperature(ByVal requiredUnitHeatLoad As Measure(Of UnitPowerFlux), ByVal tempAmbient As Measure(Of UnitTemperature)) As Measure(Of UnitTemperature)
        'overriden by DF approach
        Return m_PanelTemps.TempSurfacePanel(requiredUnitHeatLoad, tempAmbient)
    End Function

    ''' <summary>
    ''' Works in the opposite direction to the surface temperature method: a surface temperature in,
    ''' the output per unit area out.
    ''' </summary>
    Public Overridable Function CalculateMaxPanelOutputAtSurfaceTemp(ByVal surfaceTemp As Measure(Of UnitTemperature), ByVal roomTemp As Measure(Of UnitTemperature)) As Measure(Of UnitPowerFlux)
        'overriden by DF approach
        Return m_PanelTemps.PanelOutputAtSurfaceTemp(surfaceTemp, roomTemp)
    End Function

    ''' <summary>
    ''' Looks up the room's tube type by ID and reads its average tube spacing. It then calls the
    ''' overridable PanelOutputAtWaterTemp with the room's heating design temperature as ambient and
    ''' the floor covering R-value.
    ''' </summary>
    Protected Function CalculateMaxRoomOutputAtWaterTemp(ByVal room As Room, ByVal waterTemp As Measure(Of UnitTemperature)) As Measure(Of UnitPowerFlux)
        Dim tubeType As Radiant.TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(room.FloorRadiantPanel.RadiantPanel.TubeTypeID)
        Dim spacing As Measure(Of UnitLength) = room.FloorRadiantPanel.TubeSpacingAverage

        Dim maxOutput As Measure(Of UnitPowerFlux)
        maxOutput = PanelOutputAtWaterTemp(waterTemp, room.FloorRadiantPanel.RadiantPanel.PanelStructure, tubeType, spacing, room.HeatingDesignTemperature, room.FloorCovering.Rv)

        Return maxOutput

    End Function

    ''' <summary>
    ''' Max floor temp  is Max panel output at Max Panel Temp
    ''' </summary>
    ''' <param name="panelStructure"></param>
    ''' <returns></returns>
    Public Overridable Function PanelOutputAtWaterTemp(ByVal waterTemperature As Measure(Of UnitTemperature), ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength), ByVal tempAmbient As Measure(Of UnitTemperature), ByVal RvCovering As Measure(Of UnitRValue)) As Measure(Of UnitPowerFlux)
        'needs to be overriden by system specifics
        Return m_PanelTemps.PanelOutputAtWaterTemp(waterTemperature, panelStructure, tubeType, spacing, tempAmbient, RvCovering)
    End Function

    ''' <summary>
    ''' Two steps: required load gives a surface temperature, and that surface temperature plus the
    ''' room's panel, tubing and covering gives the mean water temperature.
    ''' </summary>
    Friend Function CalculateRoomDesignWaterTemp(ByVal room As Room, ByVal unitLoad As Measure(Of UnitPowerFlux)) As Measure(Of UnitTemperature)
        'unit load given, find water temp required
        Dim tubeType As Radiant.TubeType
        Dim spacing As Measure(Of UnitLength)
        Dim surfaceTemp As Measure(Of UnitTemperature) = CalculateRadiantPanelSurfaceTemperature(unitLoad, room.HeatingDesignTemperature)
        tubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(room.FloorRadiantPanel.RadiantPanel.TubeTypeID)
        spacing = room.FloorRadiantPanel.TubeSpacingAverage
        Return Me.CalculateRadiantDesignWaterTemp(room.FloorRadiantPanel.RadiantPanel.PanelStructure, tubeType, spacing, surfaceTemp, room.HeatingDesignTemperature, room.FloorCovering.Rv, unitLoad)
    End Function

    ''' <summary>
    ''' Reads Heating_RequiredSurfaceTemp and Heating_RequiredUnitPanelOutput already stored on the
    ''' panel, so both must be set before this runs. The result is written back to the panel.
    ''' </summary>
    Private Sub CalculateRoomHeatingPart2(ByVal room As Room)
        Dim tubeType As Radiant.TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(room.FloorRadiantPanel.RadiantPanel.TubeTypeID)
        Dim spacing As Measure(Of UnitLength) = room.FloorRadiantPanel.TubeSpacingAverage
        'now back calc a new water temp for the actual panel and loop designs
        room.FloorRadiantPanel.Heating_DesignRequiredWaterTemp = Me.CalculateRadiantDesignWaterTemp(room.FloorRadiantPanel.RadiantPanel.PanelStructure, tubeType, spacing, room.FloorRadiantPanel.Heating_RequiredSurfaceTemp, room.HeatingDesignTemperature, room.FloorCovering.Rv, room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput)

    End Sub


    ''' <summary>
    ''' Not overridable, so every caller gets the water temperature from m_PanelTemps whatever
    ''' subclass is in use.
    ''' </summary>
    Public Function CalculateRadiantDesignWaterTemp(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As Radiant.TubeType, ByVal spacing As Measure(Of UnitLength), ByVal tempPanelSurface As Measure(Of UnitTemperature), ByVal tempAmbient As Measure(Of UnitTemperature), ByVal RvCovering As Measure(Of UnitRValue), ByVal requiredUnitLoad As Measure(Of UnitPowerFlux)) As Measure(Of UnitTemperature)
        Return m_PanelTemps.TempWaterMean(panelStructure, tubeType, spacing, tempPanelSurface, tempAmbient, RvCovering, requiredUnitLoad)
    End Function

#End Region

    ''' <summary>
    ''' Each call builds a new CoolingCalculations, so nothing is carried between Part1 and Part2
    ''' through this class.
    ''' </summary>
    Public Overloads Sub CalculateCoolingPart1()

        Dim coolCalc As New Belderio.LoopCAD.CoolingCalculations

        coolCalc.CalculateCoolingPart1(Belderio.CAD.Application.App.AW.CurrentDocument)


    End Sub

    Public Overloads Sub CalculateCoolingPart2()
        Dim coolCalc As New Belderio.LoopCAD.CoolingCalculations

        coolCalc.CalculateCoolingPart2(Belderio.CAD.Application.App.AW.CurrentDocument)

    End Sub

    Public Sub CalculateProject()
        ' With no open document the method returns early and ProjectUpdated is not raised.
        If Belderio.CAD.Application.App.AW.CurrentDocument Is Nothing Then Exit Sub

        ' Cached areas and manifold links are cleared before any pass, so results from an earlier
        ' run cannot feed this one.
        For Each r As Belderio.CAD.Document.DrawingEntities.Room In Belderio.CAD.Application.App.AW.CurrentDocument.AllRooms

            'reset all floor covering temp info
            r.FloorRadiantPanel.ResetCachedAreas()

            r.ResetManifold()
        Next
        For Each s As Belderio.CAD.Document.DrawingEntities.SnowMeltArea In Belderio.CAD.Application.App.AW.CurrentDocument.AllSnowMeltAreas
            s.SnowMeltPanel.ClearCachedAreas()
        Next
        'clear any old manifold data
        For Each mnf As Belderio.CAD.Document.DrawingEntities.Manifold In Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.Manifolds
            mnf.ResetCachedData()
        Next

        'preprocess project
        PreProcessProject(Belderio.CAD.Application.App.AW.CurrentDocument)

        'if this is a Quick Design project, then calculate the ending panel information for all floorplans here
        If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantQuickDesign Then
            For Each fpd As Belderio.CAD.Document.FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans
                For Each ra As Belderio.CAD.Document.IRadiantArea In fpd.RadiantAreas
                    ' Every radiant area in a quick-design floorplan must also implement
                    ' IQuickDrawingDesignPanelInfo, or this cast throws.
                    Dim panInfo As Belderio.CAD.Document.IQuickDrawingDesignPanelInfo = DirectCast(ra, Belderio.CAD.Document.IQuickDrawingDesignPanelInfo)

                    If ra.LayoutSettings.AutoCalculateNumCircuits Then
                        ' Stays 1, so it does not change the product on the next lines.
                        Dim numCirc As Double = 1
                        Dim origArea As Measure(Of UnitArea) = panInfo.AvailableCircuitArea

                        ' Areas of 1 ft² or less get zero circuits instead.
                        If origArea > 1 * UnitArea.Feet2 Then



                            Dim targetLength As Measure(Of UnitLength)
                            ' Twice the leader length is taken off the panel's target length, and
                            ' what remains is the tubing length available inside the area.
                            If panInfo.LeaderLength IsNot Nothing Then
                                targetLength = ra.RadiantPanel.RadiantPanel.TargetLength - CType(2 * panInfo.LeaderLength, Measure(Of UnitGeneric))
                            Else
                                targetLength = ra.RadiantPanel.RadiantPanel.TargetLength
                            End If

                            ' Area divided by spacing gives the tubing length, and dividing by the
                            ' usable length per circuit gives the circuit count. Example: 200 ft²
                            ' at 1 ft spacing needs 200 ft of tubing. A 300 ft target minus 2 × 25
                            ' ft of leader leaves 250 ft, so 200 / 250 = 0.8.
                            Dim tmpNum As Double = ((origArea * numCirc) / targetLength / panInfo.Spacing).DimensionlessValue
                            ' A zero or negative result, for example from leaders longer than the
                            ' target length, becomes one circuit.
                            If tmpNum <= 0 Then tmpNum = 1
                            Dim newNum As Integer
                            ' Rounds up unless the fractional part is 0.001 or less. So 0.8
                            ' becomes 1, 2.3 becomes 3, and 2.0005 stays 2.
                            If tmpNum - Int(tmpNum) > 0.001 Then
                                newNum = Int(tmpNum) + 1
                            Else
                                newNum = Int(tmpNum)
                            End If

                            ra.LayoutSettings.NumCircuits = newNum
                        Else
                            'not enough area so set num circuits to 0
                            ra.LayoutSettings.NumCircuits = 0

                            'also, set the heating type to "Other" so isnt included in heating calculations
                            If TypeOf ra Is Belderio.CAD.Document.DrawingEntities.Room Then
                                ' Only rooms change heating type. Other radiant areas with too
                                ' little area just get zero circuits.
                                Dim fp As Belderio.CAD.Document.DrawingEntities.Room = DirectCast(ra, Belderio.CAD.Document.DrawingEntities.Room)
                                fp.HeatingType = Belderio.HeatLoss.HeatingType.Other
                            End If
                        End If
                    End If

                Next
            Next

        End If


        ' A snow-melt project skips the heating, cooling and derating passes but still reaches the
        ' circuit water temperature and supply steps below.
        If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject = True Then
            CalculateProjectSnowMelt()
        Else
            ' Both branches run the same three cooling Part1 steps first. They differ only in
            ' whether heating Part2 runs after cooling Part2 (cooling mode) or before it
            ' (otherwise).
            If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.PrimaryDesignMode = CAD.Document.RadiantDesignMode.Cooling Then
                CalculateCoolingPart1()
                CalculateRoomCoolingPart1(Belderio.CAD.Application.App.AW.CurrentDocument)
                CalculateHydronicCoolingPart1(Belderio.CAD.Application.App.AW.CurrentDocument)
                CalculateCoolingPart2()
                CalculateHeatingPart2(Belderio.CAD.Application.App.AW.CurrentDocument)
            Else
                CalculateCoolingPart1()
                CalculateRoomCoolingPart1(Belderio.CAD.Application.App.AW.CurrentDocument)
                CalculateHydronicCoolingPart1(Belderio.CAD.Application.App.AW.CurrentDocument)

                CalculateHeatingPart2(Belderio.CAD.Application.App.AW.CurrentDocument)
                CalculateCoolingPart2()
            End If


            ' Runs only for non-snow-melt projects, after both heating and cooling Part2 have
            ' finished.
            CalculateDeratedLoadToSupplyWaterTemps(Belderio.CAD.Application.App.AW.CurrentDocument)
        End If

        ' Must follow the mode-specific passes, because circuit water temperatures and then
        ' manifold supply fields are built from their results.
        CalculateCircuitsWaterTemp(Belderio.CAD.Application.App.AW.CurrentDocument)
        CalculateProjectSupplies(Belderio.CAD.Application.App.AW.CurrentDocument)

        'post project
        PostProcessProject(Belderio.CAD.Application.App.AW.CurrentDocument)

        'is this just a drawing only calc?
        If Belderio.CAD.Application.App.AW.CurrentDocument.DesignSettings.DrawingOnly Then
            For Each cir As CAD.Document.DrawingEntities.Circuit In Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.CircuitsConnected
                cir.FlowRate = 0 * UnitVolumetricFlowRate.USGPM
                cir.Headloss = 0 * UnitPressure.Psi
                For Each tba As RadiantTubingArea In cir.TubingAreas
                    tba.Heating_ActualUnitOutput = UnitPowerFlux.Zero
                    tba.Heating_TemperatureAverageRequired = 100 * UnitTemperature.Fahernheit
                Next
            Next
            For Each mnf As CAD.Document.DrawingEntities.Manifold In Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.Manifolds
                mnf.Heating_TotalLoad = UnitPower.Zero
                mnf.FlowRate = UnitVolumetricFlowRate.Zero
                mnf.MaxCircuitHeadloss = 0 * UnitPressure.Psi

            Next

        End If

        RaiseEvent ProjectUpdated(Me, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Sets each manifold's required supply temperatures: the highest heating temperature and the
    ''' lowest cooling temperature among its quick-design panels or its circuits, depending on the
    ''' project type.
    ''' </summary>
    Private Sub CalculateProjectSupplies(ByVal caddocument As CADDocument)
        'calculate all the fields for project supplies

        For Each fp As FloorplanDrawing In caddocument.Floorplans
            For Each mnf As Belderio.CAD.Document.DrawingEntities.Manifold In fp.Manifolds
                If caddocument.RadiantQuickDesign Then
                    Dim qdp As QuickDrawingPanelCollection = mnf.QDPanels
                    mnf.Heating_SupplyTempRequired = qdp.Heating_MaxRequiredTemp
                    mnf.Cooling_SupplyTempRequired = qdp.Cooling_MinRequiredTemp
                    mnf.IsMultiZone = qdp.IsMultiZone
                    If mnf.IsMultiZone Then
                        ' In quick design, actuators are counted only for multi-zone manifolds. In
                        ' the detailed branch the circuits' total is used whether or not the
                        ' manifold is multi-zone.
                        mnf.TotalNumberOfActuators = qdp.NumCircuits
                    Else
                        mnf.TotalNumberOfActuators = 0
                    End If

                Else
                    mnf.Heating_SupplyTempRequired = mnf.Circuits.MaxRequiredSupplyTemp
                    mnf.Cooling_SupplyTempRequired = mnf.Circuits.Cooling_MinRequiredSupplyTemp

                    ' Copies the circuits' multi-zone flag into the manifold.
                    If mnf.Circuits.IsMultiZone Then
                        mnf.IsMultiZone = True
                    Else
                        mnf.IsMultiZone = False
                    End If
                    mnf.TotalNumberOfActuators = mnf.Circuits.TotalNumberOfActuators
                End If
                ' A missing heating supply temperature becomes 0 °C, so later readers never get
                ' Nothing. The cooling supply temperature gets no such default.
                If mnf.Heating_SupplyTempRequired Is Nothing Then mnf.Heating_SupplyTempRequired = 0 * UnitTemperature.Celcius
            Next
        Next

    End Sub


#End Region


End Class
