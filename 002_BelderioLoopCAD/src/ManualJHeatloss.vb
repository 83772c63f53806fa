' Runs the Manual J load calculation for a project and works out radiant floor back loss from its
' results. CalculateHeatloss clears the document's JBuilding, refreshes exposed surfaces and
' areas, then hands the project to ManualJLoadCalculation. CalculateRoomBackLoss reads the room's
' JZoneLoad and the document's JBuilding, so it depends on a load calculation having run. It
' writes per-floor losses and the exterior and interior back-loss totals onto the room's floor
' radiant panel. ValidateProject turns the JBuilding's flags into design errors. Construction
' defaults come from a shared cached set that is copied on every read.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.Heatloss.UI
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Radiant
Imports Belderio.Units

Public Class ManualJHeatloss
    Implements IHeatlossMethod

    Public Shared ReadOnly Property MethodID() As String
        Get
            Return Belderio.HeatLoss.ManualJ.ManualJ.MethodID
        End Get
    End Property
    ''' <summary>
    ''' Exposed surfaces are refreshed on every floorplan. Per-room exposed floor and ceiling areas
    ''' are computed only when the structure type is not Standalone.
    ''' </summary>
    Private Sub InitExposedAreasAndStructureType(ByVal project As CAD.Document.CADDocument)

        For Each floorplan In project.Floorplans

            floorplan.UpdateExposedSurfaces() 'Update all the ExposedSurfaces, related to the DefaultStructureType
            If floorplan.StructureType <> FloorplanStructureType.Standalone Then
                For Each rm As Belderio.CAD.Document.DrawingEntities.Room In floorplan.Rooms

                    'Determine exposed areas for Manual j
                    ExposedAreaCalculator.CalculateExposedFloorAreas(rm)
                    ExposedAreaCalculator.CalculateExposedCeilingAreas(rm)
                Next
            End If
        Next
    End Sub
    Public Sub CalculateHeatloss(project As CAD.Document.CADDocument) Implements IHeatlossMethod.CalculateHeatloss
        ' Clearing JBuilding first means a building from an earlier calculation is not left on the
        ' document if the new calculation does not produce one.
        project.JBuilding = Nothing

        InitExposedAreasAndStructureType(project)
        ManualJLoadCalculation.CalculateLoad(project)
    End Sub
    Public ReadOnly Property Description As String Implements IHeatlossMethod.Description
        Get
            Return Belderio.HeatLoss.ManualJ.ManualJ.Description
        End Get
    End Property
    Public ReadOnly Property DesignLocations As DesignLocationCollection Implements IHeatlossMethod.DesignLocations
        Get
            Return ClimateData2014.Locations
        End Get
    End Property
    Public ReadOnly Property Disclaimer As String Implements IHeatlossMethod.Disclaimer
        Get
            Return My.Resources.ManualJDisclaimer
        End Get
    End Property
    Public ReadOnly Property ID As String Implements IHeatlossMethod.ID
        Get
            Return MethodID
        End Get
    End Property
    Public ReadOnly Property IsManual As Boolean Implements IHeatlossMethod.IsManual
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Logo As Image Implements IHeatlossMethod.Logo
        Get
            Return Belderio.HeatLoss.ManualJ.ManualJ.Logo
        End Get
    End Property
    Public ReadOnly Property Logo_Small As Image Implements IHeatlossMethod.Logo_Small
        Get
            Return Belderio.HeatLoss.ManualJ.ManualJ.Logo_Small
        End Get
    End Property


    Public ReadOnly Property Name As String Implements IHeatlossMethod.Name
        Get
            Return Belderio.HeatLoss.ManualJ.ManualJ.Name
        End Get
    End Property

    Public Sub ValidateSettings(project As CAD.Document.CADDocument) Implements IHeatlossMethod.ValidateSettings
        ManualJLoadCalculation.ValidateMJConstructions(project)
    End Sub
    Public Sub CalculateRoomBackLoss(room As CAD.Document.DrawingEntities.Room) Implements IHeatlossMethod.CalculateRoomBackLoss
        ' Works on the first room of the room's Manual J zone load, which must already be set.
        Dim rm = room.JZoneLoad.Rooms(0)
        Dim b = room.Document.JBuilding 'It is Possible that a JBuilding is not complete (e.g. OEM)
        ' In drawing-only mode, or when there is no JBuilding, both back losses are zeroed and the
        ' floors are not touched.
        If room.Document.DesignSettings.DrawingOnly Or b Is Nothing Then
            room.FloorRadiantPanel.Heating_BacklossExterior = UnitPower.Zero
            room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero
            Return
        End If

        Dim [structure] = room.FloorRadiantPanel.RadiantPanel.PanelStructure

        Dim Toff As Measure(Of UnitTemperature) = room.FloorRadiantPanel.Heating_RequiredSurfaceTemp
        Dim totalFoorArea = rm.Floors.TotalArea

        For Each floor In rm.Floors
            floor.RadiantSurfaceTemp = Toff
            If room.BacklossMode = BackLossMode.None Then

                ' The back loss is a percentage of the required panel output, shared out by floor
                ' area. For example, 10000 Btu/h at 10% for a 100 ft² floor out of 400 ft² gives
                ' 10000 × 10 / 100 × 100 / 400 = 250 Btu/h. That makes the HTM 250 / 100 = 2.5
                ' Btu/h per ft².
                floor.Load.Winter.Heatloss = (room.FloorRadiantPanel.Heating_RequiredPanelOutput * room.BacklossPercent / 100 * floor.Area) / totalFoorArea
                floor.Load.Winter.HTM = floor.Load.Winter.Heatloss.ConvertTo(UnitPower.Btu_per_Hour) / floor.Area.ConvertTo(UnitArea.Feet2)

            Else

                ' The temperature at the tubing is the required surface temperature plus the
                ' temperature rise through the covering and the structure above the tubing. For
                ' example, with total R 1.0 and 30 Btu/h per ft², 80 °F becomes 110 °F.
                Dim RadiantSurfaceTemp As Measure(Of UnitTemperature) = (room.FloorCovering.Rv + [structure].RvAboveTubingLayer) * room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput + room.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                floor.RadiantSurfaceTemp = RadiantSurfaceTemp
                ' The floor temperature is kept at least 25 °F above the room's heating design
                ' temperature. With a 70 °F design temperature, the lowest value is 95 °F.
                floor.RadiantSurfaceTemp = Measure(Of UnitTemperatureDiff).Max(RadiantSurfaceTemp, room.HeatingDesignTemperature + 25 * UnitTemperatureDiff.Fahernheit)

                ' The Manual J floor loss is then recomputed from the raised floor temperature
                ' using the building data.
                JLoadCalculation.UpdateRadiantFloorLoss(rm, floor, b)

            End If


        Next

        ' The totals come from the zone room's exterior and partition floors after the loop, so
        ' they include every floor updated above.
        room.FloorRadiantPanel.Heating_BacklossExterior = rm.Floors.Exterior.Load.Winter.Heatloss 'Sum of exterior HL
        room.FloorRadiantPanel.Heating_BacklossInteriors = rm.Floors.Partitions.Load.Winter.Heatloss 'Sum of Interior HL

        ' The room's zone load is replaced with the updated zone load.
        room.JZoneLoad = rm.ZoneLoad
    End Sub

    Public Function ValidateProject(project As CAD.Document.CADDocument) As Belderio.CAD.Document.DesignValidation.DesignErrorCollection Implements IHeatlossMethod.ValidateProject


        Dim validationErrors As New Belderio.CAD.Document.DesignValidation.DesignErrorCollection
        ' Flags are read only when cooling load is included, this method is the selected one and a
        ' JBuilding exists. ZoneLoad is called before the flags are read. Otherwise an empty
        ' collection is returned.
        If project.DesignSettings.IncludeCoolingLoad AndAlso project.DesignSettings.HeatlossMethodID = MethodID AndAlso Not project.JBuilding Is Nothing Then
            project.JBuilding.ZoneLoad()
            For Each flag As Belderio.HeatLoss.ManualJ.JFlag In project.JBuilding.Flags
                ' Every flag gets a new GUID as its key, so two flags with the same text still
                ' become distinct errors.
                Dim primaryKey = Guid.NewGuid
                Dim validationError = New DesignErrorSimple(primaryKey.ToString(), flag.Scope, flag.Description, flag.Severity)
                validationErrors.Add(validationError)
            Next
        End If

        Return validationErrors
    End Function
    Public ReadOnly Property InfiltrationUI As Belderio.CAD.Application.ISettingsTab Implements IHeatlossMethod.InfiltrationUI
        Get
            Return New InfiltrationManualJControl
        End Get
    End Property
    Public ReadOnly Property ConstructionUI As Belderio.CAD.Application.ISettingsTab Implements IHeatlossMethod.ConstructionUI
        Get
            Return New MJConstructionSettingsControl
        End Get
    End Property
    Public ReadOnly Property Reports As Belderio.CAD.Application.ReportCollection Implements IHeatlossMethod.Reports
        Get
            Return New CAD.Application.ReportCollection
        End Get
    End Property

    Public ReadOnly Property IsCoolingAvailable As Boolean Implements IHeatlossMethod.IsCoolingAvailable
        Get
            Return True
        End Get
    End Property


    Public ReadOnly Property IsLegacy As Boolean Implements IHeatlossMethod.IsLegacy
        Get
            Return False
        End Get
    End Property


    Private ReadOnly Property ConstructionSelectionControls As HeatlossConstructionSelectionControls Implements IHeatlossMethod.ConstructionSelectionControls
        Get
            Return m_ManualJConstructionControls
        End Get
    End Property
    ''' <summary>
    ''' One controls instance per method object, returned on every read.
    ''' </summary>
    Private m_ManualJConstructionControls As New Heatloss.UI.ManualJHeatlossConstructionSelectionControls()

    Public Shared ReadOnly Property DefaultConstructions As ConstructionDefaults
        Get
            ' Built on first read by copying seven construction types from the Manual J library
            ' defaults. A clone is returned, so a project given these defaults cannot change the
            ' cached set.
            If s_DefaultConstructions Is Nothing Then
                s_DefaultConstructions = New ConstructionDefaults()
                Dim mjDefaultConstructions = Belderio.HeatLoss.ManualJ.ManualJ.DefaultConstructions
                With s_DefaultConstructions
                    .Window = mjDefaultConstructions.Window
                    .Door = mjDefaultConstructions.Door
                    .Wall = mjDefaultConstructions.Wall
                    .BasementWall = mjDefaultConstructions.BasementWall
                    .Roof = mjDefaultConstructions.Roof
                    .Skylight = mjDefaultConstructions.Skylight
                    .UnheatedFloor = mjDefaultConstructions.UnheatedFloor
                End With
            End If
            Return s_DefaultConstructions.Clone
        End Get
    End Property
    Public Sub ResetConstructionDefaults(ByVal project As CAD.Document.CADDocument) Implements IHeatlossMethod.ResetConstructionDefaults
        project.ConstructionDefaults = DefaultConstructions
    End Sub
    ''' <summary>
    ''' Shared by all instances. It stays Nothing until DefaultConstructions is first read.
    ''' </summary>
    Private Shared s_DefaultConstructions As ConstructionDefaults
End Class
